Imports System.Globalization
Imports System.Threading
Imports Xunit.Sdk

' The forms run on the test's thread, one test at a time; modSheep's shared state is set up anew
' by each test.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts SRNS as Sub Main does behind the evaluation check (the check itself and Sub Main are
''' never called), in the run's temporary home: under Mono the Documents folder is $HOME.
''' </summary>
Public MustInherit Class SrnsTest
    Implements IDisposable

    Protected Shared ReadOnly Docs As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
    Protected Shared ReadOnly SrnsFiles As String = Path.Combine(Docs, "JALNOVIO", "SRNS Files")
    Protected Shared ReadOnly SimDir As String = Path.Combine(SrnsFiles, "Simulations")
    Protected Frm As frmSheep
    Protected Shared CancelFileDialogs As Boolean

    Protected Sub New()
        ' The tests write the program's files under $HOME: they need a temporary home, as test.sh
        ' gives them.
        If Not Docs.StartsWith(Path.GetTempPath()) Then Throw New XunitException("Run the tests with HOME set to a temporary folder (see test.sh); HOME is " & Docs)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Directory.CreateDirectory(SimDir)
        ' The string tables are built beside SRNS.exe: tests/bin/<cfg>/net48 -> src/bin/<cfg>/net48.
        Dim TestDir As New DirectoryInfo(Path.GetDirectoryName(GetType(SrnsTest).Assembly.Location))
        ResourceDir = Path.Combine(TestDir.Parent.Parent.Parent.Parent.FullName, "src", "bin", TestDir.Parent.Name, TestDir.Name, "Resources")
        UseRegionalSettings = True
        SetRegionalData(LanguageSetting)
        CancelFileDialogs = False
        Metric = True : AutoSave = False : AutoRun = False : ShowAdvanced = False
        UseRumDefAdj = True : UseEVGforSheep = False : RunningComps = False : SettingUp = False
        LastDirectory = SimDir : LastSimName = "Test.shp" : LastSimulation = Path.Combine(SimDir, LastSimName)
    End Sub

    ''' <summary>The main form created, set up and shown as Sub Main does it, on Sheep.</summary>
    Protected Function OpenMain() As frmSheep
        Frm = New frmSheep
        frmMain = Frm
        Frm.SetUpInputs()
        Frm.SetUpFeeds(0)
        Frm.SetUpRation(1.0)
        Frm.tbcInputs.SelectedTab = Frm.tbpInputs
        Frm.CurrentTab = "Inputs"
        Frm.Show()
        Application.DoEvents()
        Return Frm
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Frm IsNot Nothing Then Frm.Dispose()
        Application.DoEvents()
    End Sub

    ''' <summary>A made-up feed; Cat is one of the category names the libraries store.</summary>
    Protected Shared Function Feed(Name As String, Cat As String, DM As Single, CP As Single, NDF As Single, Ca As Single, P As Single) As clsFeed
        Return New clsFeed With {.FeedName = Name, .Category = Cat, .IntRefNum = "9-99-999", .Cost = 150, .Forage = If(Cat.EndsWith("Forage"), 100, 0),
            .DM = DM, .NDF = NDF, .Lignin = 6, .CP = CP, .Starch = 20, .Fat = 3, .Ash = 7, .eNDF = 80, .SolP = 30, .NPN = 80, .NDFIP = 20, .ADFIP = 8,
            .CHO_A = 250, .CHO_B1 = 25, .CHO_B2 = 6, .Protein_A = 10000, .Protein_B1 = 150, .Protein_B2 = 10, .Protein_B3 = 0.15,
            .ID_CHO_A = 100, .ID_CHO_B1 = 75, .ID_CHO_B2 = 20, .ID_Protein_A = 100, .ID_Protein_B1 = 100, .ID_Protein_B2 = 100, .ID_Protein_B3 = 80,
            .ID_Fat = 95, .ID_Ash = 50, .Ca = Ca, .P = P}
    End Function

    ''' <summary>A default lactating ewe with a hay (0.8 kg DM) and a grain (0.4 kg DM).</summary>
    Protected Shared Function EweWithRation() As clsSheep
        Sheep = New clsSheep("Lactating Ewe")
        Sheep.AddFeedToRation(Feed("Grass Hay", "Grass Forage", 88, 10.5, 63, 0.42, 0.24), 0.8!)
        Sheep.AddFeedToRation(Feed("Barley Grain", "Energy Concentrate", 90, 12, 20, 0.05, 0.35), 0.4!)
        Return Sheep
    End Function

    ''' <summary>
    ''' Runs Act and answers the modal windows it opens (under Mono message boxes and file dialogs
    ''' are forms): a file dialog is accepted with the FileName the test set, or cancelled when
    ''' CancelFileDialogs is set; any other window gets the next answer, a button's text to press
    ''' or an Action(Of Form). Returns the captions of those other windows.
    ''' </summary>
    Protected Shared Function Answering(Act As Action, ParamArray Answers() As Object) As List(Of String)
        Dim Seen As New List(Of String), Done As New HashSet(Of Form), Errors As New List(Of String)
        Dim T As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler T.Tick, Sub()
                               For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not F.Modal OrElse Not F.Visible OrElse Done.Contains(F) Then Continue For
                                   Done.Add(F)
                                   Try
                                       Dim A As Object = If(CancelFileDialogs, "Cancel", CObj(New Action(Of Form)(Sub(D) DirectCast(D.AcceptButton, Button).PerformClick())))
                                       If F.GetType().Name <> "DialogForm" Then
                                           Seen.Add(F.Text)
                                           A = If(Seen.Count <= Answers.Length, Answers(Seen.Count - 1), Nothing)
                                       End If
                                       If TypeOf A Is Action(Of Form) Then
                                           DirectCast(A, Action(Of Form))(F)
                                       Else
                                           Dim B = AllControls(F).OfType(Of Button).FirstOrDefault(Function(X) X.Text.Replace("&", "") = CStr(A))
                                           If B Is Nothing Then Errors.Add("No button '" & CStr(A) & "' in '" & F.Text & "'") : F.Close() Else B.PerformClick()
                                       End If
                                   Catch ex As Exception
                                       Errors.Add(ex.ToString()) : F.Close()
                                   End Try
                               Next
                           End Sub
        T.Start()
        Try
            Act()
        Finally
            T.Stop() : T.Dispose()
        End Try
        If Errors.Count > 0 Then Throw New XunitException(String.Join(vbLf, Errors))
        Return Seen
    End Function

    Private Shared Iterator Function AllControls(C As Control) As IEnumerable(Of Control)
        For Each K As Control In C.Controls
            Yield K
            For Each G In AllControls(K) : Yield G : Next
        Next
    End Function

    ''' <summary>
    ''' Edits a cell as a user does: clicks it (the grid's current cell), starts the editor unless
    ''' the click did (F2), types Text and presses Enter in the editor.
    ''' </summary>
    Protected Shared Sub EditCell(Grid As C1.Win.C1FlexGrid.C1FlexGrid, Row As Integer, Col As Integer, Text As String)
        Dim View = DirectCast(Grid.Controls(0), DataGridView)
        View.CurrentCell = View.Rows(Row).Cells(Col)
        If Not Grid.Editor.Visible Then Grid.StartEditing()
        Assert.True(Grid.Editor.Visible, "no editor opened")
        Grid.Editor.Text = Text
        Dim OnKeyDown = GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        OnKeyDown.Invoke(Grid.Editor, {New KeyEventArgs(Keys.Enter)})
        Application.DoEvents()
    End Sub

    ''' <summary>Installs the feed libraries into the temporary home as the install script does.</summary>
    Protected Shared Sub InstallLibraries()
        Dim TestDir = Path.GetDirectoryName(GetType(SrnsTest).Assembly.Location)
        Dim Script = Path.GetFullPath(Path.Combine(TestDir, "..", "..", "..", "..", "install-feed-libraries.sh"))
        Dim P = Process.Start(New ProcessStartInfo("bash", """" & Script & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        P.StandardOutput.ReadToEnd()
        P.WaitForExit()
        Assert.Equal(0, P.ExitCode)
    End Sub
End Class
