<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSheep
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

    Friend WithEvents txtBCS As SciFiTextbox.SciFiTextbox
    Friend WithEvents lblBCS As System.Windows.Forms.Label
    Friend WithEvents txtVDist As SciFiTextbox.SciFiTextbox
    Friend WithEvents txtHDist As SciFiTextbox.SciFiTextbox
    Friend WithEvents txtRainfall As SciFiTextbox.SciFiTextbox
    Friend WithEvents lblRainfall As System.Windows.Forms.Label
    Friend WithEvents lblBW As System.Windows.Forms.Label
    Friend WithEvents lblSRW As System.Windows.Forms.Label
    Friend WithEvents lblF As System.Windows.Forms.Label
    Friend WithEvents lblWind As System.Windows.Forms.Label
    Friend WithEvents lblWool As System.Windows.Forms.Label
    Friend WithEvents lblTp As System.Windows.Forms.Label
    Friend WithEvents lblTc As System.Windows.Forms.Label
    Friend WithEvents lblVDist As System.Windows.Forms.Label
    Friend WithEvents lblHDist As System.Windows.Forms.Label
    Friend WithEvents grpFOM As System.Windows.Forms.GroupBox
    Friend WithEvents radCNCPS As System.Windows.Forms.RadioButton
    Friend WithEvents radIDM As System.Windows.Forms.RadioButton
    Friend WithEvents radDMI As System.Windows.Forms.RadioButton
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Friend WithEvents chkUseRumDefAdj As System.Windows.Forms.CheckBox
    Friend WithEvents mnuTools As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTools_AutoRun As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp_About As System.Windows.Forms.MenuItem
    Friend WithEvents btnRunCalcs As System.Windows.Forms.Button
    Friend WithEvents mnuSep4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSep5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSep7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTools_Convert_EU_to_US As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTools_Convert_US_to_EU As System.Windows.Forms.MenuItem
    Friend WithEvents lblSRW2 As System.Windows.Forms.Label
    Friend WithEvents btnSaveToLib As System.Windows.Forms.Button
    Friend WithEvents btnRemoveFromLib As System.Windows.Forms.Button
    Friend WithEvents mnuTools_Language As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSep6 As System.Windows.Forms.MenuItem
    Friend WithEvents lblFeedsCollection As System.Windows.Forms.Label
    Friend WithEvents grpIntakeScalar As System.Windows.Forms.GroupBox
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents nudIntakeScalar As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_NewSimulation As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_LoadSimulation As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_Save As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_Exit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSep2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSep3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTools_CheckUpdate As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp_QuickHelp As System.Windows.Forms.MenuItem
    Friend WithEvents panInp2 As System.Windows.Forms.Panel
    Friend WithEvents panInp3 As System.Windows.Forms.Panel
    Friend WithEvents panInp4 As System.Windows.Forms.Panel
    Friend WithEvents panInp5 As System.Windows.Forms.Panel
    Friend WithEvents panReport As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter8 As System.Windows.Forms.Splitter
    Friend WithEvents grpFOMMode As System.Windows.Forms.GroupBox
    Friend WithEvents grpRecycledNMode As System.Windows.Forms.GroupBox
    Friend WithEvents radNone As System.Windows.Forms.RadioButton
    Friend WithEvents radNRC1985 As System.Windows.Forms.RadioButton
    Friend WithEvents radEisemannTedeschi As System.Windows.Forms.RadioButton
    Friend WithEvents btnAddFeeds As System.Windows.Forms.Button
    Friend WithEvents btnRemoveFeed As System.Windows.Forms.Button
    Friend WithEvents pdocReport As C1.C1Preview.C1PrintDocument

End Class
