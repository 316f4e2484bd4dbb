' Stand-in for the outside web update library WebUpdate (class clsWebUpdate).
' This is a stand-in written from the SRNS callers (modSheep.vb Sub Main, frmAbout.vb Update
' button, frmSheep.FeedLibraryAndTools.vb Tools > Check for update); it has only the members
' they use.
'
' The update information file (url & updatefile) is plain text, one item a line:
'   line 1: the newest version, "major.minor.build.revision" (e.g. 2.1.0.5; major.minor and
'           major.minor.build are also accepted)
'   line 2: optional, a message shown to the user before downloading (webmessage)
'   line 3: optional, another web folder, ending with "/", that holds setupfilename (webpath);
'           the callers copy it into url before calling DownloadUpdate_Progress
' Empty optional lines are the same as missing ones.
Imports System.Diagnostics
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Text

Namespace WebUpdate

    Public Class clsWebUpdate

        Public Property url As String = ""              'Web folder of the update files, ending with "/"
        Public Property updatefile As String = ""       'Name of the update information file
        Public Property setupfilename As String = ""    'Name of the setup file, a .zip archive
        Public Property appname As String = ""          'Names the local download folder
        Public Property appdescription As String = ""   'Stored only
        Public Property appmajor As Integer
        Public Property appminor As Integer
        Public Property appbuild As Integer
        Public Property apprevision As Integer
        Public Property downloadit As Boolean           'Download at once when CheckUpdate finds a newer version
        Public Property savedownloadedfile As Boolean   'Keep the downloaded setup file
        Public Property installit As Boolean            'Unpack the setup file and start runfilename
        Public Property runfilename As String = ""      'File started to install the update

        Public Property blnError As Boolean
        Public Property strErrorMsg As String = ""
        Public Property webmessage As String = ""
        Public Property webpath As String = ""
        Public Property isinstalling As Boolean

        ''' <summary>
        ''' Downloads url & updatefile and returns True when the version on its first line is newer
        ''' than appmajor.appminor.appbuild.apprevision. Fills webmessage and webpath from lines 2
        ''' and 3. Any failure sets blnError and strErrorMsg and returns False.
        ''' </summary>
        Public Function CheckUpdate() As Boolean
            blnError = False
            strErrorMsg = ""
            webmessage = ""
            webpath = ""

            Dim Text As String
            Try
                Using Client As New WebClient
                    Client.Encoding = Encoding.UTF8
                    Text = Client.DownloadString(url & updatefile)
                End Using
            Catch ex As Exception
                Return SetError(ex.Message)
            End Try

            Dim Lines() As String = Text.TrimStart(ChrW(&HFEFF)).Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
            Dim WebVersion As Version = Nothing
            If Not Version.TryParse(Lines(0).Trim(), WebVersion) Then
                Return SetError("The update information in " & url & updatefile & " is not valid.")
            End If
            If Lines.Length > 1 Then webmessage = Lines(1).Trim()
            If Lines.Length > 2 Then webpath = Lines(2).Trim()

            ' Missing build and revision parts count as 0.
            Dim WebFull As New Version(WebVersion.Major, WebVersion.Minor, Math.Max(WebVersion.Build, 0), Math.Max(WebVersion.Revision, 0))
            Dim Newer As Boolean = WebFull > New Version(appmajor, appminor, appbuild, apprevision)

            If Newer AndAlso downloadit Then DownloadUpdate_Progress()
            Return Newer
        End Function

        ''' <summary>
        ''' Downloads url & setupfilename into a folder under the temporary folder. With installit,
        ''' unpacks this zip archive and starts runfilename from it, setting isinstalling.
        ''' The setup file is deleted afterwards unless savedownloadedfile is set. Returns whether
        ''' all of this worked; on failure blnError and strErrorMsg say why.
        ''' </summary>
        Public Function DownloadUpdate_Progress() As Boolean
            blnError = False
            strErrorMsg = ""

            Dim Folder As String = Path.Combine(Path.GetTempPath(), appname & "_update")
            Dim SetupFile As String = Path.Combine(Folder, setupfilename)
            Try
                Directory.CreateDirectory(Folder)
                Using Client As New WebClient
                    Client.DownloadFile(url & setupfilename, SetupFile)
                End Using

                If installit Then
                    Dim InstallFolder As String = Path.Combine(Folder, Path.GetFileNameWithoutExtension(setupfilename))
                    If Directory.Exists(InstallFolder) Then Directory.Delete(InstallFolder, True)
                    ZipFile.ExtractToDirectory(SetupFile, InstallFolder)

                    Dim RunFile As String = Path.Combine(InstallFolder, runfilename)
                    If Not File.Exists(RunFile) Then
                        Return SetError(runfilename & " was not found in " & setupfilename & ".")
                    End If
                    Dim Info As New ProcessStartInfo(RunFile)
                    Info.WorkingDirectory = InstallFolder
                    Process.Start(Info)
                    isinstalling = True
                End If

                If Not savedownloadedfile Then File.Delete(SetupFile)
                Return True
            Catch ex As Exception
                Return SetError(ex.Message)
            End Try
        End Function

        Private Function SetError(ByVal Message As String) As Boolean
            blnError = True
            strErrorMsg = Message
            Return False
        End Function

    End Class

End Namespace
