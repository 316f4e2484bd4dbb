' Handles saving and the cell editing of the feed and ration grids on the sheep form, plus
' switching between its input tabs. Feed grid edits run in three steps: BeforeEdit locks the label
' column and sets the category drop-down, ValidateEdit checks renames and numeric ranges, and
' AfterEdit writes the cell into the matching feed in Sheep.Ration. Ration grid edits work the
' same way: ValidateEdit records in SameValue whether the value changed, and AfterEdit reads that
' flag before updating QtyFed and redrawing. The shared flags EditingFeedName and SettingUp keep
' handlers from re-entering while the grid or tabs are being rebuilt.
Partial Public Class frmSheep
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the tab shown before the current switch ("Inputs", "Ration" or "Advanced"), so the tab
    ''' handler knows whether Inputs is being left and must be read back.
    ''' </summary>
    Public CurrentTab As String
    ''' <summary>
    ''' Set by grdRation_ValidateEdit and read by grdRation_AfterEdit; True means the editor text
    ''' matched the cell exactly, so AfterEdit skips the update.
    ''' </summary>
    Public SameValue As Boolean
    ''' <summary>
    ''' True only while a feed rename rebuilds the ration; any ValidateEdit arriving during that
    ''' time is cancelled.
    ''' </summary>
    Public EditingFeedName As Boolean

#Region " Windows Form Designer generated code "
    Friend WithEvents mnuFile_SaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents tbcInputs As System.Windows.Forms.TabControl
    Friend WithEvents tbpRation As System.Windows.Forms.TabPage
    Friend WithEvents tbpInputs As System.Windows.Forms.TabPage
