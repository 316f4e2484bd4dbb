<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddFeeds
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddFeeds))
        Me.lstGrassForages = New System.Windows.Forms.ListBox
        Me.lblGrassForages = New System.Windows.Forms.Label
        Me.lblLegumeForages = New System.Windows.Forms.Label
        Me.lstLegumeForages = New System.Windows.Forms.ListBox
        Me.lblGrainForages = New System.Windows.Forms.Label
        Me.lstGrainForages = New System.Windows.Forms.ListBox
        Me.lblEnergyConcs = New System.Windows.Forms.Label
        Me.lstEnergyConcentrates = New System.Windows.Forms.ListBox
        Me.lblCommercial = New System.Windows.Forms.Label
        Me.lstCommercialFeeds = New System.Windows.Forms.ListBox
        Me.lblMinerals = New System.Windows.Forms.Label
        Me.lstMinerals = New System.Windows.Forms.ListBox
        Me.lblByProducts = New System.Windows.Forms.Label
        Me.lstByProductFeeds = New System.Windows.Forms.ListBox
        Me.lblProteinConcs = New System.Windows.Forms.Label
        Me.lstProteinConcentrates = New System.Windows.Forms.ListBox
        Me.btnAddFeeds = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblFeedLibrary = New System.Windows.Forms.Label
        Me.cboFeedLibrary = New System.Windows.Forms.ComboBox
        Me.grdFeedData = New C1.Win.C1FlexGrid.C1FlexGrid
        CType(Me.grdFeedData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstGrassForages
        '
        Me.lstGrassForages.ItemHeight = 20
        Me.lstGrassForages.Location = New System.Drawing.Point(32, 70)
        Me.lstGrassForages.Name = "lstGrassForages"
        Me.lstGrassForages.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstGrassForages.Size = New System.Drawing.Size(371, 144)
        Me.lstGrassForages.TabIndex = 0
        '
        'lblGrassForages
        '
        Me.lblGrassForages.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrassForages.Location = New System.Drawing.Point(38, 35)
        Me.lblGrassForages.Name = "lblGrassForages"
        Me.lblGrassForages.Size = New System.Drawing.Size(365, 35)
        Me.lblGrassForages.TabIndex = 1
        Me.lblGrassForages.Text = "Grass Forages"
        Me.lblGrassForages.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLegumeForages
        '
        Me.lblLegumeForages.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegumeForages.Location = New System.Drawing.Point(436, 35)
        Me.lblLegumeForages.Name = "lblLegumeForages"
        Me.lblLegumeForages.Size = New System.Drawing.Size(371, 35)
        Me.lblLegumeForages.TabIndex = 3
        Me.lblLegumeForages.Text = "Legume Forages"
        Me.lblLegumeForages.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstLegumeForages
        '
        Me.lstLegumeForages.ItemHeight = 20
        Me.lstLegumeForages.Location = New System.Drawing.Point(438, 70)
        Me.lstLegumeForages.Name = "lstLegumeForages"
        Me.lstLegumeForages.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstLegumeForages.Size = New System.Drawing.Size(371, 144)
        Me.lstLegumeForages.TabIndex = 2
        '
        'lblGrainForages
        '
        Me.lblGrainForages.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrainForages.Location = New System.Drawing.Point(839, 35)
        Me.lblGrainForages.Name = "lblGrainForages"
        Me.lblGrainForages.Size = New System.Drawing.Size(372, 35)
        Me.lblGrainForages.TabIndex = 5
        Me.lblGrainForages.Text = "Grain Type Forages"
        Me.lblGrainForages.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstGrainForages
        '
        Me.lstGrainForages.ItemHeight = 20
        Me.lstGrainForages.Location = New System.Drawing.Point(840, 70)
        Me.lstGrainForages.Name = "lstGrainForages"
        Me.lstGrainForages.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstGrainForages.Size = New System.Drawing.Size(371, 144)
        Me.lstGrainForages.TabIndex = 4
        '
        'lblEnergyConcs
        '
        Me.lblEnergyConcs.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnergyConcs.Location = New System.Drawing.Point(32, 234)
        Me.lblEnergyConcs.Name = "lblEnergyConcs"
        Me.lblEnergyConcs.Size = New System.Drawing.Size(371, 35)
        Me.lblEnergyConcs.TabIndex = 7
        Me.lblEnergyConcs.Text = "Energy Concentrates"
        Me.lblEnergyConcs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstEnergyConcentrates
        '
        Me.lstEnergyConcentrates.ItemHeight = 20
        Me.lstEnergyConcentrates.Location = New System.Drawing.Point(32, 269)
        Me.lstEnergyConcentrates.Name = "lstEnergyConcentrates"
        Me.lstEnergyConcentrates.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstEnergyConcentrates.Size = New System.Drawing.Size(371, 144)
        Me.lstEnergyConcentrates.TabIndex = 6
        '
        'lblCommercial
        '
        Me.lblCommercial.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCommercial.Location = New System.Drawing.Point(436, 433)
        Me.lblCommercial.Name = "lblCommercial"
        Me.lblCommercial.Size = New System.Drawing.Size(371, 35)
        Me.lblCommercial.TabIndex = 15
        Me.lblCommercial.Text = "Commercial Feeds"
        Me.lblCommercial.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstCommercialFeeds
        '
        Me.lstCommercialFeeds.ItemHeight = 20
        Me.lstCommercialFeeds.Location = New System.Drawing.Point(438, 468)
        Me.lstCommercialFeeds.Name = "lstCommercialFeeds"
        Me.lstCommercialFeeds.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstCommercialFeeds.Size = New System.Drawing.Size(371, 144)
        Me.lstCommercialFeeds.TabIndex = 14
        '
        'lblMinerals
        '
        Me.lblMinerals.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinerals.Location = New System.Drawing.Point(32, 433)
        Me.lblMinerals.Name = "lblMinerals"
        Me.lblMinerals.Size = New System.Drawing.Size(371, 35)
        Me.lblMinerals.TabIndex = 13
        Me.lblMinerals.Text = "Minerals"
        Me.lblMinerals.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstMinerals
        '
        Me.lstMinerals.ItemHeight = 20
        Me.lstMinerals.Location = New System.Drawing.Point(32, 468)
        Me.lstMinerals.Name = "lstMinerals"
        Me.lstMinerals.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstMinerals.Size = New System.Drawing.Size(371, 144)
        Me.lstMinerals.TabIndex = 12
        '
        'lblByProducts
        '
        Me.lblByProducts.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblByProducts.Location = New System.Drawing.Point(840, 234)
        Me.lblByProducts.Name = "lblByProducts"
        Me.lblByProducts.Size = New System.Drawing.Size(371, 35)
        Me.lblByProducts.TabIndex = 11
        Me.lblByProducts.Text = "By-Product Feeds"
        Me.lblByProducts.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstByProductFeeds
        '
        Me.lstByProductFeeds.ItemHeight = 20
        Me.lstByProductFeeds.Location = New System.Drawing.Point(844, 269)
        Me.lstByProductFeeds.Name = "lstByProductFeeds"
        Me.lstByProductFeeds.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstByProductFeeds.Size = New System.Drawing.Size(371, 144)
        Me.lstByProductFeeds.TabIndex = 10
        '
        'lblProteinConcs
        '
        Me.lblProteinConcs.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProteinConcs.Location = New System.Drawing.Point(436, 234)
        Me.lblProteinConcs.Name = "lblProteinConcs"
        Me.lblProteinConcs.Size = New System.Drawing.Size(371, 35)
        Me.lblProteinConcs.TabIndex = 9
        Me.lblProteinConcs.Text = "Protein Concentrates"
        Me.lblProteinConcs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstProteinConcentrates
        '
        Me.lstProteinConcentrates.ItemHeight = 20
        Me.lstProteinConcentrates.Location = New System.Drawing.Point(438, 269)
        Me.lstProteinConcentrates.Name = "lstProteinConcentrates"
        Me.lstProteinConcentrates.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstProteinConcentrates.Size = New System.Drawing.Size(371, 144)
        Me.lstProteinConcentrates.TabIndex = 8
        '
        'btnAddFeeds
        '
        Me.btnAddFeeds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddFeeds.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddFeeds.Image = My.Resources.Resources.nd0075_32
        Me.btnAddFeeds.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddFeeds.Location = New System.Drawing.Point(972, 832)
        Me.btnAddFeeds.Name = "btnAddFeeds"
        Me.btnAddFeeds.Size = New System.Drawing.Size(120, 50)
        Me.btnAddFeeds.TabIndex = 16
        Me.btnAddFeeds.Text = "Retrieve"
        Me.btnAddFeeds.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Image = My.Resources.Resources.vn0085_32
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(1102, 832)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(120, 50)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFeedLibrary
        '
        Me.lblFeedLibrary.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFeedLibrary.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFeedLibrary.Location = New System.Drawing.Point(32, 836)
        Me.lblFeedLibrary.Name = "lblFeedLibrary"
        Me.lblFeedLibrary.Size = New System.Drawing.Size(371, 35)
        Me.lblFeedLibrary.TabIndex = 18
        Me.lblFeedLibrary.Text = "Feed Library"
        Me.lblFeedLibrary.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboFeedLibrary
        '
        Me.cboFeedLibrary.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboFeedLibrary.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFeedLibrary.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFeedLibrary.ItemHeight = 19
        Me.cboFeedLibrary.Location = New System.Drawing.Point(440, 842)
        Me.cboFeedLibrary.Name = "cboFeedLibrary"
        Me.cboFeedLibrary.Size = New System.Drawing.Size(371, 27)
        Me.cboFeedLibrary.TabIndex = 19
        '
        'grdFeedData
        '
        Me.grdFeedData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdFeedData.BackColor = System.Drawing.Color.White
        Me.grdFeedData.ColumnInfo = resources.GetString("grdFeedData.ColumnInfo")
        Me.grdFeedData.ExtendLastCol = True
        Me.grdFeedData.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.grdFeedData.Location = New System.Drawing.Point(32, 650)
        Me.grdFeedData.Name = "grdFeedData"
        Me.grdFeedData.Rows.Count = 2
        Me.grdFeedData.Rows.DefaultSize = 25
        Me.grdFeedData.Size = New System.Drawing.Size(1190, 176)
        Me.grdFeedData.StyleInfo = resources.GetString("grdFeedData.StyleInfo")
        Me.grdFeedData.TabIndex = 20
        '
        'frmAddFeeds
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 19)
        Me.ClientSize = New System.Drawing.Size(1258, 894)
        Me.Controls.Add(Me.grdFeedData)
        Me.Controls.Add(Me.cboFeedLibrary)
        Me.Controls.Add(Me.lblFeedLibrary)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAddFeeds)
        Me.Controls.Add(Me.lblCommercial)
        Me.Controls.Add(Me.lstCommercialFeeds)
        Me.Controls.Add(Me.lblMinerals)
        Me.Controls.Add(Me.lstMinerals)
        Me.Controls.Add(Me.lblByProducts)
        Me.Controls.Add(Me.lstByProductFeeds)
        Me.Controls.Add(Me.lblProteinConcs)
        Me.Controls.Add(Me.lstProteinConcentrates)
        Me.Controls.Add(Me.lblEnergyConcs)
        Me.Controls.Add(Me.lstEnergyConcentrates)
        Me.Controls.Add(Me.lblGrainForages)
        Me.Controls.Add(Me.lstGrainForages)
        Me.Controls.Add(Me.lblLegumeForages)
        Me.Controls.Add(Me.lstLegumeForages)
        Me.Controls.Add(Me.lblGrassForages)
        Me.Controls.Add(Me.lstGrassForages)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1280, 950)
        Me.Name = "frmAddFeeds"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmAddFeeds"
        CType(Me.grdFeedData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lstGrassForages As System.Windows.Forms.ListBox
    Friend WithEvents lblGrassForages As System.Windows.Forms.Label
    Friend WithEvents lstLegumeForages As System.Windows.Forms.ListBox
    Friend WithEvents lstGrainForages As System.Windows.Forms.ListBox
    Friend WithEvents lstEnergyConcentrates As System.Windows.Forms.ListBox
    Friend WithEvents lstCommercialFeeds As System.Windows.Forms.ListBox
    Friend WithEvents lstMinerals As System.Windows.Forms.ListBox
    Friend WithEvents lstByProductFeeds As System.Windows.Forms.ListBox
    Friend WithEvents lstProteinConcentrates As System.Windows.Forms.ListBox
    Friend WithEvents btnAddFeeds As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblFeedLibrary As System.Windows.Forms.Label
    Friend WithEvents cboFeedLibrary As System.Windows.Forms.ComboBox
    Friend WithEvents lblLegumeForages As System.Windows.Forms.Label
    Friend WithEvents lblGrainForages As System.Windows.Forms.Label
    Friend WithEvents lblEnergyConcs As System.Windows.Forms.Label
    Friend WithEvents lblCommercial As System.Windows.Forms.Label
    Friend WithEvents lblMinerals As System.Windows.Forms.Label
    Friend WithEvents lblByProducts As System.Windows.Forms.Label
    Friend WithEvents lblProteinConcs As System.Windows.Forms.Label
    Friend WithEvents grdFeedData As C1.Win.C1FlexGrid.C1FlexGrid
End Class
