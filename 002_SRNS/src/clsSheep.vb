''' <summary>
''' Models the feeding of one sheep or goat. It holds validated animal inputs, a ration kept as two
''' parallel ArrayLists (feeds and the kg fed of each), and many public fields that carry every
''' intermediate and final result. RunComputations drives a fixed pipeline: ration composition,
''' rumen degradation and microbial yield with a bacterial nitrogen balance, ruminal escape and
''' intestinal digestion, feed energy, then energy and protein requirements, body reserves, fecal
''' output, digestibility, predicted intake and minerals. Each stage reads fields filled by the
''' stages before it, so the call order matters. Per-feed arrays are redimensioned to FeedCount and
''' share their index with Ration and QtyFed. The animal type string picks the sheep or goat
''' coefficients throughout.
''' </summary>
Public Class clsSheep

  ''' <summary>
  ''' Only the twelve strings accepted by the AnimalType setter are ever stored here; every
  ''' type-dependent branch below compares against those exact spellings.
  ''' </summary>
  Private m_AnimalType As String
  Private m_Indigenous As Boolean
  Private m_Age As Single                     'age (y)
  Private m_SBW As Single                     'shrunk body weight (kg)
  Private m_FBW As Single                     'full body weight (kg)
  Private m_BCS As Single                     'body condition score
  Private m_FBWat25 As Single                 'full body weight at BCS 2.5 (kg)
  Private m_SRWat25 As Single                 'reference weight at BCS 2.5 (kg)
  ''' <summary>
  ''' Backing store for WoolDepth. Cold stress divides Rainfall by this value, and the setter keeps
  ''' it above zero.
  ''' </summary>
  Private m_F As Integer
  Private m_DaysPreg As Integer               'time after conception (d)
  Private m_DaysinMilk As Integer             'number of days in milk
  ''' <summary>
  ''' Backing store for LambBirthWeight. The pregnancy formulas divide it by 4, so a value of 4
  ''' leaves them unscaled.
  ''' </summary>
  Private m_Wc As Integer
  Private m_Yn As Single                      'milk yield (kg/d)
  Private m_PP As Single                      'true protein (%)
  Private m_PQ As Single                      'fat (%)
  Private m_Wool As Single                    'clean wool production (kg/yr)
  ''' <summary>
  ''' m_Tc backs AmbientTemperature, which is used only in the cold-stress heat loss. m_Tp backs
  ''' PreviousTemperature, which scales basal maintenance.
  ''' </summary>
  Private m_Tc As Single
  Private m_Tp As Single
  ''' <summary>
  ''' Wind and Rainfall feed the insulation terms of the cold-stress calculation. Their setters
  ''' reject negative values.
  ''' </summary>
  Private m_Wind As Integer
  Private m_Rainfall As Integer
  ''' <summary>
  ''' HDist and VDist multiply FBW in the activity energy term of MaintenanceEnergyRequirements.
  ''' </summary>
  Private m_HDist As Single
  Private m_VDist As Single

#Region "Properties"

  Public Property AnimalType As String
    Get
      Return m_AnimalType
    End Get
    Set(value As String)
      ' Any other string is ignored and the previous type is kept, so a misspelled type silently
      ' leaves the animal unchanged, or Nothing on a new object.
      Select Case value
        Case "Lactating Ewe", "Dry Ewe", "Ram", "Sheep Wether", _
             "Male Lamb", "Female Lamb", "Lactating Does", "Dry Does", _
             "Billy", "Goat Wether", "Male Kid", "Female Kid"
          m_AnimalType = value
      End Select
    End Set
  End Property

  Public Property Indigenous() As Boolean
    Get
      Return m_Indigenous
    End Get
    Set(Value As Boolean)
      m_Indigenous = Value
    End Set
  End Property

  Public Property SBW As Single
    Get
      Return m_SBW
    End Get
    Set(value As Single)
      m_SBW = value

      ' FBW is derived by dividing by 0.96, so an SBW of 50 gives an FBW of about 52.08. The FBW
      ' setter does the reverse, which keeps the pair consistent whichever one is set.
      m_FBW = m_SBW / 0.96
      m_FBWat25 = 0.18 * (2.5 - m_BCS) * m_FBW + m_FBW
    End Set
  End Property

  Public Property FBW As Single
    Get
      Return m_FBW
    End Get
    Set(value As Single)
      m_FBW = value
      ' Inverse of the SBW setter: an FBW of 52.08 gives an SBW of about 50.
      m_SBW = m_FBW * 0.96
      m_FBWat25 = 0.18 * (2.5 - m_BCS) * m_FBW + m_FBW
    End Set
  End Property

  Public Property BCS As Single
    Get
      Return m_BCS
    End Get
    Set(value As Single)
      ' Values outside 0 to 5 inclusive are dropped without error, and the previous score stays.
      If value >= 0 And value <= 5 Then
        m_BCS = value
      End If
    End Set
  End Property

  Public ReadOnly Property FBWat25 As Single
    Get
      ' Divides FBW by the BCS factor 0.594 + 0.163×BCS. At BCS 3 this is 1.083, so an FBW of
      ' 52.08 gives 48.09. BodyReserves multiplies by the same factor again, so its EBW works out
      ' to 0.851×0.96×FBW at the current score. The divisor never falls below 0.594 within the
      ' allowed BCS range.
      Return m_FBW / (0.163 * m_BCS + 0.594)
    End Get
  End Property

  Public Property SRWat25 As Single
    Get
      Return m_SRWat25
    End Get
    Set(value As Single)
      m_SRWat25 = value
    End Set
  End Property

  Public Property Age As Single
    Get
      Return m_Age
    End Get
    Set(value As Single)
      ' Only positive ages are stored. Age enters maintenance through exp(-0.03×Age), so 2 years
      ' gives a factor of 0.942.
      If value > 0 Then m_Age = value
    End Set
  End Property

  Public Property WoolDepth As Integer
    Get
      Return m_F
    End Get
    Set(value As Integer)
      ' Zero and negative depths are rejected. This keeps Rainfall / WoolDepth in the Itot formula
      ' finite.
      If value > 0 Then m_F = value
    End Set
  End Property

  Public Property DaysPreg As Integer
    Get
      Return m_DaysPreg
    End Get
    Set(value As Integer)
      ' Zero is accepted and means not pregnant. Every pregnancy branch tests DaysPreg > 0.
      If value >= 0 Then m_DaysPreg = value
    End Set
  End Property

  Public Property DaysinMilk As Integer
    Get
      Return m_DaysinMilk
    End Get
    Set(value As Integer)
      If value >= 0 Then
        m_DaysinMilk = value
      End If
    End Set
  End Property

  Public Property LambBirthWeight As Integer
    Get
      Return m_Wc
    End Get
    Set(value As Integer)
      If value >= 0 Then m_Wc = value
    End Set
  End Property

  Public Property MilkYield As Single
    Get
      Return m_Yn
    End Get
    Set(value As Single)
      ' Only positive yields are stored, so assigning 0 leaves the previous yield in place.
      If value > 0 Then m_Yn = value
    End Set
  End Property

  Public Property MilkProteinPercent As Single
    Get
      Return m_PP
    End Get
    Set(value As Single)
      ' Percentages outside 0 to 100 are ignored.
      If value >= 0 And value <= 100 Then m_PP = value
    End Set
  End Property

  Public Property MilkFatPercent As Single
    Get
      Return m_PQ
    End Get
    Set(value As Single)
      If value >= 0 And value <= 100 Then m_PQ = value
    End Set
  End Property

  Public Property Wool As Single
    Get
      Return m_Wool
    End Get
    Set(value As Single)
      If value > 0 Then m_Wool = value
    End Set
  End Property

  Public Property AmbientTemperature As Single
    Get
      Return m_Tc
    End Get
    Set(value As Single)
      ' No range check, because any temperature is meaningful here.
      m_Tc = value
    End Set
  End Property

  Public Property PreviousTemperature As Single
    Get
      Return m_Tp
    End Get
    Set(value As Single)
      m_Tp = value
    End Set
  End Property

  Public Property Wind As Integer
    Get
      Return m_Wind
    End Get
    Set(value As Integer)
      If value >= 0 Then
        m_Wind = value
      End If
    End Set
  End Property

  Public Property Rainfall As Integer
    Get
      Return m_Rainfall
    End Get
    Set(value As Integer)
      If value >= 0 Then
        m_Rainfall = value
      End If
    End Set
  End Property

  Public Property HDist As Single
    Get
      Return m_HDist
    End Get
    Set(value As Single)
      If value >= 0 Then
        m_HDist = value
      End If
    End Set
  End Property

  Public Property VDist As Single
    Get
      Return m_VDist
    End Get
    Set(value As Single)
      If value >= 0 Then
        m_VDist = value
      End If
    End Set
  End Property

  Public Property FOM_Mode As FOM_Mode_Enum
    Get
      Return m_FOM_Mode
    End Get
    Set(value As FOM_Mode_Enum)
      m_FOM_Mode = value
    End Set
  End Property

  Public Property recycledN_mode As RecycledN_Mode_Enum
    Get
      Return m_RecycledN_Mode
    End Get
    Set(value As RecycledN_Mode_Enum)
      m_RecycledN_Mode = value
    End Set
  End Property
#End Region

#Region "Ration"

  ' Takes a feedstuff and amount to add to the ration and also
  ' the location in the ration to add it.
  ' If no location parameter is given the feedstuff is added to the end
  ' of the ration and uses the default amount fed value of 0
  Public Sub AddFeedToRation(ByVal NewFd As clsFeed, Optional ByVal AmtFed As Single = 0, Optional ByVal FdLoc As Integer = -1)

    ' A position beyond the end falls back to appending. A position equal to Count is valid for
    ' Insert and also appends.
    If FdLoc > Me.Ration.Count Then FdLoc = -1

    ' Feeds are unique by FeedName, so adding a name already present does nothing. The feed and
    ' its quantity are inserted at the same index, which keeps Ration and QtyFed aligned for every
    ' per-feed loop.
    If Not Me.RationContains(NewFd.FeedName) Then

      If FdLoc = -1 Then
        Me.Ration.Add(NewFd)
        Me.QtyFed.Add(AmtFed)
      Else
        Me.Ration.Insert(FdLoc, NewFd)
        Me.QtyFed.Insert(FdLoc, AmtFed)
      End If
      ' RationAnalysis later overwrites FeedCount from Ration.Count, so this counter only matters
      ' between edits.
      Me.FeedCount += 1
    End If

  End Sub


  ' Takes a feedstuff and removes it from the ration
  Public Sub RemoveFeedFromRation(ByVal Feed As clsFeed)

    ' The index is taken before removal because the matching quantity has to be removed at the
    ' same position.
    Dim FdLoc As Integer = Me.Ration.IndexOf(Feed)

    If Me.RationContains(Feed.FeedName) Then
      Me.Ration.Remove(Feed)
      Me.QtyFed.RemoveAt(FdLoc)
      Me.FeedCount -= 1
    End If

  End Sub

  Public Function RationContains(ByVal FdName As String) As Boolean

    For i As Integer = 0 To Me.Ration.Count - 1
      ' Ration holds Objects, so this member access is late-bound. The string comparison is exact
      ' and stops at the first match.
      If Ration(i).feedname = FdName Then
        Return True
      End If
    Next
    Return False

  End Function

#End Region

#Region "Variables"

  'feed
  Public Ration, QtyFed As New ArrayList
  ''' <summary>
  ''' Ration (clsFeed items) and QtyFed (kg fed, summed into DMI) are parallel lists. FeedCount
  ''' sizes every per-feed array that the computation subs allocate.
  ''' </summary>
  Public FeedCount As Integer

  Public TotalQtyFed As Single    'for feedcost
  Public FirstPass As Boolean
  Public FCM As Single
  Public WeeksFromLambing As Single
  Public DMI As Single

  ''' <summary>
  ''' Per-feed arrays in kg share the Ration index. The CHO, protein, fat and ash arrays further
  ''' down hold grams instead.
  ''' </summary>
  Public NDF(), eNDF(), CP(), Forage(), LigninDM(), LigninNDF() As Single 'vectors
  Public pCHO(), pCA(), pCB1(), pCB2(), pCC(), pNFC() As Single
  Public CHO(), CA(), CB1(), CB2(), CC(), NFC() As Single
  Public pPA(), pPB1(), pPB2(), pPB3(), pPC(), pProtein(), SolP() As Single
  ''' <summary>
  ''' Protein, Fat, Ash, Calcium and Phosphorus are grams per feed. Their Total fields are the sums
  ''' over the ration.
  ''' </summary>
  Public PA(), PB1(), PB2(), PB3(), PC(), Protein(), Fat(), Ash(), Calcium(), Phosphorus() As Single
  Public TotalNDF, TotaleNDF, TotalCP, TotalForage As Single 'scalars
  Public TotalLigninDM, TotalLigninNDF As Single

  Public TotalProtein, TotalFat, TotalAsh, TotalNPN, TotalStarch, TotalNFC As Single
  Public TotalNDFIP, TotalADFIP As Single
  Public Total_Ca, Ca_Conc, Total_P, P_Conc As Single
  Public TotalCHO, TotalCA, TotalCB1, TotalCB2, TotalCC As Single
  Public TotalPA, TotalPB1, TotalPB2, TotalPB3, TotalPC As Single
  Public pTotalProtein, TotalSolP, SolPConc As Single
  Public LevelOfDMI, LevelOfNDF As Single
  Public DietaryNSC, ForageConc, CPConc, NDFConc, LigninDMConc, LigninNDFConc As Single
  Public AshConc, FatConc, eNDFConc, StarchConc, NPNConc, ADFIPConc, NDFIPConc As Single
  Public CHO_AConc, CHO_B1Conc, CHO_B2Conc, CHO_CConc As Single
  Public P_AConc, P_B1Conc, P_B2Conc, P_B3Conc, P_CConc As Single

  'rumen degradation
  Public pH, relY As Single
  ''' <summary>
  ''' Per-feed rumen results are rebuilt by ReDim on every RationDegradation call, so values from an
  ''' earlier ration never carry over.
  ''' </summary>
  Public Yld() As Single
  Public Yld_Adj() As Single
  Public Kd_Adj() As Single
  Public NDFI, CPI As Single       'intakes
  Public KpForage As Single        'Kp estimation of forages
  Public KpConc As Single          'Kp estimation of concentrates
  Public KpLiquid As Single        'Kp estimation of liquids
  Public CB2Conc, CCConc As Single
  Public Adj_Fact(), Kp() As Single
  ''' <summary>
  ''' RDP arrays are the grams of each protein fraction degraded in the rumen. RDPEP is their
  ''' peptide part (B1 + B2 + B3).
  ''' </summary>
  Public RDPA(), RDPB1(), RDPB2(), RDPB3(), RDPEP(), DIP() As Single
  Public TotalDIP, DIPConc As Single
  Public TotalRDPA, TotalRDPB1, TotalRDPB2, TotalRDPB3, TotalRDPEP As Single
  Public RDCA(), RDCB1(), RDCB2() As Single
  Public TotalRDCA, TotalRDCB1, TotalRDCB2 As Single
  Public RATIO, perIMP As Single
  Public Y_CA(), Y_CB1(), Y_CB2() As Single
  ''' <summary>
  ''' Bacterial mass in grams grown per feed. The _N arrays are 10% of that mass as nitrogen.
  ''' </summary>
  Public NFCBACT(), NFCBACT_N(), FCBACT(), FCBACT_N(), BACT(), BACT_N(), NAllowableBact() As Single
  Public PEPUP(), PEPUP_N() As Single
  Public Total_NFCBACT, Total_NFCBACT_N, Total_FCBACT, Total_FCBACT_N, Total_BACT, Total_BACT_N, Total_PEPUP, Total_PEPUP_N As Single

  ''' <summary>
  ''' REB arrays split the allowable bacterial mass into protein, cell wall, nucleic acid,
  ''' carbohydrate, fat and ash that leave the rumen.
  ''' </summary>
  Public REBTP(), REBCW(), REBNA(), REBCHO(), REBFAT(), REBASH() As Single
  Public TotalREBTP, TotalREBCW, TotalREBNA, TotalREBCHO, TotalREBFAT, TotalREBASH As Single

  'microbial composition
  Public MicroPA As Single = 0.09375
  ''' <summary>
  ''' MicroPA + MicroPB1 + MicroPC sum to 0.625. Dividing that by 6.25 gives the 0.1 nitrogen share
  ''' used for every BACT_N and N-requirement term.
  ''' </summary>
  Public MicroPB1 As Single = 0.375
  Public MicroPB2 As Single = 0
  Public MicroPB3 As Single = 0
  Public MicroPC As Single = 0.15625
  ''' <summary>
  ''' MicroCA + MicroCB1 (0.211) is the carbohydrate share of bacterial mass used for REBCHO.
  ''' </summary>
  Public MicroCA As Single = 0.1688
  Public MicroCB1 As Single = 0.0422
  Public MicroCB2 As Single = 0
  Public MicroCC As Single = 0

  'bacterial nitrogen
  Public LiqPsg, SolidPsg, SolidTurn, NSC_Rumen_Bact, LiqSurvival, LiqGrowth, UptakeCoef As Single
  Public NSC_Bact_Peptide_Uptake, HourlyRDPEP, DisappTime, PepUptake, PepPassage, PEPBAL, PEPBALper As Single
  Public NSC_Bact_Pep_N_Avail, NSC_Bact_Pep_N_Req, NSC_Bact_Pep_N_Diff, NSC_Diet_NH3, NSC_Bact_NH3 As Single
  Public NSC_Rum_Avail_NH3, NSC_Rum_Req_NH3, NSC_Rum_Diff_NH3, RecycledN As Single
  Public SC_Rum_Avail_NH3, SC_Rum_Req_NH3, SC_Rum_Diff_NH3 As Single
  Public Total_Bact_N_Avail, Total_Bact_N_Req, Total_Bact_N_Diff, RumenNBal, RumenNBalper As Single
  Public Bact_Urinary_N_Excess, TotalNAllowableBact As Single
  Public EFCBACT_Ratio(), EBACT_Ratio(), BactRed(), FCBactRed(), FCRed(), PRT_B3_Undegraded() As Single
  Public FC_RED_Ratio As Single

  'rumen escape
  Public REPB1(), REPB2(), REPB3(), REPA(), REPC() As Single
  Public TotalREPA, TotalREPB1, TotalREPB2, TotalREPB3, TotalREPC As Single
  Public RECA(), RECB1(), RECB2(), RECC() As Single
  Public TotalRECA, TotalRECB1, TotalRECB2, TotalRECC As Single
  Public DIGPB1(), DIGPB2(), DIGPB3(), DIGPA(), DIGCA(), DIGCB1(), DIGCB2() As Single
  Public TotalDIGPA, TotalDIGPB1, TotalDIGPB2, TotalDIGPB3, TotalDIGCA, TotalDIGCB1, TotalDIGCB2, TotalDIGCB3, TotalDIGFat, TotalDIGAsh As Single
  Public DIGPB1Conc, DIGPB2Conc, DIGPB3Conc, DIGPAConc As Single
  Public DIGCAConc, DIGCB1Conc, DIGCB2Conc, DIGFatConc, DIGAshConc As Single
  Public DIGFP(), DIGBTP(), DIGBNA(), DIGP(), DIGFC(), DIGBC(), DIGC(), REFAT() As Single
  Public DIGFF(), DIGBF(), DIGF() As Single
  Public FEPB3(), FEPC(), FEFP(), FECB1(), FECB2(), FECC(), FEFC(), FEFA(), FEFF() As Single
  Public TotalFEPB3, TotalFEPC, TotalFEFP, TotalFECB1, TotalFECB2, TotalFECC, TotalFEFC, TotalFEFA, TotalFEFF As Single

  Public FEBCW(), FEBCP(), FEBC(), FEBF(), FEBASH(), FEBACT() As Single
  Public TotalFEBCW, TotalFEBCP, TotalFEBC, TotalFEBF, TotalFEBASH, TotalFEBACT As Single

  Public FECHO(), IDM(), FEENGF(), FEENGA() As Single
  Public TotalFECHO, TotalIDM, TotalFEENGF, TotalFEENGA As Single

  Public FEENGP(), FEPROT(), FEFAT(), FEASH(), FETOTAL() As Single
  Public TotalFEENGP, TotalFEPROT, TotalFEFAT, TotalFEASH, FFA_FecalOutput As Single
  Public MPBact, MPFeed, MPConc, MP() As Single
  Public MPI As Single

  Public UndigOM, UndigCP, UndigCB1, UndigCB2, UndigCC, UndigCHO, UndigFat, UndigAsh, UndigTotal As Single
  Public MicroOM, MicroProtein, MicroCHOB1, MicroCHOB2, MicroCHOC, MicroCHO As Single
  Public MicroFat, MicroAsh, MicroTotal, EndoOM, EndoCP As Single
  Public EndoCHOB1, EndoCHOB2, EndoCHOC, EndoCHO, EndoFat, EndoAsh, EndoTotal As Single
  Public TotalFecalOM, TotalFecalCP, TotalFecalCHO, TotalFecalFat As Single
  Public TotalFecalAsh, TotalFecalOutput As Single

  'energy
  Public TDN_App(), Frac_TDN_App() As Single
  Public TDN_True(), Frac_TDN_True() As Single
  Public TotalAppTDN, TotalFracAppTDN, TotalTrueTDN, TotalFracTrueTDN As Single
  Public MEng(), MEng_Conc() As Single, MEI, TotalMEConc As Single
  Public NEl_Conc(), NEm_Conc(), NEg_Conc() As Single
  Public NEl(), NEg(), NEm_() As Single, TotalNEmConc, TotalNEgConc, TotalNElConc As Single

  'maintenance requirements
  Public TemperatureAdjustment, MaintenanceScale As Single
  Public NEmact, NEmhs, UreaCost, MEm, NEm_WO_ColdStress, MEm_WO_ColdStress As Single
  Public SurfaceArea, EfficiencyFactor, ConvectiveCoefficient, CoatInsulationBase, EnvironmentalIndex, HeatProduction, BaseInsulation, Itot, NEmcs, LCT As Single
  Public NEm_HeatStress As Single = 0
  Public NEm As Single
  Public MEMaint, MEIoverMEMaint, EffectiveNDFRequired As Single

  'lactation requirements
  Public NELact, NELact_per_kg, MELact_per_kg, MELact, NEPreg, NEc As Single
  Public MEc, MEPreg, GrowthEnergyEfficiency, MEGrowth, NEGrowth, RE, GainLossRateAdj, BodyWeightRatio, EVG As Single
  Public LWG, EBG, EBG_Fat, EBG_Protein, EBG_Water, LWG_Fat, LWG_Protein As Single
  Public LWG_Water, FBWc, METotal, MEBalance As Single

  Public NP_Dermal, NP_UEP, NP_FEP, NPMaint As Single
  Public MP_Dermal, MP_UEP, MP_FEP, MPMaint As Single
  Public NPLact, MPLact, MPLact_per_kg, ProteinRetentionFactor, NPPreg, MPPreg, MPGrowth, NPGrowth As Single
  Public MPTotal, MPBalance, ExcessMP_N, TotalNBal As Single

  Public CaMaint, PMaint, CaPreg, PPreg, CaLact, PLact, CaGrowth, PGrowth As Single
  Public Ca_Req, P_Req, Ca_Balance, P_Balance As Single

  'body reserves
  Public BCS_Next, EBW, EBW_AF, EBW_AP, EBW_TF, EBW_TP, SBW_AF, SBW_AP, TE, EBW_Next As Single
  Public EBW_TF_Next, EBW_TP_Next, EBW_AF_Next, EBW_AP_Next, SBW_Next, SBW_AF_Next, SBW_AP_Next As Single
  Public TE_Next, ER, LWC_per_deltaBCS, NE_per_kg_LWC, NE_per_kg_LWC_MJ, NP_per_deltaBCS, NP_per_kg_EBW As Single
  Public ME_per_kg_LWC, ME_per_kg_LWC_MJ, ME_per_deltaBCS, CS_Variation, DaysFor1BCSChange, DailyLWC As Single
  Public MJFrom1kgLoss, MJFrom1BCSLoss, McalFrom1kgLoss, McalFrom1BCSLoss, MilkFrom1kgLoss, MilkFrom1BCSLoss As Single
  Public MilkFromReservesLoss, MilkProteinFromReservesLoss As Single

  'digestibility
  Public TotalDM_per, TotalOM_per, RuminalNDF, TotalNDF_per, ApparentCP, TrueCP As Single
  Public TotalFat_per, TotalAsh_per, AppNDS, TrueNDS, TrueNDS_OM As Single

  'predicted intake
  Public PredDMI As Single

  ''' <summary>
  ''' Maintenance coefficient chosen per species (and Indigenous goats) before the basal NEm formula
  ''' uses it.
  ''' </summary>
  Private a1 As Single

