Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Text
Imports Microsoft.Win32
Imports System.Math
Imports CryptoRegLib
Imports WebUpdate

Public Class frmAbout

    ''' <summary>
    ''' Opacity value held by the form, starting at 1.0, which is fully opaque.
    ''' </summary>
    Private FormOpacity As Single = 1.0

    ''' <summary>
    ''' Every caption is looked up by key before the form is shown, so changing visible text means
    ''' editing the keyed string, not this code.
    ''' </summary>
    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        lblTitle.Text = RM.GetString("abTitle")
        lblVersion.Text = RM.GetString("abVersion") & " " & Major & "." & Minor & "." & Build & "." & Revision

        btnUpdate.Text = RM.GetString("abUpdate")
        btnWebsite.Text = RM.GetString("abWebsite")
        btnSysInfo.Text = RM.GetString("abSysInfo")
        Button1.Text = RM.GetString("abRegister")
        btnOK.Text = RM.GetString("abReturn")

        ' Twelve disclaimer fragments are joined with single spaces, so an empty fragment still
        ' adds its separator and leaves a double space; adding a fragment means adding a key and
        ' another line here.
        lblDisclaimer.Text = RM.GetString("abDisclaimer1") & " " _
                           & RM.GetString("abDisclaimer2") & " " _
                           & RM.GetString("abDisclaimer3") & " " _
                           & RM.GetString("abDisclaimer4") & " " _
                           & RM.GetString("abDisclaimer5") & " " _
                           & RM.GetString("abDisclaimer6") & " " _
                           & RM.GetString("abDisclaimer7") & " " _
                           & RM.GetString("abDisclaimer8") & " " _
                           & RM.GetString("abDisclaimer9") & " " _
                           & RM.GetString("abDisclaimer10") & " " _
                           & RM.GetString("abDisclaimer11") & " " _
                           & RM.GetString("abDisclaimer12")

        lblCopyright.Text = My.Application.Info.Copyright
        lblTrademark.Text = My.Application.Info.Trademark

        ' Next(0, 100) returns 0 to 99, so 50 of the 100 values reach the flip and about half of
        ' the loads show the logo mirrored horizontally; RotateFlip changes the image object
        ' itself, not a copy.
        Dim oRandom As New Random
        Dim x As Integer = oRandom.Next(0, 100)

        If x >= 50 Then
            picLogo.Image.RotateFlip(RotateFlipType.RotateNoneFlipX)
        End If

    End Sub

    ''' <summary>
    ''' Only this form is closed; the rest of the application keeps running.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Button1_Click
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' All registration settings are assigned before CheckReg is called below: an evaluation
        ' protection type with a starting value of "0" and at most 5 attempts.
        Dim oReg As New clsReg

        oReg.MaxAttempt = 5
        oReg.ProtectionType = clsReg.ProtectioPCType.pcEval
        oReg.Protectionvalue = "0"
        oReg.LinkRegistration = "https://www.vendor.example/srns.html"
        oReg.Pathname = My.Application.Info.DirectoryPath
        oReg.RegAppName = "PelveNix4"
        oReg.RegSectionName = "Registration"
        oReg.Passwordcode = 3006
        oReg.ApplicationName = "Small Ruminant Nutrition System"
        oReg.RegisterNow = True

        ' When CheckReg returns False, nothing is shown; when it returns True, an empty
        ' Protectionvalue opens the registration dialog instead of a status message.
        If oReg.CheckReg = True Then
            If oReg.Protectionvalue = "" Then
                oReg.ShowReg()
            Else
                ' The enum is compared as an integer; a type other than the three handled cases
                ' reports "Registration failed", and the others show Protectionvalue as a count, a
                ' number of days or an end date.
                Select Case CInt(oReg.ProtectionType)
                    Case clsReg.ProtectioPCType.pcEval
                        MessageBox.Show("Evaluations left: " & oReg.Protectionvalue, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case clsReg.ProtectioPCType.pcNumber
                        MessageBox.Show("Evaluations days left: " & oReg.Protectionvalue, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case clsReg.ProtectioPCType.pcTime
                        MessageBox.Show("Evaluation until: " & oReg.Protectionvalue, "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("Registration failed", "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            End If
        End If
    End Sub

    Private Sub btnWebsite_Click(sender As Object, e As EventArgs) Handles btnWebsite.Click
        ' Starting a web address hands it to the shell's default handler; any failure is caught
        ' and shown, so the form stays open.
        Try
            Process.Start("https://www.vendor.example/srns.html")
        Catch ex As Exception
            MessageBox.Show("The following error(s) occurred:" & Environment.NewLine & Environment.NewLine & ex.Message, "SRNS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        Dim c As clsWebUpdate = New clsWebUpdate
        Dim blnResult As Boolean

        c.url = "https://www.vendor.example/download/"
        c.updatefile = "update.txt"
        c.setupfilename = "srns_setup.zip"
        c.appname = "srns"
        c.appdescription = "SRNS"
        c.appmajor = My.Application.Info.Version.Major
        c.appminor = My.Application.Info.Version.Minor
        c.appbuild = My.Application.Info.Version.Build
        c.apprevision = My.Application.Info.Version.Revision
        c.downloadit = False
        c.savedownloadedfile = True
        c.installit = True
        c.runfilename = "srns_setup.exe"

        ' A True result means a newer version exists, because False leads to the "latest version"
        ' message; the error flag is checked first so that a failed check is not reported as up to
        ' date.
        blnResult = c.CheckUpdate

        If c.blnError Then
            MessageBox.Show("The following error(s) occurred:" & Environment.NewLine & Environment.NewLine & c.strErrorMsg, "Update SRNS", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo exitthis
        End If

        If Not blnResult Then
            MessageBox.Show("The current version is the latest version", "Update SRNS", MessageBoxButtons.OK, MessageBoxIcon.Information)
            GoTo exitthis
        End If

        Dim message As String = String.Empty
        ' The server message is added after a blank line only when it has text, so the question
        ' stands alone otherwise.
        If c.webmessage.Length > 0 Then
            message = Environment.NewLine & Environment.NewLine & c.webmessage
        End If

        If MessageBox.Show("Do you want to download and install the latest version?" & message, "Update SRNS", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            blnResult = False

            ' A non-empty webpath replaces the base address before downloading, so the setup file
            ' is fetched from there rather than from the address used for the check.
            If c.webpath.Length > 0 Then
                c.url = c.webpath
            End If

            blnResult = c.DownloadUpdate_Progress

            ' On failure, the stored error text is shown when the error flag is set; otherwise a
            ' generic failure message is shown.
            If Not blnResult Then
                If c.blnError Then
                    MessageBox.Show("The following error(s) occurred:" & Environment.NewLine & Environment.NewLine & c.strErrorMsg, "Update SRNS", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("The download and installation failed", "Update SRNS", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                If MessageBox.Show("The download was successful and the installation will start soon. Do you want to close this instance?", "Update SRNS", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    End
                End If
            End If
        End If
' Both early exits and the normal path arrive here, so an install in progress always ends the
' application: this form and frmSheep are closed first, then End runs.
exitthis:
        If c.isinstalling Then
            Me.Close()
            frmSheep.Close()
            End
        End If

        c = Nothing
    End Sub
    Private Sub btnSysInfo_Click(sender As Object, e As EventArgs) Handles btnSysInfo.Click
        Try
            ' The tool is started only when the file exists in the system folder; if it is absent,
            ' the click does nothing and shows no message.
            If System.IO.File.Exists(Environment.SystemDirectory & "\msinfo32.exe") Then
                Dim sPrg As String
                sPrg = Environment.SystemDirectory & "\msinfo32.exe"
                Shell(sPrg, AppWinStyle.NormalFocus)
            End If
        Catch ex As Exception
            MessageBox.Show("The following error(s) occurred:" & Environment.NewLine & Environment.NewLine & ex.Message, "SysInfo SRNS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lblDisclaimer_DoubleClick(sender As Object, e As EventArgs) Handles lblDisclaimer.DoubleClick
        ' Double-clicking moves the label to the back of the z-order, so any control it overlaps
        ' is drawn on top of it.
        lblDisclaimer.SendToBack()
    End Sub

    Private Sub lblTrademark_DoubleClick(sender As Object, e As EventArgs) Handles lblTrademark.DoubleClick
        lblTrademark.SendToBack()
    End Sub

End Class
