Partial Class frmSheep
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSheep))
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.mnuMain = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem()
        Me.mnuFile_NewSimulation = New System.Windows.Forms.MenuItem()
        Me.mnuSep1 = New System.Windows.Forms.MenuItem()
        Me.mnuFile_LoadSimulation = New System.Windows.Forms.MenuItem()
        Me.mnuSep2 = New System.Windows.Forms.MenuItem()
        Me.mnuFile_Save = New System.Windows.Forms.MenuItem()
        Me.mnuFile_SaveAs = New System.Windows.Forms.MenuItem()
        Me.mnuSep3 = New System.Windows.Forms.MenuItem()
        Me.mnuFile_AutoSave = New System.Windows.Forms.MenuItem()
        Me.mnuSep4 = New System.Windows.Forms.MenuItem()
        Me.mnuFile_Exit = New System.Windows.Forms.MenuItem()
        Me.mnuTools = New System.Windows.Forms.MenuItem()
        Me.mnuTools_AutoRun = New System.Windows.Forms.MenuItem()
        Me.mnuTools_AdvancedOptions = New System.Windows.Forms.MenuItem()
        Me.mnuSep5 = New System.Windows.Forms.MenuItem()
        Me.mnuTools_Language = New System.Windows.Forms.MenuItem()
        Me.mnuSep6 = New System.Windows.Forms.MenuItem()
        Me.mnuTools_Convert_EU_to_US = New System.Windows.Forms.MenuItem()
        Me.mnuTools_Convert_US_to_EU = New System.Windows.Forms.MenuItem()
        Me.mnuSep7 = New System.Windows.Forms.MenuItem()
        Me.mnuTools_CheckUpdate = New System.Windows.Forms.MenuItem()
        Me.mnuHelp = New System.Windows.Forms.MenuItem()
        Me.mnuHelp_QuickHelp = New System.Windows.Forms.MenuItem()
        Me.mnuHelp_About = New System.Windows.Forms.MenuItem()
        Me.tbcInputs = New System.Windows.Forms.TabControl()
        Me.tbpInputs = New System.Windows.Forms.TabPage()
        Me.panInp2 = New System.Windows.Forms.Panel()
        Me.panInp4 = New System.Windows.Forms.Panel()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.panInp6 = New System.Windows.Forms.Panel()
        Me.grdFeedData = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.btnRemoveFromLib = New System.Windows.Forms.Button()
        Me.btnSaveToLib = New System.Windows.Forms.Button()
        Me.panInp5 = New System.Windows.Forms.Panel()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.btnRemoveFeed = New System.Windows.Forms.Button()
        Me.btnAddFeeds = New System.Windows.Forms.Button()
        Me.lblFeedsCollection = New System.Windows.Forms.Label()
        Me.lstFeeds = New System.Windows.Forms.ListBox()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.panInp3 = New System.Windows.Forms.Panel()
        Me.txtDaysinMilk = New SciFiTextbox.SciFiTextbox()
        Me.lblDaysinMilk = New System.Windows.Forms.Label()
        Me.ChkEVGforSheep = New System.Windows.Forms.CheckBox()
        Me.chkUseRumDefAdj = New System.Windows.Forms.CheckBox()
        Me.grpFOM = New System.Windows.Forms.GroupBox()
        Me.grpRecycledNMode = New System.Windows.Forms.GroupBox()
        Me.radNone = New System.Windows.Forms.RadioButton()
        Me.radEisemannTedeschi = New System.Windows.Forms.RadioButton()
        Me.radNRC1985 = New System.Windows.Forms.RadioButton()
        Me.grpFOMMode = New System.Windows.Forms.GroupBox()
        Me.radCNCPS = New System.Windows.Forms.RadioButton()
        Me.radDMI = New System.Windows.Forms.RadioButton()
        Me.radIDM = New System.Windows.Forms.RadioButton()
        Me.txtBCS = New SciFiTextbox.SciFiTextbox()
        Me.lblBCS = New System.Windows.Forms.Label()
        Me.txtVDist = New SciFiTextbox.SciFiTextbox()
        Me.lblVDist = New System.Windows.Forms.Label()
        Me.txtHDist = New SciFiTextbox.SciFiTextbox()
        Me.lblHDist = New System.Windows.Forms.Label()
        Me.txtRainfall = New SciFiTextbox.SciFiTextbox()
        Me.lblRainfall = New System.Windows.Forms.Label()
        Me.txtPQ = New SciFiTextbox.SciFiTextbox()
        Me.lblPQ = New System.Windows.Forms.Label()
        Me.txtPP = New SciFiTextbox.SciFiTextbox()
        Me.lblPP = New System.Windows.Forms.Label()
        Me.txtYn = New SciFiTextbox.SciFiTextbox()
        Me.lblYn = New System.Windows.Forms.Label()
        Me.txtWc = New SciFiTextbox.SciFiTextbox()
        Me.lblWc = New System.Windows.Forms.Label()
        Me.txtDaysPreg = New SciFiTextbox.SciFiTextbox()
        Me.lblDaysPreg = New System.Windows.Forms.Label()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.panInp1 = New System.Windows.Forms.Panel()
        Me.radIndigenous = New System.Windows.Forms.CheckBox()
        Me.lblSRW2 = New System.Windows.Forms.Label()
        Me.txtWind = New SciFiTextbox.SciFiTextbox()
        Me.lblWind = New System.Windows.Forms.Label()
        Me.txtWool = New SciFiTextbox.SciFiTextbox()
        Me.lblWool = New System.Windows.Forms.Label()
        Me.txtTp = New SciFiTextbox.SciFiTextbox()
        Me.lblTp = New System.Windows.Forms.Label()
        Me.txtTc = New SciFiTextbox.SciFiTextbox()
        Me.lblTc = New System.Windows.Forms.Label()
        Me.lblBW = New System.Windows.Forms.Label()
        Me.radFBW = New System.Windows.Forms.RadioButton()
        Me.radSBW = New System.Windows.Forms.RadioButton()
        Me.txtBW = New SciFiTextbox.SciFiTextbox()
        Me.txtSRW = New SciFiTextbox.SciFiTextbox()
        Me.lblSRW = New System.Windows.Forms.Label()
        Me.txtF = New SciFiTextbox.SciFiTextbox()
        Me.lblF = New System.Windows.Forms.Label()
        Me.txtAge = New SciFiTextbox.SciFiTextbox()
        Me.lblAge = New System.Windows.Forms.Label()
        Me.cboAnimalType = New System.Windows.Forms.ComboBox()
        Me.lblAnimalType = New System.Windows.Forms.Label()
        Me.tbpRation = New System.Windows.Forms.TabPage()
        Me.panReport = New System.Windows.Forms.Panel()
        Me.ppvReport = New C1.Win.C1Preview.C1PrintPreviewControl()
        Me.pdocReport = New C1.C1Preview.C1PrintDocument()
        Me.Splitter8 = New System.Windows.Forms.Splitter()
        Me.panGrid = New System.Windows.Forms.Panel()
        Me.grdRation = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.grpIntakeScalar = New System.Windows.Forms.GroupBox()
        Me.btnSet = New System.Windows.Forms.Button()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.nudIntakeScalar = New System.Windows.Forms.NumericUpDown()
        Me.btnRunCalcs = New System.Windows.Forms.Button()
        Me.tbcInputs.SuspendLayout()
        Me.tbpInputs.SuspendLayout()
        Me.panInp2.SuspendLayout()
        Me.panInp4.SuspendLayout()
        Me.panInp6.SuspendLayout()
        CType(Me.grdFeedData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panInp5.SuspendLayout()
        Me.panInp3.SuspendLayout()
        Me.grpFOM.SuspendLayout()
        Me.grpRecycledNMode.SuspendLayout()
        Me.grpFOMMode.SuspendLayout()
        Me.panInp1.SuspendLayout()
        Me.tbpRation.SuspendLayout()
        Me.panReport.SuspendLayout()
        CType(Me.ppvReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ppvReport.PreviewPane, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ppvReport.SuspendLayout()
        CType(Me.pdocReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panGrid.SuspendLayout()
        CType(Me.grdRation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpIntakeScalar.SuspendLayout()
        CType(Me.nudIntakeScalar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.Filter = "SRNS Files (*.srn and *.shp)|*.srn;*.shp|CNCPS-S Files (*.shp)|*.shp|All Files (*." &
    "*)|*.*"
        Me.OpenFileDialog.ReadOnlyChecked = True
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.DefaultExt = "srn"
        Me.SaveFileDialog.Filter = "SRNS Files|*.srn|All Files|*.*"
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuTools, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile_NewSimulation, Me.mnuSep1, Me.mnuFile_LoadSimulation, Me.mnuSep2, Me.mnuFile_Save, Me.mnuFile_SaveAs, Me.mnuSep3, Me.mnuFile_AutoSave, Me.mnuSep4, Me.mnuFile_Exit})
        Me.mnuFile.Text = "File"
        '
        'mnuFile_NewSimulation
        '
        Me.mnuFile_NewSimulation.Index = 0
        Me.mnuFile_NewSimulation.Text = "New Simulation"
        '
        'mnuSep1
        '
        Me.mnuSep1.Index = 1
        Me.mnuSep1.Text = "-"
        '
        'mnuFile_LoadSimulation
        '
        Me.mnuFile_LoadSimulation.Index = 2
        Me.mnuFile_LoadSimulation.Shortcut = System.Windows.Forms.Shortcut.CtrlL
        Me.mnuFile_LoadSimulation.Text = "Load Simulation..."
        '
        'mnuSep2
        '
        Me.mnuSep2.Index = 3
        Me.mnuSep2.Text = "-"
        '
        'mnuFile_Save
        '
        Me.mnuFile_Save.Index = 4
        Me.mnuFile_Save.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.mnuFile_Save.Text = "Save"
        '
        'mnuFile_SaveAs
        '
        Me.mnuFile_SaveAs.Index = 5
        Me.mnuFile_SaveAs.Text = "Save As..."
        '
        'mnuSep3
        '
        Me.mnuSep3.Index = 6
        Me.mnuSep3.Text = "-"
        '
        'mnuFile_AutoSave
        '
        Me.mnuFile_AutoSave.Checked = True
        Me.mnuFile_AutoSave.Index = 7
        Me.mnuFile_AutoSave.Text = "Auto Save on Exit"
        '
        'mnuSep4
        '
        Me.mnuSep4.Index = 8
        Me.mnuSep4.Text = "-"
        '
        'mnuFile_Exit
        '
        Me.mnuFile_Exit.Index = 9
        Me.mnuFile_Exit.Text = "Exit Program"
        '
        'mnuTools
        '
        Me.mnuTools.Index = 1
        Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuTools_AutoRun, Me.mnuTools_AdvancedOptions, Me.mnuSep5, Me.mnuTools_Language, Me.mnuSep6, Me.mnuTools_Convert_EU_to_US, Me.mnuTools_Convert_US_to_EU, Me.mnuSep7, Me.mnuTools_CheckUpdate})
        Me.mnuTools.Text = "Tools"
        '
        'mnuTools_AutoRun
        '
        Me.mnuTools_AutoRun.Index = 0
        Me.mnuTools_AutoRun.Text = "Run Computations Automatically"
        '
        'mnuTools_AdvancedOptions
        '
        Me.mnuTools_AdvancedOptions.Index = 1
        Me.mnuTools_AdvancedOptions.Text = "Show Advanced Options"
        '
        'mnuSep5
        '
        Me.mnuSep5.Index = 2
        Me.mnuSep5.Text = "-"
        '
        'mnuTools_Language
        '
        Me.mnuTools_Language.Index = 3
        Me.mnuTools_Language.Text = "Select Language"
        '
        'mnuSep6
        '
        Me.mnuSep6.Index = 4
        Me.mnuSep6.Text = "-"
        '
        'mnuTools_Convert_EU_to_US
        '
        Me.mnuTools_Convert_EU_to_US.Index = 5
        Me.mnuTools_Convert_EU_to_US.Text = "Convert EU Data File to US Format"
        '
        'mnuTools_Convert_US_to_EU
        '
        Me.mnuTools_Convert_US_to_EU.Index = 6
        Me.mnuTools_Convert_US_to_EU.Text = "Convert US Data File to EU Format"
        '
        'mnuSep7
        '
        Me.mnuSep7.Index = 7
        Me.mnuSep7.Text = "-"
        '
        'mnuTools_CheckUpdate
        '
        Me.mnuTools_CheckUpdate.Index = 8
        Me.mnuTools_CheckUpdate.Text = "Check for update"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 2
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelp_QuickHelp, Me.mnuHelp_About})
        Me.mnuHelp.Text = "Help"
        '
        'mnuHelp_QuickHelp
        '
        Me.mnuHelp_QuickHelp.Index = 0
        Me.mnuHelp_QuickHelp.Text = "Quick help"
        '
        'mnuHelp_About
        '
        Me.mnuHelp_About.Index = 1
        Me.mnuHelp_About.Text = "About SRNS"
        '
        'tbcInputs
        '
        Me.tbcInputs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tbcInputs.Controls.Add(Me.tbpInputs)
        Me.tbcInputs.Controls.Add(Me.tbpRation)
        Me.tbcInputs.ItemSize = New System.Drawing.Size(150, 21)
        Me.tbcInputs.Location = New System.Drawing.Point(16, 15)
        Me.tbcInputs.Name = "tbcInputs"
        Me.tbcInputs.SelectedIndex = 0
        Me.tbcInputs.Size = New System.Drawing.Size(1214, 906)
        Me.tbcInputs.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tbcInputs.TabIndex = 0
        '
        'tbpInputs
        '
        Me.tbpInputs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbpInputs.Controls.Add(Me.panInp2)
        Me.tbpInputs.Controls.Add(Me.Splitter1)
        Me.tbpInputs.Controls.Add(Me.panInp1)
        Me.tbpInputs.Location = New System.Drawing.Point(4, 25)
        Me.tbpInputs.Name = "tbpInputs"
        Me.tbpInputs.Size = New System.Drawing.Size(1206, 877)
        Me.tbpInputs.TabIndex = 4
        Me.tbpInputs.Text = "Inputs"
        '
        'panInp2
        '
        Me.panInp2.Controls.Add(Me.panInp4)
        Me.panInp2.Controls.Add(Me.Splitter2)
        Me.panInp2.Controls.Add(Me.panInp3)
        Me.panInp2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panInp2.Location = New System.Drawing.Point(374, 0)
        Me.panInp2.Name = "panInp2"
        Me.panInp2.Size = New System.Drawing.Size(830, 875)
        Me.panInp2.TabIndex = 2
        '
        'panInp4
        '
        Me.panInp4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panInp4.Controls.Add(Me.Splitter3)
        Me.panInp4.Controls.Add(Me.panInp6)
        Me.panInp4.Controls.Add(Me.panInp5)
        Me.panInp4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panInp4.Location = New System.Drawing.Point(374, 0)
        Me.panInp4.Name = "panInp4"
        Me.panInp4.Size = New System.Drawing.Size(456, 875)
        Me.panInp4.TabIndex = 2
        '
        'Splitter3
        '
        Me.Splitter3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter3.Location = New System.Drawing.Point(0, 292)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(452, 11)
        Me.Splitter3.TabIndex = 0
        Me.Splitter3.TabStop = False
        '
        'panInp6
        '
        Me.panInp6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panInp6.Controls.Add(Me.grdFeedData)
        Me.panInp6.Controls.Add(Me.btnRemoveFromLib)
        Me.panInp6.Controls.Add(Me.btnSaveToLib)
        Me.panInp6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panInp6.Location = New System.Drawing.Point(0, 292)
        Me.panInp6.Name = "panInp6"
        Me.panInp6.Size = New System.Drawing.Size(452, 579)
        Me.panInp6.TabIndex = 1
        '
        'grdFeedData
        '
        Me.grdFeedData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdFeedData.AutoResize = True
        Me.grdFeedData.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.grdFeedData.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdFeedData.Location = New System.Drawing.Point(13, 15)
        Me.grdFeedData.Name = "grdFeedData"
        Me.grdFeedData.Rows.DefaultSize = 25
        Me.grdFeedData.Size = New System.Drawing.Size(420, 450)
        Me.grdFeedData.StyleInfo = resources.GetString("grdFeedData.StyleInfo")
        Me.grdFeedData.TabIndex = 0
        '
        'btnRemoveFromLib
        '
        Me.btnRemoveFromLib.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveFromLib.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveFromLib.Location = New System.Drawing.Point(233, 494)
        Me.btnRemoveFromLib.Name = "btnRemoveFromLib"
        Me.btnRemoveFromLib.Size = New System.Drawing.Size(200, 66)
        Me.btnRemoveFromLib.TabIndex = 1
        Me.btnRemoveFromLib.Text = "Remove Feed From Personal Library"
        '
        'btnSaveToLib
        '
        Me.btnSaveToLib.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveToLib.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveToLib.Location = New System.Drawing.Point(13, 494)
        Me.btnSaveToLib.Name = "btnSaveToLib"
        Me.btnSaveToLib.Size = New System.Drawing.Size(200, 66)
        Me.btnSaveToLib.TabIndex = 0
        Me.btnSaveToLib.Text = "Save Feed to Personal Library"
        '
        'panInp5
        '
        Me.panInp5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panInp5.Controls.Add(Me.btnMoveDown)
        Me.panInp5.Controls.Add(Me.btnMoveUp)
        Me.panInp5.Controls.Add(Me.btnRemoveFeed)
        Me.panInp5.Controls.Add(Me.btnAddFeeds)
        Me.panInp5.Controls.Add(Me.lblFeedsCollection)
        Me.panInp5.Controls.Add(Me.lstFeeds)
        Me.panInp5.Dock = System.Windows.Forms.DockStyle.Top
        Me.panInp5.Location = New System.Drawing.Point(0, 0)
        Me.panInp5.Name = "panInp5"
        Me.panInp5.Size = New System.Drawing.Size(452, 292)
        Me.panInp5.TabIndex = 1
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMoveDown.Image = CType(resources.GetObject("btnMoveDown.Image"), System.Drawing.Image)
        Me.btnMoveDown.Location = New System.Drawing.Point(404, 143)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(32, 49)
        Me.btnMoveDown.TabIndex = 2
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMoveUp.Image = CType(resources.GetObject("btnMoveUp.Image"), System.Drawing.Image)
        Me.btnMoveUp.Location = New System.Drawing.Point(404, 58)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(32, 52)
        Me.btnMoveUp.TabIndex = 1
        '
        'btnRemoveFeed
        '
        Me.btnRemoveFeed.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveFeed.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveFeed.Location = New System.Drawing.Point(225, 219)
        Me.btnRemoveFeed.Name = "btnRemoveFeed"
        Me.btnRemoveFeed.Size = New System.Drawing.Size(160, 44)
        Me.btnRemoveFeed.TabIndex = 4
        Me.btnRemoveFeed.Text = "Remove Feed"
        '
        'btnAddFeeds
        '
        Me.btnAddFeeds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddFeeds.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddFeeds.Location = New System.Drawing.Point(24, 219)
        Me.btnAddFeeds.Name = "btnAddFeeds"
        Me.btnAddFeeds.Size = New System.Drawing.Size(160, 44)
        Me.btnAddFeeds.TabIndex = 3
        Me.btnAddFeeds.Text = "Add Feed (s)"
        '
        'lblFeedsCollection
        '
        Me.lblFeedsCollection.AutoSize = True
        Me.lblFeedsCollection.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFeedsCollection.Location = New System.Drawing.Point(82, 15)
        Me.lblFeedsCollection.Name = "lblFeedsCollection"
        Me.lblFeedsCollection.Size = New System.Drawing.Size(206, 29)
        Me.lblFeedsCollection.TabIndex = 5
        Me.lblFeedsCollection.Text = "Feeds Collection"
        Me.lblFeedsCollection.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstFeeds
        '
        Me.lstFeeds.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFeeds.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstFeeds.HorizontalExtent = 25
        Me.lstFeeds.HorizontalScrollbar = True
        Me.lstFeeds.ItemHeight = 19
        Me.lstFeeds.Location = New System.Drawing.Point(24, 58)
        Me.lstFeeds.Name = "lstFeeds"
        Me.lstFeeds.Size = New System.Drawing.Size(361, 137)
        Me.lstFeeds.TabIndex = 0
        '
        'Splitter2
        '
        Me.Splitter2.Location = New System.Drawing.Point(368, 0)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(6, 875)
        Me.Splitter2.TabIndex = 1
        Me.Splitter2.TabStop = False
        '
        'panInp3
        '
        Me.panInp3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panInp3.Controls.Add(Me.txtDaysinMilk)
        Me.panInp3.Controls.Add(Me.lblDaysinMilk)
        Me.panInp3.Controls.Add(Me.ChkEVGforSheep)
        Me.panInp3.Controls.Add(Me.chkUseRumDefAdj)
        Me.panInp3.Controls.Add(Me.grpFOM)
        Me.panInp3.Controls.Add(Me.txtBCS)
        Me.panInp3.Controls.Add(Me.lblBCS)
        Me.panInp3.Controls.Add(Me.txtVDist)
        Me.panInp3.Controls.Add(Me.lblVDist)
        Me.panInp3.Controls.Add(Me.txtHDist)
        Me.panInp3.Controls.Add(Me.lblHDist)
        Me.panInp3.Controls.Add(Me.txtRainfall)
        Me.panInp3.Controls.Add(Me.lblRainfall)
        Me.panInp3.Controls.Add(Me.txtPQ)
        Me.panInp3.Controls.Add(Me.lblPQ)
        Me.panInp3.Controls.Add(Me.txtPP)
        Me.panInp3.Controls.Add(Me.lblPP)
        Me.panInp3.Controls.Add(Me.txtYn)
        Me.panInp3.Controls.Add(Me.lblYn)
        Me.panInp3.Controls.Add(Me.txtWc)
        Me.panInp3.Controls.Add(Me.lblWc)
        Me.panInp3.Controls.Add(Me.txtDaysPreg)
        Me.panInp3.Controls.Add(Me.lblDaysPreg)
        Me.panInp3.Dock = System.Windows.Forms.DockStyle.Left
        Me.panInp3.Location = New System.Drawing.Point(0, 0)
        Me.panInp3.Name = "panInp3"
        Me.panInp3.Size = New System.Drawing.Size(368, 875)
        Me.panInp3.TabIndex = 0
        '
        'txtDaysinMilk
        '
        Me.txtDaysinMilk.EnglishUnits = "days"
        Me.txtDaysinMilk.Factor = 1.0!
        Me.txtDaysinMilk.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDaysinMilk.Location = New System.Drawing.Point(232, 273)
        Me.txtDaysinMilk.MaxValue = 365.0R
        Me.txtDaysinMilk.Metric = True
        Me.txtDaysinMilk.MetricUnits = "days"
        Me.txtDaysinMilk.MinValue = 0.0R
        Me.txtDaysinMilk.Name = "txtDaysinMilk"
        Me.txtDaysinMilk.NumFormat = "0"
        Me.txtDaysinMilk.Size = New System.Drawing.Size(120, 26)
        Me.txtDaysinMilk.TabIndex = 20
        Me.txtDaysinMilk.Text = "0 days"
        Me.txtDaysinMilk.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDaysinMilk.Value = 0.0R
        '
        'lblDaysinMilk
        '
        Me.lblDaysinMilk.AutoSize = True
        Me.lblDaysinMilk.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDaysinMilk.Location = New System.Drawing.Point(8, 273)
        Me.lblDaysinMilk.Name = "lblDaysinMilk"
        Me.lblDaysinMilk.Size = New System.Drawing.Size(98, 19)
        Me.lblDaysinMilk.TabIndex = 21
        Me.lblDaysinMilk.Text = "Days in Milk"
        Me.lblDaysinMilk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChkEVGforSheep
        '
        Me.ChkEVGforSheep.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkEVGforSheep.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkEVGforSheep.ForeColor = System.Drawing.Color.Blue
        Me.ChkEVGforSheep.Location = New System.Drawing.Point(8, 571)
        Me.ChkEVGforSheep.Name = "ChkEVGforSheep"
        Me.ChkEVGforSheep.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkEVGforSheep.Size = New System.Drawing.Size(344, 48)
        Me.ChkEVGforSheep.TabIndex = 19
        Me.ChkEVGforSheep.Text = "Use 'Set A' parameters to compute EVG?"
        '
        'chkUseRumDefAdj
        '
        Me.chkUseRumDefAdj.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUseRumDefAdj.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseRumDefAdj.ForeColor = System.Drawing.Color.Blue
        Me.chkUseRumDefAdj.Location = New System.Drawing.Point(8, 531)
        Me.chkUseRumDefAdj.Name = "chkUseRumDefAdj"
        Me.chkUseRumDefAdj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUseRumDefAdj.Size = New System.Drawing.Size(344, 48)
        Me.chkUseRumDefAdj.TabIndex = 9
        Me.chkUseRumDefAdj.Text = "Use Ruminal Deficiency Adjustment?"
        '
        'grpFOM
        '
        Me.grpFOM.Controls.Add(Me.grpRecycledNMode)
        Me.grpFOM.Controls.Add(Me.grpFOMMode)
        Me.grpFOM.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFOM.ForeColor = System.Drawing.Color.Blue
        Me.grpFOM.Location = New System.Drawing.Point(8, 625)
        Me.grpFOM.Name = "grpFOM"
        Me.grpFOM.Size = New System.Drawing.Size(344, 159)
        Me.grpFOM.TabIndex = 10
        Me.grpFOM.TabStop = False
        Me.grpFOM.Text = "Fecal Output Methodology && Recycled N"
        '
        'grpRecycledNMode
        '
        Me.grpRecycledNMode.Controls.Add(Me.radNone)
        Me.grpRecycledNMode.Controls.Add(Me.radEisemannTedeschi)
        Me.grpRecycledNMode.Controls.Add(Me.radNRC1985)
        Me.grpRecycledNMode.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpRecycledNMode.Location = New System.Drawing.Point(163, 25)
        Me.grpRecycledNMode.Name = "grpRecycledNMode"
        Me.grpRecycledNMode.Size = New System.Drawing.Size(171, 120)
        Me.grpRecycledNMode.TabIndex = 13
        Me.grpRecycledNMode.TabStop = False
        '
        'radNone
        '
        Me.radNone.ForeColor = System.Drawing.Color.Blue
        Me.radNone.Location = New System.Drawing.Point(10, 20)
        Me.radNone.Name = "radNone"
        Me.radNone.Size = New System.Drawing.Size(144, 30)
        Me.radNone.TabIndex = 3
        Me.radNone.Text = "None"
        '
        'radEisemannTedeschi
        '
        Me.radEisemannTedeschi.ForeColor = System.Drawing.Color.Blue
        Me.radEisemannTedeschi.Location = New System.Drawing.Point(10, 80)
        Me.radEisemannTedeschi.Name = "radEisemannTedeschi"
        Me.radEisemannTedeschi.Size = New System.Drawing.Size(144, 30)
        Me.radEisemannTedeschi.TabIndex = 2
        Me.radEisemannTedeschi.Text = "E&&T (2016)"
        '
        'radNRC1985
        '
        Me.radNRC1985.Checked = True
        Me.radNRC1985.ForeColor = System.Drawing.Color.Blue
        Me.radNRC1985.Location = New System.Drawing.Point(10, 50)
        Me.radNRC1985.Name = "radNRC1985"
        Me.radNRC1985.Size = New System.Drawing.Size(144, 29)
        Me.radNRC1985.TabIndex = 1
        Me.radNRC1985.TabStop = True
        Me.radNRC1985.Text = "NRC (1985)"
        '
        'grpFOMMode
        '
        Me.grpFOMMode.Controls.Add(Me.radCNCPS)
        Me.grpFOMMode.Controls.Add(Me.radDMI)
        Me.grpFOMMode.Controls.Add(Me.radIDM)
        Me.grpFOMMode.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpFOMMode.Location = New System.Drawing.Point(10, 25)
        Me.grpFOMMode.Name = "grpFOMMode"
        Me.grpFOMMode.Size = New System.Drawing.Size(140, 120)
        Me.grpFOMMode.TabIndex = 11
        Me.grpFOMMode.TabStop = False
        '
        'radCNCPS
        '
        Me.radCNCPS.ForeColor = System.Drawing.Color.Blue
        Me.radCNCPS.Location = New System.Drawing.Point(10, 20)
        Me.radCNCPS.Name = "radCNCPS"
        Me.radCNCPS.Size = New System.Drawing.Size(123, 30)
        Me.radCNCPS.TabIndex = 0
        Me.radCNCPS.Text = "CNCPS"
        '
        'radDMI
        '
        Me.radDMI.Checked = True
        Me.radDMI.ForeColor = System.Drawing.Color.Blue
        Me.radDMI.Location = New System.Drawing.Point(10, 80)
        Me.radDMI.Name = "radDMI"
        Me.radDMI.Size = New System.Drawing.Size(123, 30)
        Me.radDMI.TabIndex = 2
        Me.radDMI.TabStop = True
        Me.radDMI.Text = "Using DMI"
        '
        'radIDM
        '
        Me.radIDM.ForeColor = System.Drawing.Color.Blue
        Me.radIDM.Location = New System.Drawing.Point(10, 50)
        Me.radIDM.Name = "radIDM"
        Me.radIDM.Size = New System.Drawing.Size(123, 29)
        Me.radIDM.TabIndex = 1
        Me.radIDM.Text = "Using IDM"
        '
        'txtBCS
        '
        Me.txtBCS.EnglishUnits = ""
        Me.txtBCS.Factor = 1.0!
        Me.txtBCS.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBCS.Location = New System.Drawing.Point(232, 175)
        Me.txtBCS.MaxValue = 5.0R
        Me.txtBCS.Metric = True
        Me.txtBCS.MetricUnits = ""
        Me.txtBCS.MinValue = 1.0R
        Me.txtBCS.Name = "txtBCS"
        Me.txtBCS.NumFormat = "0.0"
        Me.txtBCS.Size = New System.Drawing.Size(120, 26)
        Me.txtBCS.TabIndex = 3
        Me.txtBCS.Text = "2.5 "
        Me.txtBCS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtBCS.Value = 2.5R
        '
        'lblBCS
        '
        Me.lblBCS.AutoSize = True
        Me.lblBCS.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBCS.Location = New System.Drawing.Point(8, 175)
        Me.lblBCS.Name = "lblBCS"
        Me.lblBCS.Size = New System.Drawing.Size(127, 19)
        Me.lblBCS.TabIndex = 13
        Me.lblBCS.Text = "BCS (scale 0-5)"
        Me.lblBCS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtVDist
        '
        Me.txtVDist.EnglishUnits = "km/d"
        Me.txtVDist.Factor = 1.0!
        Me.txtVDist.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVDist.Location = New System.Drawing.Point(232, 129)
        Me.txtVDist.MaxValue = 100.0R
        Me.txtVDist.Metric = True
        Me.txtVDist.MetricUnits = "km/d"
        Me.txtVDist.MinValue = 0.0R
        Me.txtVDist.Name = "txtVDist"
        Me.txtVDist.NumFormat = "0.0"
        Me.txtVDist.Size = New System.Drawing.Size(120, 26)
        Me.txtVDist.TabIndex = 2
        Me.txtVDist.Text = "0.0 km/d"
        Me.txtVDist.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtVDist.Value = 0.0R
        '
        'lblVDist
        '
        Me.lblVDist.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblVDist.AutoSize = True
        Me.lblVDist.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVDist.Location = New System.Drawing.Point(8, 129)
        Me.lblVDist.Name = "lblVDist"
        Me.lblVDist.Size = New System.Drawing.Size(132, 19)
        Me.lblVDist.TabIndex = 12
        Me.lblVDist.Text = "Vertical Distance"
        Me.lblVDist.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHDist
        '
        Me.txtHDist.EnglishUnits = "km/d"
        Me.txtHDist.Factor = 1.0!
        Me.txtHDist.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHDist.Location = New System.Drawing.Point(232, 82)
        Me.txtHDist.MaxValue = 100.0R
        Me.txtHDist.Metric = True
        Me.txtHDist.MetricUnits = "km/d"
        Me.txtHDist.MinValue = 0.0R
        Me.txtHDist.Name = "txtHDist"
        Me.txtHDist.NumFormat = "0.0"
        Me.txtHDist.Size = New System.Drawing.Size(120, 26)
        Me.txtHDist.TabIndex = 1
        Me.txtHDist.Text = "0.0 km/d"
        Me.txtHDist.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtHDist.Value = 0.0R
        '
        'lblHDist
        '
        Me.lblHDist.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblHDist.AutoSize = True
        Me.lblHDist.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHDist.Location = New System.Drawing.Point(8, 88)
        Me.lblHDist.Name = "lblHDist"
        Me.lblHDist.Size = New System.Drawing.Size(150, 19)
        Me.lblHDist.TabIndex = 11
        Me.lblHDist.Text = "Horizontal Distance"
        Me.lblHDist.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRainfall
        '
        Me.txtRainfall.EnglishUnits = "mm/d"
        Me.txtRainfall.Factor = 1.0!
        Me.txtRainfall.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRainfall.Location = New System.Drawing.Point(232, 22)
        Me.txtRainfall.MaxValue = 100.0R
        Me.txtRainfall.Metric = True
        Me.txtRainfall.MetricUnits = "mm/d"
        Me.txtRainfall.MinValue = 0.0R
        Me.txtRainfall.Name = "txtRainfall"
        Me.txtRainfall.NumFormat = "0"
        Me.txtRainfall.Size = New System.Drawing.Size(120, 26)
        Me.txtRainfall.TabIndex = 0
        Me.txtRainfall.Text = "0 mm/d"
        Me.txtRainfall.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtRainfall.Value = 0.0R
        '
        'lblRainfall
        '
        Me.lblRainfall.AutoSize = True
        Me.lblRainfall.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRainfall.Location = New System.Drawing.Point(8, 28)
        Me.lblRainfall.Name = "lblRainfall"
        Me.lblRainfall.Size = New System.Drawing.Size(62, 19)
        Me.lblRainfall.TabIndex = 10
        Me.lblRainfall.Text = "Rainfall"
        Me.lblRainfall.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPQ
        '
        Me.txtPQ.EnglishUnits = "%"
        Me.txtPQ.Factor = 1.0!
        Me.txtPQ.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPQ.Location = New System.Drawing.Point(232, 427)
        Me.txtPQ.MaxValue = 100.0R
        Me.txtPQ.Metric = True
        Me.txtPQ.MetricUnits = "%"
        Me.txtPQ.MinValue = 0.0R
        Me.txtPQ.Name = "txtPQ"
        Me.txtPQ.NumFormat = "0.0"
        Me.txtPQ.Size = New System.Drawing.Size(120, 26)
        Me.txtPQ.TabIndex = 7
        Me.txtPQ.Text = "0.0 %"
        Me.txtPQ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPQ.Value = 0.0R
        '
        'lblPQ
        '
        Me.lblPQ.AutoSize = True
        Me.lblPQ.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPQ.Location = New System.Drawing.Point(13, 427)
        Me.lblPQ.Name = "lblPQ"
        Me.lblPQ.Size = New System.Drawing.Size(65, 19)
        Me.lblPQ.TabIndex = 17
        Me.lblPQ.Text = "Milk Fat"
        Me.lblPQ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPP
        '
        Me.txtPP.EnglishUnits = "%"
        Me.txtPP.Factor = 1.0!
        Me.txtPP.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPP.Location = New System.Drawing.Point(232, 485)
        Me.txtPP.MaxValue = 100.0R
        Me.txtPP.Metric = True
        Me.txtPP.MetricUnits = "%"
        Me.txtPP.MinValue = 0.0R
        Me.txtPP.Name = "txtPP"
        Me.txtPP.NumFormat = "0.0"
        Me.txtPP.Size = New System.Drawing.Size(120, 26)
        Me.txtPP.TabIndex = 8
        Me.txtPP.Text = "0.0 %"
        Me.txtPP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPP.Value = 0.0R
        '
        'lblPP
        '
        Me.lblPP.AutoSize = True
        Me.lblPP.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPP.Location = New System.Drawing.Point(8, 485)
        Me.lblPP.Name = "lblPP"
        Me.lblPP.Size = New System.Drawing.Size(131, 19)
        Me.lblPP.TabIndex = 18
        Me.lblPP.Text = "Milk True Protein"
        Me.lblPP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtYn
        '
        Me.txtYn.EnglishUnits = "lb/d"
        Me.txtYn.Factor = 2.20462!
        Me.txtYn.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtYn.Location = New System.Drawing.Point(232, 376)
        Me.txtYn.MaxValue = 100.0R
        Me.txtYn.Metric = True
        Me.txtYn.MetricUnits = "kg/d"
        Me.txtYn.MinValue = 0.0R
        Me.txtYn.Name = "txtYn"
        Me.txtYn.NumFormat = "0.000"
        Me.txtYn.Size = New System.Drawing.Size(120, 26)
        Me.txtYn.TabIndex = 6
        Me.txtYn.Text = "0.000 kg/d"
        Me.txtYn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtYn.Value = 0.0R
        '
        'lblYn
        '
        Me.lblYn.AutoSize = True
        Me.lblYn.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYn.Location = New System.Drawing.Point(8, 380)
        Me.lblYn.Name = "lblYn"
        Me.lblYn.Size = New System.Drawing.Size(121, 19)
        Me.lblYn.TabIndex = 16
        Me.lblYn.Text = "Milk Production"
        Me.lblYn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtWc
        '
        Me.txtWc.EnglishUnits = ""
        Me.txtWc.Factor = 1.0!
        Me.txtWc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWc.Location = New System.Drawing.Point(232, 322)
        Me.txtWc.MaxValue = 20.0R
        Me.txtWc.Metric = True
        Me.txtWc.MetricUnits = CType(Nothing, String)
        Me.txtWc.MinValue = 0.0R
        Me.txtWc.Name = "txtWc"
        Me.txtWc.NumFormat = "0.0"
        Me.txtWc.Size = New System.Drawing.Size(120, 26)
        Me.txtWc.TabIndex = 5
        Me.txtWc.Text = "20.0 "
        Me.txtWc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtWc.Value = 20.0R
        '
        'lblWc
        '
        Me.lblWc.AutoSize = True
        Me.lblWc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWc.Location = New System.Drawing.Point(8, 322)
        Me.lblWc.Name = "lblWc"
        Me.lblWc.Size = New System.Drawing.Size(145, 19)
        Me.lblWc.TabIndex = 15
        Me.lblWc.Text = "Lamb Birth Weight"
        Me.lblWc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDaysPreg
        '
        Me.txtDaysPreg.EnglishUnits = "days"
        Me.txtDaysPreg.Factor = 1.0!
        Me.txtDaysPreg.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDaysPreg.Location = New System.Drawing.Point(232, 222)
        Me.txtDaysPreg.MaxValue = 365.0R
        Me.txtDaysPreg.Metric = True
        Me.txtDaysPreg.MetricUnits = "days"
        Me.txtDaysPreg.MinValue = 0.0R
        Me.txtDaysPreg.Name = "txtDaysPreg"
        Me.txtDaysPreg.NumFormat = "0"
        Me.txtDaysPreg.Size = New System.Drawing.Size(120, 26)
        Me.txtDaysPreg.TabIndex = 4
        Me.txtDaysPreg.Text = "0 days"
        Me.txtDaysPreg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDaysPreg.Value = 0.0R
        '
        'lblDaysPreg
        '
        Me.lblDaysPreg.AutoSize = True
        Me.lblDaysPreg.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDaysPreg.Location = New System.Drawing.Point(8, 222)
        Me.lblDaysPreg.Name = "lblDaysPreg"
        Me.lblDaysPreg.Size = New System.Drawing.Size(118, 19)
        Me.lblDaysPreg.TabIndex = 14
        Me.lblDaysPreg.Text = "Days Pregnant"
        Me.lblDaysPreg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(368, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(6, 875)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'panInp1
        '
        Me.panInp1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panInp1.Controls.Add(Me.radIndigenous)
        Me.panInp1.Controls.Add(Me.lblSRW2)
        Me.panInp1.Controls.Add(Me.txtWind)
        Me.panInp1.Controls.Add(Me.lblWind)
        Me.panInp1.Controls.Add(Me.txtWool)
        Me.panInp1.Controls.Add(Me.lblWool)
        Me.panInp1.Controls.Add(Me.txtTp)
        Me.panInp1.Controls.Add(Me.lblTp)
        Me.panInp1.Controls.Add(Me.txtTc)
        Me.panInp1.Controls.Add(Me.lblTc)
        Me.panInp1.Controls.Add(Me.lblBW)
        Me.panInp1.Controls.Add(Me.radFBW)
        Me.panInp1.Controls.Add(Me.radSBW)
        Me.panInp1.Controls.Add(Me.txtBW)
        Me.panInp1.Controls.Add(Me.txtSRW)
        Me.panInp1.Controls.Add(Me.lblSRW)
        Me.panInp1.Controls.Add(Me.txtF)
        Me.panInp1.Controls.Add(Me.lblF)
        Me.panInp1.Controls.Add(Me.txtAge)
        Me.panInp1.Controls.Add(Me.lblAge)
        Me.panInp1.Controls.Add(Me.cboAnimalType)
        Me.panInp1.Controls.Add(Me.lblAnimalType)
        Me.panInp1.Dock = System.Windows.Forms.DockStyle.Left
        Me.panInp1.Location = New System.Drawing.Point(0, 0)
        Me.panInp1.Name = "panInp1"
        Me.panInp1.Size = New System.Drawing.Size(368, 875)
        Me.panInp1.TabIndex = 0
        '
        'radIndigenous
        '
        Me.radIndigenous.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radIndigenous.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radIndigenous.Location = New System.Drawing.Point(157, 61)
        Me.radIndigenous.Name = "radIndigenous"
        Me.radIndigenous.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.radIndigenous.Size = New System.Drawing.Size(195, 28)
        Me.radIndigenous.TabIndex = 21
        Me.radIndigenous.Text = "Indigenous"
        '
        'lblSRW2
        '
        Me.lblSRW2.AutoSize = True
        Me.lblSRW2.Location = New System.Drawing.Point(8, 322)
        Me.lblSRW2.Name = "lblSRW2"
        Me.lblSRW2.Size = New System.Drawing.Size(86, 20)
        Me.lblSRW2.TabIndex = 16
        Me.lblSRW2.Text = "at BCS 2.5"
        Me.lblSRW2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtWind
        '
        Me.txtWind.EnglishUnits = "mph"
        Me.txtWind.Factor = 0.6215041!
        Me.txtWind.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWind.Location = New System.Drawing.Point(232, 658)
        Me.txtWind.MaxValue = 100.0R
        Me.txtWind.Metric = True
        Me.txtWind.MetricUnits = "kph"
        Me.txtWind.MinValue = 0.0R
        Me.txtWind.Name = "txtWind"
        Me.txtWind.NumFormat = "0"
        Me.txtWind.Size = New System.Drawing.Size(120, 26)
        Me.txtWind.TabIndex = 10
        Me.txtWind.Text = "0 kph"
        Me.txtWind.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtWind.Value = 0.0R
        '
        'lblWind
        '
        Me.lblWind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblWind.AutoSize = True
        Me.lblWind.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWind.Location = New System.Drawing.Point(8, 664)
        Me.lblWind.Name = "lblWind"
        Me.lblWind.Size = New System.Drawing.Size(100, 19)
        Me.lblWind.TabIndex = 0
        Me.lblWind.Text = "Wind Speed"
        Me.lblWind.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtWool
        '
        Me.txtWool.EnglishUnits = "kg/yr"
        Me.txtWool.Factor = 1.0!
        Me.txtWool.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWool.Location = New System.Drawing.Point(232, 438)
        Me.txtWool.MaxValue = 100.0R
        Me.txtWool.Metric = True
        Me.txtWool.MetricUnits = "kg/yr"
        Me.txtWool.MinValue = 0.0R
        Me.txtWool.Name = "txtWool"
        Me.txtWool.NumFormat = "0.0"
        Me.txtWool.Size = New System.Drawing.Size(120, 26)
        Me.txtWool.TabIndex = 7
        Me.txtWool.Text = "0.0 kg/yr"
        Me.txtWool.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtWool.Value = 0.0R
        '
        'lblWool
        '
        Me.lblWool.AutoSize = True
        Me.lblWool.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWool.Location = New System.Drawing.Point(8, 444)
        Me.lblWool.Name = "lblWool"
        Me.lblWool.Size = New System.Drawing.Size(178, 19)
        Me.lblWool.TabIndex = 18
        Me.lblWool.Text = "Clean Wool Production"
        Me.lblWool.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTp
        '
        Me.txtTp.EnglishUnits = "°C"
        Me.txtTp.Factor = 1.0!
        Me.txtTp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTp.Location = New System.Drawing.Point(232, 585)
        Me.txtTp.MaxValue = 100.0R
        Me.txtTp.Metric = True
        Me.txtTp.MetricUnits = "°C"
        Me.txtTp.MinValue = -50.0R
        Me.txtTp.Name = "txtTp"
        Me.txtTp.NumFormat = "0.0"
        Me.txtTp.Size = New System.Drawing.Size(120, 26)
        Me.txtTp.TabIndex = 9
        Me.txtTp.Text = "0.0 °C"
        Me.txtTp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTp.Value = 0.0R
        '
        'lblTp
        '
        Me.lblTp.AutoSize = True
        Me.lblTp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTp.Location = New System.Drawing.Point(8, 590)
        Me.lblTp.Name = "lblTp"
        Me.lblTp.Size = New System.Drawing.Size(167, 19)
        Me.lblTp.TabIndex = 20
        Me.lblTp.Text = "Previous Temperature"
        Me.lblTp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTc
        '
        Me.txtTc.EnglishUnits = "°C"
        Me.txtTc.Factor = 1.0!
        Me.txtTc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTc.Location = New System.Drawing.Point(232, 512)
        Me.txtTc.MaxValue = 100.0R
        Me.txtTc.Metric = True
        Me.txtTc.MetricUnits = "°C"
        Me.txtTc.MinValue = -50.0R
        Me.txtTc.Name = "txtTc"
        Me.txtTc.NumFormat = "0.0"
        Me.txtTc.Size = New System.Drawing.Size(120, 26)
        Me.txtTc.TabIndex = 8
        Me.txtTc.Text = "0.0 °C"
        Me.txtTc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTc.Value = 0.0R
        '
        'lblTc
        '
        Me.lblTc.AutoSize = True
        Me.lblTc.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTc.Location = New System.Drawing.Point(8, 517)
        Me.lblTc.Name = "lblTc"
        Me.lblTc.Size = New System.Drawing.Size(159, 19)
        Me.lblTc.TabIndex = 19
        Me.lblTc.Text = "Current Temperature"
        Me.lblTc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBW
        '
        Me.lblBW.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblBW.AutoSize = True
        Me.lblBW.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBW.Location = New System.Drawing.Point(8, 189)
        Me.lblBW.Name = "lblBW"
        Me.lblBW.Size = New System.Drawing.Size(104, 19)
        Me.lblBW.TabIndex = 13
        Me.lblBW.Text = "Body Weight"
        Me.lblBW.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'radFBW
        '
        Me.radFBW.Location = New System.Drawing.Point(51, 252)
        Me.radFBW.Name = "radFBW"
        Me.radFBW.Size = New System.Drawing.Size(301, 27)
        Me.radFBW.TabIndex = 4
        Me.radFBW.Text = "FBW"
        '
        'radSBW
        '
        Me.radSBW.Checked = True
        Me.radSBW.Location = New System.Drawing.Point(51, 219)
        Me.radSBW.Name = "radSBW"
        Me.radSBW.Size = New System.Drawing.Size(301, 27)
        Me.radSBW.TabIndex = 3
        Me.radSBW.TabStop = True
        Me.radSBW.Text = "SBW"
        '
        'txtBW
        '
        Me.txtBW.EnglishUnits = ""
        Me.txtBW.Factor = 1.0!
        Me.txtBW.Location = New System.Drawing.Point(232, 183)
        Me.txtBW.MaxValue = 200.0R
        Me.txtBW.Metric = True
        Me.txtBW.MetricUnits = CType(Nothing, String)
        Me.txtBW.MinValue = 0.10000000149011612R
        Me.txtBW.Name = "txtBW"
        Me.txtBW.NumFormat = "0.0"
        Me.txtBW.Size = New System.Drawing.Size(120, 26)
        Me.txtBW.TabIndex = 2
        Me.txtBW.Text = "0.1 "
        Me.txtBW.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtBW.Value = 0.10000000149011612R
        '
        'txtSRW
        '
        Me.txtSRW.EnglishUnits = ""
        Me.txtSRW.Factor = 1.0!
        Me.txtSRW.Location = New System.Drawing.Point(232, 292)
        Me.txtSRW.MaxValue = 200.0R
        Me.txtSRW.Metric = True
        Me.txtSRW.MetricUnits = CType(Nothing, String)
        Me.txtSRW.MinValue = 0.10000000149011612R
        Me.txtSRW.Name = "txtSRW"
        Me.txtSRW.NumFormat = "0.0"
        Me.txtSRW.Size = New System.Drawing.Size(120, 26)
        Me.txtSRW.TabIndex = 5
        Me.txtSRW.Text = "0.1 "
        Me.txtSRW.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSRW.Value = 0.10000000149011612R
        '
        'lblSRW
        '
        Me.lblSRW.AutoSize = True
        Me.lblSRW.Location = New System.Drawing.Point(8, 298)
        Me.lblSRW.Name = "lblSRW"
        Me.lblSRW.Size = New System.Drawing.Size(163, 20)
        Me.lblSRW.TabIndex = 15
        Me.lblSRW.Text = "Standard Ref. Weight"
        Me.lblSRW.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtF
        '
        Me.txtF.EnglishUnits = "mm"
        Me.txtF.Factor = 1.0!
        Me.txtF.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtF.Location = New System.Drawing.Point(232, 365)
        Me.txtF.MaxValue = 1000.0R
        Me.txtF.Metric = True
        Me.txtF.MetricUnits = "mm"
        Me.txtF.MinValue = 1.0R
        Me.txtF.Name = "txtF"
        Me.txtF.NumFormat = "0"
        Me.txtF.Size = New System.Drawing.Size(120, 26)
        Me.txtF.TabIndex = 6
        Me.txtF.Text = "40 mm"
        Me.txtF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtF.Value = 40.0R
        '
        'lblF
        '
        Me.lblF.AutoSize = True
        Me.lblF.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF.Location = New System.Drawing.Point(8, 371)
        Me.lblF.Name = "lblF"
        Me.lblF.Size = New System.Drawing.Size(95, 19)
        Me.lblF.TabIndex = 17
        Me.lblF.Text = "Wool Depth"
        Me.lblF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAge
        '
        Me.txtAge.EnglishUnits = "yr"
        Me.txtAge.Factor = 1.0!
        Me.txtAge.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAge.Location = New System.Drawing.Point(232, 110)
        Me.txtAge.MaxValue = 20.0R
        Me.txtAge.Metric = True
        Me.txtAge.MetricUnits = "yr"
        Me.txtAge.MinValue = 0.10000000149011612R
        Me.txtAge.Name = "txtAge"
        Me.txtAge.NumFormat = "0.0"
        Me.txtAge.Size = New System.Drawing.Size(120, 26)
        Me.txtAge.TabIndex = 1
        Me.txtAge.Text = "0.1 yr"
        Me.txtAge.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtAge.Value = 0.10000000149011612R
        '
        'lblAge
        '
        Me.lblAge.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblAge.AutoSize = True
        Me.lblAge.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAge.Location = New System.Drawing.Point(8, 115)
        Me.lblAge.Name = "lblAge"
        Me.lblAge.Size = New System.Drawing.Size(38, 19)
        Me.lblAge.TabIndex = 12
        Me.lblAge.Text = "Age"
        Me.lblAge.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboAnimalType
        '
        Me.cboAnimalType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAnimalType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAnimalType.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cboAnimalType.ItemHeight = 19
        Me.cboAnimalType.Items.AddRange(New Object() {"Lactating Ewe", "Dry Ewe", "Male", "Castrate Male", "Male Lamb", "Female/Castrate Lamb"})
        Me.cboAnimalType.Location = New System.Drawing.Point(157, 22)
        Me.cboAnimalType.Name = "cboAnimalType"
        Me.cboAnimalType.Size = New System.Drawing.Size(195, 27)
        Me.cboAnimalType.TabIndex = 0
        '
        'lblAnimalType
        '
        Me.lblAnimalType.AutoSize = True
        Me.lblAnimalType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnimalType.Location = New System.Drawing.Point(8, 22)
        Me.lblAnimalType.Name = "lblAnimalType"
        Me.lblAnimalType.Size = New System.Drawing.Size(98, 19)
        Me.lblAnimalType.TabIndex = 11
        Me.lblAnimalType.Text = "Animal Type"
        Me.lblAnimalType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbpRation
        '
        Me.tbpRation.Controls.Add(Me.panReport)
        Me.tbpRation.Controls.Add(Me.Splitter8)
        Me.tbpRation.Controls.Add(Me.panGrid)
        Me.tbpRation.Location = New System.Drawing.Point(4, 25)
        Me.tbpRation.Name = "tbpRation"
        Me.tbpRation.Size = New System.Drawing.Size(1206, 877)
        Me.tbpRation.TabIndex = 2
        Me.tbpRation.Text = "Ration && Report"
        Me.tbpRation.Visible = False
        '
        'panReport
        '
        Me.panReport.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panReport.Controls.Add(Me.ppvReport)
        Me.panReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panReport.Location = New System.Drawing.Point(464, 0)
        Me.panReport.Name = "panReport"
        Me.panReport.Size = New System.Drawing.Size(742, 877)
        Me.panReport.TabIndex = 2
        '
        'ppvReport
        '
        Me.ppvReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ppvReport.Location = New System.Drawing.Point(0, 0)
        Me.ppvReport.Name = "ppvReport"
        Me.ppvReport.PreviewPane.Document = Me.pdocReport
        Me.ppvReport.PreviewPane.IntegrateExternalTools = True
        Me.ppvReport.PreviewPane.TabIndex = 0
        Me.ppvReport.Size = New System.Drawing.Size(738, 873)
        Me.ppvReport.TabIndex = 0
        Me.ppvReport.Text = "C1PrintPreviewControl1"
        '
        'Splitter8
        '
        Me.Splitter8.Location = New System.Drawing.Point(448, 0)
        Me.Splitter8.Name = "Splitter8"
        Me.Splitter8.Size = New System.Drawing.Size(16, 877)
        Me.Splitter8.TabIndex = 1
        Me.Splitter8.TabStop = False
        '
        'panGrid
        '
        Me.panGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panGrid.Controls.Add(Me.grdRation)
        Me.panGrid.Controls.Add(Me.ProgressBar)
        Me.panGrid.Controls.Add(Me.grpIntakeScalar)
        Me.panGrid.Controls.Add(Me.btnRunCalcs)
        Me.panGrid.Dock = System.Windows.Forms.DockStyle.Left
        Me.panGrid.Location = New System.Drawing.Point(0, 0)
        Me.panGrid.Name = "panGrid"
        Me.panGrid.Size = New System.Drawing.Size(448, 877)
        Me.panGrid.TabIndex = 0
        '
        'grdRation
        '
        Me.grdRation.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.grdRation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdRation.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.grdRation.ExtendLastCol = True
        Me.grdRation.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.grdRation.Location = New System.Drawing.Point(26, 29)
        Me.grdRation.Name = "grdRation"
        Me.grdRation.Rows.DefaultSize = 25
        Me.grdRation.Size = New System.Drawing.Size(396, 339)
        Me.grdRation.StyleInfo = resources.GetString("grdRation.StyleInfo")
        Me.grdRation.TabIndex = 283
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Location = New System.Drawing.Point(22, 801)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(397, 23)
        Me.ProgressBar.TabIndex = 282
        Me.ProgressBar.Visible = False
        '
        'grpIntakeScalar
        '
        Me.grpIntakeScalar.Controls.Add(Me.btnSet)
        Me.grpIntakeScalar.Controls.Add(Me.btnReset)
        Me.grpIntakeScalar.Controls.Add(Me.nudIntakeScalar)
        Me.grpIntakeScalar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpIntakeScalar.Location = New System.Drawing.Point(48, 403)
        Me.grpIntakeScalar.Name = "grpIntakeScalar"
        Me.grpIntakeScalar.Size = New System.Drawing.Size(346, 123)
        Me.grpIntakeScalar.TabIndex = 281
        Me.grpIntakeScalar.TabStop = False
        Me.grpIntakeScalar.Text = "Intake Scalar"
        '
        'btnSet
        '
        Me.btnSet.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSet.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSet.Location = New System.Drawing.Point(192, 29)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(102, 29)
        Me.btnSet.TabIndex = 283
        Me.btnSet.Text = "Set"
        '
        'btnReset
        '
        Me.btnReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReset.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReset.Location = New System.Drawing.Point(192, 64)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(102, 30)
        Me.btnReset.TabIndex = 282
        Me.btnReset.Text = "Reset"
        '
        'nudIntakeScalar
        '
        Me.nudIntakeScalar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudIntakeScalar.Location = New System.Drawing.Point(58, 47)
        Me.nudIntakeScalar.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudIntakeScalar.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudIntakeScalar.Name = "nudIntakeScalar"
        Me.nudIntakeScalar.Size = New System.Drawing.Size(102, 26)
        Me.nudIntakeScalar.TabIndex = 281
        Me.nudIntakeScalar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudIntakeScalar.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'btnRunCalcs
        '
        Me.btnRunCalcs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRunCalcs.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRunCalcs.Location = New System.Drawing.Point(22, 732)
        Me.btnRunCalcs.Name = "btnRunCalcs"
        Me.btnRunCalcs.Size = New System.Drawing.Size(397, 44)
        Me.btnRunCalcs.TabIndex = 1
        Me.btnRunCalcs.Text = "&Run Computations && Show Report"
        '
        'frmSheep
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 19)
        Me.ClientSize = New System.Drawing.Size(1258, 964)
        Me.Controls.Add(Me.tbcInputs)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Menu = Me.mnuMain
        Me.MinimumSize = New System.Drawing.Size(1280, 1020)
        Me.Name = "frmSheep"
        Me.Text = "Small Ruminant Nutrition System"
        Me.tbcInputs.ResumeLayout(False)
        Me.tbpInputs.ResumeLayout(False)
        Me.panInp2.ResumeLayout(False)
        Me.panInp4.ResumeLayout(False)
        Me.panInp6.ResumeLayout(False)
        CType(Me.grdFeedData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panInp5.ResumeLayout(False)
        Me.panInp5.PerformLayout()
        Me.panInp3.ResumeLayout(False)
        Me.panInp3.PerformLayout()
        Me.grpFOM.ResumeLayout(False)
        Me.grpRecycledNMode.ResumeLayout(False)
        Me.grpFOMMode.ResumeLayout(False)
        Me.panInp1.ResumeLayout(False)
        Me.panInp1.PerformLayout()
        Me.tbpRation.ResumeLayout(False)
        Me.panReport.ResumeLayout(False)
        CType(Me.ppvReport.PreviewPane, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ppvReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ppvReport.ResumeLayout(False)
        Me.ppvReport.PerformLayout()
        CType(Me.pdocReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panGrid.ResumeLayout(False)
        CType(Me.grdRation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpIntakeScalar.ResumeLayout(False)
        CType(Me.nudIntakeScalar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