#End Region

#Region "RationComputationConstants"

  Private Const M As Single = 1
  Private Const L As Single = 1
  ''' <summary>
  ''' km divides NELact to give MELact. The same 0.644 appears as a literal in the NE/ME conversions
  ''' of the maintenance and energy subs.
  ''' </summary>
  Private Const km As Single = 0.644
  Private Const kl As Single = 0.644
  Private Const kg_dry As Single = 0.6
  Private Const kg_lact As Single = 0.6
  ''' <summary>
  ''' NEc is divided by kpreg to give MEc, so a small efficiency gives a large ME cost of pregnancy.
  ''' </summary>
  Private Const kpreg As Single = 0.13
  ''' <summary>
  ''' Protein efficiencies: km_p for urinary and fecal endogenous protein, kg_p for growth, kpreg_p
  ''' for pregnancy.
  ''' </summary>
  Private Const km_p As Single = 0.67
  Private Const kg_p As Single = 0.7
  Private Const kpreg_p As Single = 0.7

  ''' <summary>
  ''' Share of the net protein lost with one BCS unit of reserves that is counted toward milk
  ''' protein.
  ''' </summary>
  Private Const NP_Res_Loss_to_NP As Single = 0.8

  ''' <summary>
  ''' FOM_CNCPS and FOM_IDM take endogenous fecal protein as 9% of IDM, while FOM_DMI uses 30 g per
  ''' kg fed. Only FOM_CNCPS also adds bacterial cell-wall protein to fecal protein.
  ''' </summary>
  Public Enum FOM_Mode_Enum
    FOM_CNCPS = 0
    FOM_IDM = 1
    FOM_DMI = 2
  End Enum
  Private m_FOM_Mode As FOM_Mode_Enum

  ''' <summary>
  ''' Selects the recycled-nitrogen equation in BacterialNitrogen. RecycledN_None sets recycling to
  ''' zero.
  ''' </summary>
  Public Enum RecycledN_Mode_Enum
    RecycledN_None = 0
    RecycledN_NRC1985 = 1
    RecycledN_ET2016 = 2
  End Enum
  Private m_RecycledN_Mode As RecycledN_Mode_Enum

#End Region

#Region "RationAnalysisComputations"

  ''' <summary>
  ''' This routine handles initial computations for all animals
  ''' </summary>
  Sub InitialComputations()

    If Me.DaysPreg > 0 Then
      ' Day 147 is treated as lambing, so DaysPreg 63 gives 12 weeks and 140 gives 1.
      ' MineralRequirements switches Ca and P rates at 5 weeks.
      Me.WeeksFromLambing = (147 - Me.DaysPreg) / 7.0
    Else
      Me.WeeksFromLambing = 0.0!
    End If

    ' Fat-corrected milk: 6.5% fat and 1.5 kg give (0.3688 + 0.631) × 1.5 ≈ 1.5 kg.
    Me.FCM = (0.3688 + 0.0971 * Me.MilkFatPercent) * Me.MilkYield

  End Sub

  Sub RationAnalysis()

    ' FeedCount is resynchronized here, so all later subs size their arrays from the actual
    ' ration. An empty ration gives ReDim(-1), which is a zero-length array.
    Me.FeedCount = Me.Ration.Count
    Me.DMI = 0

    ' ReDim without Preserve zeroes the arrays, so no value from a previous run survives.
    ReDim NDF(FeedCount - 1), eNDF(FeedCount - 1), CP(FeedCount - 1), Forage(FeedCount - 1), LigninDM(FeedCount - 1), LigninNDF(FeedCount - 1)
    ReDim pCHO(FeedCount - 1), pCA(FeedCount - 1), pCB1(FeedCount - 1), pCB2(FeedCount - 1), pCC(FeedCount - 1), pNFC(FeedCount - 1)
    ReDim CHO(FeedCount - 1), CA(FeedCount - 1), CB1(FeedCount - 1), CB2(FeedCount - 1), CC(FeedCount - 1), NFC(FeedCount - 1)
    ReDim pPA(FeedCount - 1), pPB1(FeedCount - 1), pPB2(FeedCount - 1), pPB3(FeedCount - 1), pPC(FeedCount - 1), pProtein(FeedCount - 1), SolP(FeedCount - 1)
    ReDim PA(FeedCount - 1), PB1(FeedCount - 1), PB2(FeedCount - 1), PB3(FeedCount - 1), PC(FeedCount - 1), Protein(FeedCount - 1), Fat(FeedCount - 1), Ash(FeedCount - 1), Calcium(FeedCount - 1), Phosphorus(FeedCount - 1)
    ' Totals accumulate with +=, so each has to be reset before the loop.
    Me.TotalNDF = 0
    Me.TotaleNDF = 0
    Me.TotalCP = 0
    Me.TotalForage = 0
    Me.TotalLigninDM = 0
    Me.TotalLigninNDF = 0
    Me.TotalProtein = 0
    Me.TotalSolP = 0
    Me.TotalFat = 0
    Me.TotalAsh = 0
    Me.Total_Ca = 0
    Me.Total_P = 0
    Me.TotalCA = 0
    Me.TotalCB1 = 0
    Me.TotalCB2 = 0
    Me.TotalCC = 0
    Me.TotalPA = 0
    Me.TotalPB1 = 0
    Me.TotalPB2 = 0
    Me.TotalPB3 = 0
    Me.TotalPC = 0
    Me.TotalNPN = 0
    Me.TotalNDFIP = 0
    Me.TotalADFIP = 0
    Me.TotalStarch = 0
    Me.TotalNFC = 0
    Me.TotalCHO = 0

    Dim Fd As clsFeed, Qty As Single

    ' i runs alongside the For Each so that QtyFed and the per-feed arrays are read at the same
    ' position as the current feed.
    Dim i As Integer = -1
    For Each Fd In Me.Ration 'load the feed list
      i += 1
      Qty = QtyFed.Item(i)

      Me.DMI += Qty

      ' Feed composition values are percentages of dry matter, so /100 × Qty gives kg. Example:
      ' NDF 40% of 1.2 kg is 0.48 kg.
      Me.NDF(i) = Fd.NDF / 100 * Qty
      Me.TotalNDF += Fd.NDF / 100 * Qty

      ' eNDF is a percentage of the feed's NDF, so it scales NDF(i) rather than Qty.
      Me.eNDF(i) = Fd.eNDF / 100 * Me.NDF(i)
      Me.TotaleNDF += Me.eNDF(i)

      Me.CP(i) = Fd.CP / 100 * Qty
      Me.TotalCP += Fd.CP / 100 * Qty

      Me.Forage(i) = Fd.Forage / 100 * Qty
      Me.TotalForage += Fd.Forage / 100 * Qty

      ' LigninDM scales lignin by the NDF fraction as well, while LigninNDF uses the lignin
      ' percentage directly.
      Me.LigninDM(i) = (Fd.Lignin / 100) * (Fd.NDF / 100) * Qty
      Me.TotalLigninDM += (Fd.Lignin / 100) * (Fd.NDF / 100) * Qty

      Me.LigninNDF(i) = (Fd.Lignin / 100) * Qty
      Me.TotalLigninNDF += (Fd.Lignin / 100) * Qty

      Me.SolP(i) = (Fd.SolP / 100) * Qty
      ' The soluble-protein and fibre-bound protein percentages are shares of CP, so the totals
      ' are kg of CP. NPN is a share of soluble protein, which is why it takes three factors.
      Me.TotalSolP += (Fd.SolP / 100) * (Fd.CP / 100) * Qty
      Me.TotalNPN += (Fd.NPN / 100) * (Fd.SolP / 100) * (Fd.CP / 100) * Qty
      Me.TotalNDFIP += (Fd.NDFIP / 100) * (Fd.CP / 100) * Qty
      Me.TotalADFIP += (Fd.ADFIP / 100) * (Fd.CP / 100) * Qty

      '******************************************************************************
      'Carbohydrate fractionation
      'Compute CHO (pCHO)
      If 100 - Fd.CP - Fd.Fat - Fd.Ash > 0 Then
        ' CHO is the rest of dry matter after CP, fat and ash. Example: CP 18, fat 3 and ash 9
        ' give 70%. A negative remainder is clamped to 0.
        Me.pCHO(i) = 100 - Fd.CP - Fd.Fat - Fd.Ash
      Else
        Me.pCHO(i) = 0
      End If

      'Compute CC (pCC)
      If (Fd.NDF * 0.01 * Fd.Lignin * 2.4) > 0 Then
        ' Unavailable fibre is lignin × 2.4 as a share of NDF. NDF 40 and lignin 5 give 40 × 0.01
        ' × 5 × 2.4 = 4.8% of DM.
        Me.pCC(i) = Fd.NDF * 0.01 * Fd.Lignin * 2.4
      Else
        Me.pCC(i) = 0
      End If

      'Compute CB2 (pCB2)
      If (Fd.NDF - ((Fd.NDFIP * 0.01) * Fd.CP)) - pCC(i) > 0 Then
        ' CB2 is NDF minus the protein bound to NDF minus CC. With NDFIP 20% of CP 18, this is 40
        ' − 3.6 − 4.8 = 31.6%.
        Me.pCB2(i) = Fd.NDF - ((Fd.NDFIP * 0.01) * Fd.CP) - pCC(i)
      Else
        Me.pCB2(i) = 0
      End If

      'Compute NFC (pNFC)
      If pCHO(i) - pCB2(i) - pCC(i) > 0 Then
        ' NFC is CHO minus the fibre fractions: 70 − 31.6 − 4.8 = 33.6% in the running example.
        Me.pNFC(i) = pCHO(i) - pCB2(i) - pCC(i)
      Else
        Me.pNFC(i) = 0
      End If

      ' TotalNFC and TotalStarch are in kg. Starch is a percentage of NFC, which is why it is
      ' scaled by pNFC.
      Me.TotalNFC += pNFC(i) / 100 * Qty
      Me.TotalStarch += ((Fd.Starch / 100) * (pNFC(i) / 100)) * Qty

      'Compute CB1 (pCB1)
      If Fd.Starch * (pNFC(i) / 100) > 0 Then
        ' With starch at 60% of NFC, CB1 = 60 × 0.336 = 20.16% of DM and CA gets the remaining
        ' 13.44%.
        Me.pCB1(i) = Fd.Starch * (pNFC(i) / 100)
      Else
        Me.pCB1(i) = 0
      End If

      'Compute CA (pCA)
      If (pNFC(i) - pCB1(i)) > 0 Then
        Me.pCA(i) = (pNFC(i) - pCB1(i))
      Else
        Me.pCA(i) = 0
      End If

      'convert to g and compute CHO total
      Me.CHO(i) = (pCHO(i) / 100) * Qty * 1000
      ' The fractions become grams per feed. Example: 13.44% CA on 1.2 kg is 161.28 g.
      Me.CA(i) = (pCA(i) / 100) * Qty * 1000
      Me.CB1(i) = (pCB1(i) / 100) * Qty * 1000
      Me.CB2(i) = (pCB2(i) / 100) * Qty * 1000
      Me.NFC(i) = (pNFC(i) / 100) * Qty * 1000
      Me.CC(i) = (pCC(i) / 100) * Qty * 1000

      Me.TotalCHO += Me.CHO(i)
      Me.TotalCA += Me.CA(i)
      Me.TotalCB1 += Me.CB1(i)
      Me.TotalCB2 += Me.CB2(i)
      Me.TotalCC += Me.CC(i)

      '******************************************************************************
      'Protein fractionation
      If Fd.NPN >= 0 Then
        ' PA is NPN as a share of soluble protein, which is itself a share of CP. NPN 50, SolP 30
        ' and CP 18 give 0.5 × 0.3 × 18 = 2.7% of DM. A negative NPN gives 0.
        Me.pPA(i) = Fd.NPN / 100 * Fd.SolP / 100 * Fd.CP
      Else
        Me.pPA(i) = 0
      End If

      If ((Fd.SolP / 100) * Fd.CP) - pPA(i) > 0 Then
        ' PB1 is soluble CP minus PA: 5.4 − 2.7 = 2.7% in the example.
        Me.pPB1(i) = ((Fd.SolP / 100) * Fd.CP) - pPA(i)
      Else
        Me.pPB1(i) = 0
      End If

      If (Fd.ADFIP * Fd.CP * 0.01) > 0 Then
        ' PC is the ADF-bound protein: ADFIP 5% of CP 18 gives 0.9%.
        Me.pPC(i) = Fd.ADFIP * Fd.CP * 0.01
      Else
        Me.pPC(i) = 0
      End If

      If ((Fd.NDFIP - Fd.ADFIP) * Fd.CP * 0.01) > 0 Then
        ' PB3 is the protein bound to NDF but not to ADF: (20 − 5) × 0.18 = 2.7%.
        Me.pPB3(i) = (Fd.NDFIP - Fd.ADFIP) * Fd.CP * 0.01
      Else
        Me.pPB3(i) = 0
      End If

      If (Fd.CP - pPA(i)) - pPB1(i) - pPB3(i) - pPC(i) > 0 Then
        ' PB2 is what remains of CP: 18 − 2.7 − 2.7 − 2.7 − 0.9 = 9.0%. It is clamped at 0 when
        ' the other fractions already exceed CP.
        Me.pPB2(i) = ((Fd.CP - pPA(i)) - pPB1(i) - pPB3(i) - pPC(i))
      Else
        Me.pPB2(i) = 0
      End If

      If (pPA(i) + pPB1(i) + pPB2(i) + pPB3(i) + pPC(i)) > 0 Then
        ' pProtein adds the clamped fractions, so it equals CP unless a clamp raised the sum above
        ' it. RationEnergy tests this sum against 100.
        Me.pProtein(i) = pPA(i) + pPB1(i) + pPB2(i) + pPB3(i) + pPC(i)
      Else
        Me.pProtein(i) = 0
      End If

      If (pPA(i) / 100 * Qty * 1000) > 0 Then
        ' Each protein fraction is converted to grams and negatives are dropped, so the gram
        ' totals stay non-negative.
        Me.PA(i) = pPA(i) / 100 * Qty * 1000
      Else
        Me.PA(i) = 0
      End If

      If (pPB1(i) / 100 * Qty * 1000) > 0 Then
        Me.PB1(i) = pPB1(i) / 100 * Qty * 1000
      Else
        Me.PB1(i) = 0
      End If

      If (pPB2(i) / 100 * Qty * 1000) > 0 Then
        Me.PB2(i) = pPB2(i) / 100 * Qty * 1000
      Else
        Me.PB2(i) = 0
      End If

      If (pPB3(i) / 100 * Qty * 1000) > 0 Then
        Me.PB3(i) = pPB3(i) / 100 * Qty * 1000
      Else
        Me.PB3(i) = 0
      End If

      If (pPC(i) / 100 * Qty * 1000) > 0 Then
        Me.PC(i) = pPC(i) / 100 * Qty * 1000
      Else
        Me.PC(i) = 0
      End If

      If (pProtein(i) / 100 * Qty * 1000) > 0 Then
        Me.Protein(i) = pProtein(i) / 100 * Qty * 1000
      Else
        Me.Protein(i) = 0
      End If

      Me.TotalProtein += Me.Protein(i)
      Me.TotalPA += Me.PA(i)
      Me.TotalPB1 += Me.PB1(i)
      Me.TotalPB2 += Me.PB2(i)
      Me.TotalPB3 += Me.PB3(i)
      Me.TotalPC += Me.PC(i)

      '******************************************************************************
      'fats and ash

      If Fd.Fat / 100 * Qty * 1000 > 0 Then
        ' Fat and ash in grams are clamped at zero. Calcium and phosphorus below are converted the
        ' same way without a clamp.
        Me.Fat(i) = Fd.Fat / 100 * Qty * 1000
      Else
        Me.Fat(i) = 0
      End If

      Me.TotalFat += Me.Fat(i)

      If (Fd.Ash / 100 * Qty * 1000) > 0 Then
        Me.Ash(i) = Fd.Ash / 100 * Qty * 1000
      Else
        Me.Ash(i) = 0
      End If

      Me.TotalAsh += Me.Ash(i)

      ' Ca and P are summed in grams. MineralRequirements subtracts its requirements from these
      ' totals.
      Me.Calcium(i) = Fd.Ca / 100 * Qty * 1000
      Me.Total_Ca += Me.Calcium(i)
      Me.Phosphorus(i) = Fd.P / 100 * Qty * 1000
      Me.Total_P += Me.Phosphorus(i)

    Next Fd

    'dietary mineral content
    Me.Ca_Conc = Me.Total_Ca / 1000 * 100 / Me.DMI
    ' Mineral concentrations are percentages of DM. RunComputations returns before this point when
    ' the quantities fed sum to zero, so DMI is nonzero on that path.
    Me.P_Conc = Me.Total_P / 1000 * 100 / Me.DMI

    'dietary crude protein concentration
    If Me.DMI > 0 Then
      ' Protein grams → kg → percent of DMI. This percentage drives the recycled-N equations.
      Me.pTotalProtein = Me.TotalProtein / 1000 / Me.DMI * 100
    Else
      Me.pTotalProtein = 0
    End If

    If Me.SBW > 0 Then
      ' Intake and NDF are taken as a percentage of full body weight. LevelOfNDF sets the forage
      ' passage rate in RationDegradation.
      Me.LevelOfDMI = (((Me.DMI) / Me.FBW) * 100)
      Me.LevelOfNDF = (((Me.TotalNDF) / Me.FBW) * 100)
    Else
      Me.LevelOfDMI = 0
      Me.LevelOfNDF = 0
    End If

    If Me.DMI > 0 Then
      'diet and feed contents
      Me.DietaryNSC = ((Me.TotalCA + Me.TotalCB1) / (Me.DMI * 1000)) * 100
      Me.ForageConc = (Me.TotalForage / Me.DMI) * 100
      Me.CPConc = (Me.TotalCP / Me.DMI) * 100
      Me.NDFConc = (Me.TotalNDF / Me.DMI) * 100
      Me.LigninDMConc = (Me.TotalLigninDM * 100 / Me.DMI)
      Me.LigninNDFConc = (Me.TotalLigninDM * 100 / Me.TotalNDF)
      Me.AshConc = ((Me.TotalAsh / 1000) / Me.DMI) * 100
      Me.FatConc = ((Me.TotalFat / 1000) / Me.DMI) * 100
      Me.eNDFConc = (Me.TotaleNDF / Me.TotalNDF) * 100
      Me.StarchConc = (Me.TotalStarch / Me.TotalNFC) * 100
    Else
      Me.DietaryNSC = 0
      Me.ForageConc = 0
      Me.CPConc = 0
      Me.NDFConc = 0
      Me.LigninDMConc = 0
      Me.LigninNDFConc = 0
      Me.AshConc = 0
      Me.FatConc = 0
      Me.eNDFConc = 0
      Me.StarchConc = 0
    End If

    If Me.TotalCP > 0 Then
      ' Soluble, NDF-bound and ADF-bound protein are expressed as percentages of total CP, and NPN
      ' as a percentage of soluble protein.
      Me.SolPConc = ((Me.TotalSolP / Me.TotalCP) * 100)
      Me.NDFIPConc = ((Me.TotalNDFIP / Me.TotalCP) * 100)
      Me.ADFIPConc = ((Me.TotalADFIP / Me.TotalCP) * 100)
      If Me.TotalSolP > 0 Then
        Me.NPNConc = ((Me.TotalNPN / Me.TotalSolP) * 100)
      End If
    Else
      Me.NPNConc = 0
      Me.NDFIPConc = 0
      Me.ADFIPConc = 0
      Me.SolPConc = 0
    End If

  End Sub
