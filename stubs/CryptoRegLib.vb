' Stand-in for the outside registration/evaluation library CryptoRegLib (class clsReg).
' This is a stand-in written from the SRNS callers (modSheep.vb Sub Main, frmAbout.vb Register
' button); it has only the members they use.
'
' The evaluation stays in force. CheckReg counts every call in a plain text file named after
' ApplicationName (ApplicationName & ".eval") in the folder Pathname; the file holds the number of
' uses counted.
' No registration key exists: ShowReg only tells the user that the copy is not registered and
' where to register, and nothing makes the copy registered.
Imports System.IO

Namespace CryptoRegLib

    Public Class clsReg

        ''' <summary>
        ''' The kinds of evaluation: pcEval = times used, pcNumber = number of days, pcTime = until a date.
        ''' </summary>
        Public Enum ProtectioPCType
            pcEval = 1
            pcNumber = 2
            pcTime = 3
        End Enum

        Public Property MaxAttempt As Integer           'Stored only: no key can be entered, so no attempt fails
        Public Property ProtectionType As ProtectioPCType
        ' Set by the caller to the number of uses allowed ("10"); CheckReg sets it to the uses left.
        Public Property Protectionvalue As String = ""
        Public Property LinkRegistration As String = ""
        Public Property Pathname As String = ""         'Folder of the counter file
        Public Property RegAppName As String = ""       'Stored only
        Public Property RegSectionName As String = ""   'Stored only
        Public Property Passwordcode As Integer         'Stored only
        Public Property ApplicationName As String = ""  'Name of the counter file
        Public Property RegisterNow As Boolean

        ''' <summary>
        ''' With RegisterNow set, shows the registration prompt and returns False: the copy stays
        ''' unregistered and no use is counted. Otherwise counts one use and returns True while the
        ''' times-used evaluation (the only kind SRNS sets) has uses left, with Protectionvalue set to
        ''' the uses left; False once they are used up, or when the use cannot be recorded.
        ''' </summary>
        Public Function CheckReg() As Boolean
            If RegisterNow Then
                ShowReg()
                Return False
            End If

            Dim Uses As Integer = 0
            Dim Limit As Integer
            Dim FileName As String = Path.Combine(Pathname, ApplicationName & ".eval")

            Try
                ' A counter file that cannot be read counts as an ended evaluation.
                If File.Exists(FileName) AndAlso Not Integer.TryParse(File.ReadAllText(FileName).Trim(), Uses) Then Return False
                Uses += 1
                File.WriteAllText(FileName, CStr(Uses))
            Catch
                ' The use could not be recorded, so it cannot be allowed.
                Return False
            End Try

            If ProtectionType <> ProtectioPCType.pcEval OrElse Not Integer.TryParse(Protectionvalue, Limit) OrElse Uses > Limit Then Return False
            Protectionvalue = CStr(Limit - Uses)
            Return True
        End Function

        ''' <summary>
        ''' The registration prompt: says that this copy is not registered and where to register.
        ''' It accepts no key.
        ''' </summary>
        Public Sub ShowReg()
            MessageBox.Show("This copy of " & ApplicationName & " is not registered." & Environment.NewLine & Environment.NewLine _
                            & "To register, please visit:" & Environment.NewLine & LinkRegistration,
                            "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

    End Class

End Namespace