#End Region

    ''' <summary>
    ''' RetrieveSheep runs first so the saved file reflects what is on screen. A name containing
    ''' "Default Lactating Ewe" prompts: Yes goes to Save As, No overwrites if the file exists, and
    ''' Cancel does nothing. Otherwise an existing file is overwritten and a missing one goes to
    ''' Save As.
    ''' </summary>
    Private Sub mnuFile_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_Save.Click

        RetrieveSheep()

        If IsNothing(LastSimulation) Then
            mnuFile_SaveAs.PerformClick()
        ElseIf InStr(LastSimulation, "Default Lactating Ewe") > 0 Then
            Dim result As MsgBoxResult

            result = MsgBox(RM.GetString("savMsg1") & "'Default Lactating Ewe'." & vbCrLf & RM.GetString("savMsg2"), MsgBoxStyle.YesNoCancel, RM.GetString("savMsg3"))
            If result = MsgBoxResult.Yes Then
                mnuFile_SaveAs.PerformClick()
            ElseIf result = MsgBoxResult.No Then
                If Not System.IO.File.Exists(LastSimulation) Then
                    mnuFile_SaveAs.PerformClick()
                Else
                    SaveSimulation(LastSimulation)
                End If
            End If
        Else
            If Not System.IO.File.Exists(LastSimulation) Then
                mnuFile_SaveAs.PerformClick()
            Else
                SaveSimulation(LastSimulation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Column 0 holds the row labels, so it is never editable.
    ''' </summary>
    Private Sub grdFeedData_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles grdFeedData.BeforeEdit

        If e.Col = 0 Then
            e.Cancel = True
            Exit Sub
        End If

        ' Row 1 gets a drop-down of eight localized categories, joined with "|" as ComboList
        ' expects. These must stay in step with the texts that AfterEdit maps back to stored
        ' category names.
        If e.Row = 1 Then
            Dim s As String

            s = RM.GetString("fdGrassForage") & "|" & _
                RM.GetString("fdGrainForage") & "|" & _
                RM.GetString("fdLegumeForage") & "|" & _
                RM.GetString("fdEnergyConc") & "|" & _
                RM.GetString("fdProteinConc") & "|" & _
                RM.GetString("fdByProduct") & "|" & _
                RM.GetString("fdCommercial") & "|" & _
                RM.GetString("fdMineral")

            grdFeedData.ComboList = s
        Else
            ' Clearing the list makes every other row use a plain text editor.
            grdFeedData.ComboList = ""
        End If
    End Sub

    Private Sub grdFeedData_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles grdFeedData.ValidateEdit
        Dim s As String
        Dim OldFeedName As String
        Dim ValidFeed As Boolean
        Dim i As Integer
        Dim TempFeed As clsFeed
        Dim RenamedFeed As clsFeed
        Dim Indx As Integer
        Dim RenamedFeedQty As Single

        If EditingFeedName Then
            'Handles error in calls to validate edit from different places at once.
            e.Cancel = True
            Exit Sub
        End If

        ' Row 0 is the feed name header, so an edit there is a rename of that feed.
        If e.Row = 0 Then
            s = grdFeedData.Editor.Text
            OldFeedName = grdFeedData(e.Row, e.Col)
            ValidFeed = False
            RenamedFeed = New clsFeed
            TempFeed = New clsFeed

            ' Leaving the name unchanged cancels quietly, with no duplicate warning.
            If s = OldFeedName Then
                e.Cancel = True
                Exit Sub
            End If

            ' Names are compared after Trim, so "Hay " counts as a duplicate of "Hay".
            For Each TempFeed In Sheep.Ration
                If Trim(TempFeed.FeedName) = Trim(s) Then
                    ValidFeed = True
                    Exit For
                End If
            Next

            If ValidFeed Then
                MsgBox(RM.GetString("fdvMsg1"), MsgBoxStyle.Information, RM.GetString("fdvMsg2"))
                e.Cancel = True
            Else
                ' The flag is raised before the ration is altered and lowered only after
                ' SetUpFeeds has redrawn it.
                EditingFeedName = True

                ' -1 marks "not found"; if the old name is not in the ration, nothing is changed.
                Indx = -1
                For i = 0 To Sheep.Ration.Count - 1
                    RenamedFeed = Sheep.Ration(i)

                    If Trim(RenamedFeed.FeedName) = Trim(OldFeedName) Then
                        Indx = i
                        Exit For
                    End If
                Next

                ' The feed is removed and re-added at the same index with its saved quantity. This
                ' keeps its place in the ration and the amount fed while the name changes between
                ' the two calls.
                If Indx >= 0 Then
                    RenamedFeed = Sheep.Ration(Indx)
                    RenamedFeedQty = Sheep.QtyFed(Indx)
                    Sheep.RemoveFeedFromRation(RenamedFeed)
                    RenamedFeed.FeedName = s
                    Sheep.AddFeedToRation(RenamedFeed, RenamedFeedQty, Indx)

                    SetUpFeeds(Indx)
                End If

                EditingFeedName = False
            End If
        Else
            Dim RowLabel As String
            Dim dVal, dMax, dMin As Single

            RowLabel = grdFeedData(e.Row, 0)
            s = grdFeedData.Editor.Text

            ' Rows 1 and 2 skip range checking; row 1 is the category drop-down.
            If e.Row <> 1 And e.Row <> 2 Then
                ' The allowed range is picked by the localized row label, and any label not listed
                ' gets 0 to 100.
                Select Case RowLabel
                    Case RM.GetString("fdCost") : dMin = 0 : dMax = 10000
                    Case RM.GetString("fdForage"), RM.GetString("fdDM"), RM.GetString("fdNDF"), _
                         RM.GetString("fdLignin"), RM.GetString("fdCP"), RM.GetString("fdStarch"), _
                         RM.GetString("fdFat"), RM.GetString("fdAsh"), RM.GetString("fdeNDF"), _
                         RM.GetString("fdSolP"), RM.GetString("fdNPN"), RM.GetString("fdNDFIP"), _
                         RM.GetString("fdADFIP"), RM.GetString("fdCP")
                        dMin = 0 : dMax = 100
                    Case RM.GetString("fdCA") : dMin = 0 : dMax = 500
                    Case RM.GetString("fdCB1") : dMin = 0 : dMax = 100
                    Case RM.GetString("fdCB2") : dMin = 0 : dMax = 60
                    Case RM.GetString("fdPA") : dMin = 0 : dMax = 1000000
                    Case RM.GetString("fdPB1") : dMin = 0 : dMax = 500
                    Case RM.GetString("fdPB2") : dMin = 0 : dMax = 50
                    Case RM.GetString("fdPB3"), RM.GetString("fdForage") : dMin = 0 : dMax = 30
                    Case Else : dMin = 0 : dMax = 100
                End Select

                ' A non-numeric entry is refused.
                If Not IsNumeric(s) Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' Both bounds are inclusive. For example, the fdCB2 row allows 0 to 60, so 60
                ' passes, while 75 is cancelled and the editor is reset to the cell's old value.
                dVal = s
                If dVal < dMin Then
                    e.Cancel = True
                    grdFeedData.Editor.Text = grdFeedData(e.Row, e.Col)
                ElseIf dVal > dMax Then
                    e.Cancel = True
                    grdFeedData.Editor.Text = grdFeedData(e.Row, e.Col)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The feed being shown is found by the name in row 0, column 1, and the edited row's label
    ''' decides which property receives the new cell value.
    ''' </summary>
    Private Sub grdFeedData_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles grdFeedData.AfterEdit
        Dim RowLabel, c, Header As String
        Dim TempFeed As New clsFeed
        Dim i, Indx As Integer

        RowLabel = grdFeedData(e.Row, 0)
        c = grdFeedData(e.Row, e.Col)
        ' The header is read from the grid after validation, so a rename already applied by
        ' ValidateEdit is the name searched for.
        Header = grdFeedData(0, 1)

        For i = 0 To Sheep.Ration.Count - 1
            TempFeed = Sheep.Ration(i)
            If TempFeed.FeedName = Header Then Indx = i : Exit For
        Next

        TempFeed = Sheep.Ration(Indx)

        Select Case RowLabel
            Case RM.GetString("fdCategory")
                Dim Category As String = ""
                ' The category is stored as a fixed English name, whatever the display language.
                ' Text that matches none of the eight options leaves Category as an empty string.
                Select Case c
                    Case RM.GetString("fdGrassForage") : Category = "Grass Forage"
                    Case RM.GetString("fdGrainForage") : Category = "Grain Type Forage"
                    Case RM.GetString("fdLegumeForage") : Category = "Legume Forage"
                    Case RM.GetString("fdEnergyConc") : Category = "Energy Concentrate"
                    Case RM.GetString("fdProteinConc") : Category = "Protein Concentrate"
                    Case RM.GetString("fdByProduct") : Category = "By-Product Feed"
                    Case RM.GetString("fdCommercial") : Category = "Commercial Feed"
                    Case RM.GetString("fdMineral") : Category = "Mineral"
                End Select
                TempFeed.Category = Category
            ' From here on the cell text is assigned straight to the property, relying on Visual
            ' Basic's implicit conversion.
            Case RM.GetString("fdIFN") : TempFeed.IntRefNum = c
            Case RM.GetString("fdCost") : TempFeed.Cost = c
            Case RM.GetString("fdForage") : TempFeed.Forage = c
            Case RM.GetString("fdDM") : TempFeed.DM = c
            Case RM.GetString("fdNDF") : TempFeed.NDF = c
            Case RM.GetString("fdLignin") : TempFeed.Lignin = c
            Case RM.GetString("fdCP") : TempFeed.CP = c
            Case RM.GetString("fdStarch") : TempFeed.Starch = c
            Case RM.GetString("fdFat") : TempFeed.Fat = c
            Case RM.GetString("fdAsh") : TempFeed.Ash = c
            Case RM.GetString("fdeNDF") : TempFeed.eNDF = c
            Case RM.GetString("fdSolP") : TempFeed.SolP = c
            Case RM.GetString("fdNPN") : TempFeed.NPN = c
            Case RM.GetString("fdNDFIP") : TempFeed.NDFIP = c
            Case RM.GetString("fdADFIP") : TempFeed.ADFIP = c
            Case RM.GetString("fdCA") : TempFeed.CHO_A = c
            Case RM.GetString("fdCB1") : TempFeed.CHO_B1 = c
            Case RM.GetString("fdCB2") : TempFeed.CHO_B2 = c
            Case RM.GetString("fdPA") : TempFeed.Protein_A = c
            Case RM.GetString("fdPB1") : TempFeed.Protein_B1 = c
            Case RM.GetString("fdPB2") : TempFeed.Protein_B2 = c
            Case RM.GetString("fdPB3") : TempFeed.Protein_B3 = c
            Case RM.GetString("fdCA_ID") : TempFeed.ID_CHO_A = c
            Case RM.GetString("fdCB1_ID") : TempFeed.ID_CHO_B1 = c
            Case RM.GetString("fdCB2_ID") : TempFeed.ID_CHO_B2 = c
            Case RM.GetString("fdPA_ID") : TempFeed.ID_Protein_A = c
            Case RM.GetString("fdPB1_ID") : TempFeed.ID_Protein_B1 = c
            Case RM.GetString("fdPB2_ID") : TempFeed.ID_Protein_B2 = c
            Case RM.GetString("fdPB3_ID") : TempFeed.ID_Protein_B3 = c
            Case RM.GetString("fdFat_ID") : TempFeed.ID_Fat = c
            Case RM.GetString("fdAsh_ID") : TempFeed.ID_Ash = c
            Case RM.GetString("fdCalcium") : TempFeed.Ca = c
            Case RM.GetString("fdPhosphorus") : TempFeed.P = c
        End Select
    End Sub

    ''' <summary>
    ''' Single.Parse throws on non-numeric text, and the Catch cancels the edit. Negative amounts
    ''' are also refused.
    ''' </summary>
    Private Sub grdRation_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles grdRation.ValidateEdit

        Try
            If Single.Parse(grdRation.Editor.Text) < 0 Then
                e.Cancel = True
            Else
                ' This is a plain text comparison, so "5" and "5.0" count as different and lead to
                ' a recalculation.
                If grdRation.Editor.Text = grdRation(e.Row, e.Col) Then
                    SameValue = True
                Else
                    SameValue = False
                End If
            End If
        Catch
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' The ration row's feed is found by the name in column 0, and the typed amount is stored in
    ''' Sheep.QtyFed for that feed.
    ''' </summary>
    Private Sub grdRation_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles grdRation.AfterEdit
        Dim FdName As String
        Dim Amt As Single
        Dim i As Integer
        Dim TFeed As clsFeed
        Dim Indx As Integer
        Dim DMQF As Single

        FdName = grdRation(e.Row, 0)
        Amt = Single.Parse(grdRation(e.Row, e.Col))

        ' The cell is parsed before this check, so any value that passed ValidateEdit parses
        ' without error.
        If SameValue Then Exit Sub

        For i = 0 To Sheep.Ration.Count - 1
            TFeed = Sheep.Ration(i)
            If TFeed.FeedName = FdName Then Indx = i : Exit For
        Next

        TFeed = Sheep.Ration(Indx)

        ' Column 1 is taken as the stored quantity as entered. Column 2 is scaled by the feed's DM
        ' percentage: 2.0 with DM 90 stores 1.8.
        If e.Col = 1 Then
            DMQF = Amt
        ElseIf e.Col = 2 Then
            DMQF = Amt * (TFeed.DM / 100)
        End If

        ' Recalculation happens only when the stored quantity actually changes.
        If Sheep.QtyFed(Indx) <> DMQF Then
            Sheep.QtyFed(Indx) = DMQF

            ' With AutoRun and a successful RunComputations, the ration and the report are both
            ' rebuilt. Otherwise only the ration is redrawn and the report preview is hidden.
            If AutoRun Then
                If Sheep.RunComputations Then
                    SetUpRation(1)
                    SetUpReport()
                Else
                    SetUpRation(1)
                    Me.ppvReport.Visible = False
                End If
            Else
                SetUpRation(1)
                Me.ppvReport.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Column 0 (feed names) and column 3 are locked.
    ''' </summary>
    Private Sub grdRation_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles grdRation.BeforeEdit

        If e.Col = 0 Then
            e.Cancel = True
            Exit Sub
        ElseIf e.Col = 3 Then
            e.Cancel = True
            Exit Sub
        End If

        ' The last two rows are locked. With 10 rows, rows 8 and 9 cannot be edited.
        If e.Row >= grdRation.Rows.Count - 2 Then
            e.Cancel = True
        End If
    End Sub

    Private Sub tbcInputs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbcInputs.SelectedIndexChanged

        ' SettingUp keeps this handler from re-entering while setup code changes the selected tab.
        If Not SettingUp Then
            SettingUp = True

            ' Inputs must be read back before CurrentTab is overwritten, because CurrentTab still
            ' names the tab being left.
            If CurrentTab = "Inputs" Then RetrieveInputs()

            If Me.tbcInputs.SelectedTab Is Me.tbpInputs Then
                CurrentTab = "Inputs"
            ElseIf Me.tbcInputs.SelectedTab Is Me.tbpRation Then
                CurrentTab = "Ration"
                ' Opening the Ration tab rebuilds its report.
                SetUpRationReport()
            Else
                ' Any tab other than Inputs or Ration is recorded as "Advanced".
                CurrentTab = "Advanced"
            End If

            SettingUp = False
        End If
    End Sub

End Class