#End Region

#Region "RationDegradationComputations"

  Sub RationDegradation()
    '**** Degradability constants ****************
    Dim KdXSG As Single = 0.05
    ' KuSG_CHO_B2 and YptSG_ChP are reduced later for low-eNDF diets, but Yld below is computed
    ' first, with the unreduced values.
    Dim KmuSG As Single = 0.15
    Dim KuSG_CHO_B2 As Single = 0.4
    Dim YptSG_ChP As Single = 0.4             'Allowable production in the rumen

    'Initialize vectors
    ReDim Yld(FeedCount - 1), Yld_Adj(FeedCount - 1), Kd_Adj(FeedCount - 1)
    ReDim Adj_Fact(FeedCount - 1), Kp(FeedCount - 1)
    ReDim RDPA(FeedCount - 1), RDPB1(FeedCount - 1), RDPB2(FeedCount - 1), RDPB3(FeedCount - 1), RDPEP(FeedCount - 1), DIP(FeedCount - 1)
    ReDim RDCA(FeedCount - 1), RDCB1(FeedCount - 1), RDCB2(FeedCount - 1)

    'y_CA, y_CB1 and y_CB2
    ReDim Y_CA(FeedCount - 1), Y_CB1(FeedCount - 1), Y_CB2(FeedCount - 1)

    '**************************************
    'rumen model yield correction

    If Me.DMI > 0 Then
      If Me.TotaleNDF / Me.DMI < 0.245 Then
        ' pH rises linearly with the eNDF share of DM up to 0.245, where 5.425 + 4.229 × 0.245 ≈
        ' 6.46 meets the fixed value. A share of 0.15 gives pH 6.06.
        Me.pH = 5.425 + 4.229 * (Me.TotaleNDF / Me.DMI)
      Else
        Me.pH = 6.46!
      End If
    Else
      Me.pH = 6.46!
    End If

    If Me.pH >= 5.7 Then
      ' Relative yield falls as pH nears 5.7: pH 6.46 gives about 0.99. Below 5.7 the power of a
      ' negative base would be undefined, so relY is set to 1, and Kd_Adj is zeroed instead.
      Me.relY = (1 - (Math.Exp(-5.624 * ((pH - 5.7) ^ 0.909)))) / 0.9968
    Else
      Me.relY = 1
    End If

    Dim i As Integer = -1
    For Each Fd As clsFeed In Me.Ration 'degradation parameters as a function of pH

      i += 1

      If Fd.CHO_B2 > 0 Then
        If 1 / ((KdXSG / (Fd.CHO_B2 / 100 - (KdXSG * KuSG_CHO_B2))) + (1 / KuSG_CHO_B2)) > 0 Then
          ' Fibre yield from the CB2 rate (percent per hour, /100). CHO_B2 = 6 gives 1/(0.05/0.04
          ' + 2.5) ≈ 0.267. Rates at or below 2 make the inner denominator non-positive, and the
          ' clamp then gives 0.
          Me.Yld(i) = 1 / ((KdXSG / (Fd.CHO_B2 / 100 - (KdXSG * KuSG_CHO_B2))) + (1 / KuSG_CHO_B2))
        Else
          Me.Yld(i) = 0
        End If
      Else
        Me.Yld(i) = 0
      End If

      If (Me.relY * Me.Yld(i)) > 0 Then
        Me.Yld_Adj(i) = (Me.relY * Me.Yld(i))
      Else
        Me.Yld_Adj(i) = 0
      End If

      '************ Adjust Kd for low pH ****************************************

      If pH < 5.7 Then
        Me.Kd_Adj(i) = 0
      Else
        ' b and c depend on pH. At pH 6.46, b ≈ 0.0537 and c ≈ 0.380.
        Dim b As Single = 0.1409 - (0.0135 * pH)
        Dim c As Single = -0.1058 + (0.0752 * pH)
        ' The pH-adjusted fibre rate is capped at the feed's own CHO_B2. With Yld_Adj 0.264 at pH
        ' 6.46 the formula gives about 6.7, so a feed with rate 6 keeps 6.
        If (((b * Me.Yld_Adj(i) * c) / (c - Me.Yld_Adj(i)) + (b * c)) * 100) < Fd.CHO_B2 Then
          Me.Kd_Adj(i) = (((b * Me.Yld_Adj(i) * c) / (c - Me.Yld_Adj(i)) + (b * c)) * 100)
        Else
          Me.Kd_Adj(i) = Fd.CHO_B2
        End If
      End If

    Next Fd

    'NDF and CP intakes
    Me.NDFI = Me.DMI * (Me.NDFConc / 100)
    ' These equal TotalNDF and TotalCP in kg, rebuilt from the concentrations.
    Me.CPI = Me.DMI * (Me.CPConc / 100)

    'CHO B2 (CB2) and CC concentration in the NDF
    If Me.NDFI > 0 Then
      ' Grams of CB2 and CC become kg and are expressed as a percentage of NDF intake.
      Me.CB2Conc = Me.TotalCB2 / 1000 / Me.NDFI * 100
      Me.CCConc = Me.TotalCC / 1000 / Me.NDFI * 100
    Else
      CB2Conc = 0
      CCConc = 0
    End If

    '************* Pass Rate ******************************************************

    Me.KpForage = 1.82 * (Me.LevelOfNDF ^ 0.4) * Math.Exp(0.046 * CPConc)

    'Kp for concentrates
    Me.KpConc = Math.Max(1.572 * KpForage - 0.925, 0)

    ' Passage rates in percent per hour: KpForage = 1.82 × LevelOfNDF^0.4 × exp(0.046 × CPConc). A
    ' LevelOfNDF of 1 and CPConc of 15 give about 3.63, then KpConc ≈ 4.78 and KpLiquid ≈ 8.18.
    ' Both derived rates are floored at 0.
    Me.KpLiquid = Math.Max(0.976 * KpConc + 3.516, 0)

    'adjusted passage rate of each ration component
    i = -1
    For Each Fd As clsFeed In Me.Ration

      i += 1
      ' Forages start from KpForage and other feeds from KpConc. The factor falls as eNDF × NDF
      ' rises: eNDF 90 and NDF 50 give 1/(0.45 + 0.7) ≈ 0.87, so Kp ≈ 3.16.
      If Fd.Forage > 0 Then
        Me.Adj_Fact(i) = 1 / ((Fd.eNDF / 100 * (Fd.NDF / 100)) + 0.7)
        Me.Kp(i) = Me.KpForage * Me.Adj_Fact(i)
      Else
        Me.Adj_Fact(i) = 1 / ((Fd.eNDF / 100 * (Fd.NDF / 100)) + 0.9)
        Me.Kp(i) = Me.KpConc * Adj_Fact(i)
      End If

    Next Fd

    Me.TotalDIP = 0
    Me.TotalRDPA = 0
    Me.TotalRDPB1 = 0
    Me.TotalRDPB2 = 0
    Me.TotalRDPB3 = 0
    Me.TotalRDPEP = 0
    ' Collects Kp weighted by kg fed. It is divided by DMI after the loop.
    Dim kpforage1 As Single = 0

    i = -1
    For Each Fd As clsFeed In Me.Ration

      i += 1

      ' The degraded share of each fraction is kd/(kd + kp), with both in percent per hour. 100 g
      ' of B2 with kd 10 and Kp 5 gives 66.7 g degraded. When kd and kp are both zero the ratio is
      ' NaN, which fails the > 0 test and gives 0.
      If Me.PA(i) * (Fd.Protein_A / (Fd.Protein_A + Me.Kp(i))) > 0 Then
        Me.RDPA(i) = Me.PA(i) * (Fd.Protein_A / (Fd.Protein_A + Me.Kp(i)))
      Else
        Me.RDPA(i) = 0
      End If

      If Me.PB1(i) * (Fd.Protein_B1 / (Fd.Protein_B1 + Me.Kp(i))) > 0 Then
        Me.RDPB1(i) = Me.PB1(i) * (Fd.Protein_B1 / (Fd.Protein_B1 + Me.Kp(i)))
      Else
        Me.RDPB1(i) = 0
      End If

      If Me.PB2(i) * (Fd.Protein_B2 / (Fd.Protein_B2 + Me.Kp(i))) > 0 Then
        Me.RDPB2(i) = Me.PB2(i) * (Fd.Protein_B2 / (Fd.Protein_B2 + Me.Kp(i)))
      Else
        Me.RDPB2(i) = 0
      End If

      If Me.PB3(i) * (Fd.Protein_B3 / (Fd.Protein_B3 + Me.Kp(i))) > 0 Then
        Me.RDPB3(i) = Me.PB3(i) * (Fd.Protein_B3 / (Fd.Protein_B3 + Me.Kp(i)))
      Else
        Me.RDPB3(i) = 0
      End If

      If RDPB1(i) + RDPB2(i) + RDPB3(i) > 0 Then
        ' Peptides are the degraded B fractions. A is kept apart because it is treated as ammonia
        ' in BacterialNitrogen.
        Me.RDPEP(i) = Me.RDPB1(i) + Me.RDPB2(i) + Me.RDPB3(i)
      Else
        Me.RDPEP(i) = 0
      End If

      If Me.Protein(i) > 0 Then
        ' DIP is set only for feeds with protein. Its total sets DIPConc as a percentage of CP.
        Me.DIP(i) = Me.RDPA(i) + Me.RDPEP(i)
      Else
        Me.DIP(i) = 0
      End If

      Me.TotalDIP += Me.DIP(i)

      Me.TotalRDPA += Me.RDPA(i)
      Me.TotalRDPB1 += Me.RDPB1(i)
      Me.TotalRDPB2 += Me.RDPB2(i)
      Me.TotalRDPB3 += Me.RDPB3(i)
      Me.TotalRDPEP += Me.RDPEP(i)

      ' Accumulates the intake-weighted Kp that is averaged after the carbohydrate loop.
      kpforage1 = kpforage1 + Me.Kp(i) * Me.QtyFed.Item(i)

    Next Fd

    ' DIP grams against CP kg × 1000, giving a percentage of CP.
    Me.DIPConc = (Me.TotalDIP / (Me.TotalCP * 1000)) * 100

    '***************************************************************************
    'Rumen Carbohydrate degradation
    Me.TotalRDCA = 0
    Me.TotalRDCB1 = 0
    Me.TotalRDCB2 = 0

    i = -1
    For Each Fd As clsFeed In Me.Ration

      i += 1

      If Me.CA(i) * (Fd.CHO_A / (Fd.CHO_A + Me.Kp(i))) > 0 Then
        Me.RDCA(i) = Me.CA(i) * (Fd.CHO_A / (Fd.CHO_A + Me.Kp(i)))
      Else
        Me.RDCA(i) = 0
      End If

      If Me.CB1(i) * (Fd.CHO_B1 / (Fd.CHO_B1 + Me.Kp(i))) > 0 Then
        Me.RDCB1(i) = Me.CB1(i) * (Fd.CHO_B1 / (Fd.CHO_B1 + Me.Kp(i)))
      Else
        Me.RDCB1(i) = 0
      End If

      ' CB2 uses the pH-adjusted Kd_Adj rather than the feed's own rate, so below pH 5.7 no fibre
      ' is degraded in the rumen.
      If Me.CB2(i) * (Me.Kd_Adj(i) / (Me.Kd_Adj(i) + Me.Kp(i))) > 0 Then
        Me.RDCB2(i) = Me.CB2(i) * (Me.Kd_Adj(i) / (Me.Kd_Adj(i) + Me.Kp(i)))
      Else
        Me.RDCB2(i) = 0
      End If

      Me.TotalRDCA += Me.RDCA(i)
      Me.TotalRDCB1 += Me.RDCB1(i)
      Me.TotalRDCB2 += Me.RDCB2(i)

    Next Fd

    '****************************************************

    Me.CHO_AConc = 0
    Me.CHO_B1Conc = 0
    Me.CHO_B2Conc = 0
    Me.P_AConc = 0
    Me.P_B1Conc = 0
    Me.P_B2Conc = 0
    Me.P_B3Conc = 0

    ' Intake-weighted mean Kp. Example: 1 kg at Kp 3 and 0.5 kg at Kp 5 give (3 + 2.5)/1.5 ≈ 3.67.
    kpforage1 = kpforage1 / Me.DMI

    ' Back-solves a pooled rate from the degraded share f = kd/(kd + kp), so kd = f × kp/(1 − f).
    ' f = 0.6 with kp 3.67 gives about 5.5.
    Me.CHO_AConc = ((Me.TotalRDCA / Me.TotalCA)) * kpforage1 / (1 - (Me.TotalRDCA / Me.TotalCA))
    Me.CHO_B1Conc = ((Me.TotalRDCB1 / Me.TotalCB1)) * kpforage1 / (1 - (Me.TotalRDCB1 / Me.TotalCB1))
    Me.CHO_B2Conc = ((Me.TotalRDCB2 / Me.TotalCB2)) * kpforage1 / (1 - (Me.TotalRDCB2 / Me.TotalCB2))

    Me.P_AConc = ((Me.TotalRDPA / Me.TotalPA)) * kpforage1 / (1 - (Me.TotalRDPA / Me.TotalPA))
    Me.P_B1Conc = ((Me.TotalRDPB1 / Me.TotalPB1)) * kpforage1 / (1 - (Me.TotalRDPB1 / Me.TotalPB1))
    Me.P_B2Conc = ((Me.TotalRDPB2 / Me.TotalPB2)) * kpforage1 / (1 - (Me.TotalRDPB2 / Me.TotalPB2))
    Me.P_B3Conc = ((Me.TotalRDPB3 / Me.TotalPB3)) * kpforage1 / (1 - (Me.TotalRDPB3 / Me.TotalPB3))

    'Reduce the microbial yield constants when the diet is low in effective NDF
    If Me.DMI > 0 Then
      ' Below 20% eNDF both constants lose 2.5% per missing point. At 12% eNDF the factor is 1 − 8
      ' × 0.025 = 0.8, so KuSG becomes 0.32.
      If Me.TotaleNDF / Me.DMI < 0.2 Then
        KuSG_CHO_B2 = KuSG_CHO_B2 * (1 - ((20 - ((Me.TotaleNDF / Me.DMI) * 100)) * 0.025))
        YptSG_ChP = YptSG_ChP * (1 - ((20 - ((Me.TotaleNDF / Me.DMI) * 100)) * 0.025))
      End If
      ' Floors keep the reduced constants non-negative. With no intake both are zero, which zeroes
      ' the CA and CB2 yields below.
      If KuSG_CHO_B2 < 0 Then KuSG_CHO_B2 = 0
      If YptSG_ChP < 0 Then YptSG_ChP = 0
    Else
      KuSG_CHO_B2 = 0
      YptSG_ChP = 0
    End If

    Me.RATIO = 0
    '******************************************************************************

    If Me.TotalRDCA + Me.TotalRDCB1 + Me.TotalRDPEP > 0 Then
      ' Peptide share of degraded peptides plus degraded NFC. It is capped at 0.18 just below.
      Me.RATIO = Me.TotalRDPEP / (Me.TotalRDCA + Me.TotalRDCB1 + Me.TotalRDPEP)
    Else
      Me.RATIO = 0
    End If

    If Me.RATIO > 0.18 Then Me.RATIO = 0.18
    If Me.RATIO > 0 Then
      ' perIMP = e^1.942 × (100 × RATIO)^0.404. At the 0.18 cap this is about 22.4, which raises
      ' NFC yields by 22.4%.
      Me.perIMP = Math.Exp((0.404 * Math.Log((Me.RATIO * 100))) + 1.942)
    Else
      perIMP = 0
    End If

    '**************************************
    'Compute the yields
    i = -1
    For Each Fd As clsFeed In Me.Ration

      i += 1

      If Fd.CHO_A = 0 Or YptSG_ChP = 0 Then
        Me.Y_CA(i) = 0
      Else
        ' NFC yield from the feed's CA rate. With CHO_A 300, 1/(0.15/3 + 2.5) ≈ 0.392, then ×
        ' 1.224 at the perIMP cap ≈ 0.48.
        Me.Y_CA(i) = (1 / ((KmuSG / (Fd.CHO_A / 100)) + (1 / YptSG_ChP))) * (1 + (Me.perIMP * 0.01))
      End If

      If Fd.CHO_B1 = 0 Then
        Me.Y_CB1(i) = 0
      Else
        ' With YptSG_ChP at zero, 1/0 is Infinity in floating point, so the yield still comes out
        ' as 0.
        Me.Y_CB1(i) = ((1 / ((KmuSG / (Fd.CHO_B1 / 100)) + (1 / YptSG_ChP))) * (1 + (Me.perIMP * 0.01)))
      End If

      'Cellulolytics (CB2)
      If Me.Kd_Adj(i) = 0 Then
        Me.Y_CB2(i) = 0
      Else
        ' Fibre-bacteria yield uses the pH-adjusted rate and the possibly reduced KuSG_CHO_B2. A
        ' zero Kd_Adj yields nothing.
        Me.Y_CB2(i) = 1 / ((KdXSG / (Me.Kd_Adj(i) / 100)) + (1 / KuSG_CHO_B2))
      End If

    Next Fd

    '***********************************************************************
    'Microbial growth on non-fibre and fibre carbohydrates

    Me.NFCBACT = New Single(FeedCount - 1) {}
    Me.NFCBACT_N = New Single(FeedCount - 1) {}
    Me.FCBACT = New Single(FeedCount - 1) {}
    Me.FCBACT_N = New Single(FeedCount - 1) {}
    Me.BACT = New Single(FeedCount - 1) {}
    Me.BACT_N = New Single(FeedCount - 1) {}
    Me.NAllowableBact = New Single(FeedCount - 1) {}
    Me.Total_NFCBACT = 0
    Me.Total_NFCBACT_N = 0
    Me.Total_FCBACT = 0
    Me.Total_FCBACT_N = 0
    Me.Total_BACT = 0
    Me.Total_BACT_N = 0
    Me.Total_PEPUP = 0
    Me.Total_PEPUP_N = 0

    For i = 0 To Me.FeedCount - 1
      ' Bacterial grams are yield × degraded grams, and N is 10% of that. 0.48 × 100 g of CA gives
      ' 48 g bacteria and 4.8 g N.
      Me.NFCBACT(i) = Me.Y_CA(i) * RDCA(i) + Me.Y_CB1(i) * RDCB1(i)
      Me.NFCBACT_N(i) = 0.1 * Me.NFCBACT(i)

      Me.FCBACT(i) = Me.Y_CB2(i) * RDCB2(i)
      Me.FCBACT_N(i) = 0.1 * Me.FCBACT(i)

      Me.BACT(i) = Me.NFCBACT(i) + Me.FCBACT(i)
      Me.BACT_N(i) = 0.1 * Me.BACT(i)

      ' Starts equal to BACT. RuminalDeficiencyAdjustment may replace it before the microbial
      ' escape loop reads it.
      Me.NAllowableBact(i) = Me.BACT(i)

      Me.Total_NFCBACT += Me.NFCBACT(i)
      Me.Total_NFCBACT_N += Me.NFCBACT_N(i)
      Me.Total_FCBACT += Me.FCBACT(i)
      Me.Total_FCBACT_N += Me.FCBACT_N(i)
      Me.Total_BACT += Me.BACT(i)
      Me.Total_BACT_N += Me.BACT_N(i)
    Next

    ' Needs the totals just summed. It can call RuminalDeficiencyAdjustment, which changes BACT,
    ' RDCB2, RDPB3 and NAllowableBact, so the escape split below sees the adjusted values.
    Me.BacterialNitrogen()

    '******************************************************************************
    'Rumen Escape of microbial nutrients
    ReDim Me.REBTP(FeedCount - 1), Me.REBCW(FeedCount - 1), Me.REBNA(FeedCount - 1), Me.REBCHO(FeedCount - 1), Me.REBFAT(FeedCount - 1), Me.REBASH(FeedCount - 1)
    Me.TotalREBTP = 0
    Me.TotalREBCW = 0
    Me.TotalREBNA = 0
    Me.TotalREBCHO = 0
    Me.TotalREBFAT = 0
    Me.TotalREBASH = 0

    For i = 0 To Me.FeedCount - 1
      'microbial protein
      Me.REBTP(i) = MicroPB1 * NAllowableBact(i)
      ' Each feed's allowable bacteria split by the Micro fractions. 48 g gives 18 g true protein,
      ' 7.5 g cell wall and 4.5 g nucleic acid.
      Me.REBCW(i) = MicroPC * NAllowableBact(i)
      Me.REBNA(i) = MicroPA * NAllowableBact(i)

      'microbial carbohydrate and lipid
      Me.REBCHO(i) = (MicroCA * NAllowableBact(i)) + (MicroCB1 * NAllowableBact(i))
      ' Bacterial fat is fixed at 12% and ash at 4.4% of bacterial mass.
      Me.REBFAT(i) = 0.12 * NAllowableBact(i)

      'microbial ash
      Me.REBASH(i) = 0.044 * NAllowableBact(i)

      Me.TotalREBTP += Me.REBTP(i)
      Me.TotalREBCW += Me.REBCW(i)
      Me.TotalREBNA += Me.REBNA(i)
      Me.TotalREBCHO += Me.REBCHO(i)
      Me.TotalREBFAT += Me.REBFAT(i)
      Me.TotalREBASH += Me.REBASH(i)
    Next

  End Sub

