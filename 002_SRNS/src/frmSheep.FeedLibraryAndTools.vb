Imports System.Data.OleDb

Partial Public Class frmSheep
    Inherits System.Windows.Forms.Form


    Private Sub btnSaveToLib_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveToLib.Click
        'Get feedname
        Dim FeedName As String, intRowIndex As Integer

        ' The feed name is read from row 0, column 1 of the feed data grid.
        FeedName = CStr(grdFeedData.Item(0, 1))

        Dim thisfeed As New clsFeed 'Declare new object

        'Determines which row contains the feed that is selected in the grid

        For u As Integer = 0 To Sheep.Ration.Count - 1
            thisfeed = Sheep.Ration(u)
            If thisfeed.FeedName = FeedName Then
                intRowIndex = u
                Exit For
            End If
        Next

        ' If no ration feed matches the grid name, intRowIndex keeps its default of 0, so the
        ' first feed in the ration is the one saved.
        thisfeed = Sheep.Ration(intRowIndex)

        Dim constr As String, dbconn As OleDbConnection
        ' This path must stay the same as the one in btnRemoveFromLib_Click, so both handlers act
        ' on the same library file. It lies under the current user's Documents folder.
        constr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\JALNOVIO\SRNS Files\Feed Library\CNCPS User-Created Feeds.mdb"
        dbconn = New OleDbConnection(constr)
        Try
            dbconn.Open()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.OkOnly)
            Exit Sub
        End Try

        'Search for current FeedName in library to find if it already exists
        Dim strSQL As String, selcmd1 As OleDbCommand, newr As IDataReader
        Dim bFeedAlreadyInDB As Boolean = False
        strSQL = "Select * FROM FeedLibrary WHERE [Feed Name] = ?"
        selcmd1 = New OleDbCommand(strSQL, dbconn)
        selcmd1.Parameters.AddWithValue("@FeedName", If(thisfeed.FeedName, ""))
        Try
            newr = selcmd1.ExecuteReader
            Do While newr.Read()
                ' A single row with a non-null first column is enough to treat the name as already
                ' stored. Duplicate rows still set the same flag.
                If newr.IsDBNull(0) = False Then
                    bFeedAlreadyInDB = True
                End If
            Loop
            newr.Close()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.OkOnly)
            ' There is no Using block, so each exit path closes the connection itself before
            ' leaving.
            dbconn.Close()
            Exit Sub
        End Try

        'Database doesn't have a feed name with the FeedName name
        If bFeedAlreadyInDB = False Then
            'Declare the database command variable
            Dim storecmd1 As OleDbCommand
            ' Every value is passed as a parameter, so a decimal comma in the culture's number
            ' format cannot split a number in the SQL text.
            storecmd1 = New OleDbCommand("INSERT INTO FeedLibrary ([Feed Name], [Read Only], [Category], [IFN], [Cost ($/Ton)], [Forage (%DM)], [DM (%AF)], [NDF (%DM)], [Lignin (%NDF)], [CP (%DM)], [Starch (%NSC)], [Fat (%DM)], [Ash (%DM)], [eNDF (%NDF)], [Sol-P (%CP)], [NPN (%Sol-P)], [NDFIP (%CP)], [ADFIP (%CP)], [CHO-A (%/hr)], [CHO-B1 (%/hr)], [CHO-B2 (%/hr)], [Protein-A (%/hr)], [Protein-B1 (%/hr)], [Protein-B2 (%/hr)], [Protein-B3 (%/hr)], [ID-CHO-A (%)], [ID-CHO-B1 (%)], [ID-CHO-B2 (%)], [ID-Protein-A (%)], [ID-Protein-B1 (%)], [ID-Protein-B2 (%)], [ID-Protein-B3 (%)], [ID-Fat (%)], [ID-Ash (%)], [Ca (%)], [P (%)]) VALUES ( ?, 'FALSE', ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", dbconn)
            ' These values bind in order to the ? placeholders: Feed Name, Category, IFN, then the
            ' 32 numbers in column order. Adding, removing or reordering either list shifts every
            ' value after it.
            storecmd1.Parameters.AddWithValue("@FeedName", If(thisfeed.FeedName, ""))
            storecmd1.Parameters.AddWithValue("@Category", If(thisfeed.Category, ""))
            storecmd1.Parameters.AddWithValue("@IFN", If(thisfeed.IntRefNum, ""))
            For Each Value As Single In {thisfeed.Cost, thisfeed.Forage, thisfeed.DM, thisfeed.NDF, thisfeed.Lignin, _
                    thisfeed.CP, thisfeed.Starch, thisfeed.Fat, thisfeed.Ash, thisfeed.eNDF, _
                    thisfeed.SolP, thisfeed.NPN, thisfeed.NDFIP, thisfeed.ADFIP, thisfeed.CHO_A, _
                    thisfeed.CHO_B1, thisfeed.CHO_B2, thisfeed.Protein_A, thisfeed.Protein_B1, _
                    thisfeed.Protein_B2, thisfeed.Protein_B3, thisfeed.ID_CHO_A, _
                    thisfeed.ID_CHO_B1, thisfeed.ID_CHO_B2, thisfeed.ID_Protein_A, _
                    thisfeed.ID_Protein_B1, thisfeed.ID_Protein_B2, thisfeed.ID_Protein_B3, _
                    thisfeed.ID_Fat, thisfeed.ID_Ash, thisfeed.Ca, thisfeed.P}
                storecmd1.Parameters.AddWithValue("@Value", Value)
            Next

            Try
                storecmd1.ExecuteNonQuery()
                MsgBox(thisfeed.FeedName & " " & RM.GetString("stlMsg1"), MsgBoxStyle.Information, RM.GetString("stlMsg2"))
            Catch ex As Exception
                MsgBox("Error: " & ex.Message, MsgBoxStyle.OkOnly)
            Finally
                ' The connection is closed whether or not the insert succeeded.
                dbconn.Close() ' Close the database
            End Try

        Else
            'Tell user that a feed with this name already exists in library
            Dim userr As MsgBoxResult = MsgBox(RM.GetString("stlMsg3") & vbCrLf & RM.GetString("stlMsg4"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, RM.GetString("stlMsg5"))
            'If answer Yes then update the database
            If userr = vbYes Then
                Dim storecmd1 As OleDbCommand
                storecmd1 = New OleDbCommand("UPDATE FeedLibrary SET[Feed Name] = ?, [Read Only] = FALSE, [Category] = ?, [IFN] = ?,  [Cost ($/Ton)] = '" & thisfeed.Cost & "',  [Forage (%DM)] = '" & thisfeed.Forage & "',  [DM (%AF)] = '" & thisfeed.DM & "',  [NDF (%DM)] = '" & thisfeed.NDF & "',  [Lignin (%NDF)] = '" & thisfeed.Lignin & "',   [CP (%DM)] = '" & thisfeed.CP & "',  [Starch (%NSC)] = '" & thisfeed.Starch & "',  [Fat (%DM)] = '" & thisfeed.Fat & "',  [Ash (%DM)] = '" & thisfeed.Ash & "',  [eNDF (%NDF)] = '" & thisfeed.eNDF & "',  [Sol-P (%CP)] = '" & thisfeed.SolP & "',   [NPN (%Sol-P)] = '" & thisfeed.NPN & "',  [NDFIP (%CP)] = '" & thisfeed.NDFIP & "',  [ADFIP (%CP)] = '" & thisfeed.ADFIP & "',  [CHO-A (%/hr)] = '" & thisfeed.CHO_A & "',  [CHO-B1 (%/hr)] = '" & thisfeed.CHO_B1 & "',   [CHO-B2 (%/hr)] = '" & thisfeed.CHO_B2 & "',  [Protein-A (%/hr)] = '" & thisfeed.Protein_A & "',  [Protein-B1 (%/hr)] = '" & thisfeed.Protein_B1 & "',  [Protein-B2 (%/hr)] = '" & thisfeed.Protein_B2 & "',   [Protein-B3 (%/hr)] = '" & thisfeed.Protein_B3 & "',  [ID-CHO-A (%)] = '" & thisfeed.ID_CHO_A & "',  [ID-CHO-B1 (%)] = '" & thisfeed.ID_CHO_B1 & "',  [ID-CHO-B2 (%)] = '" & thisfeed.ID_CHO_B2 & "',   [ID-Protein-A (%)] = '" & thisfeed.ID_Protein_A & "',  [ID-Protein-B1 (%)] = '" & thisfeed.ID_Protein_B1 & "',  [ID-Protein-B2 (%)] = '" & thisfeed.ID_Protein_B2 & "',   [ID-Protein-B3 (%)] = '" & thisfeed.ID_Protein_B3 & "',  [ID-Fat (%)] = '" & thisfeed.ID_Fat & "',  [ID-Ash (%)] = '" & thisfeed.ID_Ash & "',  [Ca (%)] = '" & thisfeed.Ca & "',  [P (%)] = '" & thisfeed.P & "' WHERE [Feed Name] = ?", dbconn)
                storecmd1.Parameters.AddWithValue("@FeedName", If(thisfeed.FeedName, ""))
                storecmd1.Parameters.AddWithValue("@Category", If(thisfeed.Category, ""))
                storecmd1.Parameters.AddWithValue("@IFN", If(thisfeed.IntRefNum, ""))
                ' OLE DB binds ? placeholders by position, not by name, so this fourth value fills
                ' the WHERE clause. It matches the new name, so the row keeps its name.
                storecmd1.Parameters.AddWithValue("@OldFeedName", If(thisfeed.FeedName, ""))
                Try
                    storecmd1.ExecuteNonQuery()
                    MsgBox(thisfeed.FeedName & RM.GetString("stlMsg6"), MsgBoxStyle.Information, RM.GetString("stlMsg7"))
                Catch ex As Exception
                    MsgBox("Error: " & ex.Message, MsgBoxStyle.OkOnly)
                Finally
                    dbconn.Close() ' Close the database
                End Try
            Else
                ' The user declined the overwrite, so the connection is closed without writing
                ' anything.
                dbconn.Close()
            End If
        End If
    End Sub

    Private Sub btnRemoveFromLib_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveFromLib.Click
        'Get feedname
        Dim FeedName As String
        FeedName = CStr(grdFeedData.Item(0, 1))

        'Set up connection string
        Dim strSQL As String
        ' Same library path as in btnSaveToLib_Click.
        Dim constr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\JALNOVIO\SRNS Files\Feed Library\CNCPS User-Created Feeds.mdb"

        'Open connection
        Dim dbconn As New OleDbConnection(constr)
        Try
            dbconn.Open()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, 0)
            Exit Sub
        End Try

        'Search for current feedname in library to find if it already exists
        Dim selcmd1 As OleDbCommand, newr As IDataReader, bFeedAlreadyInDB As Boolean
        bFeedAlreadyInDB = False
        strSQL = "SELECT * FROM FeedLibrary WHERE [Feed Name] = ?"
        selcmd1 = New OleDbCommand(strSQL, dbconn)
        selcmd1.Parameters.AddWithValue("@FeedName", If(FeedName, ""))
        Try
            newr = selcmd1.ExecuteReader
            Do While newr.Read()
                If newr.IsDBNull(0) = False Then
                    bFeedAlreadyInDB = True
                End If
            Loop
            newr.Close()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, 0)
            dbconn.Close()
            Exit Sub
        End Try

        'database doesn't have a feed name with the feed name
        If Not bFeedAlreadyInDB Then
            ' The connection is closed before the message box, so it is not held open while the
            ' dialog waits.
            dbconn.Close()
            MsgBox(FeedName & " " & RM.GetString("rflMsg1"), MsgBoxStyle.Information, RM.GetString("rflMsg2"))
        Else    'Ask the user to confirm removing the feed from the library
            Dim response As MsgBoxResult = MsgBox(RM.GetString("rflMsg3") & vbCrLf & RM.GetString("rflMsg4"), MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, RM.GetString("rflMsg5") & FeedName)
            ' Every answer except Cancel goes on to delete. Closing the dialog also returns
            ' Cancel.
            If response <> vbCancel Then
                ' The delete matches on name only, so every row with this name is removed.
                strSQL = "DELETE FROM FeedLibrary WHERE [Feed Name] = ?"
                Dim dbcommand1 As OleDbCommand
                Try
                    dbcommand1 = New OleDbCommand(strSQL, dbconn)
                    dbcommand1.Parameters.AddWithValue("@FeedName", If(FeedName, ""))
                    dbcommand1.ExecuteNonQuery()
                    MsgBox(FeedName & " " & RM.GetString("rflMsg6"), MsgBoxStyle.Information, RM.GetString("rflMsg7"))
                Catch ex As Exception
                    MsgBox("Error: " & ex.Message, 0)
                Finally
                    dbconn.Close() ' Close the database
                End Try
            Else
                dbconn.Close()
            End If
        End If
    End Sub


    Private Sub mnuTools_Language_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools_Language.Click
        ' Shown modally, so the main form waits until the language dialog closes.
        Dim fLanguage As New frmSelectLanguageForm
        fLanguage.ShowDialog()
    End Sub

