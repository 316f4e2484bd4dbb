Imports System.Data.OleDb
Imports System.Windows.Forms

Public Class frmAddFeeds
    ''' <summary>
    ''' All three libraries are expected in this folder under the current user's Documents.
    ''' </summary>
    Dim LibPath As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\JALNOVIO\SRNS Files\Feed Library"
    Dim LibName As String
    Dim LibString As String
    Dim ConnString As String
    Dim Password As String
    ''' <summary>
    ''' These fields are shared by every query in the form. Each load replaces CN, DA and DS, so
    ''' nothing from an earlier library stays in use.
    ''' </summary>
    Dim CN As OleDbConnection
    Dim DA As OleDbDataAdapter
    Dim CB As OleDbCommandBuilder
    Dim DS As DataSet


    Private Sub frmAddFeeds_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        'Add Items to the Feed Library Combo Box
        '
        With cboFeedLibrary 'The combo box that allows you to choose the library to pick from.
            .Items.Clear()  'Make sure that the dropdown is cleared out.
            .Items.Add("CNCPS Feed Library")    'The SRW library provided by the CNCPS
            .Items.Add("CNCPS Tropical Feed Library")
            .Items.Add("CNCPS User-Created Feeds")   'Default user-created library
            ' Setting Text on a DropDownList combo selects the matching item and raises
            ' SelectedIndexChanged, which sets LibName and loads the lists during Load. The string
            ' must match the item added above exactly, or LibName stays unset and every list
            ' starts empty.
            .Text = "CNCPS Feed Library"     'Set the combo box to feed library so that it is the one that is picked first.
        End With
        '
        'Set the text for all of the forms.
        '
        Me.Text = RM.GetString("afTitle")
        ' Resource strings replace the designer captions, so the text set in the designer is only
        ' a fallback seen at design time.
        lblGrassForages.Text = RM.GetString("afGrassForages")
        lblLegumeForages.Text = RM.GetString("afLegumeForages")
        lblGrainForages.Text = RM.GetString("afGrainTypeForages")
        lblEnergyConcs.Text = RM.GetString("afEnergyConcs")
        lblProteinConcs.Text = RM.GetString("afProteinConcs")
        lblByProducts.Text = RM.GetString("afByProducts")
        lblMinerals.Text = RM.GetString("afMinerals")
        lblCommercial.Text = RM.GetString("afCommercial")
        lblFeedLibrary.Text = RM.GetString("afFeedLibrary")
        btnAddFeeds.Text = RM.GetString("afAddFeeds")
        btnCancel.Text = RM.GetString("afCancel")

        ' The grid stays hidden until at least one feed is selected. ShowFeeds makes it visible.
        grdFeedData.Visible = False
    End Sub


    ''' <summary>
    ''' Collects every selected name from all category lists, loads those rows from the current
    ''' library, and adds each feed the ration does not already have.
    ''' </summary>
    Private Sub btnAddFeeds_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFeeds.Click
        Dim FeedNames As New ArrayList
        FeedNames.Clear()

        Dim LoopCount As Integer
        ' Only lists placed directly on the form are searched, and the type must be exactly
        ' ListBox.
        For LoopCount = 0 To Me.Controls.Count - 1
            If Me.Controls(LoopCount).GetType Is GetType(ListBox) Then  'Are we working with a listbox object?
                Dim LB As ListBox = Nothing     'Create a listbox object.  This is so that we don't have to continuously convert the items.
                LB = Me.Controls(LoopCount)     'Set the listbox object = to the controls component.
                Dim Item As String              'Create a string to hold the next value.
                For Each Item In LB.SelectedItems   'Loop through all of the selected items in the current listbox.
                    FeedNames.Add(Item)         'Add the item to the arraylist.
                Next
            End If
        Next
        ' With nothing selected, the dialog closes without a query. The main form's feed list is
        ' not refreshed on this path.
        If IsNothing(FeedNames) Or FeedNames.Count = 0 Then  'If we don't have any feeds, Just close up this form and go on.
            Me.Close()
            Exit Sub
        End If

        ' One ? placeholder per selected name, joined by OR. For example, three names give three
        ' "[Feed Name] = ?" terms joined by two ORs.
        Dim SQLStr As String = "Select * From FeedLibrary Where"
        For LoopCount = 0 To FeedNames.Count - 1
            If LoopCount < FeedNames.Count - 1 Then
                SQLStr &= "[Feed Name] = ? OR "
            Else
                SQLStr &= "[Feed Name] = ?"
            End If
        Next


        'Set the connection string as required - see article 555838 for details
        '
        LibString = LibPath & "\" & LibName
        ' This is the only place LibName decides the password. The comparison is case-sensitive
        ' and must match the user-created combo item plus ".mdb".
        If LibName = "CNCPS User-Created Feeds.mdb" Then
            Password = ""
        Else
            Password = "YOUR_DB_PASSWORD"
        End If
        ConnString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & LibString & ";" & "Jet OLEDB:Database Password=""" & Password & """" & ";"

        '
        'Create the connection and adapter using the SQL string.
        '
        CN = New OleDbConnection(ConnString)
        DA = New OleDbDataAdapter(SQLStr, CN)
        For LoopCount = 0 To FeedNames.Count - 1
            ' OLE DB parameters are matched by position, not by name, so they must be added in the
            ' same order as the ? placeholders. The "@FeedName" names are labels only.
            DA.SelectCommand.Parameters.AddWithValue("@FeedName" & LoopCount, FeedNames(LoopCount))
        Next
        CB = New OleDbCommandBuilder(DA)
        '
        'Populate the dataset with the correct information.
        '
        DS = New DataSet        'Create a new dataset
        DS.Clear()              'Clear out any information that may have older.
        ' FillSchema runs while the connection is closed, so the adapter opens and closes it by
        ' itself. The explicit Open and Close below cover only Fill.
        DA.FillSchema(DS, SchemaType.Source, "FeedLibrary") 'Fill the schema so that we get all of the correct information.
        CN.Open()               'Open the connection to the dataset
        DA.Fill(DS, "FeedLibrary")  'Fill the information.
        ' The DataSet is disconnected, so the rows stay readable after the connection is closed.
        CN.Close()              'Close the connection.  If we leave it open, it either causes problems on the final save or if we leave the saveloop open.

        '
        'Populate the feed information 
        '
        Dim DT As DataTable = DS.Tables("FeedLibrary")  'Create a new datatable with the information.
        Dim Loopcount2 As Integer                       'Create a new loop for the inside of the outer loop.
        Dim NewFeed As clsFeed          'Define a new feed object.
        ' Rows come back in library order, not selection order. A name stored twice in the library
        ' yields two rows.
        For Loopcount2 = 0 To DT.Rows.Count - 1             'Loop through all of the rows in the DT
            NewFeed = Nothing           'New Nothing for the feed object.
            NewFeed = New clsFeed()
            '
            'Grab the feed information from the database
            '
            NewFeed.FeedName = DT.Rows(Loopcount2)("Feed Name")
            NewFeed.RdOnly = False
            NewFeed.Category = DT.Rows(Loopcount2)("Category")
            NewFeed.IntRefNum = DT.Rows(Loopcount2)("IFN")
            ' A missing numeric value is stored as 0, not left empty.
            NewFeed.Cost = CheckNull(DT.Rows(Loopcount2)("Cost ($/Ton)"))
            NewFeed.Forage = CheckNull(DT.Rows(Loopcount2)("Forage (%DM)"))
            NewFeed.DM = CheckNull(DT.Rows(Loopcount2)("DM (%AF)"))
            NewFeed.NDF = CheckNull(DT.Rows(Loopcount2)("NDF (%DM)"))
            NewFeed.Lignin = CheckNull(DT.Rows(Loopcount2)("Lignin (%NDF)"))
            NewFeed.CP = CheckNull(DT.Rows(Loopcount2)("CP (%DM)"))
            NewFeed.Starch = CheckNull(DT.Rows(Loopcount2)("Starch (%NSC)"))
            NewFeed.Fat = CheckNull(DT.Rows(Loopcount2)("Fat (%DM)"))
            NewFeed.Ash = CheckNull(DT.Rows(Loopcount2)("Ash (%DM)"))
            NewFeed.eNDF = CheckNull(DT.Rows(Loopcount2)("eNDF (%NDF)"))
            NewFeed.SolP = CheckNull(DT.Rows(Loopcount2)("Sol-P (%CP)"))
            NewFeed.NPN = CheckNull(DT.Rows(Loopcount2)("NPN (%Sol-P)"))
            NewFeed.NDFIP = CheckNull(DT.Rows(Loopcount2)("NDFIP (%CP)"))
            NewFeed.ADFIP = CheckNull(DT.Rows(Loopcount2)("ADFIP (%CP)"))
            NewFeed.CHO_A = CheckNull(DT.Rows(Loopcount2)("CHO-A (%/hr)"))
            NewFeed.CHO_B1 = CheckNull(DT.Rows(Loopcount2)("CHO-B1 (%/hr)"))
            NewFeed.CHO_B2 = CheckNull(DT.Rows(Loopcount2)("CHO-B2 (%/hr)"))
            NewFeed.Protein_A = CheckNull(DT.Rows(Loopcount2)("Protein-A (%/hr)"))
            NewFeed.Protein_B1 = CheckNull(DT.Rows(Loopcount2)("Protein-B1 (%/hr)"))
            NewFeed.Protein_B2 = CheckNull(DT.Rows(Loopcount2)("Protein-B2 (%/hr)"))
            NewFeed.Protein_B3 = CheckNull(DT.Rows(Loopcount2)("Protein-B3 (%/hr)"))
            NewFeed.ID_CHO_A = CheckNull(DT.Rows(Loopcount2)("ID-CHO-A (%)"))
            NewFeed.ID_CHO_B1 = CheckNull(DT.Rows(Loopcount2)("ID-CHO-B1 (%)"))
            NewFeed.ID_CHO_B2 = CheckNull(DT.Rows(Loopcount2)("ID-CHO-B2 (%)"))
            NewFeed.ID_Protein_A = CheckNull(DT.Rows(Loopcount2)("ID-Protein-A (%)"))
            NewFeed.ID_Protein_B1 = CheckNull(DT.Rows(Loopcount2)("ID-Protein-B1 (%)"))
            NewFeed.ID_Protein_B2 = CheckNull(DT.Rows(Loopcount2)("ID-Protein-B2 (%)"))
            NewFeed.ID_Protein_B3 = CheckNull(DT.Rows(Loopcount2)("ID-Protein-B3 (%)"))
            NewFeed.ID_Fat = CheckNull(DT.Rows(Loopcount2)("ID-Fat (%)"))
            NewFeed.ID_Ash = CheckNull(DT.Rows(Loopcount2)("ID-Ash (%)"))
            NewFeed.Ca = CheckNull(DT.Rows(Loopcount2)("Ca (%)"))
            NewFeed.P = CheckNull(DT.Rows(Loopcount2)("P (%)"))
            ' A feed whose name is already in the ration is not added again. Names are the only
            ' key checked.
            If Sheep.RationContains(NewFeed.FeedName) = False Then
                Sheep.AddFeedToRation(NewFeed, 0, -1) 'Add the feed to the ration
            End If
        Next
        DT = Nothing
        Me.Close()
        ' Close does not end this method, so the main form's feed list is refreshed after the
        ' dialog is closed.
        frmMain.SetUpFeeds(0)
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reloads every feed of the current library into the eight category lists. Any selections made
    ''' in the lists are lost.
    ''' </summary>
    Sub SetUpFeedLists()
        Dim LoopCount As Integer    'Define a new loopcount variable.
        Dim Feed As String          'Define a string for the feed name.
        Dim FeedType As String      'Define a new string for the feedtype.
        '
        'Establish the connection to the database
        '
        ' Set the connection string - see article 555838 for details
        '
        LibString = LibPath & "\" & LibName
        If LibName = "CNCPS User-Created Feeds.mdb" Then
            Password = ""
        Else
            Password = "YOUR_DB_PASSWORD"
        End If
        ConnString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & LibString & ";" & "Jet OLEDB:Database Password=""" & Password & """" & ";"

        '
        'Create a connection to the database
        '
        CN = New OleDbConnection            'Create a new connections
        CN.ConnectionString = ConnString    'set the connection string
        ' If the file cannot be opened, the error is shown and the lists keep whatever the
        ' previous library loaded.
        Try                                 'Try to open the connection
            CN.Open()
        Catch ex As Exception               'Capture the exception if something went wrong.
            MsgBox(ex.ToString)
            Exit Sub
        End Try
        '
        'Fill the dataadapter and dataset
        '
        DA = New OleDbDataAdapter("Select * From FeedLibrary", CN)  'Fill the dataadapter with the SQL string.
        CB = New OleDbCommandBuilder(DA)    'Create a new commandbuilder
        DS = New DataSet        'Create a new dataset
        DA.Fill(DS, "FeedLibrary")  'Fill the dataset
        ' The whole FeedLibrary table is read once here and nothing stays connected afterwards.
        CN.Close()          'Close the connection.  This way we don't have to worry about any potential blocks on the database.

        '
        'Clear all of the dropdowns
        '
        For LoopCount = 0 To Me.Controls.Count - 1
            ' Clearing every list before filling keeps feeds from the last library out of the new
            ' one.
            If Me.Controls(LoopCount).GetType Is GetType(ListBox) Then  'Are we working with a listbox object?
                DirectCast(Me.Controls(LoopCount), ListBox).Items.Clear()
            End If
        Next

        Dim DT As DataTable = DS.Tables("FeedLibrary")  'Create a new datatable with the information.
        For LoopCount = 0 To DT.Rows.Count - 1              'Loop through all of the rows in the Sql.dt datatable.
            FeedType = DT.Rows(LoopCount)("Category")   'Grab the feedtype
            Feed = DT.Rows(LoopCount)("Feed Name")      'Grab the feedname
            ' Category text must match these cases exactly, with the same letter case. A row with
            ' any other category appears in no list and cannot be picked.
            Select Case FeedType            'Select what to do based on the feedtype.
                Case "By-Product Feed"      'By-Product Feed
                    lstByProductFeeds.Items.Add(Feed)
                Case "Commercial Feed"      'Commercial Feed
                    lstCommercialFeeds.Items.Add(Feed)
                Case "Energy Concentrate"   'Energy COncentrate
                    lstEnergyConcentrates.Items.Add(Feed)
                Case "Grain Type Forage"    'Grain Type Forage
                    lstGrainForages.Items.Add(Feed)
                Case "Grass Forage"         'Grass Forage
                    lstGrassForages.Items.Add(Feed)
                Case "Legume Forage"        'Legume Forage
                    lstLegumeForages.Items.Add(Feed)
                Case "Mineral"              'Mineral
                    lstMinerals.Items.Add(Feed)
                Case "Protein Concentrate"  'Protein Concentrate
                    lstProteinConcentrates.Items.Add(Feed)
            End Select
        Next
        DT = Nothing
    End Sub

    Private Sub cboFeedLibrary_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFeedLibrary.SelectedIndexChanged
        ' The library file name is the combo text plus ".mdb". For example, "CNCPS Feed Library"
        ' opens "CNCPS Feed Library.mdb" in LibPath, so the combo items must match the file names
        ' exactly.
        LibName = cboFeedLibrary.Text & ".mdb"
        SetUpFeedLists()
    End Sub

    Private Sub ShowFeeds(ByVal Feeds As ArrayList)
        If IsNothing(Feeds) OrElse Feeds.Count = 0 Then     'If the feeds is empty, then exit out of this sub.
            grdFeedData.Visible = False
            Exit Sub
        End If

        Dim CountRows As Integer = 0        'Define a new count for the number of rows.
        Dim CountCols As Integer = 0        'Define a new count for the number of columns.
        Dim LoopCount As Integer            'Inside loop for the rows.
        With grdFeedData
            ' The grid stays hidden while it is rebuilt and is shown again at the end.
            .Visible = False                'Turn off the visibility
            ' There are 35 columns: name, category, IFN and 32 numeric values. To add a field,
            ' raise this count and add both a heading and a cell in the same position.
            .Cols.Count = 35               'Set the number of columns
            ' One heading row plus one row per feed. For example, 3 feeds give 4 rows.
            .Rows.Count = Feeds.Count + 1   'Set the number of rows
            ' Column 0 is fixed, so the feed name stays visible while the grid scrolls sideways.
            .Rows.Fixed = 1                 'Fix the first row only.
            .Cols.Fixed = 1                 'Fix the first column only.
            'Set the headings in the first row
            CountCols = 0                     'Set the column counter to 0.
            .Item(0, CountCols) = RM.GetString("fdFeedName")
            CountCols += 1                     'Set the column number to 1.
            .Item(0, CountCols) = RM.GetString("fdCategory")
            CountCols += 1                     'Set the column number to 2.
            .Item(0, CountCols) = RM.GetString("fdIFN")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdCost")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdForage")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdDM")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdNDF")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdLignin")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdCP")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdStarch")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdFat")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdAsh")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdeNDF")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdSolP")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdNPN")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdNDFIP")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdADFIP")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdCA")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdCB1")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdCB2")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdPA")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdPB1")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdPB2")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdPB3")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdCA_ID")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdCB1_ID")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdCB2_ID")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdPA_ID")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdPB1_ID")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdPB2_ID")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdPB3_ID")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdFat_ID")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdAsh_ID")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdCalcium")
            CountCols += 1
            .Item(0, CountCols) = RM.GetString("fdPhosphorus")
            CountCols += 1

            CountRows = 1                   'Start the feeds on the first row below the headings
            Dim CurrentFeed As clsFeed         'Define a new variable for the feed information
            For Each CurrentFeed In Feeds   'Loop through all of the feeds in the arraylist
                CountCols = 0                 'Initialize the number of columns
                'Add information
                .Item(CountRows, CountCols) = CurrentFeed.FeedName 'Put the feed name into the cell.
                CountCols += 1
                'Grab the feed category and translate it.
                Dim Cat As String = ""
                ' The stored category is in English and is translated only for display. A category
                ' not listed here leaves the cell blank.
                Select Case CurrentFeed.Category
                    Case "Grass Forage"
                        Cat = RM.GetString("fdGrassForage")
                    Case "Grain Type Forage"
                        Cat = RM.GetString("fdGrainForage")
                    Case "Legume Forage"
                        Cat = RM.GetString("fdLegumeForage")
                    Case "Energy Concentrate"
                        Cat = RM.GetString("fdEnergyConc")
                    Case "Protein Concentrate"
                        Cat = RM.GetString("fdProteinConc")
                    Case "By-Product Feed"
                        Cat = RM.GetString("fdByProduct")
                    Case "Commercial Feed"
                        Cat = RM.GetString("fdCommercial")
                    Case "Mineral"
                        Cat = RM.GetString("fdMineral")
                End Select
                .Item(CountRows, CountCols) = Cat  'Put the category into the cell.
                CountCols += 1
                ' A feed with no IFN shows the literal "None", which is not taken from the
                ' resources.
                If CurrentFeed.IntRefNum <> "" Then     'Add the IFN number if it is there.
                    .Item(CountRows, CountCols) = CurrentFeed.IntRefNum
                Else
                    .Item(CountRows, CountCols) = "None"
                End If
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.Cost), "Fixed") 'Put the cost info into the cell.
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.Forage), "Fixed")   'Put the forage info into the cell.
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.DM), "Fixed")   'Put the DM Info into the cell.
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.NDF), "Fixed")   'Put the NDF info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.Lignin), "Fixed")   'Put the lignin info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.CP), "Fixed")   'Put the cp info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.Starch), "Fixed")   'Put the starch info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.Fat), "Fixed")   'Put the fat info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.Ash), "Fixed")   'Put the ash info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.eNDF), "Fixed")   'Put the eNDF info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.SolP), "Fixed")   'Put the SolP info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.NPN), "Fixed")   'Put the NPN info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.NDFIP), "Fixed")   'Put the NDFIP info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.ADFIP), "Fixed")   'Put the ADFIP info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.CHO_A), "Fixed")   'Put the CHO_A info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.CHO_B1), "Fixed")   'Put the CHO_B1 info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.CHO_B2), "Fixed")   'Put the CHO_B2 info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.Protein_A), "Fixed")   'Put the protein_A info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.Protein_B1), "Fixed")   'Put the protein_B1 info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.Protein_B2), "Fixed")   'Put the protein_B2 info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.Protein_B3), "Fixed")   'Put the protein_B3 info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.ID_CHO_A), "Fixed")   'Put the ID_CHO_A info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.ID_CHO_B1), "Fixed")   'Put the ID_CHO_B1 info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.ID_CHO_B2), "Fixed")   'Put the ID_CHO_B2 info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.ID_Protein_A), "Fixed")   'Put the ID_Protein_A info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.ID_Protein_B1), "Fixed")   'Put the ID_Protein_B1 info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.ID_Protein_B2), "Fixed")   'Put the ID_Protein_B2 info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.ID_Protein_B3), "Fixed")   'Put the ID_Protein_B3 info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.ID_Fat), "Fixed")   'Put the ID_Fat info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.ID_Ash), "Fixed")   'Put the ID_Ash info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.Ca), "Fixed")   'Put the Ca info into the cell
                CountCols += 1
                .Item(CountRows, CountCols) = Format(CStr(CurrentFeed.P), "Fixed")   'Put the P Info into the cell
                CountCols += 1
                '
                'End of fields
                '
                CountRows += 1                 'Add One more to the rows count for the next feed
            Next
            .ExtendLastCol = True       'Set the extended column to true.
            .AutoSizeCols()             'Autosize the columns.
            Dim LineCount As Long = 0   'Initialize the linecount counter to 0
            'Find the number of lines we need on the screen
            For LoopCount = 0 To .Rows.Count - 1   'Loop through all of the rows in the datagrid
                ' A row height of -1 means the row still uses the default size.
                If .Rows(LoopCount).Height = -1 Then   'if the height is equal to -1 then we know it hasn't been adjusted and we should add the default height of the column
                    LineCount += .Rows.DefaultSize
                Else
                    LineCount += .Rows(LoopCount).Height
                End If
            Next LoopCount
            ' One spare row of height is added on top of the rows counted.
            LineCount += .Rows.DefaultSize  'Add an extra row in case we are running at the last row since not fully being in the last row will flood the system no matter what.
            ' The grid is sized to its rows plus 1% and capped so its bottom stays 15 pixels above
            ' the buttons. At the designer layout (grid top 650, buttons top 832), 3 feeds give (4
            ' + 1) * 25 = 125, so the height is 126. With 6 feeds the total of 202 would pass 817,
            ' so the height becomes 832 - 15 - 650 = 167.
            If .Top + (1.01 * LineCount) < btnAddFeeds.Top - 15 Then    'If the top of the datagrid with the size of the grid is less than half the distance between the bottom of the datagrid and the top of the buttons...
                .Height = CInt(1.01 * LineCount)    'set the height to be the same as the height of the desired lines with a bit of buffer space.
            Else
                .Height = btnAddFeeds.Top - 15 - .Top     'Otherwise set the bottom of the datagrid to 1/2 of the way between the bottom of the datagrid and the top of the buttons.
            End If
            .Styles.EmptyArea.BackColor = Color.White   'Set the empty areas to white.
            .Visible = True                 'Turn the visibility to true.
        End With
    End Sub

    ''' <summary>
    ''' Runs the same query as the Retrieve button but only builds clsFeed objects for the preview.
    ''' It does not touch the ration, and it returns Nothing when no list has a selection.
    ''' </summary>
    Private Function SelectedFeeds() As ArrayList
        Dim FeedNames As New ArrayList          'Define a new arraylist
        Dim FeedList As New ArrayList           'Define a new arraylist for the feed data to be in.
        FeedNames.Clear()
        FeedList.Clear()

        Dim LoopCount As Integer
        For LoopCount = 0 To Me.Controls.Count - 1
            If Me.Controls(LoopCount).GetType Is GetType(ListBox) Then  'Are we working with a listbox object?
                Dim LB As ListBox = Nothing     'Create a listbox object.  This is so that we don't have to continuously convert the items.
                LB = Me.Controls(LoopCount)     'Set the listbox object = to the controls component.
                Dim Item As String              'Create a string to hold the next value.
                For Each Item In LB.SelectedItems   'Loop through all of the selected items in the current listbox.
                    FeedNames.Add(Item)         'Add the item to the arraylist.
                Next
            End If
        Next
        ' The grid is hidden here, before returning, when the selection is empty.
        If IsNothing(FeedNames) Or FeedNames.Count = 0 Then
            grdFeedData.Visible = False
            Return Nothing
        End If

        Dim SQLStr As String = "Select * From FeedLibrary Where"
        For LoopCount = 0 To FeedNames.Count - 1
            If LoopCount < FeedNames.Count - 1 Then
                SQLStr &= "[Feed Name] = ? OR "
            Else
                SQLStr &= "[Feed Name] = ?"
            End If
        Next


        'Set the connection string as required - see article 555838 for details
        '
        LibString = LibPath & "\" & LibName
        If LibName = "CNCPS User-Created Feeds.mdb" Then
            Password = ""
        Else
            Password = "YOUR_DB_PASSWORD"
        End If
        ConnString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & LibString & ";" & "Jet OLEDB:Database Password=""" & Password & """" & ";"

        '
        'Create the connection and adapter using the SQL string.
        '
        CN = New OleDbConnection(ConnString)
        DA = New OleDbDataAdapter(SQLStr, CN)
        For LoopCount = 0 To FeedNames.Count - 1
            DA.SelectCommand.Parameters.AddWithValue("@FeedName" & LoopCount, FeedNames(LoopCount))
        Next
        CB = New OleDbCommandBuilder(DA)
        '
        'Populate the dataset with the correct information.
        '
        DS = New DataSet        'Create a new dataset
        DS.Clear()              'Clear out any information that may have older.
        DA.FillSchema(DS, SchemaType.Source, "FeedLibrary") 'Fill the schema so that we get all of the correct information.
        CN.Open()               'Open the connection to the dataset
        DA.Fill(DS, "FeedLibrary")  'Fill the information.
        CN.Close()              'Close the connection.  If we leave it open, it either causes problems on the final save or if we leave the saveloop open.

        '
        'Populate the feed information 
        '
        Dim DT As DataTable = DS.Tables("FeedLibrary")  'Create a new datatable with the information.
        Dim Loopcount2 As Integer                       'Create a new loop for the inside of the outer loop.
        Dim NewFeed As clsFeed          'Define a new feed object.
        For Loopcount2 = 0 To DT.Rows.Count - 1             'Loop through all of the rows in the DT
            NewFeed = Nothing           'New Nothing for the feed object.
            NewFeed = New clsFeed()
            '
            'Grab the feed information from the database
            '
            NewFeed.FeedName = DT.Rows(Loopcount2)("Feed Name")
            NewFeed.RdOnly = False
            NewFeed.Category = DT.Rows(Loopcount2)("Category")
            NewFeed.IntRefNum = DT.Rows(Loopcount2)("IFN")
            NewFeed.Cost = CheckNull(DT.Rows(Loopcount2)("Cost ($/Ton)"))
            NewFeed.Forage = CheckNull(DT.Rows(Loopcount2)("Forage (%DM)"))
            NewFeed.DM = CheckNull(DT.Rows(Loopcount2)("DM (%AF)"))
            NewFeed.NDF = CheckNull(DT.Rows(Loopcount2)("NDF (%DM)"))
            NewFeed.Lignin = CheckNull(DT.Rows(Loopcount2)("Lignin (%NDF)"))
            NewFeed.CP = CheckNull(DT.Rows(Loopcount2)("CP (%DM)"))
            NewFeed.Starch = CheckNull(DT.Rows(Loopcount2)("Starch (%NSC)"))
            NewFeed.Fat = CheckNull(DT.Rows(Loopcount2)("Fat (%DM)"))
            NewFeed.Ash = CheckNull(DT.Rows(Loopcount2)("Ash (%DM)"))
            NewFeed.eNDF = CheckNull(DT.Rows(Loopcount2)("eNDF (%NDF)"))
            NewFeed.SolP = CheckNull(DT.Rows(Loopcount2)("Sol-P (%CP)"))
            NewFeed.NPN = CheckNull(DT.Rows(Loopcount2)("NPN (%Sol-P)"))
            NewFeed.NDFIP = CheckNull(DT.Rows(Loopcount2)("NDFIP (%CP)"))
            NewFeed.ADFIP = CheckNull(DT.Rows(Loopcount2)("ADFIP (%CP)"))
            NewFeed.CHO_A = CheckNull(DT.Rows(Loopcount2)("CHO-A (%/hr)"))
            NewFeed.CHO_B1 = CheckNull(DT.Rows(Loopcount2)("CHO-B1 (%/hr)"))
            NewFeed.CHO_B2 = CheckNull(DT.Rows(Loopcount2)("CHO-B2 (%/hr)"))
            NewFeed.Protein_A = CheckNull(DT.Rows(Loopcount2)("Protein-A (%/hr)"))
            NewFeed.Protein_B1 = CheckNull(DT.Rows(Loopcount2)("Protein-B1 (%/hr)"))
            NewFeed.Protein_B2 = CheckNull(DT.Rows(Loopcount2)("Protein-B2 (%/hr)"))
            NewFeed.Protein_B3 = CheckNull(DT.Rows(Loopcount2)("Protein-B3 (%/hr)"))
            NewFeed.ID_CHO_A = CheckNull(DT.Rows(Loopcount2)("ID-CHO-A (%)"))
            NewFeed.ID_CHO_B1 = CheckNull(DT.Rows(Loopcount2)("ID-CHO-B1 (%)"))
            NewFeed.ID_CHO_B2 = CheckNull(DT.Rows(Loopcount2)("ID-CHO-B2 (%)"))
            NewFeed.ID_Protein_A = CheckNull(DT.Rows(Loopcount2)("ID-Protein-A (%)"))
            NewFeed.ID_Protein_B1 = CheckNull(DT.Rows(Loopcount2)("ID-Protein-B1 (%)"))
            NewFeed.ID_Protein_B2 = CheckNull(DT.Rows(Loopcount2)("ID-Protein-B2 (%)"))
            NewFeed.ID_Protein_B3 = CheckNull(DT.Rows(Loopcount2)("ID-Protein-B3 (%)"))
            NewFeed.ID_Fat = CheckNull(DT.Rows(Loopcount2)("ID-Fat (%)"))
            NewFeed.ID_Ash = CheckNull(DT.Rows(Loopcount2)("ID-Ash (%)"))
            NewFeed.Ca = CheckNull(DT.Rows(Loopcount2)("Ca (%)"))
            NewFeed.P = CheckNull(DT.Rows(Loopcount2)("P (%)"))
            FeedList.Add(NewFeed)
        Next
        DT = Nothing
        Return FeedList
    End Function

    'Checks if an item is null.  If it is, it returns a zero, otherwise it returns the value
    Public Function CheckNull(ByVal Item As Object) As Single
        ' DataRow fields hold DBNull rather than Nothing for missing values, so the type name is
        ' checked. Any other value goes to CSng, which throws if the text is not numeric.
        If Item.GetType.Name = "DBNull" Then    'Is the object a dbnull object?
            Return 0    'Returns a zero if it is a dbnull object.
        Else
            Return CSng(Item)   'Returns the object if it is not a dbnull object.
        End If
    End Function

    ''' <summary>
    ''' One handler serves all eight lists. With MultiSimple, each click toggles an item, then the
    ''' library is queried again and the preview grid is rebuilt.
    ''' </summary>
    Private Sub lstFeedCategory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstGrassForages.SelectedIndexChanged, lstGrainForages.SelectedIndexChanged, lstLegumeForages.SelectedIndexChanged, lstEnergyConcentrates.SelectedIndexChanged, lstCommercialFeeds.SelectedIndexChanged, lstMinerals.SelectedIndexChanged, lstByProductFeeds.SelectedIndexChanged, lstProteinConcentrates.SelectedIndexChanged
        ShowFeeds(SelectedFeeds)
    End Sub
End Class
