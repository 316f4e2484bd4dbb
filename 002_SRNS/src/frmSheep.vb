' Edits one animal simulation held in the shared Sheep object and shows its ration and results.
' SetUpSheep runs on load and fills the controls in a fixed order: first the input controls from
' Sheep, then the feed list (selecting the first feed), then the ration grid and, when AutoRun is
' on, the computed report. RetrieveInputs copies the controls back into Sheep, so it has to run
' before anything reads the edited values; ExitProgram does this before saving. The shared flags
' AutoRun, SettingUp and RunningComps decide whether the computations and report run while the
' ration grid is being built.
Partial Public Class frmSheep
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Multiplier on every feed's dry matter fed, where 1.0 means 100%. SetUpRation shows it in
  ''' nudIntakeScalar as a whole percent.
  ''' </summary>
  Public IntakeScalar As Single = 1.0!
  ''' <summary>
  ''' SetUpSheep clears this flag as its last step.
  ''' </summary>
  Public ResettingScalar As Boolean

  Friend WithEvents grdFeedData As C1.Win.C1FlexGrid.C1FlexGrid
  Friend WithEvents grdRation As C1.Win.C1FlexGrid.C1FlexGrid
  Friend WithEvents mnuTools_AdvancedOptions As System.Windows.Forms.MenuItem
  Friend WithEvents ppvReport As C1.Win.C1Preview.C1PrintPreviewControl
  Friend WithEvents mnuFile_AutoSave As System.Windows.Forms.MenuItem
  Friend WithEvents panGrid As System.Windows.Forms.Panel
  Friend WithEvents panInp6 As System.Windows.Forms.Panel
  Friend WithEvents lstFeeds As System.Windows.Forms.ListBox

  ''' <summary>
  ''' Shows feed F as label/value rows in grdFeedData, then fits the grid and the two library
  ''' buttons to the panel. The grid is hidden while it is filled and shown again at the end.
  ''' </summary>
  Public Sub SetUpFeedDataGrid(ByVal F As clsFeed)
    With grdFeedData
      .Visible = False
      .Cols.Count = 2
      .Cols.Fixed = 1
      ' The code below fills exactly 35 rows, one per property, so a new property also needs this
      ' count raised.
      .Rows.Count = 35
      .Rows.Fixed = 0

      Dim I As Integer = 0

      .Item(I, 0) = RM.GetString("fdFeedName")
      .Item(I, 1) = F.FeedName
      I += 1

      .Item(I, 0) = RM.GetString("fdCategory")
      Dim J As Integer
      Dim CategoryText As String = ""
      ' A category that matches none of these cases leaves the cell empty.
      Select Case F.Category
        Case "Grass Forage" : CategoryText = RM.GetString("fdGrassForage")
        Case "Grain Type Forage" : CategoryText = RM.GetString("fdGrainForage")
        Case "Legume Forage" : CategoryText = RM.GetString("fdLegumeForage")
        Case "Energy Concentrate" : CategoryText = RM.GetString("fdEnergyConc")
        Case "Protein Concentrate" : CategoryText = RM.GetString("fdProteinConc")
        Case "By-Product Feed" : CategoryText = RM.GetString("fdByProduct")
        Case "Commercial Feed" : CategoryText = RM.GetString("fdCommercial")
        Case "Mineral" : CategoryText = RM.GetString("fdMineral")
      End Select
      .Item(I, 1) = CategoryText
      I += 1

      .Item(I, 0) = RM.GetString("fdIFN")
      ' An empty reference number is shown as the literal text "None" rather than a resource
      ' string.
      If F.IntRefNum <> "" Then
        .Item(I, 1) = F.IntRefNum
      Else
        .Item(I, 1) = "None"
      End If
      I += 1

      .Item(I, 0) = RM.GetString("fdCost")
      .Item(I, 1) = Format(CStr(F.Cost), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdForage")
      .Item(I, 1) = Format(CStr(F.Forage), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdDM")
      .Item(I, 1) = Format(CStr(F.DM), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdNDF")
      .Item(I, 1) = Format(CStr(F.NDF), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdLignin")
      .Item(I, 1) = Format(CStr(F.Lignin), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdCP")
      .Item(I, 1) = Format(CStr(F.CP), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdStarch")
      .Item(I, 1) = Format(CStr(F.Starch), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdFat")
      .Item(I, 1) = Format(CStr(F.Fat), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdAsh")
      .Item(I, 1) = Format(CStr(F.Ash), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdeNDF")
      .Item(I, 1) = Format(CStr(F.eNDF), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdSolP")
      .Item(I, 1) = Format(CStr(F.SolP), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdNPN")
      .Item(I, 1) = Format(CStr(F.NPN), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdNDFIP")
      .Item(I, 1) = Format(CStr(F.NDFIP), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdADFIP")
      .Item(I, 1) = Format(CStr(F.ADFIP), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdCA")
      .Item(I, 1) = Format(CStr(F.CHO_A), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdCB1")
      .Item(I, 1) = Format(CStr(F.CHO_B1), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdCB2")
      .Item(I, 1) = Format(CStr(F.CHO_B2), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdPA")
      .Item(I, 1) = Format(CStr(F.Protein_A), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdPB1")
      .Item(I, 1) = Format(CStr(F.Protein_B1), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdPB2")
      .Item(I, 1) = Format(CStr(F.Protein_B2), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdPB3")
      .Item(I, 1) = Format(CStr(F.Protein_B3), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdCA_ID")
      .Item(I, 1) = Format(CStr(F.ID_CHO_A), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdCB1_ID")
      .Item(I, 1) = Format(CStr(F.ID_CHO_B1), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdCB2_ID")
      .Item(I, 1) = Format(CStr(F.ID_CHO_B2), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdPA_ID")
      .Item(I, 1) = Format(CStr(F.ID_Protein_A), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdPB1_ID")
      .Item(I, 1) = Format(CStr(F.ID_Protein_B1), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdPB2_ID")
      .Item(I, 1) = Format(CStr(F.ID_Protein_B2), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdPB3_ID")
      .Item(I, 1) = Format(CStr(F.ID_Protein_B3), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdFat_ID")
      .Item(I, 1) = Format(CStr(F.ID_Fat), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdAsh_ID")
      .Item(I, 1) = Format(CStr(F.ID_Ash), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdCalcium")
      .Item(I, 1) = Format(CStr(F.Ca), "Fixed")
      I += 1

      .Item(I, 0) = RM.GetString("fdPhosphorus")
      .Item(I, 1) = Format(CStr(F.P), "Fixed")
      I += 1

      .ExtendLastCol = True ' extend last column to the width of the grid

      .AutoSizeCol(0)

      ' set the initial width of the second column
      ' we do this here without autosizing column 1 so it doesn't take too much room
      .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Columns
      ' Column 1 takes the grid width less column 0 and a 50-pixel margin. For example, a width of
      ' 400 with column 0 at 150 gives 200. When the result would not be positive, the width is
      ' left unchanged.
      If .Width - .Cols(0).Width - 50 > 0 Then .Cols(1).Width = .Width - .Cols(0).Width - 50

      Dim Ht As Long = 0
      ' A row whose Height is -1 uses the grid's default size, so that value is counted instead.
      For J = 0 To .Rows.Count - 1
        If .Rows(J).Height = -1 Then
          Ht = Ht + .Rows.DefaultSize
        Else
          Ht = Ht + .Rows(J).Height
        End If
      Next J

      ' The grid gets 1.01 times its row total, capped by the panel height less twice the grid's
      ' top offset, the button height and 30. For example, 35 rows of 20 give 707, but a 600-high
      ' panel with top 10 and a 25-high button caps it at 600-20-25-30 = 525.
      If 1.01 * Ht < panInp6.Height - 2 * grdFeedData.Top - btnSaveToLib.Height - 30 Then
        grdFeedData.Height = CInt(1.01 * Ht)
      Else
        grdFeedData.Height = panInp6.Height - 2 * grdFeedData.Top - btnSaveToLib.Height - 30
      End If

      .Styles.EmptyArea.BackColor = Color.White

      .Visible = True

    End With  'grdFeedData

    ' The buttons sit 15 pixels below the grid's final height, so they move whenever the grid
    ' shrinks or grows.
    btnSaveToLib.Top = grdFeedData.Top + grdFeedData.Height + 15
    btnRemoveFromLib.Top = btnSaveToLib.Top
  End Sub

  Public Sub SetUpSheep()
    SetUpInputs()
    SetUpFeeds(0)
    SetUpRationReport()
    ' The menu check marks mirror the shared option flags. They are set here but not read back.
    mnuFile_AutoSave.Checked = AutoSave
    mnuTools_AutoRun.Checked = AutoRun
    mnuTools_AdvancedOptions.Checked = ShowAdvanced
    Me.Text = RM.GetString("csdMsg6") & " " & LastSimName
    ResettingScalar = False
  End Sub

  ''' <summary>
  ''' Only the input controls are copied back into Sheep; the ration quantities are already held in
  ''' Sheep.QtyFed.
  ''' </summary>
  Public Sub RetrieveSheep()
    RetrieveInputs()
  End Sub


  ''' <summary>
  ''' The selected index is used directly as an index into Sheep.Ration, which works because
  ''' SetUpFeeds lists the ration in the same order. An index of -1 means nothing is selected, and
  ''' the detail grid is hidden.
  ''' </summary>
  Private Sub lstFeeds_SelectedIndexChanged(sender As Object, e As EventArgs)

    Dim F As New clsFeed

    lstFeeds.Select()

    If lstFeeds.SelectedIndex >= 0 Then
      F = CType(Sheep.Ration.Item(lstFeeds.SelectedIndex), clsFeed)
      SetUpFeedDataGrid(F)
    Else
      grdFeedData.Visible = False
    End If

  End Sub

  ''' <summary>
  ''' Builds the ration grid at scalar 1 and, when AutoRun is on and the computations succeed, also
  ''' builds the report while the progress bar is shown. SettingUp stays True for the whole call.
  ''' </summary>
  Public Sub SetUpRationReport()
    SettingUp = True
    If AutoRun Then
      If Sheep.RunComputations() Then
        SetUpRation(1.0!)
        ProgressBar.Visible = True
        SetUpReport()
        ProgressBar.Visible = False
      Else
        ' SetUpRation shows the report when AutoRun is on and the scalar is 1, so the report is
        ' hidden again after it here, because the computations failed.
        SetUpRation(1.0!)
        ppvReport.Visible = False
      End If
    Else
      SetUpRation(1.0!)
      ppvReport.Visible = False
    End If
    SettingUp = False
  End Sub

  ''' <summary>
  ''' Fills grdRation with dry matter fed, as-fed amount and share of the total for each feed,
  ''' followed by a totals row. It then sizes the grid, the panel and the intake-scalar group. When
  ''' Sheep has no feeds it returns with all of these controls hidden.
  ''' </summary>
  Public Sub SetUpRation(Optional ByVal Scalar As Single = 1.0!)
    Dim F As New clsFeed
    Dim I As Integer
    Dim FeedDMFed As Single
    Dim FeedAsFed As Single
    Dim DMFed As Single = 0.0!
    Dim AsFed As Single = 0.0!

    grdRation.Visible = False
    grpIntakeScalar.Visible = False
    btnRunCalcs.Visible = False

    ppvReport.Visible = False

    If Sheep.FeedCount = 0 Then Exit Sub

    With grdRation
      .Clear()
      .Cols.Count = 4
      ' The rows are one header, one per feed, a blank row and the totals row. For example, 2
      ' feeds give 5 rows: 0 is the header, 1 and 2 are feeds, 3 is blank and 4 holds the totals.
      .Rows.Count = Sheep.FeedCount + 3
      .Item(0, 0) = RM.GetString("ratFeedName")
      .Item(0, 1) = RM.GetString("ratDMFed") & vbNewLine & "(kg/d)"
      .Item(0, 2) = RM.GetString("ratAsFed") & vbNewLine & "(kg/d)"
      .Item(0, 3) = RM.GetString("ratTotal")

      ' Sums the scaled dry matter for the percent column. When Scalar is not 1 the scaled amount
      ' is also written back to Sheep.QtyFed, so the scaling stays in the ration, and the next
      ' loop reads the already scaled values.
      For I = 0 To Sheep.FeedCount - 1
        FeedDMFed = Sheep.QtyFed(I) * Scalar
        DMFed = DMFed + FeedDMFed
        If Scalar <> 1.0! Then Sheep.QtyFed(I) = FeedDMFed
      Next I

      I = 0
      For Each F In Sheep.Ration
        I += 1
        FeedDMFed = CSng(Sheep.QtyFed(I - 1))
        ' DM is a percent, so the as-fed amount is the dry matter divided by DM/100. For example,
        ' 1.32 kg at 88% DM gives 1.5 kg as fed.
        FeedAsFed = FeedDMFed / (F.DM / 100)
        AsFed += FeedAsFed
        .Item(I, 0) = F.FeedName
        .Item(I, 1) = Format(FeedDMFed, "0.000")
        .Item(I, 2) = Format(FeedAsFed, "0.000")
        ' Each share is taken of the scaled total. For example, 1.32 and 0.88 kg give a total of
        ' 2.2, and the first feed shows 60.00%.
        .Item(I, 3) = Format(FeedDMFed / DMFed, "Percent")
      Next F

      I += 2
      .Item(I, 0) = RM.GetString("ratTotal")
      .Item(I, 1) = Format(DMFed, "0.000")
      .Item(I, 2) = Format(AsFed, "0.000")
      .Item(I, 3) = "100.00%"

    End With  'grdRation

    With grdRation
      .ExtendLastCol = True
      .AutoSizeCols()

      Dim Ht As Long = 0
      For I = 0 To .Rows.Count - 1
        If .Rows(I).Height = -1 Then
          Ht = Ht + .Rows.DefaultSize
        Else
          Ht = Ht + .Rows(I).Height
        End If
      Next I

      ' The space left above the run button after the scalar group and a 50-pixel gap. This is the
      ' upper limit on the grid height.
      Dim Ht2 As Long = btnRunCalcs.Top - grdRation.Top - grpIntakeScalar.Height - 50

      If 1.05 * Ht < Ht2 - 2 * grdRation.Top Then
        grdRation.Height = CInt(1.05 * Ht)
      Else
        grdRation.Height = CInt(Ht2)
      End If

      .Styles.EmptyArea.BackColor = Color.White

      ' The panel fits the four columns plus 2%, with the grid's left offset added on both sides.
      panGrid.Width = CInt(1.02 * (.Cols(0).Width + .Cols(1).Width + .Cols(2).Width + .Cols(3).Width) + 2 * grdRation.Left)

      grdRation.Visible = True
      grpIntakeScalar.Visible = True
      grpIntakeScalar.Top = grdRation.Top + grdRation.Height + 20
      ' Centres the scalar group across the panel's new width.
      grpIntakeScalar.Left = CInt((panGrid.Width - grpIntakeScalar.Width) / 2)

      grpIntakeScalar.Text = RM.GetString("ratIntakeScalar") + " (%)"
      btnSet.Text = RM.GetString("ratSet")
      btnReset.Text = RM.GetString("ratReset")
      ' Shows the stored fraction as a percent; for example, 1.0 becomes 100.
      nudIntakeScalar.Value = CInt(IntakeScalar * 100.0!)

      ' With AutoRun off, the user starts the computations with the run button. With AutoRun on
      ' and a changed scalar, they are run again here at once.
      If AutoRun = False Then
        btnRunCalcs.Text = RM.GetString("ratRunComps")
        btnRunCalcs.Visible = True
      ElseIf Scalar <> 1.0! Then
        ' A call made while computations are already running returns here, leaving the report
        ' hidden as it was set at the start.
        If RunningComps = True Then Exit Sub
        RunningComps = True
        ppvReport.Visible = False
        If Sheep.RunComputations() Then
          SetUpReport()
          ppvReport.Visible = True
        End If
        RunningComps = False
      Else
        ' With AutoRun on and no scaling, the caller has just run the computations.
        ppvReport.Visible = True
      End If

    End With  'grdRation

  End Sub

  ''' <summary>
  ''' The animal types clsSheep accepts, in list order. Each is shown through the RM key "at" and
  ''' its name without spaces, so the list index maps a shown type back to its English name.
  ''' </summary>
  Private ReadOnly AnimalTypes() As String = {"Lactating Ewe", "Dry Ewe", "Ram", "Sheep Wether", _
    "Male Lamb", "Female Lamb", "Lactating Does", "Dry Does", "Billy", "Goat Wether", "Male Kid", "Female Kid"}

  ''' <summary>
  ''' Sets every label, button and menu text from the resources, then copies Sheep's values into the
  ''' controls. The animal type and the units must be set before the values, as the comments below
  ''' explain.
  ''' </summary>
  Public Sub SetUpInputs()
    lblAnimalType.Text = RM.GetString("mnAnimalType")
    lblAge.Text = RM.GetString("mnAge")
    lblBW.Text = RM.GetString("mnBW")
    lblSRW.Text = RM.GetString("mnSRW")
    lblSRW2.Text = RM.GetString("mnSRW2")
    lblF.Text = RM.GetString("mnWoolDepth")
    lblWool.Text = RM.GetString("mnWoolProduction")
    lblTc.Text = RM.GetString("mnTemp")
    lblTp.Text = RM.GetString("mnPrevTemp")
    lblWind.Text = RM.GetString("mnWind")
    lblRainfall.Text = RM.GetString("mnRainfall")
    lblHDist.Text = RM.GetString("mnHDist")
    lblVDist.Text = RM.GetString("mnVDist")
    lblBCS.Text = RM.GetString("mnBCS")
    lblDaysPreg.Text = RM.GetString("mnDaysPreg")
    lblDaysinMilk.Text = RM.GetString("mnDaysinMilk")
    lblWc.Text = RM.GetString("mnLambBW")
    lblYn.Text = RM.GetString("mnMilkYield")
    lblPQ.Text = RM.GetString("mnMilkFat")
    lblPP.Text = RM.GetString("mnMilkProtein")
    radIndigenous.Text = RM.GetString("mnIndigenous")
    lblFeedsCollection.Text = RM.GetString("mnFeedsCollection")
    btnAddFeeds.Text = RM.GetString("mnAddFeeds")
    btnRemoveFeed.Text = RM.GetString("mnRemoveFeed")
    btnSaveToLib.Text = RM.GetString("mnSaveToLib")
    btnRemoveFromLib.Text = RM.GetString("mnRemoveFromLib")
    chkUseRumDefAdj.Text = RM.GetString("mnUseRumDefAdj")
    ChkEVGforSheep.Text = RM.GetString("mnEVGforSheep")
    grpFOM.Text = RM.GetString("mnFOM")
    radIDM.Text = RM.GetString("mnFOM_IDM")
    radDMI.Text = RM.GetString("mnFOM_DMI")
    radNone.Text = RM.GetString("mnRecN_None")
    tbpInputs.Text = RM.GetString("tabInputs")
    tbpRation.Text = RM.GetString("tabRation")
    mnuFile.Text = RM.GetString("mnuFile")
    mnuFile_NewSimulation.Text = RM.GetString("mnuNewSim")
    mnuFile_LoadSimulation.Text = RM.GetString("mnuLoadSim")
    mnuFile_Save.Text = RM.GetString("mnuSave")
    mnuFile_SaveAs.Text = RM.GetString("mnuSaveAs")
    mnuFile_AutoSave.Text = RM.GetString("mnuAutoSave")
    mnuFile_Exit.Text = RM.GetString("mnuExit")
    mnuTools.Text = RM.GetString("mnuTools")
    mnuTools_AutoRun.Text = RM.GetString("mnuAutoRun")
    mnuTools_AdvancedOptions.Text = RM.GetString("mnuAdvanced")
    mnuTools_Language.Text = RM.GetString("mnuLanguage")
    mnuTools_Convert_EU_to_US.Text = RM.GetString("mnuEUtoUS")
    mnuTools_Convert_US_to_EU.Text = RM.GetString("mnuUStoEU")
    mnuTools_CheckUpdate.Text = RM.GetString("mnuCheckUpdate")
    mnuHelp.Text = RM.GetString("mnuHelp")
    mnuHelp_QuickHelp.Text = RM.GetString("mnuQuickHelp")
    mnuHelp_About.Text = RM.GetString("mnuAbout")

    ' The type is selected first, because its handler re-expresses the age box in months or years
    ' and shows the inputs that apply to the type. The age value is set after it.
    cboAnimalType.Items.Clear()
    For Each AT As String In AnimalTypes
      cboAnimalType.Items.Add(RM.GetString("at" & Replace(AT, " ", "")))
    Next
    ' When Sheep.AnimalType is not in the list, IndexOf returns -1, which leaves the combo box
    ' with no selection.
    cboAnimalType.SelectedIndex = Array.IndexOf(AnimalTypes, Sheep.AnimalType)

    ' The designer leaves the weights without units. Every box takes the units switch before its
    ' value.
    txtBW.MetricUnits = "kg"
    txtSRW.MetricUnits = "kg"
    txtWc.MetricUnits = "kg"
    For Each T As SciFiTextbox.SciFiTextbox In New SciFiTextbox.SciFiTextbox() {txtAge, txtBW, txtSRW, txtF, txtWool, _
        txtTc, txtTp, txtWind, txtRainfall, txtHDist, txtVDist, txtBCS, txtDaysPreg, txtDaysinMilk, txtWc, txtYn, txtPQ, txtPP}
      T.Metric = Metric
    Next

    With Sheep
      ' Age is held in years. When the box shows months it is multiplied by 12; for example, 1.5
      ' years becomes 18.
      If txtAge.MetricUnits = "mo" Then
        txtAge.Value = .Age * 12
      Else
        txtAge.Value = .Age
      End If
      ' The body weight box shows SBW or FBW, depending on which radio button is checked.
      If radSBW.Checked Then
        txtBW.Value = .SBW
      Else
        txtBW.Value = .FBW
      End If
      txtSRW.Value = .SRWat25
      txtF.Value = .WoolDepth
      txtWool.Value = .Wool
      txtTc.Value = .AmbientTemperature
      txtTp.Value = .PreviousTemperature
      txtWind.Value = .Wind
      txtRainfall.Value = .Rainfall
      txtHDist.Value = .HDist
      txtVDist.Value = .VDist
      txtBCS.Value = .BCS
      txtDaysPreg.Value = .DaysPreg
      txtDaysinMilk.Value = .DaysinMilk
      txtWc.Value = .LambBirthWeight
      txtYn.Value = .MilkYield
      txtPQ.Value = .MilkFatPercent
      txtPP.Value = .MilkProteinPercent
      radIndigenous.Checked = .Indigenous

      ' Each radio button is set from its own comparison, so only the button matching the stored
      ' mode ends up checked.
      radCNCPS.Checked = (.FOM_Mode = clsSheep.FOM_Mode_Enum.FOM_CNCPS)
      radIDM.Checked = (.FOM_Mode = clsSheep.FOM_Mode_Enum.FOM_IDM)
      radDMI.Checked = (.FOM_Mode = clsSheep.FOM_Mode_Enum.FOM_DMI)
      radNone.Checked = (.recycledN_mode = clsSheep.RecycledN_Mode_Enum.RecycledN_None)
      radNRC1985.Checked = (.recycledN_mode = clsSheep.RecycledN_Mode_Enum.RecycledN_NRC1985)
      radEisemannTedeschi.Checked = (.recycledN_mode = clsSheep.RecycledN_Mode_Enum.RecycledN_ET2016)
    End With

    chkUseRumDefAdj.Checked = UseRumDefAdj
    ChkEVGforSheep.Checked = UseEVGforSheep
    ' These advanced controls are shown only when ShowAdvanced is set.
    chkUseRumDefAdj.Visible = ShowAdvanced
    ChkEVGforSheep.Visible = ShowAdvanced
    grpFOM.Visible = ShowAdvanced
  End Sub

  ''' <summary>
  ''' Reverses SetUpInputs, writing the controls back into Sheep and the shared option flags.
  ''' </summary>
  Public Sub RetrieveInputs()
    With Sheep
      ' The combo box index maps back to the English type name, which depends on the combo box
      ' keeping the AnimalTypes order.
      .AnimalType = AnimalTypes(cboAnimalType.SelectedIndex)
      ' A value in months is divided by 12; for example, 18 becomes 1.5 years.
      If txtAge.MetricUnits = "mo" Then
        .Age = txtAge.Value / 12
      Else
        .Age = txtAge.Value
      End If
      ' BCS goes first, because the weight setters derive the weight at BCS 2.5 from it.
      .BCS = txtBCS.Value
      ' Only the weight shown in the box is written, as SBW or FBW, depending on the radio button.
      If radSBW.Checked Then
        .SBW = txtBW.Value
      Else
        .FBW = txtBW.Value
      End If
      .SRWat25 = txtSRW.Value
      .WoolDepth = txtF.Value
      .Wool = txtWool.Value
      .AmbientTemperature = txtTc.Value
      .PreviousTemperature = txtTp.Value
      .Wind = txtWind.Value
      .Rainfall = txtRainfall.Value
      .HDist = txtHDist.Value
      .VDist = txtVDist.Value
      .DaysPreg = txtDaysPreg.Value
      .DaysinMilk = txtDaysinMilk.Value
      .LambBirthWeight = txtWc.Value
      .MilkYield = txtYn.Value
      .MilkFatPercent = txtPQ.Value
      .MilkProteinPercent = txtPP.Value
      .Indigenous = radIndigenous.Checked

      ' When neither of the first two buttons is checked, the mode falls back to FOM_DMI.
      If radCNCPS.Checked Then
        .FOM_Mode = clsSheep.FOM_Mode_Enum.FOM_CNCPS
      ElseIf radIDM.Checked Then
        .FOM_Mode = clsSheep.FOM_Mode_Enum.FOM_IDM
      Else
        .FOM_Mode = clsSheep.FOM_Mode_Enum.FOM_DMI
      End If
      ' When neither of the first two buttons is checked, the mode falls back to
      ' RecycledN_NRC1985.
      If radNone.Checked Then
        .recycledN_mode = clsSheep.RecycledN_Mode_Enum.RecycledN_None
      ElseIf radEisemannTedeschi.Checked Then
        .recycledN_mode = clsSheep.RecycledN_Mode_Enum.RecycledN_ET2016
      Else
        .recycledN_mode = clsSheep.RecycledN_Mode_Enum.RecycledN_NRC1985
      End If
    End With

    UseRumDefAdj = chkUseRumDefAdj.Checked
    UseEVGforSheep = ChkEVGforSheep.Checked
  End Sub

  ''' <summary>
  ''' Lists the ration's feeds in ration order and selects the one at Index, whose selection shows
  ''' it in the feed grid.
  ''' </summary>
  Public Sub SetUpFeeds(ByVal Index As Integer)
    lstFeeds.Items.Clear()
    For Each F As clsFeed In Sheep.Ration
      lstFeeds.Items.Add(F.FeedName)
    Next
    If lstFeeds.Items.Count > 0 Then
      lstFeeds.SelectedIndex = Index
    Else
      grdFeedData.Visible = False
    End If
  End Sub

  ''' <summary>
  ''' With Auto Save on, the simulation on screen is saved to LastSimulation. Closing may always go
  ''' on.
  ''' </summary>
  Public Function ExitProgram() As Boolean
    If AutoSave Then
      ' The controls are copied into Sheep first, so the saved simulation matches what is on
      ' screen.
      RetrieveSheep()
      SaveSimulation(LastSimulation)
    End If
    Return True
  End Function

  Private Sub frmSheep_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    ' The form is filled before ResizeForm runs, so the layout uses the filled controls.
    SetUpSheep()
    ResizeForm()
  End Sub

End Class
