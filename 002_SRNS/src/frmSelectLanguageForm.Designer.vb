<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectLanguageForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectLanguageForm))
        Me.chkUseRegionalSettings = New System.Windows.Forms.CheckBox
        Me.grpLanguage = New System.Windows.Forms.GroupBox
        Me.radTurkish = New System.Windows.Forms.RadioButton
        Me.radArabic = New System.Windows.Forms.RadioButton
        Me.radChinese = New System.Windows.Forms.RadioButton
        Me.radKorean = New System.Windows.Forms.RadioButton
        Me.radPortuguese = New System.Windows.Forms.RadioButton
        Me.radFrench = New System.Windows.Forms.RadioButton
        Me.radItalian = New System.Windows.Forms.RadioButton
        Me.radSpanish = New System.Windows.Forms.RadioButton
        Me.radEnglish = New System.Windows.Forms.RadioButton
        Me.btnOK = New System.Windows.Forms.Button
        Me.grpLanguage.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkUseRegionalSettings
        '
        Me.chkUseRegionalSettings.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUseRegionalSettings.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseRegionalSettings.Location = New System.Drawing.Point(34, 23)
        Me.chkUseRegionalSettings.Name = "chkUseRegionalSettings"
        Me.chkUseRegionalSettings.Size = New System.Drawing.Size(729, 59)
        Me.chkUseRegionalSettings.TabIndex = 0
        Me.chkUseRegionalSettings.Text = "Select Language Based on Current Windows Regional Settings"
        '
        'grpLanguage
        '
        Me.grpLanguage.Controls.Add(Me.radTurkish)
        Me.grpLanguage.Controls.Add(Me.radArabic)
        Me.grpLanguage.Controls.Add(Me.radChinese)
        Me.grpLanguage.Controls.Add(Me.radKorean)
        Me.grpLanguage.Controls.Add(Me.radPortuguese)
        Me.grpLanguage.Controls.Add(Me.radFrench)
        Me.grpLanguage.Controls.Add(Me.radItalian)
        Me.grpLanguage.Controls.Add(Me.radSpanish)
        Me.grpLanguage.Controls.Add(Me.radEnglish)
        Me.grpLanguage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLanguage.Location = New System.Drawing.Point(26, 117)
        Me.grpLanguage.Name = "grpLanguage"
        Me.grpLanguage.Size = New System.Drawing.Size(742, 281)
        Me.grpLanguage.TabIndex = 1
        Me.grpLanguage.TabStop = False
        Me.grpLanguage.Text = "Language"
        '
        'radTurkish
        '
        Me.radTurkish.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radTurkish.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radTurkish.Location = New System.Drawing.Point(26, 234)
        Me.radTurkish.Name = "radTurkish"
        Me.radTurkish.Size = New System.Drawing.Size(256, 35)
        Me.radTurkish.TabIndex = 9
        Me.radTurkish.Text = "Turkish"
        Me.radTurkish.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.radTurkish.UseVisualStyleBackColor = True
        '
        'radArabic
        '
        Me.radArabic.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radArabic.Enabled = False
        Me.radArabic.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radArabic.Location = New System.Drawing.Point(397, 222)
        Me.radArabic.Name = "radArabic"
        Me.radArabic.Size = New System.Drawing.Size(256, 35)
        Me.radArabic.TabIndex = 8
        Me.radArabic.Text = "Arabic"
        '
        'radChinese
        '
        Me.radChinese.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radChinese.Enabled = False
        Me.radChinese.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radChinese.Location = New System.Drawing.Point(26, 187)
        Me.radChinese.Name = "radChinese"
        Me.radChinese.Size = New System.Drawing.Size(256, 35)
        Me.radChinese.TabIndex = 7
        Me.radChinese.Text = "Chinese"
        '
        'radKorean
        '
        Me.radKorean.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radKorean.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radKorean.Location = New System.Drawing.Point(397, 164)
        Me.radKorean.Name = "radKorean"
        Me.radKorean.Size = New System.Drawing.Size(256, 35)
        Me.radKorean.TabIndex = 6
        Me.radKorean.Text = "Korean"
        '
        'radPortuguese
        '
        Me.radPortuguese.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radPortuguese.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radPortuguese.Location = New System.Drawing.Point(397, 105)
        Me.radPortuguese.Name = "radPortuguese"
        Me.radPortuguese.Size = New System.Drawing.Size(256, 35)
        Me.radPortuguese.TabIndex = 5
        Me.radPortuguese.Text = "Portuguese"
        '
        'radFrench
        '
        Me.radFrench.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radFrench.Enabled = False
        Me.radFrench.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radFrench.Location = New System.Drawing.Point(397, 47)
        Me.radFrench.Name = "radFrench"
        Me.radFrench.Size = New System.Drawing.Size(256, 35)
        Me.radFrench.TabIndex = 3
        Me.radFrench.Text = "French"
        '
        'radItalian
        '
        Me.radItalian.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radItalian.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radItalian.Location = New System.Drawing.Point(26, 140)
        Me.radItalian.Name = "radItalian"
        Me.radItalian.Size = New System.Drawing.Size(256, 35)
        Me.radItalian.TabIndex = 2
        Me.radItalian.Text = "Italian"
        '
        'radSpanish
        '
        Me.radSpanish.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radSpanish.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radSpanish.Location = New System.Drawing.Point(26, 94)
        Me.radSpanish.Name = "radSpanish"
        Me.radSpanish.Size = New System.Drawing.Size(256, 35)
        Me.radSpanish.TabIndex = 1
        Me.radSpanish.Text = "Spanish"
        '
        'radEnglish
        '
        Me.radEnglish.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radEnglish.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radEnglish.Location = New System.Drawing.Point(26, 47)
        Me.radEnglish.Name = "radEnglish"
        Me.radEnglish.Size = New System.Drawing.Size(256, 35)
        Me.radEnglish.TabIndex = 0
        Me.radEnglish.Text = "English"
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Image = Global.SRNS.My.Resources.Resources.ni0043_32
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(648, 413)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(120, 50)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "&Ok"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmSelectLanguageForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 19)
        Me.ClientSize = New System.Drawing.Size(798, 474)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpLanguage)
        Me.Controls.Add(Me.chkUseRegionalSettings)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(820, 530)
        Me.Name = "frmSelectLanguageForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select Language"
        Me.grpLanguage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkUseRegionalSettings As System.Windows.Forms.CheckBox
    Friend WithEvents grpLanguage As System.Windows.Forms.GroupBox
    Friend WithEvents radEnglish As System.Windows.Forms.RadioButton
    Friend WithEvents radSpanish As System.Windows.Forms.RadioButton
    Friend WithEvents radItalian As System.Windows.Forms.RadioButton
    Friend WithEvents radFrench As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents radPortuguese As System.Windows.Forms.RadioButton
    Friend WithEvents radKorean As System.Windows.Forms.RadioButton
    Friend WithEvents radChinese As System.Windows.Forms.RadioButton
    Friend WithEvents radTurkish As System.Windows.Forms.RadioButton
    Friend WithEvents radArabic As System.Windows.Forms.RadioButton

End Class
