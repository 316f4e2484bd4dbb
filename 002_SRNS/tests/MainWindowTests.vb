Imports System.Text.RegularExpressions

''' <summary>The main window's commands, used through the form as the program joins them.</summary>
Public Class MainWindowTests
    Inherits SrnsTest

    ''' <summary>
    ''' Switching the type reformats the age and changes which inputs show. The ewe's values reach
    ''' the Sheep when the tab changes to Ration.
    ''' </summary>
    <Fact>
    Public Sub ChosenTypeChangesTheInputsAndIsRetrievedOnLeavingTheTab()
        Sheep = New clsSheep("Lactating Ewe") With {.Age = 1.5}
        OpenMain()
        ' A lamb's age is shown in months: 1.5 yr × 12 = 18.0 mo. For a lamb the body condition,
        ' milk yield and pregnancy-days boxes are hidden and the wool box is shown.
        Frm.cboAnimalType.SelectedIndex = Frm.cboAnimalType.Items.IndexOf("Male Lamb")
        Assert.Equal("18.0 mo", Frm.txtAge.Text)
        Assert.False(Frm.txtBCS.Visible)
        Assert.True(Frm.txtWool.Visible)
        Assert.False(Frm.txtYn.Visible)
        Assert.False(Frm.txtDaysPreg.Visible)

        ' For a lamb this box holds months, so 5 is retrieved as 5 / 12 ≈ 0.4167 yr once the
        ' Ration tab is selected.
        Frm.txtAge.Value = 5
        Frm.tbcInputs.SelectedTab = Frm.tbpRation
        Assert.Equal("Male Lamb", Sheep.AnimalType)
        Assert.Equal(5 / 12, Sheep.Age, 4)

        Frm.tbcInputs.SelectedTab = Frm.tbpInputs
        Frm.cboAnimalType.SelectedIndex = Frm.cboAnimalType.Items.IndexOf("Billy Goat")
        ' The entered age is kept across the type change: 5 months is 0.4167 yr for a goat, shown
        ' to one decimal as 0.4 yr. A goat has no wool box but has the breed choice.
        Assert.Equal("0.4 yr", Frm.txtAge.Text)
        Assert.False(Frm.txtWool.Visible)
        Assert.True(Frm.radIndigenous.Visible)
        Frm.tbcInputs.SelectedTab = Frm.tbpRation
        ' The list shows "Billy Goat", but the type stored on the Sheep is "Billy".
        Assert.Equal("Billy", Sheep.AnimalType)
    End Sub

    <Fact>
    Public Sub FeedGridEditChangesTheFeedAndRefusesAnOutOfRangeValue()
        EweWithRation()
        OpenMain()
        ' Selecting the second feed fills the feed grid. Row 0 holds the name. Row 5 holds the
        ' dry-matter label in column 0 and its value, to two decimals, in column 1.
        Frm.lstFeeds.SelectedIndex = 1
        Assert.Equal("Barley Grain", Frm.grdFeedData(0, 1))
        Assert.Equal(RM.GetString("fdDM"), Frm.grdFeedData(5, 0))
        Assert.Equal("90.00", Frm.grdFeedData(5, 1))

        ' EditCell commits through the grid's ValidateEdit and AfterEdit, so the form's handlers
        ' write 86.5 into the selected feed.
        EditCell(Frm.grdFeedData, 5, 1, "86.5")
        Assert.Equal(86.5!, CType(Sheep.Ration(1), clsFeed).DM)
        ' 150 is out of the accepted range, so the edit is refused. The feed keeps 86.5, and the
        ' cell keeps the text of the last accepted edit rather than a reformatted 86.50.
        EditCell(Frm.grdFeedData, 5, 1, "150")
        Assert.Equal(86.5!, CType(Sheep.Ration(1), clsFeed).DM)
        Assert.Equal("86.5", Frm.grdFeedData(5, 1))
        ' Only the selected feed changed; the hay still has its 88.
        Assert.Equal(88.0!, CType(Sheep.Ration(0), clsFeed).DM)
    End Sub

    <Fact>
    Public Sub MoveUpReordersTheRationItsAmountsAndTheList()
        EweWithRation()
        OpenMain()
        Frm.lstFeeds.SelectedIndex = 1
        ' Moving up swaps the ration's feeds and amounts together, so the grain keeps its 0.4 kg.
        ' The list, its selection and the feed grid follow the moved feed.
        Frm.btnMoveUp.PerformClick()
        Assert.Equal({"Barley Grain", "Grass Hay"}, Sheep.Ration.Cast(Of clsFeed).Select(Function(F) F.FeedName))
        Assert.Equal({0.4!, 0.8!}, Sheep.QtyFed.Cast(Of Single)())
        Assert.Equal({"Barley Grain", "Grass Hay"}, Frm.lstFeeds.Items.Cast(Of String)())
        Assert.Equal(0, Frm.lstFeeds.SelectedIndex)
        Assert.Equal("Barley Grain", Frm.grdFeedData(0, 1))
    End Sub

    <Fact>
    Public Sub RationAmountEditsAndTheIntakeScalarRescaleTheAmounts()
        EweWithRation()
        OpenMain()
        Frm.tbcInputs.SelectedTab = Frm.tbpRation
        Dim G = Frm.grdRation
        ' Row 1 is the hay: its name, 0.800 kg of dry matter, and 0.909 kg as fed, which is 0.8 /
        ' 0.88 at 88 % DM. Row 4, column 1 is the dry-matter total, 0.8 + 0.4 = 1.2.
        Assert.Equal({"Grass Hay", "0.800", "0.909"}, {G(1, 0), G(1, 1), G(1, 2)})
        Assert.Equal("1.200", G(4, 1))

        ' Editing the dry-matter amount recomputes as fed: 1.0 / 0.88 = 1.136. The total becomes
        ' 1.0 + 0.4 = 1.4.
        EditCell(G, 1, 1, "1.0")
        Assert.Equal(1.0!, Sheep.QtyFed(0))
        Assert.Equal({"1.000", "1.136", "1.400"}, {G(1, 1), G(1, 2), G(4, 1)})
        ' Editing the grain's as-fed amount sets its dry matter: 0.5 × 0.90 = 0.45. The total
        ' becomes 1.0 + 0.45 = 1.45.
        EditCell(G, 2, 2, "0.5")
        Assert.Equal(0.45!, CSng(Sheep.QtyFed(1)), 4)
        Assert.Equal({"0.450", "0.500", "1.450"}, {G(2, 1), G(2, 2), G(4, 1)})

        ' Set multiplies every amount by the scalar in percent: 1.0 × 1.10 = 1.1 and 0.45 × 1.10 =
        ' 0.495, for a total of 1.595.
        Frm.nudIntakeScalar.Value = 110
        Frm.btnSet.PerformClick()
        ' Compared within 0.0001, because the Single products need not equal the literals exactly.
        Assert.Equal({1.1!, 0.495!}, Sheep.QtyFed.Cast(Of Single)(), New SingleNear())
        Assert.Equal("1.595", G(4, 1))
        ' Reset returns the scalar to 100 but leaves the amounts as scaled.
        Frm.btnReset.PerformClick()
        Assert.Equal(100D, Frm.nudIntakeScalar.Value)
        Assert.Equal(1.1!, CSng(Sheep.QtyFed(0)), 4)
        ' After Reset the next Set scales from 100 %, not from 110 %.
        Frm.nudIntakeScalar.Value = 50
        Frm.btnSet.PerformClick()
        ' Half of the current amounts: 1.1 × 0.5 = 0.55 and 0.495 × 0.5 = 0.2475.
        Assert.Equal({0.55!, 0.2475!}, Sheep.QtyFed.Cast(Of Single)(), New SingleNear())
    End Sub

    <Fact>
    Public Sub RunComputationsBuildsTheReportFromTheComputedValues()
        EweWithRation()
        OpenMain()
        Frm.tbcInputs.SelectedTab = Frm.tbpRation
        ' The run shows the preview. The report's plain text holds the ration summary title, the
        ' ME intake to three decimals with its unit, and each feed name.
        Frm.btnRunCalcs.PerformClick()
        Assert.True(Frm.ppvReport.Visible)
        Dim Text = Frm.pdocReport.PlainText
        Assert.Contains(RM.GetString("rpRationSumTitle"), Text)
        Assert.Contains("ME intake:  " & Format(Sheep.MEI, "0.000") & " Mcal/d", Text)
        Assert.Contains("Barley Grain", Text)
        ' The preview pane shows exactly the text the print document produced.
        Assert.Equal(Text, Frm.ppvReport.PreviewPane.Text)
        ' Scaled with AutoRun off, the report of the old amounts is hidden.
        Frm.nudIntakeScalar.Value = 110
        Frm.btnSet.PerformClick()
        Assert.False(Frm.ppvReport.Visible)
    End Sub

    <Fact>
    Public Sub ImperialReportGivesDailyAmountsInPounds()
        EweWithRation()
        ' Metric is set before the form opens, so the form and the report use imperial units.
        Metric = False
        OpenMain()
        Frm.tbcInputs.SelectedTab = Frm.tbpRation
        Frm.btnRunCalcs.PerformClick()
        Dim Text = Frm.pdocReport.PlainText, LbDay = " " & RM.GetString("unLBSDay")
        ' The amount must be above zero, or its converted line would not show that the conversion
        ' took place.
        Assert.True(Sheep.MilkFromReservesLoss > 0)
        ' Daily kilogram amounts are printed in pounds: the value × 2.204622 lb/kg, to three
        ' decimals, followed by the lb/day unit.
        Assert.Contains(RM.GetString("rpMilkFromFat") & "  " & Format(Sheep.MilkFromReservesLoss * 2.204622!, "0.000") & LbDay, Text)
        Assert.Contains(RM.GetString("rpLWC") & "  " & Format(Sheep.LWG * 2.204622!, "0.000") & LbDay, Text)
    End Sub

    <Fact>
    Public Sub RunComputationsWithNoAmountsShowsTheNoRationMessage()
        EweWithRation()
        Sheep.QtyFed(0) = 0.0! : Sheep.QtyFed(1) = 0.0!
        OpenMain()
        Frm.tbcInputs.SelectedTab = Frm.tbpRation
        ' With both amounts zero the preview still opens. It holds the no-ration message in place
        ' of the summary.
        Frm.btnRunCalcs.PerformClick()
        Assert.True(Frm.ppvReport.Visible)
        Assert.Contains(RM.GetString("rpRS_NoRation"), Frm.pdocReport.PlainText)
    End Sub

    <Fact>
    Public Sub SaveAsThenLoadSimulationThroughTheMenu()
        EweWithRation()
        OpenMain()
        ' The saved file must carry this on-screen 2.1, not the Sheep's 1.5 default, so Save As
        ' takes the inputs from the form first.
        Frm.txtYn.Value = 2.1
        Dim F = Path.Combine(SimDir, "Menu Save.shp")
        File.Delete(F)
        Frm.SaveFileDialog.FileName = F
        ' The save dialog is accepted with the FileName set above; no message window opens.
        Assert.Empty(Answering(Sub() Frm.mnuFile_SaveAs.PerformClick()))
        Assert.True(File.Exists(F))
        ' The saved file becomes the current simulation: its name is kept and shown in the window
        ' title.
        Assert.Equal("Menu Save.shp", LastSimName)
        Assert.Equal("Small Ruminant Nutrition System - Menu Save.shp", Frm.Text)

        ' A ram with no feeds is put on screen, so the load has to replace every value.
        Sheep = New clsSheep("Ram")
        Frm.SetUpSheep()
        Assert.Empty(Frm.lstFeeds.Items)
        Frm.OpenFileDialog.FileName = F
        ' The load refills the Sheep and the form: the type box, the milk yield with its unit and
        ' the feed list in saved order.
        Assert.Empty(Answering(Sub() Frm.mnuFile_LoadSimulation.PerformClick()))
        Assert.Equal("Lactating Ewe", Sheep.AnimalType)
        Assert.Equal(2.1, Sheep.MilkYield, 4)
        Assert.Equal({0.8!, 0.4!}, Sheep.QtyFed.Cast(Of Single)())
        Assert.Equal("Lactating Ewe", Frm.cboAnimalType.Text)
        Assert.Equal("2.100 kg/d", Frm.txtYn.Text)
        Assert.Equal({"Grass Hay", "Barley Grain"}, Frm.lstFeeds.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub CancelledFileDialogsSaveLoadAndConvertNothing()
        EweWithRation()
        OpenMain()
        Dim F = Path.Combine(SimDir, "Cancel.shp"), Us = Path.Combine(SimDir, "Cancel (US).shp")
        File.Delete(F) : File.Delete(Us)
        Frm.SaveFileDialog.FileName = F
        ' A real save and load come first, so the file exists with age 2 before the dialogs are
        ' cancelled.
        Answering(Sub() Frm.mnuFile_SaveAs.PerformClick())
        Frm.OpenFileDialog.FileName = F
        Answering(Sub() Frm.mnuFile_LoadSimulation.PerformClick())
        Frm.txtAge.Value = 4

        ' Each cancelled dialog says that nothing was given and acts on no file.
        CancelFileDialogs = True
        ' The cancelled Save As shows one message, answered OK. It leaves the file as saved: its
        ' second line, the age, is still 2, not the 4 on screen.
        Assert.Single(Answering(Sub() Frm.mnuFile_SaveAs.PerformClick(), "OK"))
        Assert.Equal("2", File.ReadAllLines(F)(1))
        Frm.txtAge.Value = 5
        Assert.Single(Answering(Sub() Frm.mnuFile_LoadSimulation.PerformClick(), "OK"))
        ' The cancelled load leaves the age typed on screen in place.
        Assert.Equal("5.0 yr", Frm.txtAge.Text)
        Assert.Single(Answering(Sub() Frm.mnuTools_Convert_EU_to_US.PerformClick(), "OK"))
        ' The cancelled conversion writes no US copy.
        Assert.False(File.Exists(Us))
    End Sub

    <Fact>
    Public Sub CorruptSimulationIsReportedAndTheDefaultEweTakesItsPlace()
        Dim Bad = Path.Combine(SimDir, "Bad.shp")
        ' The second line, the age, is not a number, so reading this file fails.
        File.WriteAllLines(Bad, {"Ram", "abc", "60"})
        ' At the start, as the settings' last simulation.
        LastSimulation = Bad
        ' The settings file is written naming this file as the last simulation, which
        ' LoadDefaultData then tries to open.
        SaveDefaultData(Path.Combine(SrnsFiles, "SheepDefaultData.dat"))
        ' The failure is reported in one message, and the default ewe file becomes the current
        ' simulation.
        Assert.Equal({RM.GetString("ldMsg4")}, Answering(Sub() LoadDefaultData(), "OK"))
        Assert.Equal("Default Lactating Ewe.shp", LastSimName)

        ' From the File menu.
        EweWithRation()
        OpenMain()
        Frm.OpenFileDialog.FileName = Bad
        ' From the menu, the same message appears. The title, the type box and the empty feed list
        ' then show the default ewe in place of the loaded ration.
        Assert.Equal({RM.GetString("ldMsg4")}, Answering(Sub() Frm.mnuFile_LoadSimulation.PerformClick(), "OK"))
        Assert.EndsWith(" Default Lactating Ewe.shp", Frm.Text)
        Assert.Equal("Lactating Ewe", Frm.cboAnimalType.Text)
        Assert.Empty(Frm.lstFeeds.Items)
    End Sub

    <Fact>
    Public Sub LanguageDialogTakesEveryListedLanguage()
        Sheep = New clsSheep("Lactating Ewe")
        OpenMain()
        Dim Chosen As New List(Of String)
        Answering(Sub() Frm.mnuTools_Language.PerformClick(), New Action(Of Form)(Sub(F)
                                                                                      Dim L = DirectCast(F, frmSelectLanguageForm)
                                                                                      ' With regional settings off, the radio buttons
                                                                                      ' choose the language.
                                                                                      L.chkUseRegionalSettings.Checked = False
                                                                                      L.radSpanish.Checked = True
                                                                                      ' Each radio sets LanguageSetting as soon as it is
                                                                                      ' checked, before OK is pressed.
                                                                                      Chosen.Add(LanguageSetting)
                                                                                      L.radChinese.Checked = True
                                                                                      Chosen.Add(LanguageSetting)
                                                                                      L.radKorean.Checked = True
                                                                                      Chosen.Add(LanguageSetting)
                                                                                      L.btnOK.PerformClick()
                                                                                  End Sub))
        Assert.Equal({"es-ES", "zh-CN", "ko-KR"}, Chosen)
        ' OK applies the last choice as the current culture.
        Assert.Equal("ko-KR", curCulture.Name)
    End Sub

    <Fact>
    Public Sub NewSimulationSavesAndShowsTheDefaultEwe()
        EweWithRation()
        OpenMain()
        ' These edits are not kept: the new simulation saves and shows the default ewe.
        Frm.txtAge.Value = 4
        Frm.txtBW.Value = 60
        Dim F = Path.Combine(SimDir, "New Ewe.shp")
        File.Delete(F)
        Frm.SaveFileDialog.FileName = F
        Assert.Empty(Answering(Sub() Frm.mnuFile_NewSimulation.PerformClick()))
        Dim A = File.ReadAllLines(F)
        ' The first three lines of the file are the type, the age and the body weight.
        Assert.Equal({"Lactating Ewe", "2", "50"}, A.Take(3))
        Assert.Equal({"2.0 yr", "50.0 kg"}, {Frm.txtAge.Text, Frm.txtBW.Text})
        Assert.Empty(Frm.lstFeeds.Items)
    End Sub

    <Fact>
    Public Sub ConvertToUSWritesACopyWithTheSeparatorsSwapped()
        EweWithRation()
        Sheep.MilkYield = 1.75
        ' The US copy's name adds " (US)" before the extension.
        Dim F = Path.Combine(SimDir, "Ewe, EU.shp"), Us = Path.Combine(SimDir, "Ewe, EU (US).shp")
        SaveSimulation(F)
        File.Delete(Us)
        OpenMain()
        Frm.OpenFileDialog.FileName = F
        ' The only message window is the csdMsg5 question.
        Assert.Equal({RM.GetString("csdMsg5")}, Answering(Sub() Frm.mnuTools_Convert_EU_to_US.PerformClick(), "No"))

        Dim A = File.ReadAllLines(F), B = File.ReadAllLines(Us)
        Assert.Equal("1.75", A(9))
        Assert.Equal("1,75", B(9))
        ' Every separator between two digits is swapped, point to comma and comma to point. The
        ' lookarounds leave any other comma or point as it is, such as one followed by a space.
        Assert.Equal(A.Select(Function(L) Regex.Replace(L, "(?<=\d)[.,](?=\d)", Function(M) If(M.Value = ".", ",", "."))), B)
        ' Answered No: the simulation on screen stays.
        Assert.Equal(1.75!, Sheep.MilkYield)
        ' The current simulation is still the name set for every test.
        Assert.Equal("Test.shp", LastSimName)
    End Sub

    ''' <summary>
    ''' Tolerant equality for Single sequences. A constant hash puts all values in one bucket, so
    ''' the hash never separates two values that Equals treats as equal.
    ''' </summary>
    Private Class SingleNear
        Implements IEqualityComparer(Of Single)
        Public Overloads Function Equals(X As Single, Y As Single) As Boolean Implements IEqualityComparer(Of Single).Equals
            Return Math.Abs(X - Y) < 0.0001
        End Function
        Public Overloads Function GetHashCode(X As Single) As Integer Implements IEqualityComparer(Of Single).GetHashCode
            Return 0
        End Function
    End Class
End Class
