''' <summary>
''' Shown by Sub Main while the program starts, and closed before the main form opens.
''' </summary>
Public Class frmSplashScreen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fixed 150×150 display area for the logo; the StretchImage mode set below scales the resource
    ''' image to this size whatever its own dimensions.
    ''' </summary>
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label

    Public Sub New()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()

        Me.picLogo.Image = My.Resources.Resources.SRNS_256
        Me.picLogo.Location = New System.Drawing.Point(13, 13)
        Me.picLogo.Size = New System.Drawing.Size(150, 150)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage

        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(175, 13)
        Me.lblTitle.Size = New System.Drawing.Size(350, 100)
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' The title comes from the same resource key as the window caption at the end of the
        ' constructor, so changing that one key changes both.
        Me.lblTitle.Text = RM.GetString("abTitle")

        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblVersion.Location = New System.Drawing.Point(175, 120)
        Me.lblVersion.Size = New System.Drawing.Size(350, 40)
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblVersion.Text = RM.GetString("abVersion") & " " & Major & "." & Minor & "." & Build & "." & Revision

        ' 540×176 is the layout plus margins: labels start at 175 and are 350 wide, ending at 525;
        ' the logo runs 13 to 163, and 163 + 13 = 176.
        Me.ClientSize = New System.Drawing.Size(540, 176)
        Me.Controls.Add(Me.picLogo)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblVersion)
        ' Without a border or taskbar entry the form is only the logo and labels, centred on the
        ' screen.
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = RM.GetString("abTitle")
    End Sub

End Class