#End Region

#Region "Bacterial Nitrogen Computations"

  Sub BacterialNitrogen()

    'hourly turnover of solid feed
    Me.SolidPsg = Me.KpForage / 100
    ' KpForage of 3.63 (%/h) gives a solid turnover of about 27.5 hours. A zero KpForage makes
    ' this infinite, which is why NSC_Rumen_Bact checks KpForage > 0.
    Me.SolidTurn = 1 / SolidPsg

    'hourly turnover of liquid
    Me.LiqPsg = Me.KpLiquid
    ' LiqPsg stays in percent per hour. KpLiquid 8.18 leaves 0.918 per hour, so LiqGrowth ≈ 1.089.
    Me.LiqSurvival = 1 - (Me.LiqPsg / 100)
    If Me.LiqPsg > 0 Then
      Me.LiqGrowth = 1 / Me.LiqSurvival
    Else
      Me.LiqGrowth = 0
    End If

    Me.UptakeCoef = 7

    If Me.KpForage > 0 Then
      ' Standing mass of NFC bacteria: daily growth per hour multiplied by the solid turnover
      ' time.
      Me.NSC_Rumen_Bact = Me.Total_NFCBACT / 24 * Me.SolidTurn
    Else
      Me.NSC_Rumen_Bact = 0
    End If

    ' Peptides are taken up at 7% of that mass per hour.
    Me.NSC_Bact_Peptide_Uptake = Me.NSC_Rumen_Bact * Me.UptakeCoef * 0.01
    Me.HourlyRDPEP = Me.TotalRDPEP / 24

    If Me.HourlyRDPEP > 0 And Me.NSC_Bact_Peptide_Uptake > 0 And Me.LiqGrowth > 1 Then
      ' Financial.NPer with no present value solves (1 + r)^n = 1 + HourlyRDPEP × r / uptake,
      ' where r is per second. The seconds it returns are divided by 3600 to give hours. The guard
      ' keeps r positive and the uptake nonzero.
      Me.DisappTime = ((NPer((Me.LiqGrowth - 1) / 3600, -1 * (Me.NSC_Bact_Peptide_Uptake / 3600), 0, Me.HourlyRDPEP)) / 3600)
    Else
      Me.DisappTime = 0
    End If

    'Peptide uptake and passage
    If Me.NSC_Bact_Peptide_Uptake * Me.DisappTime > Me.HourlyRDPEP Then
      ' Uptake over DisappTime is capped at the hourly supply, and whatever is not taken up passes
      ' out.
      Me.PepUptake = Me.HourlyRDPEP
    Else
      Me.PepUptake = Me.NSC_Bact_Peptide_Uptake * Me.DisappTime
    End If

    ' Passage is the untaken part of hourly peptides, floored at zero.
    Me.PepPassage = Me.HourlyRDPEP - Me.PepUptake
    If Me.PepPassage < 0 Then Me.PepPassage = 0

    ' Both hourly figures are turned back into daily grams.
    Me.PepUptake = Me.PepUptake * 24
    Me.PepPassage = Me.PepPassage * 24

    'peptide bacterial N uptake efficiency
    Me.PEPBAL = (Me.PepUptake / 6.25) - (0.66 * Me.Total_NFCBACT_N)
    ' PEPBAL compares peptide N with 66% of NFC bacterial N, and PEPBALper gives the same
    ' comparison as a percentage of that target.
    Me.PEPBALper = (1 + (Me.PEPBAL / (0.66 * Me.Total_NFCBACT_N))) * 100

    'NFC bacterial N balance
    Me.NSC_Bact_Pep_N_Avail = Me.PepUptake / 6.25
    ' NFC bacteria need 2/3 of their N from peptides: 2/3 × mass × 0.625/6.25. 48 g of bacteria
    ' gives 3.2 g N.
    Me.NSC_Bact_Pep_N_Req = ((2 / 3) * Me.Total_NFCBACT) * 0.625 / 6.25
    Me.NSC_Bact_Pep_N_Diff = Me.NSC_Bact_Pep_N_Avail - Me.NSC_Bact_Pep_N_Req
    ' Only surplus peptide N becomes ammonia available to bacteria.
    If Me.NSC_Bact_Pep_N_Diff > 0 Then
      Me.NSC_Bact_NH3 = Me.NSC_Bact_Pep_N_Diff
    Else
      Me.NSC_Bact_NH3 = 0
    End If

    ' The mode decides how much urea N returns to the rumen. The RecycledN_NRC1985 branch uses
    ' (121.7 − 12.01 × CP% + 0.3235 × CP%²)% of N intake, so CP 15% gives about 14.3% of
    ' TotalProtein/6.25.
    If Sheep.recycledN_mode = RecycledN_Mode_Enum.RecycledN_None Then
      Me.RecycledN = 0
    ElseIf Sheep.recycledN_mode = RecycledN_Mode_Enum.RecycledN_NRC1985 Then
      'NRC (1985)
      Me.RecycledN = Math.Max(0, ((121.7 - (12.01 * Me.pTotalProtein) + (0.3235 * Me.pTotalProtein ^ 2)) / 100) * (Me.TotalProtein / 6.25))
    ElseIf Sheep.recycledN_mode = RecycledN_Mode_Enum.RecycledN_ET2016 Then
      ' The RecycledN_ET2016 branch multiplies an exponentially falling share by (1.192 × CP% ×
      ' DMI − 11.98) and floors the result at zero.
      Me.RecycledN = Math.Max(0, (-0.1113 + (0.966 * Math.Exp(-0.0616 * Me.pTotalProtein))) * ((1.192 * Me.pTotalProtein * Me.DMI) - 11.98))
    End If

    ' Degraded A protein counts directly as ammonia N.
    Me.NSC_Diet_NH3 = Me.TotalRDPA / 6.25

    Me.NSC_Rum_Avail_NH3 = Me.NSC_Bact_NH3 + Me.NSC_Diet_NH3 + (Me.RecycledN)
    ' NFC bacteria take the remaining 0.34 of their N from ammonia. Any excess is passed on to the
    ' fibre fermenters.
    Me.NSC_Rum_Req_NH3 = 0.34 * Me.Total_NFCBACT * 0.625 / 6.25
    Me.NSC_Rum_Diff_NH3 = Me.NSC_Rum_Avail_NH3 - Me.NSC_Rum_Req_NH3
    If Me.NSC_Rum_Diff_NH3 > 0 Then
      ' Fibre bacteria get only the NFC ammonia surplus. Their need is 10% of their mass
      ' (0.625/6.25).
      Me.SC_Rum_Avail_NH3 = Me.NSC_Rum_Diff_NH3
    Else
      Me.SC_Rum_Avail_NH3 = 0
    End If

    'Rumen N requirements of SC fermentors
    Me.SC_Rum_Req_NH3 = 0.625 * Me.Total_FCBACT / 6.25

    'Rumen N balance
    Me.SC_Rum_Diff_NH3 = Me.SC_Rum_Avail_NH3 - Me.SC_Rum_Req_NH3

    'Total N available for bacteria
    Me.Total_Bact_N_Avail = Me.NSC_Bact_Pep_N_Avail + Me.NSC_Diet_NH3 + Me.RecycledN

    'Total N required for microbial synthesis
    Me.Total_Bact_N_Req = Me.Total_BACT * (MicroPA + MicroPB1 + MicroPB2 + MicroPB3 + MicroPC) / 6.25

    ' The requirement applies the 0.625 microbial protein share of all bacteria divided by 6.25,
    ' i.e. 10% of Total_BACT.
    Me.Total_Bact_N_Diff = Me.Total_Bact_N_Avail - Me.Total_Bact_N_Req

    Me.RumenNBal = Me.Total_Bact_N_Diff
    ' Available N as a percentage of required N: a deficit of 1 g against 10 g required gives 90.
    Me.RumenNBalper = (1 + Me.Total_Bact_N_Diff / (Me.Total_Bact_N_Req)) * 100

    ' Surplus beyond recycled N counts as urinary excess and is floored at zero.
    Me.Bact_Urinary_N_Excess = Me.Total_Bact_N_Diff - Me.RecycledN
    If Bact_Urinary_N_Excess < 0 Then Bact_Urinary_N_Excess = 0

    Me.FC_RED_Ratio = 0
    ' Clearing FCRed tells RuminalEscape that no deficiency adjustment applies unless the call
    ' below rebuilds it.
    Me.FCRed = Nothing

    ' Runs only on a negative N balance with the UseRumDefAdj switch set.
    If Me.Total_Bact_N_Diff < 0 And UseRumDefAdj Then
      Me.RuminalDeficiencyAdjustment()
    End If

  End Sub

  Sub RuminalDeficiencyAdjustment()

    ReDim Me.EFCBACT_Ratio(FeedCount - 1), Me.EBACT_Ratio(FeedCount - 1), Me.BactRed(FeedCount - 1), Me.FCBactRed(FeedCount - 1)
    ReDim Me.FCRed(FeedCount - 1), Me.PRT_B3_Undegraded(FeedCount - 1)
    ' Recreated so that feeds with no bacterial growth keep 0 allowable bacteria. The loop only
    ' fills feeds with BACT > 0.
    ReDim Me.NAllowableBact(FeedCount - 1)
    Dim TotalRDCB2_BeforeAdj As Single

    'A ruminal N deficiency reduces the degraded fibre carbohydrate
    'in proportion to the reduction of bacterial growth

    Dim FC_REDn As Single = 0
    'Save TotalRDCB2 before adjustment
    TotalRDCB2_BeforeAdj = Me.TotalRDCB2

    ' Bacterial mass that the available N can support: N × 6.25/0.625, i.e. ×10. 5 g N supports 50
    ' g.
    Me.TotalNAllowableBact = Me.Total_Bact_N_Avail * 6.25 / 0.625

    ' Degraded B3 and CB2 totals are rebuilt from the adjusted feeds only.
    Me.TotalRDPB3 = 0
    Me.TotalRDCB2 = 0

    Dim i As Integer = -1
    For Each Fd As clsFeed In Me.Ration
      i += 1
      Dim Quantity As Single = Me.QtyFed.Item(i)

      'Adjust for ruminal deficiency
      If Me.BACT(i) > 0 Then
        ' Each feed keeps its share of the supportable total, and its fibre share of bacteria
        ' decides how the cut is split.
        Me.EFCBACT_Ratio(i) = FCBACT(i) / BACT(i)
        Me.EBACT_Ratio(i) = BACT(i) / Me.Total_BACT

        Me.NAllowableBact(i) = Me.TotalNAllowableBact * Me.EBACT_Ratio(i)

        ' Example: BACT 60 of which FCBACT 20, with 45 allowable. The cut of 15 is split into 5
        ' from fibre bacteria and 10 from NFC bacteria.
        Me.BactRed(i) = Me.BACT(i) - Me.NAllowableBact(i)
        Me.FCBactRed(i) = Me.BactRed(i) * Me.EFCBACT_Ratio(i)
        Me.FCBACT(i) = Me.FCBACT(i) - FCBactRed(i)
        Me.NFCBACT(i) = Me.NFCBACT(i) - (Me.BactRed(i) * (1 - Me.EFCBACT_Ratio(i)))

        If Me.Y_CB2(i) > 0 Then
          ' Fibre left unfermented is the lost fibre bacteria divided by their yield: 5 g at yield
          ' 0.3 is about 16.7 g of CB2.
          Me.FCRed(i) = Me.FCBactRed(i) / Me.Y_CB2(i)
        Else
          Me.FCRed(i) = 0
        End If

        FC_REDn += Me.FCRed(i)

        'B3 protein that is no longer degraded with the reduced fibre
        If Quantity > 0 Then
          ' The B3 protein bound to that fibre is its PB3 grams per gram of feed times the fibre
          ' left undegraded, so RDPB3 drops by that amount.
          Me.PRT_B3_Undegraded(i) = Me.FCRed(i) * ((Me.PB3(i)) / (Quantity * 1000))
        Else
          Me.PRT_B3_Undegraded(i) = 0
        End If

        ' RDCB2 is reduced without a floor. RuminalEscape adds the same FCRed back to the escaping
        ' fibre.
        Me.RDCB2(i) = Me.RDCB2(i) - Me.FCRed(i)
        If Me.RDPB3(i) - Me.PRT_B3_Undegraded(i) > 0 Then
          Me.RDPB3(i) = Me.RDPB3(i) - Me.PRT_B3_Undegraded(i)
        Else
          Me.RDPB3(i) = 0
        End If

        Me.TotalRDCB2 += Me.RDCB2(i)
        Me.TotalRDPB3 += Me.RDPB3(i)

      End If

    Next Fd

    'reprocess totals
    Me.Total_FCBACT = 0
    Me.Total_FCBACT_N = 0
    Me.Total_BACT = 0
    Me.Total_BACT_N = 0

    ' BACT is rebuilt from the adjusted parts, and NAllowableBact is reset to it for the microbial
    ' escape split.
    For i = 0 To Me.FeedCount - 1
      Me.FCBACT_N(i) = 0.1 * Me.FCBACT(i)

      Me.BACT(i) = Me.NFCBACT(i) + Me.FCBACT(i)
      Me.BACT_N(i) = 0.1 * Me.BACT(i)

      Me.NAllowableBact(i) = Me.BACT(i)
      Me.Total_FCBACT += Me.FCBACT(i)
      Me.Total_FCBACT_N += Me.FCBACT_N(i)
      Me.Total_BACT += Me.BACT(i)
      Me.Total_BACT_N += Me.BACT_N(i)

    Next

    If TotalRDCB2_BeforeAdj > 0 Then
      ' Share of the originally degraded fibre that the deficiency removed, as a percentage.
      Me.FC_RED_Ratio = 100 * FC_REDn / TotalRDCB2_BeforeAdj
    Else
      Me.FC_RED_Ratio = 0
    End If

  End Sub

