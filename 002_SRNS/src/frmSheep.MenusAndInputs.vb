' Handles the menu commands, input events and layout of the sheep form: loading, saving, creating
' and converting simulation files, editing the feed ration, showing only the inputs that suit the
' chosen animal type, and running the computations. The handlers share the module-level Sheep
' object and the LastDirectory, LastSimName, AutoSave, AutoRun and ShowAdvanced values. A file
' load or new simulation ends with SetUpSheep, which rebuilds the screen from Sheep. Ration edits
' change Sheep.Ration first and then rebuild the list, because list positions are used as ration
' indexes. ResizeForm repositions the input rows and grids whenever the form's size changes.
Option Explicit On

Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms
Imports SRNS.modSheep

Partial Public Class frmSheep
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls declared WithEvents so the Handles clauses below can bind to them; radIndigenous is
    ''' a CheckBox despite its prefix and is shown only for the animal types that hide the wool
    ''' inputs.
    ''' </summary>
    Friend WithEvents radIndigenous As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEVGforSheep As System.Windows.Forms.CheckBox
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents panInp1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' These SciFiTextbox inputs expose Value plus MetricUnits and EnglishUnits labels, which
    ''' cboAnimalType_SelectedIndexChanged rewrites for the age box.
    ''' </summary>
    Friend WithEvents txtWool As SciFiTextbox.SciFiTextbox
    Friend WithEvents txtTp As SciFiTextbox.SciFiTextbox
    Friend WithEvents txtTc As SciFiTextbox.SciFiTextbox
    Friend WithEvents radFBW As System.Windows.Forms.RadioButton
    Friend WithEvents radSBW As System.Windows.Forms.RadioButton
    Friend WithEvents txtBW As SciFiTextbox.SciFiTextbox
    Friend WithEvents txtSRW As SciFiTextbox.SciFiTextbox
    Friend WithEvents txtF As SciFiTextbox.SciFiTextbox
    Friend WithEvents txtAge As SciFiTextbox.SciFiTextbox
    Friend WithEvents lblAge As System.Windows.Forms.Label
    Friend WithEvents cboAnimalType As System.Windows.Forms.ComboBox
    Friend WithEvents lblAnimalType As System.Windows.Forms.Label
    Friend WithEvents txtWind As SciFiTextbox.SciFiTextbox
    Friend WithEvents txtPQ As SciFiTextbox.SciFiTextbox
    Friend WithEvents lblPQ As System.Windows.Forms.Label
    Friend WithEvents txtPP As SciFiTextbox.SciFiTextbox
    Friend WithEvents lblPP As System.Windows.Forms.Label
    Friend WithEvents txtYn As SciFiTextbox.SciFiTextbox
    Friend WithEvents lblYn As System.Windows.Forms.Label
    Friend WithEvents txtWc As SciFiTextbox.SciFiTextbox
    Friend WithEvents lblWc As System.Windows.Forms.Label
    Friend WithEvents txtDaysPreg As SciFiTextbox.SciFiTextbox
    Friend WithEvents lblDaysPreg As System.Windows.Forms.Label
    Friend WithEvents txtDaysinMilk As SciFiTextbox.SciFiTextbox
    Friend WithEvents lblDaysinMilk As System.Windows.Forms.Label

    ''' <summary>
    ''' txtBW shows either shrunk or full body weight, chosen by radSBW; switching the radio reloads
    ''' the box from Sheep, so a typed value has to be stored by txtBW_Leave before the switch.
    ''' </summary>
    Private Sub radSBW_CheckedChanged(sender As Object, e As EventArgs) Handles radSBW.CheckedChanged
        If radSBW.Checked Then
            txtBW.Value = Sheep.SBW
        Else
            txtBW.Value = Sheep.FBW
        End If

    End Sub

    ''' <summary>
    ''' Tests radSBW rather than radFBW, so whichever radio event fires during a switch, the box
    ''' ends up showing the weight that is now selected.
    ''' </summary>
    Private Sub radFBW_CheckedChanged(sender As Object, e As EventArgs) Handles radFBW.CheckedChanged
        If radSBW.Checked Then
            txtBW.Value = Sheep.SBW
        Else
            txtBW.Value = Sheep.FBW
        End If
    End Sub

    ''' <summary>
    ''' Flips the menu check mark and the AutoSave flag together, so the two stay in step.
    ''' </summary>
    Private Sub mnuFile_AutoSave_Click(sender As Object, e As EventArgs) Handles mnuFile_AutoSave.Click
        If Not mnuFile_AutoSave.Checked Then
            mnuFile_AutoSave.Checked = True
            AutoSave = True
        Else
            mnuFile_AutoSave.Checked = False
            AutoSave = False
        End If
    End Sub

    ''' <summary>
    ''' Saves the current inputs under a name the user picks and records it as the last simulation.
    ''' </summary>
    Private Sub mnuFile_SaveAs_Click(sender As Object, e As EventArgs) Handles mnuFile_SaveAs.Click
        Dim simFile As FileInfo

        ' RetrieveSheep is called before the dialog opens, ahead of SaveSimulation.
        RetrieveSheep()

        With SaveFileDialog
            .Title = RM.GetString("savAsMsg1")
            .InitialDirectory = LastDirectory
            ' Clearing FileName on cancel makes the > "" test below fail, so a cancelled dialog
            ' shows savAsMsg2 instead of saving.
            If .ShowDialog() <> DialogResult.OK Then .FileName = ""
        End With

        If SaveFileDialog.FileName > "" Then
            SaveSimulation(SaveFileDialog.FileName)
            simFile = New FileInfo(SaveFileDialog.FileName)
            LastDirectory = simFile.DirectoryName
            LastSimName = simFile.Name
            ' For example, a file chosen in C:\Data named ewe.shp gives LastSimulation
            ' C:\Data\ewe.shp.
            LastSimulation = LastDirectory + "\" & LastSimName
        Else
            MsgBox(RM.GetString("savAsMsg2"), MsgBoxStyle.Information)
        End If
        ' This runs on cancel too; LastSimName is then unchanged, so the title keeps the previous
        ' simulation name.
        Text = RM.GetString("csdMsg6") & LastSimName
    End Sub

    ''' <summary>
    ''' Loads a simulation either through the open dialog or, when AutoOpen is set, straight from
    ''' SRNSFilename, then refreshes the form from Sheep.
    ''' </summary>
    Private Sub mnuFile_LoadSimulation_Click(sender As Object, e As EventArgs) Handles mnuFile_LoadSimulation.Click
        Dim simFile As FileInfo

        Try
            If modSheep.AutoOpen = False Then
                With OpenFileDialog
                    .Title = RM.GetString("lsMsg1")
                    If LastDirectory = "" Then
                        ' The first load with no remembered folder starts the dialog in a fixed
                        ' folder under My Documents.
                        LastDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\JALNOVIO\SRNS Files"
                    End If
                    .InitialDirectory = LastDirectory
                    If .ShowDialog() <> DialogResult.OK Then .FileName = ""
                End With
                If OpenFileDialog.FileName > "" Then
                    LoadSimulation(OpenFileDialog.FileName)
                    simFile = New FileInfo(OpenFileDialog.FileName)
                    LastDirectory = simFile.DirectoryName
                    LastSimName = simFile.Name
                Else
                    ' The early exit also skips the title update and SetUpSheep further down.
                    MsgBox(RM.GetString("lsMsg2"), MsgBoxStyle.Information)
                    ' Nothing was loaded, so the inputs on screen stay as they are.
                    Exit Sub
                End If
            Else
                LoadSimulation(SRNSFilename)
                simFile = New FileInfo(SRNSFilename)
                LastDirectory = simFile.DirectoryName
                LastSimName = simFile.Name
            End If
        Catch
            ' LoadSimulation has put the default ewe in place of the file it could not read.
            MsgBox(RM.GetString("ldMsg3"), MsgBoxStyle.Information, RM.GetString("ldMsg4"))
            ' Any exception during the load resets the remembered folder and name to the default
            ' ewe file, so the title below names that default.
            LastDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\JALNOVIO\SRNS Files"
            LastSimName = "Default Lactating Ewe.shp"
        End Try
        LastSimulation = LastDirectory + "\" & LastSimName
        Text = RM.GetString("csdMsg6") & LastSimName
        ' DoEvents lets the form process pending messages, such as repainting after the dialog and
        ' message boxes close, before SetUpSheep rebuilds the inputs.
        Application.DoEvents()
        SetUpSheep()
    End Sub

    ''' <summary>
    ''' Replaces Sheep with the default simulation, shows it, and then opens Save As so the new
    ''' simulation gets a file name at once; cancelling that dialog leaves it unsaved.
    ''' </summary>
    Private Sub mnuFile_NewSimulation_Click(sender As Object, e As EventArgs) Handles mnuFile_NewSimulation.Click
        CreateDefaultSimulation()
        SetUpSheep()
        mnuFile_SaveAs.PerformClick()
    End Sub

    Private Sub mnuFile_Exit_Click(sender As Object, e As EventArgs) Handles mnuFile_Exit.Click
        ' Closing the window runs frmSheep_Closing, which saves as the settings say.
        Me.Close()
    End Sub

    ''' <summary>
    ''' A False result from ExitProgram keeps the form open; otherwise the default data is written
    ''' to a fixed file under My Documents before the form closes.
    ''' </summary>
    Private Sub frmSheep_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        If ExitProgram() = False Then
            e.Cancel = True
        Else
            SaveDefaultData(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\JALNOVIO\SRNS Files\SheepDefaultData.dat")
        End If
    End Sub

    ''' <summary>
    ''' Finds the ration feed whose name matches the selected list entry and shows its data in
    ''' grdFeedData; with no selection the grid is hidden.
    ''' </summary>
    Private Sub lstFeeds_SelectedValueChanged(sender As Object, e As EventArgs) Handles lstFeeds.SelectedValueChanged
        Dim sFeed As clsFeed
        Dim sFeedName As String
        Dim iLoop As Integer
        Dim iFeed As Integer

        sFeed = New clsFeed

        lstFeeds.Select()
        ' If no name matches, iFeed keeps its initial value of 0, so the first feed in the ration
        ' is shown.
        If lstFeeds.SelectedIndex >= 0 Then
            sFeedName = lstFeeds.Items.Item(lstFeeds.SelectedIndex)
            For iLoop = 0 To Sheep.Ration.Count - 1
                sFeed = CType(Sheep.Ration(iLoop), clsFeed)
                If sFeed.FeedName = sFeedName Then
                    iFeed = iLoop
                    Exit For
                End If
            Next iLoop
            sFeed = CType(Sheep.Ration(iFeed), clsFeed)
            SetUpFeedDataGrid(sFeed)
        Else
            grdFeedData.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Starts editing only in columns 1 and 2 and only above the last two rows; for example, with 8
    ''' rows, rows 0 to 5 are editable.
    ''' </summary>
    Private Sub grdRation_EnterCell(sender As Object, e As EventArgs) Handles grdRation.EnterCell
        If grdRation.RowSel < grdRation.Rows.Count - 2 _
          AndAlso (grdRation.ColSel > 0 _
          And grdRation.ColSel < 3) Then
            grdRation.StartEditing()
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+Alt+A on the tab control shows or hides the advanced inputs; unlike frmSheep_KeyDown it
    ''' leaves the Advanced Options menu check unchanged.
    ''' </summary>
    Private Sub tbcInputs_KeyUp(sender As Object, e As KeyEventArgs) Handles tbcInputs.KeyUp
        If e.KeyCode = Keys.A And e.Modifiers = (System.Windows.Forms.Keys.Control Or Keys.Alt) Then
            If ShowAdvanced Then
                ShowAdvanced = False
                chkUseRumDefAdj.Visible = False
                ChkEVGforSheep.Visible = False
                grpFOM.Visible = False
            Else
                ShowAdvanced = True
                chkUseRumDefAdj.Visible = True
                ChkEVGforSheep.Visible = True
                grpFOM.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Age is first converted to years, so it keeps its value when the unit label changes between
    ''' months and years.
    ''' </summary>
    Private Sub cboAnimalType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAnimalType.SelectedIndexChanged
        ' Changes input options depending on animal type.
        Dim age As Single

        age = txtAge.Value
        If txtAge.MetricUnits = "mo" Then
            age = age / 12
        End If

        ' Lambs and kids use months and hide body condition score; for example, a 2 yr ewe
        ' switched to male lamb shows 24 mo, and 18 mo switched back to an adult type shows 1.5
        ' yr.
        If cboAnimalType.Text = RM.GetString("atMaleLamb") _
            Or cboAnimalType.Text = RM.GetString("atFemaleLamb") _
            Or cboAnimalType.Text = RM.GetString("atMaleKid") _
            Or cboAnimalType.Text = RM.GetString("atFemaleKid") Then
            txtAge.MetricUnits = "mo"
            txtAge.EnglishUnits = "mo"
            txtAge.Value = age * 12
            lblBCS.Visible = False
            txtBCS.Visible = False
        Else
            txtAge.MetricUnits = "yr"
            txtAge.EnglishUnits = "yr"
            txtAge.Value = age
            lblBCS.Visible = True
            txtBCS.Visible = True
        End If

        ' Wool and the txtF input apply only to the sheep types, lambs included; the kid and doe
        ' types hide them and show radIndigenous instead.
        If cboAnimalType.Text = RM.GetString("atLactatingEwe") _
            Or cboAnimalType.Text = RM.GetString("atDryEwe") _
            Or cboAnimalType.Text = RM.GetString("atRam") _
            Or cboAnimalType.Text = RM.GetString("atSheepWether") _
            Or cboAnimalType.Text = RM.GetString("atMaleLamb") _
            Or cboAnimalType.Text = RM.GetString("atFemaleLamb") Then
            txtF.Visible = True
            lblF.Visible = True
            lblWool.Visible = True
            txtWool.Visible = True
            radIndigenous.Visible = False
        Else
            txtF.Visible = False
            lblF.Visible = False
            lblWool.Visible = False
            txtWool.Visible = False
            radIndigenous.Visible = True
        End If

        ' Days pregnant and the Wc input are shown only for ewes and does, lactating or dry.
        If cboAnimalType.Text = RM.GetString("atLactatingEwe") _
            Or cboAnimalType.Text = RM.GetString("atDryEwe") _
            Or cboAnimalType.Text = RM.GetString("atLactatingDoes") _
            Or cboAnimalType.Text = RM.GetString("atDryDoes") Then
            lblDaysPreg.Visible = True
            txtDaysPreg.Visible = True
            lblWc.Visible = True
            txtWc.Visible = True
        Else
            lblDaysPreg.Visible = False
            txtDaysPreg.Visible = False
            lblWc.Visible = False
            txtWc.Visible = False
        End If

        ' The milk inputs (Yn, PP, PQ, days in milk) are shown only for lactating ewes and
        ' lactating does.
        If cboAnimalType.Text = RM.GetString("atLactatingEwe") _
            Or cboAnimalType.Text = RM.GetString("atLactatingDoes") Then
            lblYn.Visible = True
            txtYn.Visible = True
            lblPP.Visible = True
            txtPP.Visible = True
            lblPQ.Visible = True
            txtPQ.Visible = True
            lblDaysinMilk.Visible = True
            txtDaysinMilk.Visible = True
        Else
            lblYn.Visible = False
            txtYn.Visible = False
            lblPP.Visible = False
            txtPP.Visible = False
            lblPQ.Visible = False
            txtPQ.Visible = False
            lblDaysinMilk.Visible = False
            txtDaysinMilk.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' frmAddFeeds is shown modally, so this handler does not return until that form closes.
    ''' </summary>
    Private Sub btnAddFeeds_Click(sender As Object, e As EventArgs) Handles btnAddFeeds.Click
        Dim addFeedForm As frmAddFeeds

        addFeedForm = New frmAddFeeds
        addFeedForm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Removes the selected feed from both Sheep.Ration and the list after the user confirms with
    ''' OK.
    ''' </summary>
    Private Sub btnRemoveFeed_Click(sender As Object, e As EventArgs) Handles btnRemoveFeed.Click
        Dim feedDesc As String
        Dim sFeed As clsFeed
        Dim iLoop As Integer
        Dim iFeed As Integer
        Dim oldListIndex As Integer

        If lstFeeds.SelectedItems.Count = 0 Then Exit Sub

        oldListIndex = lstFeeds.SelectedIndex

        feedDesc = lstFeeds.Items.Item(lstFeeds.SelectedIndex)
        ' The ration index is found by matching the feed name, not by the list position.
        For iLoop = 0 To Sheep.Ration.Count - 1
            sFeed = CType(Sheep.Ration(iLoop), clsFeed)
            If sFeed.FeedName = feedDesc Then
                iFeed = iLoop
                Exit For
            End If
        Next iLoop

        If feedDesc <> "" Then
            If MsgBox(RM.GetString("rfMsg1"), MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, RM.GetString("rfMsg2")) = MsgBoxResult.Ok Then
                sFeed = CType(Sheep.Ration(iFeed), clsFeed)
                Sheep.RemoveFeedFromRation(sFeed)
                lstFeeds.Items.Remove(feedDesc)
                ' Selection moves to the entry above the removed one, or to the new first entry;
                ' for example, removing index 3 selects 2, removing index 0 selects the feed that
                ' moved up to 0, and an empty list gets -1.
                If lstFeeds.Items.Count > 0 Then
                    If oldListIndex - 1 >= 0 Then
                        lstFeeds.SelectedIndex = oldListIndex - 1
                    Else
                        lstFeeds.SelectedIndex = 0
                    End If
                Else
                    lstFeeds.SelectedIndex = -1
                End If
            End If
        End If

    End Sub

    Private Sub frmSheep_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ResizeForm()
    End Sub
    ''' <summary>
    ''' Spreads the input rows evenly over the visible panel's height and sizes the feed and ration
    ''' grids to their rows, capped by the space available.
    ''' </summary>
    Public Sub ResizeForm()
        Dim formHeight As Long
        Dim deltaY As Integer
        Dim totalHeight As Long
        Dim newHeight As Long
        Dim iLoop As Integer

        If panInp1.Visible Then
            formHeight = panInp1.Height
        Else
            formHeight = panGrid.Height
        End If

        'Input 1 input box sizing
        deltaY = ((formHeight - 22 - 171 - 10 - 25) / 9 + 19)
        lblAge.Top = lblAnimalType.Top + deltaY + 10
        txtAge.Top = lblAge.Top
        lblBW.Top = lblAge.Top + deltaY
        txtBW.Top = lblBW.Top
        ' The SBW and FBW radios sit below the body weight box, so the next row starts below
        ' radSBW instead of below lblBW.
        radSBW.Top = lblBW.Top + 25
        radFBW.Top = radSBW.Top + 33
        lblSRW.Top = radSBW.Top + deltaY
        txtSRW.Top = lblSRW.Top
        lblSRW2.Top = lblSRW.Top + lblSRW.Height + 3
        lblF.Top = lblSRW2.Top + deltaY
        txtF.Top = lblF.Top
        lblWool.Top = lblF.Top + deltaY
        txtWool.Top = lblWool.Top
        lblTc.Top = lblWool.Top + deltaY
        txtTc.Top = lblTc.Top
        lblTp.Top = lblTc.Top + deltaY
        txtTp.Top = lblTp.Top
        lblWind.Top = lblTp.Top + deltaY
        txtWind.Top = lblWind.Top

        ' The second input column uses twelve gaps; with formHeight 600 this is (600 - 415) / 12 +
        ' 19 = 34.4, which is stored as 34.
        deltaY = ((formHeight - 28 - 159 - 228) / 12 + 19)
        lblHDist.Top = lblRainfall.Top + deltaY
        txtHDist.Top = lblHDist.Top
        lblVDist.Top = lblHDist.Top + deltaY
        txtVDist.Top = lblVDist.Top
        lblBCS.Top = lblVDist.Top + deltaY
        txtBCS.Top = lblBCS.Top
        lblDaysPreg.Top = lblBCS.Top + deltaY
        txtDaysPreg.Top = lblDaysPreg.Top
        lblDaysinMilk.Top = lblDaysPreg.Top + deltaY
        txtDaysinMilk.Top = lblDaysinMilk.Top
        lblWc.Top = lblDaysinMilk.Top + deltaY
        txtWc.Top = lblWc.Top
        lblYn.Top = lblWc.Top + deltaY
        txtYn.Top = lblYn.Top
        lblPQ.Top = lblYn.Top + deltaY
        txtPQ.Top = lblPQ.Top
        lblPP.Top = lblPQ.Top + deltaY
        txtPP.Top = lblPP.Top

        ' The advanced controls follow the last input row; their slightly smaller steps (-10, -5)
        ' pack them closer together.
        chkUseRumDefAdj.Top = lblPP.Top + deltaY
        ChkEVGforSheep.Top = chkUseRumDefAdj.Top + deltaY - 10
        grpFOM.Top = ChkEVGforSheep.Top + deltaY - 5

        lblFeedsCollection.Left = lstFeeds.Left + (lstFeeds.Width - lblFeedsCollection.Width) / 2

        'Input 6 Feed List / Data Boxes sizing
        totalHeight = 0
        ' A row height of -1 means the row uses the grid default, so Rows.DefaultSize is added for
        ' it.
        For iLoop = 0 To grdFeedData.Rows.Count - 1
            If grdFeedData.Rows(iLoop).Height = -1 Then
                totalHeight += grdFeedData.Rows.DefaultSize
            Else
                totalHeight += grdFeedData.Rows(iLoop).Height
            End If
        Next iLoop
        ' The grid gets 1% more than its rows need; for example, 10 default rows of 20 give 202,
        ' unless that exceeds the panel height less twice the grid's top, the button height and
        ' 30.
        If 1.01 * totalHeight < (panInp6.Height - (2 * grdFeedData.Top) - btnSaveToLib.Height - 30) Then
            grdFeedData.Height = 1.01 * totalHeight
        Else
            grdFeedData.Height = panInp6.Height - (2 * grdFeedData.Top) - btnSaveToLib.Height - 30
        End If

        'ration charts sizing
        totalHeight = 0
        For iLoop = 0 To grdRation.Rows.Count - 1
            If grdRation.Rows(iLoop).Height = -1 Then
                totalHeight += grdRation.Rows.DefaultSize
            Else
                totalHeight += grdRation.Rows(iLoop).Height
            End If
        Next iLoop
        ' The ration grid may reach down to the space left above the intake scalar group and
        ' btnRunCalcs, with a 50-pixel margin.
        newHeight = -grdRation.Top + btnRunCalcs.Top - grpIntakeScalar.Height - 50
        If totalHeight < 1.05 * newHeight - 2 * grdRation.Top Then
            grdRation.Height = 1.05 * totalHeight
        Else
            grdRation.Height = newHeight
        End If
        ' The intake scalar group is placed 20 pixels below the ration grid's final height and
        ' centred across panGrid.
        grpIntakeScalar.Top = (grdRation.Top + grdRation.Height) + 20
        grpIntakeScalar.Left = (panGrid.Width - grpIntakeScalar.Width) / 2

        'Input save / remove buttons
        btnSaveToLib.Top = grdFeedData.Top + grdFeedData.Height + 15
        btnRemoveFromLib.Top = btnSaveToLib.Top

    End Sub

    ''' <summary>
    ''' Moves the selected feed one place up by removing it and inserting it again at index - 1;
    ''' list positions are taken as ration indexes, so the list order must match Sheep.Ration.
    ''' </summary>
    Private Sub btnMoveUp_Click(sender As Object, e As EventArgs) Handles btnMoveUp.Click
        Dim Feed As clsFeed
        Dim nQty As Single
        Dim iFeed As Integer

        If lstFeeds.SelectedIndex > 0 Then
            iFeed = lstFeeds.SelectedIndex
            Feed = CType(Sheep.Ration(iFeed), clsFeed)
            ' The quantity is read while iFeed still points at this feed; after the removal that
            ' index belongs to the next feed.
            nQty = Sheep.QtyFed(iFeed)
            Sheep.RemoveFeedFromRation(Feed)
            Sheep.AddFeedToRation(Feed, nQty, iFeed - 1)
            ' SetUpFeeds receives the feed's new position.
            SetUpFeeds(iFeed - 1)
        End If

    End Sub

    ''' <summary>
    ''' Does the same downwards; the last entry and an empty selection are skipped because there is
    ''' nothing below them.
    ''' </summary>
    Private Sub btnMoveDown_Click(sender As Object, e As EventArgs) Handles btnMoveDown.Click
        Dim Feed As clsFeed
        Dim nQty As Single
        Dim iFeed As Integer

        If lstFeeds.SelectedIndex <> -1 Then
            If lstFeeds.SelectedIndex <> lstFeeds.Items.Count - 1 Then
                iFeed = lstFeeds.SelectedIndex
                Feed = CType(Sheep.Ration(iFeed), clsFeed)
                nQty = Sheep.QtyFed(iFeed)
                Sheep.RemoveFeedFromRation(Feed)
                Sheep.AddFeedToRation(Feed, nQty, iFeed + 1)
                SetUpFeeds(iFeed + 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+A on the form toggles the advanced inputs and keeps the Advanced Options menu check in
    ''' step with ShowAdvanced.
    ''' </summary>
    Private Sub frmSheep_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            If ShowAdvanced Then
                mnuTools_AdvancedOptions.Checked = False
                ShowAdvanced = False
                chkUseRumDefAdj.Visible = False
                ChkEVGforSheep.Visible = False
                grpFOM.Visible = False
            Else
                ShowAdvanced = True
                mnuTools_AdvancedOptions.Checked = True
                chkUseRumDefAdj.Visible = True
                ChkEVGforSheep.Visible = True
                grpFOM.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turning AutoRun off only redraws the ration grid with a scalar of 1.0; turning it on also
    ''' runs the computations when the ration grid is visible, and hides the report if they fail.
    ''' </summary>
    Private Sub mnuTools_AutoRun_Click(sender As Object, e As EventArgs) Handles mnuTools_AutoRun.Click
        If mnuTools_AutoRun.Checked Then
            AutoRun = False
            mnuTools_AutoRun.Checked = False
            If grdRation.Visible Then
                SetUpRation(1.0F)
            End If
        Else
            AutoRun = True
            mnuTools_AutoRun.Checked = True
            If grdRation.Visible Then
                If Sheep.RunComputations Then
                    SetUpRation(1.0F)
                    SetUpReport()
                Else
                    SetUpRation(1.0F)
                    ppvReport.Visible = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' RunningComps stops a second run from starting while one is still building its report;
    ''' SettingUp stays True for the whole run.
    ''' </summary>
    Private Sub btnRunCalcs_Click(sender As Object, e As EventArgs) Handles btnRunCalcs.Click
        SettingUp = True
        If Not RunningComps Then
            RunningComps = True
            ppvReport.Visible = False
            ' The report is built on both outcomes and made visible; only a successful run shows
            ' the progress bar while SetUpReport works.
            If Sheep.RunComputations() Then
                ProgressBar.Visible = True
                SetUpReport()
                ppvReport.Visible = True
                ProgressBar.Visible = False
            Else
                ' With no amounts fed the report holds only its "no ration" message.
                SetUpReport()
                ppvReport.Visible = True
            End If
            RunningComps = False
            SettingUp = False
        End If
    End Sub

    Private Sub mnuHelp_About_Click(sender As Object, e As EventArgs) Handles mnuHelp_About.Click
        Dim aboutForm As frmAbout

        aboutForm = New frmAbout
        aboutForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Stores the typed weight as SBW or FBW according to the radio, the same choice the radio
    ''' handlers use to fill the box.
    ''' </summary>
    Private Sub txtBW_Leave(sender As Object, e As EventArgs) Handles txtBW.Leave
        If radSBW.Checked Then
            Sheep.SBW = CSng(txtBW.Value)
        Else
            Sheep.FBW = CSng(txtBW.Value)
        End If
    End Sub

    ''' <summary>
    ''' Converts a chosen simulation file from EU to US form; the True argument selects this
    ''' direction, and False in the next handler selects the reverse.
    ''' </summary>
    Private Sub mnuTools_Convert_EU_to_US_Click(sender As Object, e As EventArgs) Handles mnuTools_Convert_EU_to_US.Click
        With OpenFileDialog
            .Title = RM.GetString("mnuEUtoUS")
            .InitialDirectory = LastDirectory
            If .ShowDialog() <> DialogResult.OK Then .FileName = ""
        End With
        If OpenFileDialog.FileName > "" Then
            ConvertSimDataFile(OpenFileDialog.FileName, True)
        Else
            MsgBox(RM.GetString("lsMsg2"), MsgBoxStyle.Information)
        End If
    End Sub
    Private Sub mnuTools_Convert_US_to_EU_Click(sender As Object, e As EventArgs) Handles mnuTools_Convert_US_to_EU.Click
        With OpenFileDialog
            .Title = RM.GetString("mnuUStoEU")
            .InitialDirectory = LastDirectory
            If .ShowDialog() <> DialogResult.OK Then .FileName = ""
        End With
        If OpenFileDialog.FileName > "" Then
            ConvertSimDataFile(OpenFileDialog.FileName, False)
        Else
            MsgBox(RM.GetString("lsMsg2"), MsgBoxStyle.Information)
        End If
    End Sub

End Class
