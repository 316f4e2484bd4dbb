''' <summary>Add Feeds and the personal library, on libraries installed in the temporary home.</summary>
Public Class FeedLibraryTests
    Inherits SrnsTest

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets freshly installed libraries.
    ''' </summary>
    Public Sub New()
        InstallLibraries()
    End Sub

    ''' <summary>Opens Add Feeds from the main window's button and hands the dialog to Use.</summary>
    Private Sub WithAddFeeds(Use As Action(Of frmAddFeeds))
        ' Answering must report exactly one dialog for the click, and the callback casts it to
        ' frmAddFeeds, so any other form fails the cast.
        Assert.Single(Answering(Sub() Frm.btnAddFeeds.PerformClick(), New Action(Of Form)(Sub(F) Use(DirectCast(F, frmAddFeeds)))))
    End Sub

    <Fact>
    Public Sub AddFeedsListsTheMainLibraryByCategory()
        Sheep = New clsSheep("Lactating Ewe")
        OpenMain()
        WithAddFeeds(Sub(A)
                         Assert.Equal("CNCPS Feed Library", A.cboFeedLibrary.Text)
                         Assert.Contains("Grass Hay, Mid Maturity", A.lstGrassForages.Items.Cast(Of String))
                         Assert.Contains("Legume Hay, Early Bloom", A.lstLegumeForages.Items.Cast(Of String))
                         Assert.Contains("Cereal Silage, Whole Plant", A.lstGrainForages.Items.Cast(Of String))
                         Assert.Contains("Cereal Grain, Ground", A.lstEnergyConcentrates.Items.Cast(Of String))
                         Assert.Contains("Oilseed Meal, Solvent Extracted", A.lstProteinConcentrates.Items.Cast(Of String))
                         Assert.Contains("Beet Pulp, Dried", A.lstByProductFeeds.Items.Cast(Of String))
                         Assert.Contains("Sheep Pellet, 16% CP", A.lstCommercialFeeds.Items.Cast(Of String))
                         Assert.Contains("Limestone, Ground", A.lstMinerals.Items.Cast(Of String))
                         ' Clearing the only selection hides the preview.
                         A.lstGrassForages.SetSelected(0, True)
                         A.lstGrassForages.SetSelected(0, False)
                         Assert.False(A.grdFeedData.Visible)
                         A.cboFeedLibrary.Text = "CNCPS Tropical Feed Library"
                         Assert.Contains("Cassava Root Meal", A.lstEnergyConcentrates.Items.Cast(Of String))
                         Assert.DoesNotContain("Cereal Grain, Ground", A.lstEnergyConcentrates.Items.Cast(Of String))
                         A.btnCancel.PerformClick()
                     End Sub)
        ' Cancelling after browsing and switching libraries must leave the ration empty.
        Assert.Equal(0, Sheep.FeedCount)
    End Sub

    <Fact>
    Public Sub SelectedFeedsAreAddedToTheRationWithTheLibraryValues()
        Sheep = New clsSheep("Lactating Ewe")
        OpenMain()
        Dim Preview As New List(Of String)
        WithAddFeeds(Sub(A)
                         A.lstGrassForages.SetSelected(A.lstGrassForages.Items.IndexOf("Grass Hay, Mid Maturity"), True)
                         A.lstCommercialFeeds.SetSelected(A.lstCommercialFeeds.Items.IndexOf("Sheep Pellet, 16% CP"), True)
                         ' The values are read before Add Feeds is clicked and the dialog closes.
                         ' Row 0 shows the names in columns 1 and 2, in the order they were
                         ' selected, and column 2 of row 5 shows the pellet's DM, 90, with two
                         ' decimals.
                         Preview.AddRange({CStr(A.grdFeedData(1, 0)), CStr(A.grdFeedData(2, 0)), CStr(A.grdFeedData(2, 5))})
                         A.btnAddFeeds.PerformClick()
                     End Sub)
        Assert.Equal({"Grass Hay, Mid Maturity", "Sheep Pellet, 16% CP", "90.00"}, Preview)

        Assert.Equal(2, Sheep.FeedCount)
        Dim Hay As clsFeed = Sheep.Ration(0), Pellet As clsFeed = Sheep.Ration(1)
        Assert.Equal({"Grass Hay, Mid Maturity", "Grass Forage", "1-90-001"}, {Hay.FeedName, Hay.Category, Hay.IntRefNum})
        ' Single literals (the ! suffix) keep the comparison in Single, so 0.42 matches the stored
        ' value exactly.
        Assert.Equal({140.0!, 88.0!, 63.0!, 10.5!, 0.42!, 0.24!}, {Hay.Cost, Hay.DM, Hay.NDF, Hay.CP, Hay.Ca, Hay.P})
        Assert.Equal({"Sheep Pellet, 16% CP", "Commercial Feed"}, {Pellet.FeedName, Pellet.Category})
        Assert.Equal({320.0!, 90.0!, 16.0!, 170.0!}, {Pellet.Cost, Pellet.DM, Pellet.CP, Pellet.Protein_B1})
        ' Each added feed gets one quantity entry, and both start at zero.
        Assert.Equal({0.0!, 0.0!}, Sheep.QtyFed.Cast(Of Single)())
        Assert.Equal({"Grass Hay, Mid Maturity", "Sheep Pellet, 16% CP"}, Frm.lstFeeds.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub FeedSavedToThePersonalLibraryIsListedThenRemoved()
        EweWithRation()
        CType(Sheep.Ration(0), clsFeed).Cost = 140.5!
        OpenMain()
        Frm.lstFeeds.SelectedIndex = 0
        ' Saved where numbers are written with a decimal comma.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Assert.Equal({"Save Feed to Library"}, Answering(Sub() Frm.btnSaveToLib.PerformClick(), "OK"))
        ' Replaced there too: the replacing values keep their decimals.
        CType(Sheep.Ration(0), clsFeed).CP = 11.25!
        Assert.Equal({"Feed Already in Library", "Feed Library Updated"}, Answering(Sub() Frm.btnSaveToLib.PerformClick(), "Yes", "OK"))
        ' Switching back to en-US means the preview is read with a decimal point. 88.00 and 11.25
        ' show that the de-DE save and replace kept their decimals.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Assert.Equal({"88.00", "11.25"}, UserLibraryPreview("Grass Hay"))

        Assert.Equal({"Remove from Library: Grass Hay", "Feed Removed"}, Answering(Sub() Frm.btnRemoveFromLib.PerformClick(), "OK", "OK"))
        ' Once removed, the name is no longer in the user library's grass list, so the helper
        ' returns Nothing.
        Assert.Null(UserLibraryPreview("Grass Hay"))
        ' A second remove produces only one differently titled dialog, with no "Feed Removed"
        ' confirmation.
        Assert.Equal({"Remove Feed from Library"}, Answering(Sub() Frm.btnRemoveFromLib.PerformClick(), "OK"))
    End Sub

    ''' <summary>DM and CP of the feed as Add Feeds previews it from the user library, or Nothing when it is not listed.</summary>
    Private Function UserLibraryPreview(Name As String) As String()
        Dim Shown As String() = Nothing
        WithAddFeeds(Sub(A)
                         A.cboFeedLibrary.Text = "CNCPS User-Created Feeds"
                         ' IndexOf returns -1 for a name that is not listed, which leaves Shown as
                         ' Nothing.
                         Dim I = A.lstGrassForages.Items.IndexOf(Name)
                         If I >= 0 Then
                             A.lstGrassForages.SetSelected(I, True)
                             ' Rows 5 and 8 of column 1 hold the selected feed's DM and CP in the
                             ' preview.
                             Shown = {CStr(A.grdFeedData(1, 5)), CStr(A.grdFeedData(1, 8))}
                         End If
                         ' Cancel is clicked in both cases, so reading the preview never adds a
                         ' feed to the ration.
                         A.btnCancel.PerformClick()
                     End Sub)
        Return Shown
    End Function
End Class