#End Region

#Region "Rumen Escape and First Intestinal Digestion"

  Sub RuminalEscape()
    'rumen escape
    ReDim REPA(FeedCount - 1), REPB1(FeedCount - 1), REPB2(FeedCount - 1), REPB3(FeedCount - 1), REPC(FeedCount - 1)
    ' Escape uses the complementary share kp/(kd + kp), so for each fraction the degraded and
    ' escaped parts add up to the fed grams.
    ReDim RECA(FeedCount - 1), RECB1(FeedCount - 1), RECB2(FeedCount - 1), RECC(FeedCount - 1)

    'totals
    Me.TotalREPA = 0
    Me.TotalREPB1 = 0
    Me.TotalREPB2 = 0
    Me.TotalREPB3 = 0
    Me.TotalREPC = 0
    Me.TotalRECA = 0
    Me.TotalRECB1 = 0
    Me.TotalRECB2 = 0
    Me.TotalRECC = 0

    Dim i As Integer = -1
    Dim Fd As clsFeed

    'protein fractions
    For Each Fd In Me.Ration

      i += 1
      Me.REPA(i) = Me.PA(i) * (Me.Kp(i) / (Fd.Protein_A + Me.Kp(i)))
      If Me.TotalRDPEP > 0 Then
        ' Peptides that passed the rumen without uptake are shared back to each feed by its part
        ' of the degraded peptides.
        Me.REPB1(i) = Me.PB1(i) * (Me.Kp(i) / (Fd.Protein_B1 + Me.Kp(i))) + (Me.PepPassage * (Me.RDPB1(i) / Me.TotalRDPEP))
        Me.REPB2(i) = Me.PB2(i) * (Me.Kp(i) / (Fd.Protein_B2 + Me.Kp(i))) + (Me.PepPassage * (Me.RDPB2(i) / Me.TotalRDPEP))
        Me.REPB3(i) = Me.PB3(i) * (Me.Kp(i) / (Fd.Protein_B3 + Me.Kp(i))) + (Me.PepPassage * (Me.RDPB3(i) / Me.TotalRDPEP))

      Else
        Me.REPB1(i) = Me.PB1(i) * (Me.Kp(i) / (Fd.Protein_B1 + Me.Kp(i)))
        Me.REPB2(i) = Me.PB2(i) * (Me.Kp(i) / (Fd.Protein_B2 + Me.Kp(i)))
        Me.REPB3(i) = Me.PB3(i) * (Me.Kp(i) / (Fd.Protein_B3 + Me.Kp(i)))
      End If

      ' The C protein fraction is never degraded, so all of it escapes.
      Me.REPC(i) = Me.PC(i)

      Me.TotalREPA += Me.REPA(i)
      Me.TotalREPB1 += Me.REPB1(i)
      Me.TotalREPB2 += Me.REPB2(i)
      Me.TotalREPB3 += Me.REPB3(i)
      Me.TotalREPC += Me.REPC(i)

      'carbohydrate fractions
      Me.RECA(i) = Me.CA(i) * (Me.Kp(i) / (Fd.CHO_A + Me.Kp(i)))
      Me.RECB1(i) = Me.CB1(i) * (Me.Kp(i) / (Fd.CHO_B1 + Me.Kp(i)))
      'add the fibre left undegraded by a ruminal N deficiency
      If Not IsNothing(FCRed) Then
        ' Fibre that the N deficiency left unfermented is added to escaping CB2.
        Me.RECB2(i) = (Me.CB2(i) * (Me.Kp(i) / (Me.Kd_Adj(i) + Me.Kp(i)))) + Me.FCRed(i)
      Else
        Me.RECB2(i) = (Me.CB2(i) * (Me.Kp(i) / (Me.Kd_Adj(i) + Me.Kp(i))))
      End If

      ' Unavailable fibre escapes completely.
      Me.RECC(i) = Me.CC(i)

      Me.TotalRECA += Me.RECA(i)
      Me.TotalRECB1 += Me.RECB1(i)
      Me.TotalRECB2 += Me.RECB2(i)
      Me.TotalRECC += Me.RECC(i)

    Next

    '###########################################
    'small intestine digestion

    ReDim DIGPB1(FeedCount - 1), DIGPB2(FeedCount - 1), DIGPB3(FeedCount - 1), DIGFP(FeedCount - 1), DIGBTP(FeedCount - 1)
    ' Intestinal digestion applies each feed's ID_ percentage to the escaped grams.
    ReDim DIGBNA(FeedCount - 1), DIGP(FeedCount - 1), DIGFC(FeedCount - 1), DIGBC(FeedCount - 1), DIGC(FeedCount - 1)
    ReDim REFAT(FeedCount - 1), DIGFF(FeedCount - 1), DIGBF(FeedCount - 1), DIGF(FeedCount - 1)
    ReDim DIGPA(FeedCount - 1), DIGCA(FeedCount - 1), DIGCB1(FeedCount - 1), DIGCB2(FeedCount - 1)

    Me.MPBact = 0
    Me.MPFeed = 0

    Me.TotalDIGCA = 0
    Me.TotalDIGCB1 = 0
    Me.TotalDIGCB2 = 0

    Me.TotalDIGPA = 0
    Me.TotalDIGPB1 = 0
    Me.TotalDIGPB2 = 0
    Me.TotalDIGPB3 = 0
    Me.TotalDIGFat = 0
    Me.TotalDIGAsh = 0

    i = -1
    For Each Fd In Me.Ration 'load the feed list

      i += 1

      'digested protein
      Me.DIGPA(i) = ((Fd.ID_Protein_A / 100) * Me.REPA(i))
      Me.TotalDIGPA += Me.DIGPA(i)
      Me.DIGPB1(i) = ((Fd.ID_Protein_B1 / 100) * Me.REPB1(i))
      Me.TotalDIGPB1 += Me.DIGPB1(i)
      Me.DIGPB2(i) = ((Fd.ID_Protein_B2 / 100) * Me.REPB2(i))
      Me.TotalDIGPB2 += Me.DIGPB2(i)
      Me.DIGPB3(i) = ((Fd.ID_Protein_B3 / 100) * Me.REPB3(i))
      Me.TotalDIGPB3 += Me.DIGPB3(i)

      Me.DIGFP(i) = Me.DIGPB1(i) + Me.DIGPB2(i) + Me.DIGPB3(i)
      ' Microbial true protein and nucleic acid are taken as fully digested here. Nucleic acid is
      ' removed again when MP is computed.
      Me.DIGBTP(i) = Me.REBTP(i)
      Me.DIGBNA(i) = Me.REBNA(i)
      Me.DIGP(i) = Me.DIGFP(i) + Me.DIGBTP(i) + Me.DIGBNA(i)

      'digested carbohydrate
      Me.DIGFC(i) = ((Fd.ID_CHO_A / 100) * Me.RECA(i)) + ((Fd.ID_CHO_B1 / 100) * Me.RECB1(i)) + ((Fd.ID_CHO_B2 / 100) * Me.RECB2(i))
      Me.DIGCA(i) = Fd.ID_CHO_A / 100 * Me.RECA(i)
      Me.DIGCB1(i) = Fd.ID_CHO_B1 / 100 * Me.RECB1(i)
      Me.DIGCB2(i) = Fd.ID_CHO_B2 / 100 * Me.RECB2(i)
      Me.TotalDIGCA += Me.DIGCA(i)
      Me.TotalDIGCB1 += Me.DIGCB1(i)
      Me.TotalDIGCB2 += Me.DIGCB2(i)
      ' Microbial carbohydrate and fat are 95% digested. The other 5% appears as FEBC and FEBF in
      ' feces.
      Me.DIGBC(i) = 0.95 * Me.REBCHO(i)
      Me.DIGC(i) = Me.DIGFC(i) + Me.DIGBC(i)

      'digested fat
      Me.REFAT(i) = Me.Fat(i)
      ' All dietary fat is taken to escape the rumen before intestinal digestion.
      Me.DIGFF(i) = (Fd.ID_Fat / 100) * Me.REFAT(i)
      Me.TotalDIGFat += Me.DIGFF(i)

      Me.DIGBF(i) = 0.95 * Me.REBFAT(i)
      Me.DIGF(i) = Me.DIGFF(i) + Me.DIGBF(i)

      'ash
      Me.TotalDIGAsh += (Fd.ID_Ash / 100) * Me.Ash(i)
      ' MPBact counts digested bacterial true protein and MPFeed counts digested feed protein.
      Me.MPBact += Me.DIGBTP(i)
      Me.MPFeed += Me.DIGFP(i)

    Next Fd

    ' Percentage of each escaped fraction digested in the intestine.
    Me.DIGPAConc = ((Me.TotalDIGPA * 100 / Me.TotalREPA))
    Me.DIGPB1Conc = ((Me.TotalDIGPB1 * 100 / Me.TotalREPB1))
    Me.DIGPB2Conc = ((Me.TotalDIGPB2 * 100 / Me.TotalREPB2))
    Me.DIGPB3Conc = ((Me.TotalDIGPB3 * 100 / Me.TotalREPB3))
    Me.DIGCAConc = ((Me.TotalDIGCA * 100 / Me.TotalRECA))
    Me.DIGCB1Conc = ((Me.TotalDIGCB1 * 100 / Me.TotalRECB1))
    Me.DIGCB2Conc = ((Me.TotalDIGCB2 * 100 / Me.TotalRECB2))
    Me.DIGFatConc = ((Me.TotalDIGFat * 100 / Me.TotalFat))
    Me.DIGAshConc = ((Me.TotalDIGAsh * 100 / Me.TotalAsh))

    '##########################################################################
    'Undigested feedstuffs

    ReDim FEPB3(FeedCount - 1), FEPC(FeedCount - 1), FEFP(FeedCount - 1), FECB1(FeedCount - 1), FECB2(FeedCount - 1), FECC(FeedCount - 1)
    ReDim FEFC(FeedCount - 1)
    ReDim FEFC(FeedCount - 1), FEFA(FeedCount - 1), FEFF(FeedCount - 1)

    Me.TotalFEPB3 = 0
    Me.TotalFEPC = 0
    Me.TotalFEFP = 0
    Me.TotalFECB1 = 0
    Me.TotalFECB2 = 0
    Me.TotalFECC = 0
    Me.TotalFEFC = 0
    Me.TotalFEFA = 0
    Me.TotalFEFF = 0

    i = -1
    For Each Fd In Me.Ration 'load the feed list
      i += 1

      'protein, CHO and Fat
      Me.FEPB3(i) = ((1 - (Fd.ID_Protein_B3 / 100)) * Me.REPB3(i))
      ' Escaped C protein goes to feces whole, while B3 loses its digested share.
      Me.FEPC(i) = Me.REPC(i)
      Me.FEFP(i) = Me.FEPB3(i) + Me.FEPC(i)

      Me.TotalFEPB3 += Me.FEPB3(i)
      Me.TotalFEPC += Me.FEPC(i)
      Me.TotalFEFP += Me.FEFP(i)

      ' No fecal CA term is computed, so escaped CA counts as fully digested.
      Me.FECB1(i) = ((1 - (Fd.ID_CHO_B1 / 100)) * Me.RECB1(i))
      Me.FECB2(i) = ((1 - (Fd.ID_CHO_B2 / 100)) * Me.RECB2(i))
      Me.FECC(i) = Me.RECC(i)
      Me.FEFC(i) = Me.FECB1(i) + Me.FECB2(i) + Me.FECC(i)

      Me.TotalFECB1 += Me.FECB1(i)
      Me.TotalFECB2 += Me.FECB2(i)
      Me.TotalFECC += Me.FECC(i)
      Me.TotalFEFC += Me.FEFC(i)

      Me.FEFA(i) = Me.Ash(i) * (1 - (Fd.ID_Ash / 100))
      Me.TotalFEFA += Me.FEFA(i)

      Me.FEFF(i) = (1 - (Fd.ID_Fat / 100)) * Me.REFAT(i)
      Me.TotalFEFF += Me.FEFF(i)

    Next Fd

    ReDim FEBCW(FeedCount - 1), FEBCP(FeedCount - 1), FEBC(FeedCount - 1), FEBF(FeedCount - 1), FEBASH(FeedCount - 1), FEBACT(FeedCount - 1)

    Me.TotalFEBCW = 0
    Me.TotalFEBCP = 0
    Me.TotalFEBC = 0
    Me.TotalFEBF = 0
    Me.TotalFEBASH = 0
    Me.TotalFEBACT = 0

    'undigested microbial matter
    For i = 0 To Me.FeedCount - 1

      ' Bacterial cell wall passes to feces undigested and also serves as fecal bacterial protein.
      ' Half of the bacterial ash is excreted.
      Me.FEBCW(i) = Me.REBCW(i)
      Me.FEBCP(i) = Me.FEBCW(i)
      Me.FEBC(i) = (0.05 * Me.REBCHO(i))
      Me.FEBF(i) = (0.05 * Me.REBFAT(i))
      ' FEBACT copies the undigested bacterial carbohydrate.
      Me.FEBASH(i) = 0.5 * Me.REBASH(i)
      Me.FEBACT(i) = Me.FEBC(i)

      Me.TotalFEBCW += Me.FEBCW(i)
      Me.TotalFEBCP += Me.FEBCP(i)
      Me.TotalFEBC += Me.FEBC(i)
      Me.TotalFEBF += Me.FEBF(i)
      Me.TotalFEBASH += Me.FEBASH(i)
      Me.TotalFEBACT += Me.FEBACT(i)

    Next

    ReDim FECHO(FeedCount - 1), IDM(FeedCount - 1), FEENGF(FeedCount - 1), FEENGA(FeedCount - 1)
    Me.TotalFECHO = 0
    Me.TotalIDM = 0
    Me.TotalFEENGF = 0
    Me.TotalFEENGA = 0

    Dim qFed As Single

    'Endogenous losses proportional to intake
    i = -1
    For Each Fd In Me.Ration 'load the feed list
      i += 1
      qFed = Me.QtyFed.Item(i)

      ' Endogenous fecal fat and ash are 11.9 g and 17 g per kg fed: 1.2 kg gives about 14.3 g and
      ' 20.4 g.
      Me.FEENGF(i) = 0.0119 * qFed * 1000
      If Me.FEENGF(i) < 0 Then Me.FEENGF(i) = 0
      Me.FEENGA(i) = 0.017 * qFed * 1000
      If Me.FEENGA(i) < 0 Then Me.FEENGA(i) = 0

      'indigestible dry matter
      Me.FECHO(i) = Me.FEFC(i) + Me.FEBC(i)
      ' Indigestible DM sums all fecal fractions and divides by 0.91. In the CNCPS and IDM modes
      ' endogenous protein is then derived from it.
      Me.IDM(i) = ((Me.FEFP(i) + (Me.FEBCP(i)) + Me.FECHO(i) + (Me.FEFF(i) + Me.FEBF(i) + Me.FEENGF(i)) + (Me.FEFA(i) + Me.FEBASH(i) + Me.FEENGA(i))) / 0.91)
      If Me.IDM(i) < 0 Then Me.IDM(i) = 0
      Me.TotalFECHO += Me.FECHO(i)
      Me.TotalIDM += Me.IDM(i)
      Me.TotalFEENGF += Me.FEENGF(i)
      Me.TotalFEENGA += Me.FEENGA(i)

    Next

    ReDim FEENGP(FeedCount - 1), FEPROT(FeedCount - 1), FEFAT(FeedCount - 1), FEASH(FeedCount - 1), FETOTAL(FeedCount - 1)
    Me.TotalFEENGP = 0
    Me.TotalFEPROT = 0
    Me.TotalFEFAT = 0
    Me.TotalFEASH = 0
    Me.FFA_FecalOutput = 0

    i = -1
    For Each Fd In Me.Ration 'load the feed list
      i += 1
      qFed = Me.QtyFed.Item(i)

      ' Endogenous protein is 9% of IDM in the CNCPS and IDM modes, or 30 g per kg fed in DMI
      ' mode. 1.2 kg gives 36 g.
      If Me.FOM_Mode = FOM_Mode_Enum.FOM_CNCPS Or Me.FOM_Mode = FOM_Mode_Enum.FOM_IDM Then
        Me.FEENGP(i) = 0.09 * Me.IDM(i)
      Else
        Me.FEENGP(i) = 30 * Me.QtyFed.Item(i)
      End If
      If FEENGP(i) < 0 Then FEENGP(i) = 0

      ' Only CNCPS mode adds bacterial cell-wall protein to fecal protein. Apparent TDN in
      ' RationEnergy depends on this choice.
      If Me.FOM_Mode = FOM_Mode_Enum.FOM_CNCPS Then
        Me.FEPROT(i) = Me.FEFP(i) + Me.FEBCP(i) + Me.FEENGP(i)
      Else
        Me.FEPROT(i) = Me.FEFP(i) + Me.FEENGP(i)
      End If

      If Me.FEPROT(i) < 0 Then Me.FEPROT(i) = 0
      Me.FEFAT(i) = Me.FEFF(i) + Me.FEENGF(i)
      If Me.FEFAT(i) < 0 Then Me.FEFAT(i) = 0
      Me.FEASH(i) = Me.FEFA(i) + Me.FEENGA(i)
      If Me.FEASH(i) < 0 Then Me.FEASH(i) = 0

      Me.FETOTAL(i) = Me.FEPROT(i) + Me.FECHO(i) + Me.FEFAT(i) + Me.FEASH(i)
      If Me.FETOTAL(i) < 0 Then Me.FETOTAL(i) = 0

      Me.TotalFEENGP += Me.FEENGP(i)

      Me.TotalFEPROT += Me.FEPROT(i)
      Me.TotalFEFAT += Me.FEFAT(i)
      Me.TotalFEASH += Me.FEASH(i)
      Me.FFA_FecalOutput += Me.FETOTAL(i)

    Next Fd

    ReDim Me.MP(FeedCount - 1)
    Me.MPI = 0

    'metabolizable protein
    For i = 0 To Me.FeedCount - 1
      ' MP is digested protein less nucleic acid, i.e. digested feed protein plus bacterial true
      ' protein.
      Me.MP(i) = Me.DIGP(i) - Me.DIGBNA(i)
      Me.MPI += Me.MP(i)
    Next

    'metabolizable protein concentration
    Me.MPConc = Me.MPI / Me.DMI

  End Sub