#Region " Ration Combination Code "


    ''' <summary>
    ''' Rescales the ration by the ratio between the newly requested intake percentage and the
    ''' current one.
    ''' </summary>
    Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click
        'adjusts the effect of changes in intake based upon a desired percentage
        'increase or decrease over a reference value (adjusted to maintenance)
        'entered by the user 

        Dim fPctofRef As Single
        Dim NewScalar As Single
        Dim ChangeFactor As Single
        fPctofRef = IntakeScalar
        ' The spin box holds a percentage, so 110 becomes a scalar of 1.1.
        NewScalar = CSng(CDbl(nudIntakeScalar.Value) / 100)
        ' The factor is relative to the current scale, not the reference. From 100%, entering 110
        ' gives 1.1 / 1 = 1.1; entering 90 next gives 0.9 / 1.1, about 0.818. IntakeScalar must be
        ' nonzero here.
        ChangeFactor = NewScalar / fPctofRef

        'this part of the sub implements the changes calculated above

        IntakeScalar = NewScalar
        SetUpRation(ChangeFactor)
    End Sub

    ''' <summary>
    ''' Only the stored scalar and the spin box are reset; SetUpRation is not called. The ration
    ''' stays as last scaled, and the next Set computes its factor against 1.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click

        'An event to reset the intake scalar default values
        IntakeScalar = 1
        nudIntakeScalar.Value = 100
    End Sub
#End Region

    Private Sub mnuTools_CheckUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools_CheckUpdate.Click
        Dim upd As New WebUpdate.clsWebUpdate
        upd.url = "https://updates.example/download/" 'The path on the webserver that contains the update info
        upd.updatefile = "update.txt" 'The name of the file containing the update info
        upd.setupfilename = "srns_setup.zip" 'the name of the setup file
        upd.appname = "srns" 'The "name" of the application
        upd.appdescription = "SRNS" 'The title of the application
        ' The running assembly's version parts are handed to the updater.
        upd.appmajor = My.Application.Info.Version.Major
        upd.appminor = My.Application.Info.Version.Minor
        upd.appbuild = My.Application.Info.Version.Build
        upd.apprevision = My.Application.Info.Version.Revision
        upd.downloadit = False 'Don't immediately download the setup file
        upd.savedownloadedfile = True 'Save the downloaded file
        upd.installit = True 'Install the download file
        upd.runfilename = "srns_setup.exe" 'After the download is complete, run the setup file to install it

        ' blnError is checked before this result, so an error is reported even when an update was
        ' found.
        Dim status As Boolean = upd.CheckUpdate() 'Check for an update

        'Do something based on the results
        If upd.blnError Then
            'An error occurred
            MessageBox.Show("The following error(s) occurred:" & Environment.NewLine & Environment.NewLine & upd.strErrorMsg, "Update SRNS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf status = False Then
            'No update found
            MessageBox.Show("The current version is the latest version", "Update SRNS", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            'An update is available
            'Do we need to display a message from the website first?
            Dim msg As String = String.Empty
            If upd.webmessage.Length > 0 Then
                msg = Environment.NewLine & Environment.NewLine & upd.webmessage
            End If

            'Confirm if the user wants to download
            Dim result As DialogResult = MessageBox.Show(String.Concat("Do you want to download and install the latest version?", msg), "Update SRNS", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' Only a Yes answer starts the download. Any other answer leaves the program running
            ' unchanged.
            If result = Windows.Forms.DialogResult.Yes Then
                'The user wants to install the latest version
                'Do we want to use a different url for the setup file?
                status = False
                ' A non-empty webpath from the update info replaces the base url before the setup
                ' file is fetched.
                If upd.webpath.Length > 0 Then
                    'Yes, use a different url
                    upd.url = upd.webpath
                End If

                'Download the file
                status = upd.DownloadUpdate_Progress()

                'Did the download fail?
                If status = False Then
                    'The download failed
                    If upd.blnError Then
                        MessageBox.Show("The following error(s) occurred:" & Environment.NewLine & Environment.NewLine & upd.strErrorMsg, "Update SRNS", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("The download and installation failed", "Update SRNS", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else
                    'The download was successful
                    If MessageBox.Show("The download was successful and the installation will start soon. Do you want to close this instance?", "Update SRNS", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        'The user wants to close this instance so the install can continue
                        End
                    End If

                    'Note: if the user doesn't want to close this instance, then the install will be done when this instance closes.
                End If
            End If
        End If

        'Has an install been started?
        If upd.isinstalling Then
            'An install has been started so close this instance
            Me.Close()
            End
        End If
        upd = Nothing
    End Sub

    Private Sub mnuHelp_QuickHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp_QuickHelp.Click
        ' The path is built from the executable's folder, so it does not depend on the working
        ' directory.
        Dim fileName As String = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\manual\srns_quick_help.pdf"
        Try
            If System.IO.File.Exists(fileName) = True Then
                ' Opens the file with whatever program Windows associates with PDF files. Any
                ' failure to start it is caught below.
                Process.Start(fileName)
            Else
                MessageBox.Show(String.Concat("Quick Help not found ('", fileName, "')"), "SRNS Quick Help", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, 0)
        End Try
    End Sub

    Private Sub mnuTools_AdvancedOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools_AdvancedOptions.Click
        'Toggle on the ability to modify variables
        'that are usually fixed and not visible to the user.
        'Only use advice when modifying these values.
        If ShowAdvanced = True Then
            ShowAdvanced = False
            mnuTools_AdvancedOptions.Checked = False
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
    End Sub
End Class
