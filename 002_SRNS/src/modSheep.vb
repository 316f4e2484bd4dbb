Imports System.IO
Imports System.Resources
Imports System.Globalization
Imports System.Threading
Imports CryptoRegLib

Module modSheep

    Public frmMain As frmSheep              'Accessible object to main program form
    Public Sheep As clsSheep                'Accessible object to clsSheep

    Public LastSimulation As String         'Path and name of last simulation loaded
    Public Major As Single = My.Application.Info.Version.Major 'Version number variables
    Public Minor As Single = My.Application.Info.Version.Minor
    Public Build As Single = My.Application.Info.Version.Build
    Public Revision As Single = My.Application.Info.Version.Revision
    Public Metric As Boolean                'Flag to indicate Metric or Imperial units

    Public AppPath As String = Application.StartupPath 'Application path
    Public AutoSave As Boolean = True       'Flag to save last simulation on exit
    Public LastDirectory As String = String.Empty 'Last directory used
    Public LastSimName As String            'Last simulation name
    Public SRNSFilename As String           'Passed file to load
    Public ResourceDir As String = AppPath & "\Resources" ' Location of the resource files
    Public RM As ResourceManager            'Resource manager object
    Public AutoOpen As Boolean = False      'Flag to indicate load simulation from shell call
    Public AcroReader As String = "N/A"     'Path to Adobe Acrobat reader

    Public ShowAdvanced As Boolean = False  'Flag to indicate advanced static forms should be displayed
    Public UseRumDefAdj As Boolean = True   'If set advanced rumen degradability equations will be used instead of table values
    Public UseEVGforSheep As Boolean = False 'If set use EVG for Sheep equations
    Public AutoRun As Boolean = False       'If true automatically run simulations when update is pressed

    Public UseRegionalSettings As Boolean = True 'Flag to indicate use regional or built-in settings
    Public LanguageSetting As String = "en-US" 'Language setting to use, default = US English
    ''' <summary>
    ''' Captured once when the module is initialised, before SetRegionalData changes anything, with
    ''' user overrides ignored.
    ''' </summary>
    Public orgCulture As CultureInfo = New CultureInfo(Thread.CurrentThread.CurrentCulture.Name, False)
    Public curCulture As CultureInfo        'Regional culture information

    Public RunningComps As Boolean = False  'Flag to indicate composite simulation is running
    Public SettingUp As Boolean = False     'Flag to indicate setting up form to disallow multiple update calls

    Sub Main()
        Dim DefaultFilePath As String

        ' RM is needed by the messages below, before the settings name the language.
        SetRegionalData(LanguageSetting)
        Try
            ' The folder is created first because the default settings file and default simulation
            ' are written beneath it.
            If Not Directory.Exists(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\JALNOVIO\SRNS Files\Simulations\") Then
                Directory.CreateDirectory(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\JALNOVIO\SRNS Files\Simulations\")
            End If
            LastDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\JALNOVIO\SRNS Files\Simulations"
            LoadDefaultData()

        Catch
            MsgBox(RM.GetString("mainMsg1"), MsgBoxStyle.Information, RM.GetString("mainMsg2"))
            DefaultFilePath = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\JALNOVIO\SRNS Files\SheepDefaultData.dat"
            CreateDefaultSimulation()
            LastSimulation = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\JALNOVIO\SRNS Files\Default Lactating Ewe.shp"
            LastSimName = "Default Lactating Ewe.shp"
            SaveSimulation(LastSimulation)
            SaveDefaultData(DefaultFilePath)
        End Try

        ' Runs again after the settings are loaded so that UseRegionalSettings and LanguageSetting
        ' from the file take effect.
        SetRegionalData(LanguageSetting)
        Metric = True

        Dim SplashScreen As frmSplashScreen
        SplashScreen = New frmSplashScreen
        SplashScreen.Show()
        Application.DoEvents()

        Dim objRegistration As New clsReg()

        'reg Info 
        objRegistration.MaxAttempt = 5 'Maximum number of failed registration attempts
        objRegistration.ProtectionType = 1 '1 = times used, 2 = number of days, 3 = expire date
        objRegistration.Protectionvalue = "10" 'Example "10" times used or 10 days or 10/10/04
        objRegistration.LinkRegistration = "https://www.software.example/srns.html"

        'Registry info
        objRegistration.Pathname = My.Application.Info.DirectoryPath 'Application running path
        objRegistration.RegAppName = "REG_APP_KEY_PLACEHOLDER" 'Key used to encrypt the registration data
        objRegistration.RegSectionName = "Registration"
        objRegistration.Passwordcode = 0 'Registration password code placeholder

        'Reg file info
        objRegistration.ApplicationName = "Small Ruminant Nutrition System" 'Reg file name - must always be the same for the application

        'use the reg  
        If objRegistration.CheckReg() = True Then

            Select Case objRegistration.Protectionvalue
                ' An empty protection value shows no message and startup goes on.
                Case ""

                Case Else

                    Select Case CInt(objRegistration.ProtectionType)
                        Case 1
                            MessageBox.Show("Evaluations left: " & objRegistration.Protectionvalue, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case 2
                            MessageBox.Show("Evaluations days left: " & objRegistration.Protectionvalue, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case 3
                            MessageBox.Show("Evaluation until: " & objRegistration.Protectionvalue, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("Registration failed", "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select

            End Select

        Else
            ' End stops the process at once, so the main form is never created after a failed
            ' check.
            MessageBox.Show("Evaluation period has expired! Please register your software.", "Registration")
            End
        End If

        frmMain = New frmSheep 'Create main form

        frmMain.SetUpInputs() 'The units-of-measure depend on Inputs. So set up Inputs 1st to get Metric set
        frmMain.SetUpFeeds(0) 'Then Feeds can be set up (Units-of-measure are saved with the CHO_A, CHO_B1, etc.)
        frmMain.SetUpRation(1.0) 'Then the Rations can be set up (in chosen units)
        frmMain.tbcInputs.SelectedTab = frmMain.tbpInputs
        frmMain.CurrentTab = "Inputs"

        ' AutoOpen and SRNSFilename are set only around the menu click and cleared right after it,
        ' so later use of the same menu does not see the shell argument.
        If Command() <> "" Then
            AutoOpen = True
            SRNSFilename = My.Application.CommandLineArgs.Item(0)
            frmMain.mnuFile_LoadSimulation.PerformClick()
            SRNSFilename = ""
            AutoOpen = False
        End If

        SplashScreen.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Dim objUpdate As New WebUpdate.clsWebUpdate
        Dim boolUpdate As Boolean
        With objUpdate
            .url = "https://www.software.example/download/"
            .updatefile = "update.txt"
            .setupfilename = "srns_setup.zip"
            .appname = "srns"
            .appdescription = "SRNS"
            .appmajor = My.Application.Info.Version.Major
            .appminor = My.Application.Info.Version.Minor
            .appbuild = My.Application.Info.Version.Build
            .apprevision = My.Application.Info.Version.Revision
            ' Download, save and install are all off, so this call only reports whether a newer
            ' version exists.
            .downloadit = False
            .savedownloadedfile = False
            .installit = False
            .runfilename = "srns_setup.exe"
            boolUpdate = .CheckUpdate
        End With
        SplashScreen.Cursor = Cursors.Default
        ' The splash is closed before the update message so the message does not appear behind it.
        SplashScreen.Close()
        If boolUpdate = True Then
            MessageBox.Show("A newer version is available for download in Tools/Check for Update", "Update SRNS", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ' ShowDialog blocks until the main form closes. Sub Main, and with it the program, ends
        ' when it returns.
        frmMain.ShowDialog() 'Display main form
    End Sub

    Public Sub SetRegionalData(ByVal Language As String)
        'This procedure sets up the regional/language data based
        'on the region selected by the client.

        'In the case that you do NOT want to use the regional data
        'of the client's region, UseRegionalSettings is set to
        'False, and the Language parameter is used here to convert
        'the string denoting the defined language into the global
        'culture info variable called "curCulture." The language
        'strings are the RFC 4646 language codes (e.g., en-US).

        If UseRegionalSettings = True Then
            ' The False argument ignores user overrides from the Windows regional settings, so the
            ' stock values for the culture name are used. When UseRegionalSettings is True the
            ' Language argument is not used.
            curCulture = New CultureInfo(Thread.CurrentThread.CurrentCulture.Name, False)
        Else
            curCulture = New CultureInfo(Language, False)
        End If

        'Apply the selected culture to the user interface thread.

        Thread.CurrentThread.CurrentUICulture = curCulture

        'Specify location of the resource files. The parameters
        'are as follows:
        '  basename = The atomic name of the resource file. The
        '             base name is the part of the file name
        '             preceding the language qualifier.
        '  resourceDir = The path to the directory containing the
        '                resources.
        '  usingResSet = The type of the resource sets in the file,
        '                or Nothing to use the default of
        '                System.Resources.ResourceSet.

        RM = System.Resources.ResourceManager.CreateFileBasedResourceManager _
            ("SRNS", ResourceDir, Nothing)

    End Sub

    ''' <summary>
    ''' There are three outcomes. With no settings file, the default ewe and settings are created
    ''' and saved. If the settings file cannot be read, the same happens after a message. Otherwise
    ''' the settings and then the last simulation are loaded.
    ''' </summary>
    Public Sub LoadDefaultData()
        Dim DefaultFilePath As String

        DefaultFilePath = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\JALNOVIO\SRNS Files\SheepDefaultData.dat"

        If Not File.Exists(DefaultFilePath) Then
            CreateDefaultSimulation()
            LastSimulation = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\JALNOVIO\SRNS Files\Default Lactating Ewe.shp"
            LastSimName = "Default Lactating Ewe.shp"
            SaveSimulation(LastSimulation)
            SaveDefaultData(DefaultFilePath)
        Else
            Try
                LoadDefaultData(DefaultFilePath)
            Catch
                MsgBox(RM.GetString("ldMsg1"), MsgBoxStyle.Information, RM.GetString("ldMsg2"))
                CreateDefaultSimulation()
                LastSimulation = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\JALNOVIO\SRNS Files\Default Lactating Ewe.shp"
                LastSimName = "Default Lactating Ewe.shp"
                SaveSimulation(LastSimulation)
                SaveDefaultData(DefaultFilePath)
            End Try
            Try
                LoadSimulation(LastSimulation)
            Catch
                MsgBox(RM.GetString("ldMsg3"), MsgBoxStyle.Information, RM.GetString("ldMsg4"))
                CreateDefaultSimulation()
                LastSimulation = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\JALNOVIO\SRNS Files\Default Lactating Ewe.shp"
                LastSimName = "Default Lactating Ewe.shp"
                SaveSimulation(LastSimulation)
                SaveDefaultData(DefaultFilePath)
            End Try
        End If
    End Sub

    Public Sub LoadDefaultData(ByVal PathAndName As String)
        Dim fs As FileStream
        Dim sr As StreamReader

        fs = New FileStream(PathAndName, FileMode.Open)
        sr = New StreamReader(fs)

        Try
            ' The lines are read in the exact order SaveDefaultData writes them. Adding or moving
            ' a setting means changing both procedures.
            LastSimulation = sr.ReadLine
            LastDirectory = sr.ReadLine
            LastSimName = sr.ReadLine
            AutoSave = sr.ReadLine
            AutoRun = sr.ReadLine
            UseRumDefAdj = sr.ReadLine
            UseRegionalSettings = sr.ReadLine
            LanguageSetting = sr.ReadLine
            AcroReader = sr.ReadLine
            ShowAdvanced = sr.ReadLine
        Catch
            sr.Close()
            fs.Close()
            ' Settings read before the failure keep their new values. The rest keep whatever they
            ' held before the call.
            Exit Sub 'This will catch errors when the Default File is configured for a previous version of the software
        End Try
        sr.Close()
        fs.Close()
    End Sub

    Public Sub SaveDefaultData(ByVal PathAndName As String)
        Dim fs As FileStream
        Dim sw As StreamWriter

        fs = New FileStream(PathAndName, FileMode.Create)
        sw = New StreamWriter(fs)
        ' One setting per line. Booleans are written as "True" or "False" so the implicit
        ' conversions in LoadDefaultData can read them back.
        sw.WriteLine(LastSimulation)
        sw.WriteLine(LastDirectory)
        sw.WriteLine(LastSimName)
        sw.WriteLine(CStr(AutoSave))
        sw.WriteLine(CStr(AutoRun))
        sw.WriteLine(CStr(UseRumDefAdj))
        sw.WriteLine(CStr(UseRegionalSettings))
        sw.WriteLine(LanguageSetting)
        sw.WriteLine(AcroReader)
        sw.WriteLine(ShowAdvanced)
        sw.Close()
        fs.Close()
    End Sub

    Public Sub ConvertSimDataFile(ByVal PathAndName As String, ByVal ToAm As Boolean)
        'To convert to or from U.S., simply alter the decimal formatting in the formatting file.
        Dim fInput, fOutput As FileStream
        Dim sInput As StreamReader
        Dim sOutput As StreamWriter
        Dim s, Extension As String
        Dim RspnsMsg As String

        ' ToAm only picks the file name suffix and the closing prompt. The character pass below is
        ' the same either way.
        If ToAm Then
            Extension = " (US)"
            RspnsMsg = RM.GetString("csdMsg1")
        Else
            Extension = " (EU)"
            RspnsMsg = RM.GetString("csdMsg2")
        End If

        If Right(PathAndName, 4) = ".shp" Then
            ' The converted copy is written next to the source with a suffix, so "Ewe.shp" becomes
            ' "Ewe (US).shp" and the source file is not overwritten.
            s = Left(PathAndName, Len(PathAndName) - 4) & Extension & ".shp"
        Else
            MsgBox(RM.GetString("csdMsg3"), MsgBoxStyle.OkOnly, RM.GetString("csdMsg4"))
            Exit Sub
        End If

        fInput = New FileStream(PathAndName, FileMode.Open)
        sInput = New StreamReader(fInput)
        fOutput = New FileStream(s, FileMode.Create)
        sOutput = New StreamWriter(fOutput)
        Dim myChar(0) As Char, Prev, Temp As Char, Aft As Char
        ' The first character has no character before it to test, so it is copied without a check
        ' and becomes the first Prev.
        sInput.Read(myChar, 0, 1)
        Prev = myChar(0)
        sOutput.Write(Prev)
        ' Every "." or "," that sits between two digits is swapped for the other, in both
        ' directions, so "1,234.5" becomes "1.234,5" and back again. A separator next to a letter
        ' or space, as in "Ewe." or "a, b", is copied unchanged.
        Do While sInput.Peek <> -1
            sInput.Read(myChar, 0, 1)
            Temp = myChar(0)
            If sInput.Peek <> -1 Then Aft = Chr(sInput.Peek)
            If Temp = "." Then
                If IsNumeric(Prev) AndAlso IsNumeric(Aft) Then
                    sOutput.Write(",")
                Else
                    sOutput.Write(Temp)
                End If
            ElseIf Temp = "," Then
                If IsNumeric(Prev) AndAlso IsNumeric(Aft) Then
                    sOutput.Write(".")
                Else
                    sOutput.Write(Temp)
                End If
            Else
                sOutput.Write(Temp)
            End If

            ' Prev keeps the source character, not the written one, so the test for the next
            ' separator looks at the unconverted text.
            Prev = Temp
        Loop
        sInput.Close()
        sOutput.Close()
        ' Only on Yes is the converted file loaded and recorded as the last simulation. On No it
        ' stays on disk and the current simulation remains loaded.
        If MsgBox(RspnsMsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, RM.GetString("csdMsg5")) = MsgBoxResult.Yes Then
            Try
                LoadSimulation(s)
            Catch
                MsgBox(RM.GetString("ldMsg3"), MsgBoxStyle.Information, RM.GetString("ldMsg4"))
                s = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\JALNOVIO\SRNS Files\Default Lactating Ewe.shp"
            End Try
            Dim fi As FileInfo = New FileInfo(s)
            LastDirectory = fi.DirectoryName
            LastSimName = fi.Name
            LastSimulation = LastDirectory & "\" & LastSimName
            frmMain.Text = RM.GetString("csdMsg6") & LastSimName
            frmMain.SetUpSheep()
        End If
    End Sub

    Public Sub LoadSimulation(ByVal PathAndName As String)
        Dim fs As FileStream
        Dim sr As StreamReader
        Dim i, NF As Integer
        Dim Fd As clsFeed
        Dim QF As Single

        Try
            If Not File.Exists(PathAndName) Then
                CreateDefaultSimulation()
            Else
                fs = New FileStream(PathAndName, FileMode.Open)
                sr = New StreamReader(fs)
                ' The previous Sheep is dropped before reading, so on any failure the Catch below
                ' has to supply a replacement.
                Sheep = Nothing
                Sheep = New clsSheep

                With Sheep
                    ' The reading order must match SaveSimulation line for line: twenty animal
                    ' values, the feed count, 35 lines per feed, then one quantity per feed.
                    ' Numbers are converted from text using the current culture, so a file written
                    ' with the other decimal format needs ConvertSimDataFile first.
                    .AnimalType = sr.ReadLine
                    .Age = sr.ReadLine
                    .SBW = sr.ReadLine
                    .FBW = sr.ReadLine
                    .BCS = sr.ReadLine
                    .SRWat25 = sr.ReadLine
                    .WoolDepth = sr.ReadLine
                    .DaysPreg = sr.ReadLine
                    .LambBirthWeight = sr.ReadLine
                    .MilkYield = sr.ReadLine
                    .MilkProteinPercent = sr.ReadLine
                    .MilkFatPercent = sr.ReadLine
                    .Wool = sr.ReadLine
                    .AmbientTemperature = sr.ReadLine
                    .PreviousTemperature = sr.ReadLine
                    .Wind = sr.ReadLine
                    .Rainfall = sr.ReadLine
                    .HDist = sr.ReadLine
                    .VDist = sr.ReadLine
                    .FOM_Mode = sr.ReadLine
                    NF = sr.ReadLine
                    .Ration.Clear()
                    For i = 0 To NF - 1
                        Fd = Nothing
                        Fd = LoadFeed(sr)
                        .AddFeedToRation(Fd, 0, -1)
                    Next
                    .QtyFed.Clear()
                    ' Quantities are read for every feed now in the ration, so the file must hold
                    ' as many quantity lines as feeds were added above.
                    For i = 0 To .FeedCount - 1
                        QF = sr.ReadLine
                        .QtyFed.Add(QF)
                    Next

                End With

                sr.Close()
                fs.Close()
            End If
        Catch ex As Exception
            If Not IsNothing(sr) Then sr.Close()
            CreateDefaultSimulation()
            ' The caller reports the failure.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Reads one feed block of 35 lines in the order SaveFeed writes them, leaving the shared
    ''' reader on the line after the block.
    ''' </summary>
    Public Function LoadFeed(ByRef SR As StreamReader) As clsFeed
        Dim Fd As clsFeed
        Fd = New clsFeed

        With Fd
            .FeedName = SR.ReadLine
            .Category = SR.ReadLine
            .IntRefNum = SR.ReadLine
            .Cost = SR.ReadLine
            .Forage = SR.ReadLine
            .DM = SR.ReadLine
            .NDF = SR.ReadLine
            .Lignin = SR.ReadLine
            .CP = SR.ReadLine
            .Starch = SR.ReadLine
            .Fat = SR.ReadLine
            .Ash = SR.ReadLine
            .eNDF = SR.ReadLine
            .SolP = SR.ReadLine
            .NPN = SR.ReadLine
            .NDFIP = SR.ReadLine
            .ADFIP = SR.ReadLine
            .CHO_A = SR.ReadLine
            .CHO_B1 = SR.ReadLine
            .CHO_B2 = SR.ReadLine
            .Protein_A = SR.ReadLine
            .Protein_B1 = SR.ReadLine
            .Protein_B2 = SR.ReadLine
            .Protein_B3 = SR.ReadLine
            .ID_CHO_A = SR.ReadLine
            .ID_CHO_B1 = SR.ReadLine
            .ID_CHO_B2 = SR.ReadLine
            .ID_Protein_A = SR.ReadLine
            .ID_Protein_B1 = SR.ReadLine
            .ID_Protein_B2 = SR.ReadLine
            .ID_Protein_B3 = SR.ReadLine
            .ID_Fat = SR.ReadLine
            .ID_Ash = SR.ReadLine
            .Ca = SR.ReadLine
            .P = SR.ReadLine
        End With

        Return Fd
    End Function

    Public Sub SaveSimulation(ByVal PathAndName As String)
        Dim fs As FileStream
        Dim sw As StreamWriter
        Dim Fd As clsFeed
        Dim i As Integer

        ' FileMode.Create truncates an existing file, so a save always replaces the whole
        ' simulation.
        fs = New FileStream(PathAndName, FileMode.Create)
        sw = New StreamWriter(fs)

        With Sheep

            sw.WriteLine(.AnimalType)
            sw.WriteLine(.Age)
            sw.WriteLine(.SBW)
            sw.WriteLine(.FBW)
            sw.WriteLine(.BCS)
            sw.WriteLine(.SRWat25)
            sw.WriteLine(.WoolDepth)
            sw.WriteLine(.DaysPreg)
            sw.WriteLine(.LambBirthWeight)
            sw.WriteLine(.MilkYield)
            sw.WriteLine(.MilkProteinPercent)
            sw.WriteLine(.MilkFatPercent)
            sw.WriteLine(.Wool)
            sw.WriteLine(.AmbientTemperature)
            sw.WriteLine(.PreviousTemperature)
            sw.WriteLine(.Wind)
            sw.WriteLine(.Rainfall)
            sw.WriteLine(.HDist)
            sw.WriteLine(.VDist)
            sw.WriteLine(.FOM_Mode)

            ' FeedCount, the feeds in Ration and the entries in QtyFed must all be the same
            ' number, because LoadSimulation reads exactly that many feeds and then that many
            ' quantities.
            sw.WriteLine(.FeedCount)
            For Each Fd In .Ration
                SaveFeed(sw, Fd)
            Next
            For i = 0 To .QtyFed.Count - 1
                sw.WriteLine(.QtyFed(i))
            Next

        End With

        sw.Close()
        fs.Close()

    End Sub

    ''' <summary>
    ''' Writes the 35 lines LoadFeed reads back. Keep both lists in the same order.
    ''' </summary>
    Public Sub SaveFeed(ByRef SW As StreamWriter, ByVal Fd As clsFeed)
        With Fd
            SW.WriteLine(.FeedName)
            SW.WriteLine(.Category)
            SW.WriteLine(.IntRefNum)
            SW.WriteLine(.Cost)
            SW.WriteLine(.Forage)
            SW.WriteLine(.DM)
            SW.WriteLine(.NDF)
            SW.WriteLine(.Lignin)
            SW.WriteLine(.CP)
            SW.WriteLine(.Starch)
            SW.WriteLine(.Fat)
            SW.WriteLine(.Ash)
            SW.WriteLine(.eNDF)
            SW.WriteLine(.SolP)
            SW.WriteLine(.NPN)
            SW.WriteLine(.NDFIP)
            SW.WriteLine(.ADFIP)
            SW.WriteLine(.CHO_A)
            SW.WriteLine(.CHO_B1)
            SW.WriteLine(.CHO_B2)
            SW.WriteLine(.Protein_A)
            SW.WriteLine(.Protein_B1)
            SW.WriteLine(.Protein_B2)
            SW.WriteLine(.Protein_B3)
            SW.WriteLine(.ID_CHO_A)
            SW.WriteLine(.ID_CHO_B1)
            SW.WriteLine(.ID_CHO_B2)
            SW.WriteLine(.ID_Protein_A)
            SW.WriteLine(.ID_Protein_B1)
            SW.WriteLine(.ID_Protein_B2)
            SW.WriteLine(.ID_Protein_B3)
            SW.WriteLine(.ID_Fat)
            SW.WriteLine(.ID_Ash)
            SW.WriteLine(.Ca)
            SW.WriteLine(.P)
        End With
    End Sub

    ''' <summary>
    ''' Replaces the shared Sheep with a new lactating ewe. Anything still holding the previous
    ''' object is not updated.
    ''' </summary>
    Public Sub CreateDefaultSimulation()
        Sheep = Nothing
        Sheep = New clsSheep("Lactating Ewe")
    End Sub

End Module