#End Region

#Region "Ration Energy"

  Sub RationEnergy()

    '**************************** Feed Energy *********************************
    ReDim TDN_App(FeedCount - 1), Frac_TDN_App(FeedCount - 1), TDN_True(FeedCount - 1), Frac_TDN_True(FeedCount - 1)

    'totals
    Me.TotalAppTDN = 0
    Me.TotalFracAppTDN = 0
    Me.TotalTrueTDN = 0
    Me.TotalFracTrueTDN = 0

    Dim i As Integer = -1
    For Each Fd As clsFeed In Me.Ration 'load the feed list

      i += 1
      Dim qFed As Single = QtyFed(i)

      ' Feeds with zero quantity are skipped and keep TDN 0, which also avoids dividing by zero in
      ' the fractions.
      If qFed > 0 Then
        If Me.pPA(i) + Me.pPB1(i) + Me.pPB2(i) + Me.pPB3(i) + Me.pPC(i) < 100 Then
          ' Apparent TDN in grams is (intake − fecal, including endogenous) for protein and CHO,
          ' plus 2.25 × digested fat.
          Me.TDN_App(i) = ((Me.Protein(i)) - Me.FEPROT(i)) + (Me.CHO(i) - Me.FECHO(i)) + 2.25 * (Me.Fat(i) - Me.FEFAT(i))
          Me.Frac_TDN_App(i) = Me.TDN_App(i) / (qFed * 1000)

          ' True TDN subtracts only the undigested feed fractions and leaves out the microbial and
          ' endogenous losses.
          Me.TDN_True(i) = ((Me.Protein(i)) - Me.FEFP(i)) + (Me.CHO(i) - Me.FEFC(i)) + 2.25 * (Me.Fat(i) - Me.FEFF(i))
          Me.Frac_TDN_True(i) = Me.TDN_True(i) / (qFed * 1000)
        Else
          Me.TDN_App(i) = 0
          Me.Frac_TDN_App(i) = 0

          Me.TDN_True(i) = 0
          Me.Frac_TDN_True(i) = 0
        End If
        'totals
        Me.TotalAppTDN += Me.TDN_App(i)
        Me.TotalTrueTDN += Me.TDN_True(i)

      End If

      ' These are recomputed each pass, so the final values are the ration totals after the last
      ' feed.
      Me.TotalFracAppTDN = Me.TotalAppTDN / (Me.DMI * 1000)
      Me.TotalFracTrueTDN = Me.TotalTrueTDN / (Me.DMI * 1000)

    Next Fd

    'metabolizable energy
    ReDim MEng(FeedCount - 1), MEng_Conc(FeedCount - 1)

    Me.MEI = 0

    i = -1
    For Each Fd As clsFeed In Me.Ration 'load the feed list

      i += 1
      Dim Quantity As Single = Me.QtyFed.Item(i)
      ' ME in Mcal is TDN kg × 4.409 × 0.82. 800 g of TDN gives about 2.89 Mcal.
      Me.MEng(i) = ((Me.TDN_App(i) / 1000) * 4.409 * 0.82)
      If Quantity > 0 Then
        Me.MEng_Conc(i) = Me.MEng(i) / Quantity
      Else
        Me.MEng_Conc(i) = 0
      End If

      'daily metabolizable energy intake in Mcal
      Me.MEI += Me.MEng(i)

    Next Fd

    If Me.DMI > 0 Then
      Me.TotalMEConc = Me.MEI / Me.DMI
    Else
      Me.TotalMEConc = 0
    End If

    '**************************** Feed Net Energy *********************************

    ReDim NEl_Conc(FeedCount - 1), NEm_Conc(FeedCount - 1), NEg_Conc(FeedCount - 1)
    ReDim NEl(FeedCount - 1), NEg(FeedCount - 1), NEm_(FeedCount - 1)
    Me.TotalNEmConc = 0
    Me.TotalNEgConc = 0
    Me.TotalNElConc = 0

    i = -1
    For Each Fd As clsFeed In Me.Ration 'load the feed list
      i += 1
      Dim Quantity As Single = Me.QtyFed.Item(i)

      ' NEl is 0.644 of ME. Lactating types take NEm = NEl and leave NEg_Conc at the zero from
      ' ReDim.
      Me.NEl_Conc(i) = Me.MEng_Conc(i) * 0.644
      If Me.AnimalType = "Lactating Ewe" Or Me.AnimalType = "Lactating Does" Then
        Me.NEm_Conc(i) = Me.NEl_Conc(i)

      Else
        ' Feeds with no ME get NEm 0. Their NEg_Conc stays at the ReDim zero.
        If MEng_Conc(i) = 0 Then
          Me.NEm_Conc(i) = 0

        Else
          ' Cubic ME to NE curves. ME 2.4 gives NEm ≈ 1.52 and NEg ≈ 0.93.
          Me.NEm_Conc(i) = 1.37 * Me.MEng_Conc(i) - 0.138 * ((Me.MEng_Conc(i)) ^ 2) + (0.0105 * (Me.MEng_Conc(i) ^ 3)) - 1.12
          Me.NEg_Conc(i) = 1.42 * Me.MEng_Conc(i) - 0.174 * ((Me.MEng_Conc(i)) ^ 2) + (0.0122 * (Me.MEng_Conc(i) ^ 3)) - 1.65
        End If

      End If

      Me.NEl(i) = NEl_Conc(i) * Quantity
      Me.NEg(i) = NEg_Conc(i) * Quantity
      Me.NEm_(i) = NEm_Conc(i) * Quantity

    Next Fd

    ' Ration totals come from the mean ME concentration rather than from the per-feed NE values.
    Me.TotalNElConc = Me.TotalMEConc * 0.644
    If Me.AnimalType = "Lactating Ewe" Or Me.AnimalType = "Lactating Does" Then
      Me.TotalNEmConc = Me.TotalNElConc
    Else
      Me.TotalNEmConc = 1.37 * Me.TotalMEConc - 0.138 * (Me.TotalMEConc ^ 2) + (0.0105 * Me.TotalMEConc ^ 3) - 1.12
    End If

    Me.TotalNEgConc = 1.42 * Me.TotalMEConc - 0.174 * (Me.TotalMEConc ^ 2) + (0.0122 * Me.TotalMEConc ^ 3) - 1.65

  End Sub

#End Region

#Region "Maintenance Energy Requirements"

  Sub MaintenanceEnergyRequirements()

    ' 0.91% is added per degree of PreviousTemperature below 20. For example, 10 °C gives 1.091.
    Me.TemperatureAdjustment = 1 + 0.0091 * (20 - Me.PreviousTemperature)
    ' MaintenanceScale is fixed at 1 and only scales the basal term.
    Me.MaintenanceScale = 1

    'activity
    Select Case Me.AnimalType
      Case "Lactating Ewe", "Dry Ewe", "Ram", _
           "Sheep Wether", "Male Lamb", "Female Lamb"
        ' Activity cost: sheep use 0.62 per unit of FBW × HDist and goats 0.836, with 6.69 for
        ' VDist for both. FBW 52.08, HDist 2 and VDist 0.1 give 0.0994 for sheep.
        Me.NEmact = (((0.62 * Me.FBW * Me.HDist) + (6.69 * Me.FBW * Me.VDist)) / 1000)
      Case Else
        Me.NEmact = (((0.836 * Me.FBW * Me.HDist) + (6.69 * Me.FBW * Me.VDist)) / 1000)
    End Select

    Me.NEmhs = 0

    Me.UreaCost = 0
    ' Each gram of N above recycled N costs 0.0073 to excrete. A positive ExcessMP_N adds to the
    ' cost, which is why RunComputations repeats maintenance after the protein requirements.
    If (Me.RumenNBal - Me.RecycledN) > 0 Then
      'energy cost of excreting the excess N as urea
      Me.UreaCost = (Me.RumenNBal - Me.RecycledN) * 0.0073
    End If
    If Me.ExcessMP_N > 0 Then Me.UreaCost += Me.ExcessMP_N * 0.0073

    If Me.AnimalType = "Lactating Ewe" Or Me.AnimalType = "Dry Ewe" Or _
       Me.AnimalType = "Ram" Or Me.AnimalType = "Sheep Wether" Or _
       Me.AnimalType = "Male Lamb" Or Me.AnimalType = "Female Lamb" Then
      ' Sheep types use 0.06214. Goats use 0.0777, or 0.0652 when Indigenous.
      a1 = 0.06214
    Else
      a1 = 0.0777
      If Me.Indigenous Then a1 = 0.0652
    End If

    ' Basal NEm is SBW^0.75 × a1 × exp(−0.03 × Age) × scale × temperature, plus activity, heat
    ' stress and 0.644 × urea cost. SBW 50, a sheep and 2 years give about 1.10 before the extras.
    Me.NEm_WO_ColdStress = ((Me.SBW ^ 0.75) * Me.a1 * Math.Exp(-0.03 * Me.Age) * Me.MaintenanceScale * Me.TemperatureAdjustment) + Me.NEmact + Me.NEmhs + (Me.UreaCost * 0.644)

    'additional maintenance
    Select Case Me.AnimalType
      Case "Lactating Ewe", "Dry Ewe", "Ram", "Sheep Wether", _
           "Lactating Does", "Dry Does", "Billy", "Goat Wether"
        ' Adult types (no lambs or kids) add 9% of MEI as NE.
        Me.NEm_WO_ColdStress += 0.09 * MEI * 0.644
    End Select

    ' Maintenance ME without cold stress sets the heat production used for the lower critical
    ' temperature.
    Me.MEm_WO_ColdStress = Me.NEm_WO_ColdStress / 0.644

    'cold stress
    Me.SurfaceArea = 0.09 * (Me.SBW ^ 0.66)

    ' Surface area is 0.09 × SBW^0.66, about 1.19 for SBW 50.
    Me.EfficiencyFactor = 1.3

    If Me.AnimalType = "Lactating Ewe" Or Me.AnimalType = "Dry Ewe" Or _
       Me.AnimalType = "Ram" Or Me.AnimalType = "Sheep Wether" Or _
       Me.AnimalType = "Male Lamb" Or Me.AnimalType = "Female Lamb" Then
      ' Sheep use the higher convective coefficient, which enters the fleece insulation term.
      Me.ConvectiveCoefficient = 0.141
    Else
      Me.ConvectiveCoefficient = 0.11
    End If

    If InStr(Me.AnimalType, "Lamb") > 0 Or InStr(Me.AnimalType, "Kid") > 0 Then
      ' Lambs and kids get a smaller base, which lowers the coat insulation for a given wool
      ' depth.
      Me.CoatInsulationBase = 50
    Else
      Me.CoatInsulationBase = 120
    End If

    ' Base 120 with WoolDepth 50 gives f1 ≈ 0.706, and deeper wool lowers f1.
    Dim f1 As Single = Me.CoatInsulationBase / (Me.CoatInsulationBase + Me.WoolDepth)
    ' With no wind, sqrt(0.36) = 0.6. The first term is about 0.706 × 1.478 ≈ 1.04 and the fleece
    ' term about 120 × 0.348 × 0.131 ≈ 5.46, so the index is about 6.5.
    Me.EnvironmentalIndex = (f1 * (1 / (0.481 + (0.326 * ((Me.Wind + 0.36) ^ 0.5))))) + (Me.CoatInsulationBase * (Math.Log(1 / f1)) * (Me.ConvectiveCoefficient - (0.017 * ((Me.Wind + 0.36) ^ 0.5))))

    ' Heat is maintenance ME plus 35.6% of the ME above it, converted to MJ by 4.184.
    Me.HeatProduction = ((Me.MEm_WO_ColdStress + ((Me.MEI - Me.MEm_WO_ColdStress) * 0.356)) * 4.184)
    Me.BaseInsulation = 1.3

    ' Rain reduces the external insulation by up to 30% as Rainfall / WoolDepth grows.
    Me.Itot = Me.BaseInsulation + ((1 - 0.3 * (1 - Math.Exp(-1.5 * Me.Rainfall / Me.WoolDepth))) * Me.EnvironmentalIndex)

    ' Evaluated left to right as (HeatProduction / SurfaceArea) × Itot.
    Dim K1 As Single = Me.HeatProduction / Me.SurfaceArea * Me.Itot
    ' More heat or insulation lowers the critical temperature, so a warmer or better-fed animal
    ' needs no cold-stress energy.
    Me.LCT = 39 + (Me.EfficiencyFactor * Me.EnvironmentalIndex) - K1

    ' Heat lost below the critical temperature becomes NE via 0.239 and 0.644. Above LCT the value
    ' is negative and is floored at zero.
    Me.NEmcs = (Me.SurfaceArea * (Me.LCT - Me.AmbientTemperature) / Me.Itot) * 0.239 * 0.644

    If Me.NEmcs < 0 Then Me.NEmcs = 0
    Me.NEm = Me.NEm_WO_ColdStress + Me.NEmcs

    Me.MEMaint = (Me.NEm) / 0.644

    Me.MEIoverMEMaint = (Me.MEI) / Me.MEMaint

    ' Effective NDF required is fixed at 20% of DMI.
    Me.EffectiveNDFRequired = 0.2 * Me.DMI

  End Sub

#End Region

#Region "Lactation Energy Requirements"

  Sub LactationEnergyRequirements()

    If Me.AnimalType = "Lactating Ewe" Or Me.AnimalType = "Lactating Does" Then
      If Me.AnimalType = "Lactating Ewe" Then
        ' Ewe milk energy per kg is (251.73 + 89.64 × fat% + 37.85 × protein%/0.95) × 0.001. The
        ' defaults 6.5, 5.2 and 1.5 kg give about 1.04 per kg and 1.56 in total.
        Me.NELact = ((251.73 + 89.64 * Me.MilkFatPercent + 37.85 * (Me.MilkProteinPercent / 0.95)) * 0.001) * Me.MilkYield
      Else
        Me.NELact = ((289.72 + 71.93 * Me.MilkFatPercent + 48.28 * (Me.MilkProteinPercent / 0.95)) * 0.001) * Me.MilkYield
      End If

      If Me.MilkYield > 0 Then Me.NELact_per_kg = (Me.NELact / Me.MilkYield)
      ' ME is NE divided by km (0.644), so 1.04 per kg becomes about 1.62.
      Me.MELact_per_kg = Me.NELact_per_kg / km
      Me.MELact = Me.NELact / km

    Else
      Me.NELact = 0
      Me.NELact_per_kg = 0
      Me.MELact_per_kg = 0
      Me.MELact = 0
    End If

  End Sub

#End Region

#Region "Pregnancy Energy Requirements"

  Sub PregnancyEnergyRequirements()

    If Me.DaysPreg > 0 Then
      ' LambBirthWeight / 4 scales the requirement, so the default of 4 gives a factor of 1.
      Me.NEPreg = 36.9644 * Math.Exp(-11.465 * Math.Exp(-0.00643 * Me.DaysPreg) - 0.00643 * Me.DaysPreg) * (Me.LambBirthWeight / 4)
      ' NEc follows a Gompertz-shaped curve in DaysPreg and is scaled by LambBirthWeight/4. NEPreg
      ' is stored alongside it, and MEPreg is taken from NEc.
      Me.NEc = Math.Exp(7.649 - 11.465 * Math.Exp(-0.00643 * Me.DaysPreg)) * (Me.LambBirthWeight / 4) * 0.0737 * Math.Exp(-0.00643 * Me.DaysPreg)
      ' Dividing by kpreg (0.13) makes the ME cost about 7.7 times the NE retained.
      Me.MEc = Me.NEc / kpreg

      ' Days up to 63 carry no ME charge. After that MEc is converted with 0.239, the MJ to Mcal
      ' factor used elsewhere in this class.
      If Me.DaysPreg > 63 Then
        Me.MEPreg = Me.MEc * 0.239
      Else
        Me.MEPreg = 0
      End If

    Else
      Me.MEPreg = 0
    End If

  End Sub

#End Region

#Region "Growth Energy Requirements"

  Sub GrowthEnergyRequirements()

    ' Only types whose name contains "Lamb" or "Kid" grow. Others keep MEGrowth 0.
    If InStr(Me.AnimalType, "Lamb") > 0 Or InStr(Me.AnimalType, "Kid") > 0 Then
      ' ME above maintenance is what is available for growth, and it can be negative.
      Me.MEGrowth = Me.MEI - Me.MEMaint

      'Compute growth needs
      Dim m1 As Single = Me.MEI / (Me.MEMaint) - 1

      ' The logistic terms below switch around a BodyWeightRatio of 0.4. A ratio of 0.6 gives 1/(1
      ' + e^−1.2) ≈ 0.77.
      Me.BodyWeightRatio = Me.FBW / Me.SRWat25

      ' m1 is the feeding level above maintenance. eb1 and ef1 weight the composition of gain and
      ' set the energy efficiency through ee1.
      Dim eb1 As Single = (43 + 56 * (m1 - 1) + (490 - 56 * (m1 - 1)) / (1 + Math.Exp(-6 * (Me.BodyWeightRatio - 0.4)))) * 0.94
      Dim ef1 As Single = (212 - 8 * (m1 - 1) - (120 - 8 * (m1 - 1)) / (1 + Math.Exp(-6 * (Me.BodyWeightRatio - 0.4)))) * 0.57

      Dim ee1 As Single = ef1 / (eb1 + ef1)
      ' An ee1 of 0.5 gives an efficiency of 18.36/47.5 ≈ 0.39.
      Me.GrowthEnergyEfficiency = 18.36 / (27 + (41 * ee1))

      Me.NEGrowth = Me.MEGrowth * Me.GrowthEnergyEfficiency

      'retained energy in Mcal
      If Me.MEGrowth > 0 Then
        Me.RE = Me.NEGrowth
      Else
        ' Negative balances are scaled by 0.805 instead of the growth efficiency.
        Me.RE = 0.805! * Me.MEGrowth
      End If

      ' The 4.184 factors cancel, so this is 2 × RE/NEm − 1.
      Me.GainLossRateAdj = (2 * ((Me.RE * 4.184) / (Me.NEm * 4.184)) - 1)

      'energy content of gain
      If UseEVGforSheep Then
        ' The UseEVGforSheep switch picks an upper asymptote of 20.3 or 16.5 for the energy value
        ' of gain.
        Me.EVG = (6.7 + (2 * (m1 - 1)) + (20.3 - 2 * (m1 - 1)) / (1 + Math.Exp(-6 * (Me.BodyWeightRatio - 0.4))))
      Else
        Me.EVG = 6.7 + (2 * (m1 - 1)) + (16.5 - 2 * (m1 - 1)) / (1 + Math.Exp(-6 * (Me.BodyWeightRatio - 0.4)))
      End If

      ' RE in MJ divided by EVG per kg of empty gain, taken as 0.92 of live gain, gives kg, then
      ' ×1000 gives grams. RE 0.3 and EVG 15 give about 91 g.
      Me.LWG = ((Me.RE * 4.184) / (Me.EVG * 0.92)) * 1000

      Me.EBG = 0.92 * Me.LWG

      'composition of the empty body gain
      Me.EBG_Fat = 43 + 28 * Me.GainLossRateAdj + (490 - 28 * Me.GainLossRateAdj) / (1 + Math.Exp(-6 * (BodyWeightRatio - 0.4)))
      ' Fat and protein are g per kg of empty body gain, and water is the rest of 1000.
      Me.EBG_Protein = 212 - 4 * Me.GainLossRateAdj - (120 - 4 * Me.GainLossRateAdj) / (1 + Math.Exp(-6 * (BodyWeightRatio - 0.4)))
      Me.EBG_Water = 1000 - Me.EBG_Fat - Me.EBG_Protein

      'composition of the live weight gain
      Me.LWG_Fat = 0.92 * Me.EBG_Fat
      ' Live-weight composition is empty-body composition × 0.92.
      Me.LWG_Protein = 0.92 * Me.EBG_Protein
      Me.LWG_Water = 0.92 * Me.EBG_Water

    Else

      Me.MEGrowth = 0

    End If

    ' Non-negative gain in grams used by the intake and mineral equations.
    Me.FBWc = Math.Max(Me.LWG, 0)

  End Sub

