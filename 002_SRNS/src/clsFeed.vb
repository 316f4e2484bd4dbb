Public Class clsFeed

  'identification
  Public FeedName As String
  Public Category As String
  Public IntRefNum As String                 'international feed number
  Public RdOnly As Boolean

  'composition
  Public Cost As Single                      '$/ton
  Public Forage As Single                    '%DM
  Public DM As Single                        '%AF
  Public NDF As Single                       '%DM
  Public Lignin As Single                    '%NDF
  Public CP As Single                        '%DM
  Public Starch As Single                    '%NSC
  Public Fat As Single                       '%DM
  Public Ash As Single                       '%DM
  Public eNDF As Single                      '%NDF
  Public SolP As Single                      '%CP
  Public NPN As Single                       '%Sol-P
  Public NDFIP As Single                     '%CP
  Public ADFIP As Single                     '%CP
  Public Ca As Single                        '%DM
  Public P As Single                         '%DM

  'degradation rates (%/h)
  Public CHO_A, CHO_B1, CHO_B2 As Single
  Public Protein_A, Protein_B1, Protein_B2, Protein_B3 As Single

  'intestinal digestibilities (%)
  Public ID_CHO_A, ID_CHO_B1, ID_CHO_B2 As Single
  Public ID_Protein_A, ID_Protein_B1, ID_Protein_B2, ID_Protein_B3 As Single
  Public ID_Fat, ID_Ash As Single

End Class