#End Region

  Sub EnergyRequirements()

    ' Maintenance runs first because growth reads MEMaint and NEm.
    Me.MaintenanceEnergyRequirements()

    Me.LactationEnergyRequirements()

    Me.PregnancyEnergyRequirements()

    Me.GrowthEnergyRequirements()

    Me.METotal = Me.MEMaint + Me.MELact + Me.MEPreg + Me.MEGrowth
    ' A positive balance lets BodyReserves raise BCS, and a negative one lowers it.
    Me.MEBalance = Me.MEI - Me.METotal

  End Sub

#Region "Protein Requirements"

  Sub MaintenanceProteinRequirements()
    If Me.AnimalType = "Lactating Ewe" Or Me.AnimalType = "Dry Ewe" Or _
       Me.AnimalType = "Ram" Or Me.AnimalType = "Sheep Wether" Or _
       Me.AnimalType = "Male Lamb" Or Me.AnimalType = "Female Lamb" Then

      ' Sheep dermal protein is yearly clean wool in g per day: 2.5 kg gives about 6.85 g NP and
      ' 11.4 g MP.
      Me.NP_Dermal = Me.Wool * 1000 / 365
      Me.MP_Dermal = Me.NP_Dermal / 0.6
    Else
      ' Goats use a scurf term from FBW^0.75 at full efficiency.
      Me.NP_Dermal = 0.1125 * Me.FBW ^ 0.75
      Me.MP_Dermal = Me.NP_Dermal / 1
    End If

    ' Endogenous urinary protein grows linearly with SBW. SBW 50 gives 10.7 g.
    Me.NP_UEP = (0.147 * SBW) + 3.375
    Me.MP_UEP = Me.NP_UEP / km_p

    ' Metabolic fecal protein is 15.2 g per kg DMI.
    Me.NP_FEP = 15.2 * Me.DMI
    Me.MP_FEP = Me.NP_FEP / km_p

    Me.NPMaint = Me.NP_Dermal + Me.NP_UEP + Me.NP_FEP
    Me.MPMaint = Me.MP_Dermal + Me.MP_UEP + Me.MP_FEP

  End Sub

  Sub LactationProteinRequirements()
    Dim ky As Single

    ' ky is set only for the two lactating types. Other types skip its use.
    If Me.AnimalType = "Lactating Ewe" Then ky = 0.58!
    If Me.AnimalType = "Lactating Does" Then ky = 0.62!
    If Me.AnimalType = "Lactating Ewe" Or Me.AnimalType = "Lactating Does" Then
      'true protein exported in milk
      Me.NPLact = (Me.MilkProteinPercent * 10) * Me.MilkYield
      Me.MPLact = Me.NPLact / ky

      If Me.MilkYield > 0 Then
        Me.MPLact_per_kg = Me.MPLact / Me.MilkYield
      Else
        Me.MPLact_per_kg = 0
      End If

    Else
      Me.NPLact = 0
      Me.MPLact = 0
    End If

  End Sub

  Sub PregnancyProteinRequirements()

    If Me.DaysPreg > 0 Then
      ' The retention factor rises steeply with DaysPreg and scales the daily fetal protein
      ' deposit.
      Me.ProteinRetentionFactor = Math.Exp(11.347 - 11.22 * Math.Exp(-0.00601 * Me.DaysPreg))
      Me.NPPreg = ((Me.LambBirthWeight / 4) * (0.0674 * Math.Exp(-0.00601 * Me.DaysPreg))) * Me.ProteinRetentionFactor

      ' As with energy, no MP is charged before day 64. Both species branches divide by kpreg_p.
      If Me.DaysPreg > 63 Then

        If Me.AnimalType = "Lactating Does" Or Me.AnimalType = "Dry Does" Then
          Me.MPPreg = Me.NPPreg / kpreg_p
        Else
          Me.MPPreg = Me.NPPreg / kpreg_p
        End If
      Else
        Me.MPPreg = 0
      End If
    Else
      Me.NPPreg = 0
      Me.MPPreg = 0
    End If

  End Sub

  Sub GrowthProteinRequirements()

    If InStr(Me.AnimalType, "Lamb") > 0 Or InStr(Me.AnimalType, "Kid") > 0 Then

      ' MPGrowth is protein g per kg gain divided by kg_p, times the daily gain in kg. 150 g/kg
      ' and 91 g of gain give about 19.5 g.
      Me.MPGrowth = (Me.LWG_Protein / kg_p) * Me.LWG / 1000
      Me.NPGrowth = Me.MPGrowth * kg_p

    Else
      Me.MPGrowth = 0
      Me.NPGrowth = 0

    End If

  End Sub

  Sub ProteinRequirements()

    Me.MaintenanceProteinRequirements()

    Me.LactationProteinRequirements()

    Me.PregnancyProteinRequirements()
    Me.GrowthProteinRequirements()

    'total metabolizable protein requirement
    Me.MPTotal = Me.MPMaint + Me.MPLact + Me.MPPreg + Me.MPGrowth
    ' ExcessMP_N is the MP balance as N and can be negative. MaintenanceEnergyRequirements only
    ' charges urea for a positive value.
    Me.MPBalance = Me.MPI - Me.MPTotal
    Me.ExcessMP_N = Me.MPBalance / 6.25

    ' Total N surplus counts rumen N beyond recycling, plus the positive MP surplus as N.
    If (Me.RumenNBal - Me.RecycledN) > 0 Then
      Me.TotalNBal = Me.RumenNBal - Me.RecycledN
    Else
      Me.TotalNBal = 0
    End If

    ' Only a positive MP balance is added.
    If Me.MPBalance > 0 Then Me.TotalNBal += (Me.MPBalance) / 6.25

  End Sub

#End Region

#Region "Body Reserves"

  Sub BodyReserves()

    'BCS change
    If Me.MEBalance > 0 Then
      ' The comparison state is one BCS unit up or down, following the sign of MEBalance and
      ' staying within 0 to 5.
      Me.BCS_Next = Me.BCS + 1
      If Me.BCS_Next > 5 Then Me.BCS_Next = 5
    Else
      Me.BCS_Next = Me.BCS - 1
      If Me.BCS_Next < 0 Then Me.BCS_Next = 0
    End If

    ' Because FBWat25 divides by the same BCS factor, this equals 0.851 × 0.96 × FBW. FBW 52.08
    ' gives about 42.6.
    Me.EBW = 0.851 * Me.FBWat25 * 0.96 * (0.594 + 0.163 * Me.BCS)

    Select Case Me.AnimalType
      Case "Lactating Ewe", "Dry Ewe", "Ram", "Sheep Wether", _
           "Male Lamb", "Female Lamb"
        ' Fat share of empty body: sheep at BCS 3 give 0.288, goats 0.241.
        Me.EBW_AF = 0.0269 + 0.0869 * Me.BCS

      Case Else
        Me.EBW_AF = 0.0289 + 0.0708 * Me.BCS

    End Select

    ' Protein share at BCS 3 is −0.0351 + 0.0837 + 0.1449 ≈ 0.194.
    Me.EBW_AP = (-0.0039 * (Me.BCS ^ 2)) + (0.0279 * Me.BCS + 0.1449)

    Me.EBW_TF = Me.EBW * Me.EBW_AF 'Total Fat
    Me.EBW_TP = Me.EBW * Me.EBW_AP 'Total Protein

    Me.SBW_AF = Me.EBW_AF * (Me.EBW / Me.SBW)
    Me.SBW_AP = Me.EBW_AP * (Me.EBW / Me.SBW)
    ' Body energy uses 9.4 per kg fat and 5.7 per kg protein. 12.2 kg fat and 8.2 kg protein give
    ' about 162.
    Me.TE = (9.4 * Me.EBW_TF) + (5.7 * Me.EBW_TP)

    'at the next body condition score

    Me.EBW_Next = 0.851 * Me.FBWat25 * 0.96 * (0.594 + 0.163 * Me.BCS_Next)
    ' At the current score EBW/0.851 equals SBW, so SBW_Next − SBW is the weight change for one
    ' BCS step.
    Me.SBW_Next = Me.EBW_Next / 0.851

    Select Case Me.AnimalType
      Case "Lactating Ewe", "Dry Ewe", "Ram", "Sheep Wether", _
           "Male Lamb", "Female Lamb"
        Me.EBW_AF_Next = 0.0269 + 0.0869 * Me.BCS_Next

      Case Else
        Me.EBW_AF_Next = 0.0289 + 0.0708 * Me.BCS_Next

    End Select

    Me.EBW_AP_Next = (-0.0039 * (Me.BCS_Next ^ 2)) + (0.0279 * Me.BCS_Next + 0.1449)
    Me.EBW_TF_Next = Me.EBW_Next * Me.EBW_AF_Next
    Me.EBW_TP_Next = Me.EBW_Next * Me.EBW_AP_Next

    Me.SBW_AF_Next = Me.EBW_AF_Next * (Me.EBW_Next / Me.SBW_Next)
    Me.SBW_AP_Next = Me.EBW_AP_Next * (Me.EBW_Next / Me.SBW_Next)

    Me.TE_Next = (9.4 * Me.EBW_TF_Next) + (5.7 * Me.EBW_TP_Next)

    ' ER and LWC_per_deltaBCS are both positive for a gain step and both negative for a loss step.
    Me.ER = Me.TE_Next - Me.TE   'Mcal

    ' From BCS 3 to 4 the factor ratio is 1.246/1.083, so SBW 50 becomes 57.5 and the change is
    ' about 7.5 kg.
    Me.LWC_per_deltaBCS = Me.SBW_Next - Me.SBW

    'Mcal per kg LWC
    If Me.MEBalance > 0 Then
      Me.NE_per_kg_LWC = Me.ER / Me.LWC_per_deltaBCS

    Else
      ' For a loss the ratio of two negatives is positive, and the negation makes NE per kg
      ' negative. MJFrom1kgLoss flips it back.
      Me.NE_per_kg_LWC = -1 * (Me.ER / Me.LWC_per_deltaBCS)

    End If

    Me.NE_per_kg_LWC_MJ = Me.NE_per_kg_LWC * 4.184

    'Net Protein
    Me.NP_per_deltaBCS = ((Me.EBW_TP_Next - Me.EBW_TP) * 1000)
    ' Net protein change per BCS step in grams, and per kg of empty body change.
    Me.NP_per_kg_EBW = (Me.EBW_TP_Next - Me.EBW_TP) / (Me.EBW_Next - Me.EBW) * 1000

    Select Case Me.AnimalType
      Case "Lactating Ewe", "Lactating Does"

        ' All types divide by kg_lact (0.6) and convert MJ to Mcal with 0.239.
        Me.ME_per_kg_LWC_MJ = Me.NE_per_kg_LWC_MJ / kg_lact
        Me.ME_per_kg_LWC = Me.ME_per_kg_LWC_MJ * 0.239 'MJ->Mcal

        If MEBalance < 0 Then
          Me.ME_per_deltaBCS = (Me.ME_per_kg_LWC * Me.LWC_per_deltaBCS)
        Else
          Me.ME_per_deltaBCS = (Me.ME_per_kg_LWC * Me.LWC_per_deltaBCS)
        End If

        ' BCS units per day. A gain gives a positive value and a loss a negative one, since ME per
        ' step is positive in both cases. A zero balance makes DaysFor1BCSChange infinite.
        Me.CS_Variation = Me.MEBalance / Me.ME_per_deltaBCS

        ' The reciprocal carries the same sign as CS_Variation.
        Me.DaysFor1BCSChange = 1 / Me.CS_Variation
        If Me.MEBalance < 0 Then
          ' The sign of the daily weight change follows MEBalance.
          Me.DailyLWC = -1 * Me.CS_Variation * (Me.LWC_per_deltaBCS)
        Else
          Me.DailyLWC = Me.CS_Variation * (Me.LWC_per_deltaBCS)

        End If
        ' Lactating animals take LWG from reserves, which replaces any growth value.
        Me.LWG = Me.DailyLWC
      Case Else
        Me.ME_per_kg_LWC_MJ = Me.NE_per_kg_LWC_MJ / kg_lact
        Me.ME_per_kg_LWC = Me.ME_per_kg_LWC_MJ * 0.239 'MJ->Mcal

        If Me.MEBalance < 0 Then
          Me.ME_per_deltaBCS = (Me.ME_per_kg_LWC * Me.LWC_per_deltaBCS)
        Else
          Me.ME_per_deltaBCS = (Me.ME_per_kg_LWC * Me.LWC_per_deltaBCS)
        End If

        Me.CS_Variation = Me.MEBalance / Me.ME_per_deltaBCS

        Me.DaysFor1BCSChange = 1 / Me.CS_Variation
        If Me.MEBalance < 0 Then
          Me.DailyLWC = -1 * Me.CS_Variation * (Me.LWC_per_deltaBCS)
        Else
          Me.DailyLWC = Me.CS_Variation * (Me.LWC_per_deltaBCS)

        End If
        ' Growing types keep the LWG from GrowthEnergyRequirements, and the others use the
        ' reserve-based change.
        If InStr(Me.AnimalType, "Lamb") = 0 And InStr(Me.AnimalType, "Kid") = 0 Then
          Me.LWG = Me.DailyLWC
        End If
    End Select

    If Me.MEBalance > 0 Then
      Me.MJFrom1kgLoss = 0
      Me.McalFrom1kgLoss = 0
    Else
      ' Energy released per kg lost uses 0.84/0.6. An NE of −25 MJ per kg gives 35 MJ.
      Me.MJFrom1kgLoss = (Me.NE_per_kg_LWC_MJ * 0.84 / 0.6) * -1
      Me.McalFrom1kgLoss = 0.239 * Me.MJFrom1kgLoss
    End If

    If Me.MEBalance > 0 Then
      Me.MJFrom1BCSLoss = 0
      Me.McalFrom1BCSLoss = 0
    Else
      ' Per BCS unit this multiplies by the (negative) weight change and negates it, giving a
      ' positive energy.
      Me.MJFrom1BCSLoss = -1 * Me.MJFrom1kgLoss * Me.LWC_per_deltaBCS
      Me.McalFrom1BCSLoss = 0.239 * Me.MJFrom1BCSLoss
    End If

    If Me.NELact = 0 Then
      Me.MilkFrom1kgLoss = 0
      Me.MilkFrom1BCSLoss = 0
    Else
      ' Milk kg supported is Mcal released divided by the ME cost per kg of milk.
      Me.MilkFrom1kgLoss = Me.McalFrom1kgLoss / Me.MELact_per_kg
      Me.MilkFrom1BCSLoss = Me.McalFrom1BCSLoss / Me.MELact_per_kg
    End If

    If MEBalance > 0 Then
      Me.MilkFromReservesLoss = 0
      Me.MilkProteinFromReservesLoss = 0
    Else
      'daily milk from reserve loss
      Me.MilkFromReservesLoss = Math.Abs(Me.MilkFrom1BCSLoss * Me.CS_Variation)
      ' Protein uses the net protein lost per BCS unit, of which 80% is counted toward milk.
      Me.MilkProteinFromReservesLoss = Math.Abs(Me.NP_per_deltaBCS * Me.CS_Variation * NP_Res_Loss_to_NP)

    End If

  End Sub

#End Region

  Sub FecalOutput()

    ' Fecal totals in grams split into undigested feed, microbial and endogenous parts. They need
    ' RuminalEscape to have filled the FE totals.
    UndigCP = Me.TotalFEPB3 + Me.TotalFEPC
    UndigCB1 = Me.TotalFECB1
    UndigCB2 = Me.TotalFECB2
    UndigCC = Me.TotalFECC
    UndigCHO = Me.TotalFECB1 + Me.TotalFECB2 + Me.TotalFECC
    UndigFat = Me.TotalFEFF
    UndigAsh = Me.TotalFEFA

    UndigTotal = UndigCP + UndigCHO + UndigFat + UndigAsh
    UndigOM = UndigTotal - UndigAsh
    MicroOM = TotalFEBCW + Me.TotalFEBCP + Me.TotalFEBF

    MicroCHOB1 = Me.TotalFEBC
    MicroCHOB2 = 0
    MicroCHOC = 0
    MicroProtein = Me.TotalFEBCP
    MicroCHO = TotalFEBC
    MicroFat = Me.TotalFEBF
    MicroAsh = Me.TotalFEBASH
    MicroTotal = MicroCHO + MicroProtein + MicroFat + MicroAsh

    ' The endogenous organic matter is the endogenous fat and protein, and the ash is kept apart.
    EndoOM = Me.TotalFEENGF + Me.TotalFEENGP
    EndoCP = Me.TotalFEENGP
    EndoCHOB1 = 0
    EndoCHOB2 = 0
    EndoCHOC = 0
    EndoCHO = MicroCHO
    EndoFat = Me.TotalFEENGF
    EndoAsh = Me.TotalFEENGA
    EndoTotal = Me.TotalFEENGF + Me.TotalFEENGP + Me.TotalFEENGA

    TotalFecalOM = UndigOM + EndoOM
    TotalFecalCP = UndigCP + EndoCP
    TotalFecalCHO = UndigCHO + EndoCHO
    TotalFecalFat = UndigFat + EndoFat
    TotalFecalAsh = UndigAsh + EndoAsh

    ' Total feces is the undigested feed plus all endogenous losses.
    TotalFecalOutput = UndigTotal + EndoTotal

  End Sub

  ''' <summary>
  ''' Digestibilities are fractions from 0 to 1, computed from FecalOutput grams against intake in
  ''' grams, so FecalOutput has to run first.
  ''' </summary>
  Sub DigestibilityComputations()

    '### DM, OM & CP Digestibility ###########################################

    'Apparent DM Digestibility
    Me.TotalDM_per = 1 - ((EndoCP + (MicroCHO) + EndoFat + EndoAsh + Me.UndigTotal) / (Me.DMI * 1000))

    'Apparent OM Digestibility
    Me.TotalOM_per = 1 - ((EndoCP + (MicroCHO) + EndoFat + Me.UndigOM) / (Me.DMI * 1000 * (1 - (Me.AshConc / 100))))

    'Rumen NDF Digestibility
    Me.RuminalNDF = Me.TotalRDCB2 / (Me.TotalCB2 + Me.TotalCC)

    'Apparent NDF Digestibility
    Me.TotalNDF_per = 1 - ((Me.TotalFECB2 + Me.TotalFECC) / (Me.TotalCB2 + Me.TotalCC))

    'Apparent and true CP digestibility
    Me.ApparentCP = 1 - (UndigCP + EndoCP) / (Me.TotalCP * 1000)
    ' Apparent CP also charges endogenous protein, while true CP charges only undigested feed
    ' protein.
    Me.TrueCP = 1 - (UndigCP) / (Me.TotalCP * 1000)

    'Fat digestibility
    Me.TotalFat_per = 1 - ((UndigFat + EndoFat) / Me.TotalFat)

    'Ash digestibility
    Me.TotalAsh_per = 1 - ((UndigAsh + EndoAsh) / Me.TotalAsh)

    '### NDS Digestibility ##################################################

    'Apparent NDS digestibility
    Me.AppNDS = 1 - (EndoCP + (MicroCHO) + EndoFat + EndoAsh + (Me.UndigTotal) - Me.UndigCB2 - Me.MicroCB2 - Me.UndigCC - Me.MicroCC) / (Me.DMI * (1 - (Me.NDFConc / 100)) * 1000)

    'True NDS digestibility
    Me.TrueNDS = 1 - (Me.UndigTotal - Me.TotalFECB2 - Me.TotalFECC) / (Me.DMI * (1 - (Me.NDFConc / 100)) * 1000)

    'True NDS digestibility on OM
    Me.TrueNDS_OM = 1 - (Me.UndigOM - Me.TotalFECB2 - Me.TotalFECC) / (Me.DMI * (1 - (Me.NDFConc / 100) - (Me.AshConc / 100)) * 1000)

  End Sub

#Region "Predicted Dry Matter Intake"

  Sub PredictedDryMatterIntake()

    ' daylimit scales predicted intake and stays 1 outside early lactation and late pregnancy.
    Dim daylimit As Single = 1
    Dim pi_max As Single
    Dim iota1 As Single
    Dim loweriota As Single

    'pi_max represents relative peak feed intake after parturition

    If Me.DaysinMilk > 0 And Me.DaysinMilk < 35 Then

      ' Days 1 to 34 of lactation follow a curve that peaks at day 28. Later days keep the factor
      ' at 1.
      iota1 = Me.DaysinMilk
      loweriota = 28
      ' pi_max is the relative peak intake after parturition. It is larger when LambBirthWeight
      ' exceeds 4.
      If Me.LambBirthWeight > 4 Then
        ' pi_max is the relative peak intake after parturition, larger when LambBirthWeight
        ' exceeds 4.
        pi_max = 0.88
      Else
        pi_max = 0.66
      End If
      If iota1 <= loweriota Then
        If iota1 = 0 Then
          daylimit = 1 / (1 + pi_max)
        Else
          ' At day 28 the factor is exactly 1. At day 14 with pi_max 0.66 it is (1 + 0.66 × 0.379
          ' × 2.014)/1.66 ≈ 0.91.
          daylimit = (1 + pi_max * (iota1 / loweriota) ^ 1.4 * Math.Exp(1.4 * (1 - (iota1 / loweriota)))) / (1 + pi_max)
        End If
      Else
        daylimit = 1
      End If

    ElseIf Me.DaysPreg > 0 And Me.DaysPreg < 147 Then

      'days relative to parturition
      iota1 = Me.DaysPreg - 147

      ' iota1 counts days before lambing as negatives. Each band sets a plateau kappa1 and a step
      ' kappa2 centred at sigma1.
      Dim kappa1 As Single
      Dim kappa2 As Single

      Dim rho1 As Single
      Dim sigma2 As Single
      Dim sigma1 As Single

      ' The bands step intake down as lambing nears: 1 → 0.96 → 0.9 → 0.82 for LambBirthWeight
      ' over 4.
      If Me.LambBirthWeight > 4 Then
        pi_max = 0.88
        Select Case iota1

          Case Is <= -35
            kappa1 = 0.96
            kappa2 = 1 - kappa1
            sigma1 = -42      'midpoint location
            rho1 = 0.04       'slope in hinge
            sigma2 = -1.3     'curve fineness

          Case Is <= -21
            kappa1 = 0.9
            kappa2 = 0.96 - kappa1
            sigma1 = -28
            rho1 = 0.04
            sigma2 = -1.3

          Case Is <= -7
            kappa1 = 0.82
            kappa2 = 0.9 - kappa1
            sigma1 = -14
            rho1 = 0.04
            sigma2 = -1.3

          Case Else
            ' The last band ends at 1/(1 + pi_max): 0.88 gives about 0.53, the same start as the
            ' lactation curve.
            kappa1 = 1 / (1 + pi_max)
            kappa2 = 0.82 - kappa1
            sigma1 = 0
            rho1 = 0.04
            sigma2 = -1.3

        End Select
      Else
        pi_max = 0.66
        Select Case iota1
          Case Is <= -35
            kappa1 = 0.97
            kappa2 = 1 - kappa1
            sigma1 = -42  'midpoint location
            rho1 = 0.04   'slope in hinge
            sigma2 = -1.3 'curve fineness

          Case Is <= -21
            kappa1 = 0.93
            kappa2 = 0.97 - kappa1
            sigma1 = -28
            rho1 = 0.04
            sigma2 = -1.3

          Case Is <= -7
            kappa1 = 0.88
            kappa2 = 0.93 - kappa1
            sigma1 = -14
            rho1 = 0.04
            sigma2 = -1.3

          Case Else

            kappa1 = 1 / (1 + pi_max)
            kappa2 = 0.88 - kappa1
            sigma1 = 0
            rho1 = 0.04
            sigma2 = -1.3

        End Select

      End If

      ' Smooth step: well before sigma1 the bracket reaches 2 × rho1 and daylimit = kappa1 +
      ' kappa2, and well after it reaches 0 and daylimit = kappa1. The band from −21 to −7
      ' therefore moves from 0.9 to 0.82.
      daylimit = kappa1 + kappa2 * (2 * sigma2 * (Math.Log(Math.Exp((iota1 + (rho1 / 2)) / sigma2) + Math.Exp(sigma1 / sigma2)) - Math.Log(Math.Exp((sigma1 + (rho1 / 2)) / sigma2) + Math.Exp(iota1 / sigma2))) + rho1) / (2 * rho1)

    End If
    ' Each type has its own intake equation. An unlisted type leaves PredDMI unchanged.
    Select Case Me.AnimalType

      Case "Lactating Ewe"
        ' FBW 52.08 gives 0.095 × 19.39 ≈ 1.84, plus 0.65 × 1.5 FCM, minus 0.545 ≈ 2.27 kg, then ×
        ' daylimit.
        Me.PredDMI = (-0.545 + (0.095 * (Me.FBW ^ 0.75)) + (0.65 * Me.FCM) + (0.0025 * Me.FBWc)) * daylimit
      Case "Dry Ewe"
        Me.PredDMI = (-0.545 + (0.095 * (Me.FBW ^ 0.75)) + (0.005 * Me.FBWc)) * daylimit
      Case "Ram", "Sheep Wether"
        Me.PredDMI = 0.065 * Me.FBW ^ 0.75
      Case "Male Lamb", "Female Lamb"
        Me.PredDMI = -0.124 + ((0.0711 * (Me.FBW ^ 0.75)) + (0.0015 * Me.FBWc))
      Case "Lactating Does"
        Me.PredDMI = (0.42 * Me.MilkYield) + (0.024 * Me.FBW ^ 0.75) + (0.4 * Me.FBWc) + (0.7 * (Me.ForageConc / 100))
      Case "Dry Does"
        ' Goat equations use the ration's ME concentration, so they depend on RationEnergy.
        Me.PredDMI = ((130.9 * Me.TotalMEConc / 4.398) + (0.384 * Me.FBW) - 18.75) * Me.FBW ^ 0.75 / 1000
      Case "Male Kid", "Female Kid"
        Me.PredDMI = ((104.7 * Me.TotalMEConc / 4.398) + (0.307 * Me.FBW) - 15) * Me.FBW ^ 0.75 / 1000
      Case "Billy", "Goat Wether"
        Me.PredDMI = 0.53 + (0.0135 * Me.FBW)

    End Select

  End Sub

#End Region

  Sub MineralRequirements()

    'Calcium
    Me.CaMaint = 0
    ' All parts are reset, so types not listed in the Select get only the pregnancy terms.
    Me.CaPreg = 0
    Me.CaLact = 0
    Me.CaGrowth = 0
    'Phosphorus
    Me.PMaint = 0
    Me.PPreg = 0
    Me.PLact = 0
    Me.PGrowth = 0

    Select Case Me.AnimalType
      Case "Lactating Ewe", "Lactating Does"
        'Calcium requirements
        Me.CaMaint = 0.18 * Me.FBW ^ 0.75
        ' Milk Ca and P scale with FCM: 6 g and 2.5 g per kg.
        Me.CaLact = 6 * Me.FCM
        'Phosphorus requirements
        Me.PMaint = 0.12 * Me.FBW ^ 0.75
        Me.PLact = 2.5 * Me.FCM

      Case "Dry Ewe", "Dry Does"
        'Calcium requirements
        Me.CaMaint = 0.18 * Me.FBW ^ 0.75
        'Phosphorus requirements
        Me.PMaint = 0.12 * Me.FBW ^ 0.75

      Case "Ram", "Sheep Wether", "Billy", "Goat Wether"
        'Calcium requirements
        Me.CaMaint = 0.18 * Me.FBW ^ 0.75
        'Phosphorus requirements
        Me.PMaint = 0.12 * Me.FBW ^ 0.75

      Case "Male Lamb", "Female Lamb", "Male Kid", "Female Kid"
        'Calcium requirements
        Me.CaMaint = 0.3 * Me.FBW ^ 0.75
        ' Growth Ca and P use the daily gain in grams from FBWc.
        Me.CaGrowth = 0.018 * Me.FBWc
        'Phosphorus requirements
        Me.PMaint = 0.175 * Me.FBW ^ 0.75
        Me.PGrowth = 0.008 * Me.FBWc
    End Select

    If (Me.AnimalType = "Lactating Ewe" Or Me.AnimalType = "Dry Ewe" Or _
    Me.AnimalType = "Lactating Does" Or Me.AnimalType = "Dry Does") And Me.DaysPreg > 0 Then

      ' Five weeks before day 147 is day 112, so from day 113 on the higher late-pregnancy rates
      ' apply. LambBirthWeight 4 gives 4.4 g Ca.
      If Me.WeeksFromLambing >= 5 Then
        Me.CaPreg = 0.6 * Me.LambBirthWeight
        Me.PPreg = 0.25 * Me.LambBirthWeight
      Else
        Me.CaPreg = 1.1 * Me.LambBirthWeight
        Me.PPreg = 0.5 * Me.LambBirthWeight
      End If
    End If

    ' Requirements are in grams, like Total_Ca and Total_P.
    Me.Ca_Req = Me.CaMaint + Me.CaPreg + Me.CaLact + Me.CaGrowth
    Me.P_Req = Me.PMaint + Me.PPreg + Me.PLact + Me.PGrowth

    ' Negative balances mean the ration supplies less than required.
    Me.Ca_Balance = Me.Total_Ca - Me.Ca_Req
    Me.P_Balance = Me.Total_P - Me.P_Req

  End Sub

  Function RunComputations() As Boolean
    ' calls each sub required for the
    ' computation; once they are done returns True

    'Exit if no quantity of feed fed
    Me.TotalQtyFed = 0
    For Each q As Single In Sheep.QtyFed
      TotalQtyFed += q
    Next

    ' With nothing fed, no field is updated and the caller gets False.
    If Me.TotalQtyFed = 0 Then
      Return False
    End If

    ' Pipeline order matters: each sub reads fields written by the ones before it.
    Me.InitialComputations()

    '####################################
    'Rumen model
    Me.RationAnalysis()
    Me.RationDegradation()
    Me.RuminalEscape()
    Me.RationEnergy()

    'Compute energy and protein requirements
    If InStr(Me.AnimalType, "Lamb") > 0 Or InStr(Me.AnimalType, "Kid") > 0 Then
      ' Growing types compute protein first so the energy pass sees the current ExcessMP_N.
      ' Protein is then recomputed because MPGrowth needs LWG from GrowthEnergyRequirements.
      Me.ProteinRequirements()
      Me.EnergyRequirements()

      'Compute protein requirements
      Me.ProteinRequirements()
    Else
      ' The first energy pass ignores excess MP. After protein, maintenance is rerun to include
      ' its urea cost, and the totals are rebuilt.
      Me.ExcessMP_N = 0

      Me.EnergyRequirements()

      'Compute protein requirements
      Me.ProteinRequirements()

      ' Only maintenance changes in this rerun. Lactation, pregnancy and growth ME keep their
      ' values from the first pass.
      Me.MaintenanceEnergyRequirements()
      Me.METotal = Me.MEMaint + Me.MELact + Me.MEPreg + Me.MEGrowth
      Me.MEBalance = Me.MEI - Me.METotal
    End If
    ' Body reserves need MEBalance. For non-growing types they replace LWG.
    Me.BodyReserves()
    Me.FecalOutput()
    Me.DigestibilityComputations()
    Me.PredictedDryMatterIntake()
    Me.MineralRequirements()

    Return True

  End Function

  Public Sub New()
    'create a default animal

    Me.AnimalType = "Lactating Ewe"
    ' Values go through the validating setters. SBW is set before BCS, and the FBW derived from
    ' SBW does not depend on BCS.
    Me.Age = 30
    Me.SBW = 50                    'shrunk body weight (kg)
    Me.BCS = 3                     'body condition score
    Me.SRWat25 = 50                'reference weight at BCS 2.5 (kg)
    Me.WoolDepth = 50
    Me.DaysPreg = 0                'time after conception (d)
    Me.LambBirthWeight = 4
    Me.MilkYield = 1.5             'milk yield (kg/d)
    Me.MilkProteinPercent = 5.2    'true protein (%)
    Me.MilkFatPercent = 6.5        'fat (%)
    Me.Wool = 2.5                  'clean wool production (kg/yr)
    Me.AmbientTemperature = 20
    Me.PreviousTemperature = 20
    Me.Wind = 0
    Me.Rainfall = 0
    Me.HDist = 0
    Me.VDist = 0

    ' Default modes: endogenous protein from intake and the RecycledN_NRC1985 recycling equation.
    Me.FOM_Mode = FOM_Mode_Enum.FOM_DMI
    Me.recycledN_mode = RecycledN_Mode_Enum.RecycledN_NRC1985

    Me.FeedCount = 0

    ' The lists already exist from their field initializers, so clearing leaves an empty ration.
    Me.Ration.Clear()
    Me.QtyFed.Clear()
  End Sub

  Public Sub New(ByVal AT As String)
    'create a default animal of a specific type
    Select Case AT
      ' AnimalType goes through its validating setter. Case Else applies lactating-ewe defaults to
      ' any other name, and an unrecognized name leaves AnimalType as Nothing.
      Case "Dry Ewe", "Dry Does"
        Me.AnimalType = AT
        Me.Age = 2 'years
        Me.SBW = 50
        Me.SRWat25 = 50
        Me.WoolDepth = 50
        Me.DaysPreg = 0
        Me.DaysinMilk = 0
        Me.LambBirthWeight = 4
        ' A zero MilkYield is rejected by its setter, so the field keeps the default 0 of a new
        ' object.
        Me.MilkYield = 0
        Me.MilkProteinPercent = 0
        Me.MilkFatPercent = 0
        Me.Wool = 2.5
      Case "Ram", "Billy"
        Me.AnimalType = AT
        Me.Age = 2 'years
        Me.SBW = 70
        Me.SRWat25 = 70
        Me.WoolDepth = 50
        Me.DaysPreg = 0
        Me.DaysinMilk = 0
        Me.LambBirthWeight = 0
        Me.MilkYield = 0
        Me.MilkProteinPercent = 0
        Me.MilkFatPercent = 0
        Me.Wool = 3.5
      Case "Sheep Wether", "Goat Wether"
        Me.AnimalType = AT
        Me.Age = 2 'years
        Me.SBW = 60
        Me.SRWat25 = 60
        Me.WoolDepth = 50
        Me.DaysPreg = 0
        Me.DaysinMilk = 0
        Me.LambBirthWeight = 0
        Me.MilkYield = 0
        Me.MilkProteinPercent = 0
        Me.MilkFatPercent = 0
        Me.Wool = 3.0
      Case "Male Lamb", "Male Kid"
        Me.AnimalType = AT
        Me.Age = 0.4 'years
        Me.SBW = 30
        Me.SRWat25 = 70
        Me.WoolDepth = 50
        Me.DaysPreg = 0
        Me.DaysinMilk = 0
        Me.LambBirthWeight = 0
        Me.MilkYield = 0
        Me.MilkProteinPercent = 0
        Me.MilkFatPercent = 0
        Me.Wool = 1.5
      Case "Female Lamb", "Female Kid"
        Me.AnimalType = AT
        Me.Age = 0.4 'years
        Me.SBW = 30
        Me.SRWat25 = 50
        Me.WoolDepth = 50
        Me.DaysPreg = 0
        Me.DaysinMilk = 0
        Me.LambBirthWeight = 0
        Me.MilkYield = 0
        Me.MilkProteinPercent = 0
        Me.MilkFatPercent = 0
        Me.Wool = 1.5

      Case Else
        Me.AnimalType = AT
        Me.Age = 2 'years
        Me.SBW = 50
        Me.SRWat25 = 50
        Me.WoolDepth = 50
        Me.DaysPreg = 0
        Me.DaysinMilk = 0
        Me.LambBirthWeight = 4
        Me.MilkYield = 1.5
        Me.MilkProteinPercent = 5.2
        Me.MilkFatPercent = 6.5
        Me.Wool = 2.5
    End Select

    ' Settings shared by every type are applied after the type-specific block.
    Me.BCS = 3       'body condition score
    Me.AmbientTemperature = 20
    Me.PreviousTemperature = 20
    Me.Wind = 0
    Me.Rainfall = 0
    Me.HDist = 0
    Me.VDist = 0
    Me.Indigenous = False

    Me.FOM_Mode = FOM_Mode_Enum.FOM_DMI
    Me.recycledN_mode = RecycledN_Mode_Enum.RecycledN_NRC1985

    Me.FeedCount = 0

    Me.Ration.Clear()
    Me.QtyFed.Clear()
  End Sub

End Class
