' Stand-in for the outside registration/evaluation library CryptoRegLib (class clsReg).
' This is a stand-in written from the SRNS callers (modSheep.vb Sub Main, frmAbout.vb Register
' button); it has only the members they use.
'
' The evaluation stays in force. CheckReg counts every call in a plain text file named after
' ApplicationName (ApplicationName & ".eval") in the folder Pathname. The file holds three lines:
' the number of uses counted, the date of the first use and the date of the last use (yyyy-MM-dd).
' No registration key exists: ShowReg only tells the user that the copy is not registered and
' where to register, and nothing makes the copy registered.
Imports System.Globalization
Imports System.IO

Namespace CryptoRegLib

    Public Class clsReg

        ''' <summary>
        ''' The kinds of evaluation: pcEval = times used, pcNumber = number of days, pcTime = until a date.
        ''' </summary>
        Public Enum ProtectioPCType
            pcEval = 1
            pcNumber = 2
            pcTime = 3
        End Enum

        Public Property MaxAttempt As Integer           'Stored only: no key can be entered, so no attempt fails
        Public Property ProtectionType As ProtectioPCType
        ' Set by the caller to the limit ("10" uses, "10" days or a date); CheckReg sets it to the
        ' uses left, the days left or the end date.
        Public Property Protectionvalue As String = ""
        Public Property LinkRegistration As String = ""
        Public Property Pathname As String = ""         'Folder of the counter file
        Public Property RegAppName As String = ""       'Stored only
        Public Property RegSectionName As String = ""   'Stored only
        Public Property Passwordcode As Integer         'Stored only
        Public Property ApplicationName As String = ""  'Name of the counter file
        Public Property RegisterNow As Boolean

        Private Const DateFormat As String = "yyyy-MM-dd"

        ''' <summary>
        ''' With RegisterNow set, shows the registration prompt and returns False: the copy stays
        ''' unregistered and no use is counted. Otherwise counts one use and returns True while the
        ''' evaluation set in ProtectionType and Protectionvalue has not run out, False once it has
        ''' or when the use cannot be recorded.
        ''' </summary>
        Public Function CheckReg() As Boolean
            If RegisterNow Then
                ShowReg()
                Return False
            End If

            Dim ThisDay As Date = Date.Today
            Dim Uses As Integer = 0
            Dim FirstUse As Date = ThisDay
            Dim LastUse As Date = ThisDay
            Dim FileName As String = Path.Combine(Pathname, ApplicationName & ".eval")

            Try
                If File.Exists(FileName) Then
                    ' A counter file that cannot be read counts as an ended evaluation.
                    Dim Lines() As String = File.ReadAllLines(FileName)
                    If Lines.Length < 3 _
                       OrElse Not Integer.TryParse(Lines(0), Uses) _
                       OrElse Not Date.TryParseExact(Lines(1), DateFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, FirstUse) _
                       OrElse Not Date.TryParseExact(Lines(2), DateFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, LastUse) _
                       OrElse Uses < 0 OrElse FirstUse > LastUse Then
                        Return False
                    End If
                    ' A clock set back before the last use ends the evaluation.
                    If ThisDay < LastUse Then Return False
                End If

                Uses += 1
                File.WriteAllLines(FileName, New String() {CStr(Uses), FirstUse.ToString(DateFormat, CultureInfo.InvariantCulture), ThisDay.ToString(DateFormat, CultureInfo.InvariantCulture)})
            Catch
                ' The use could not be recorded, so it cannot be allowed.
                Return False
            End Try

            Select Case CInt(ProtectionType)
                Case ProtectioPCType.pcEval
                    Dim Limit As Integer
                    If Not Integer.TryParse(Protectionvalue, Limit) Then Return False
                    If Uses > Limit Then Return False
                    Protectionvalue = CStr(Limit - Uses)
                    Return True

                Case ProtectioPCType.pcNumber
                    Dim Limit As Integer
                    If Not Integer.TryParse(Protectionvalue, Limit) Then Return False
                    ' The day of the first use is day 1, so "10" days allows day 1 through day 10.
                    Dim DaysLeft As Integer = Limit - CInt((ThisDay - FirstUse).TotalDays)
                    If DaysLeft <= 0 Then Return False
                    Protectionvalue = CStr(DaysLeft)
                    Return True

                Case ProtectioPCType.pcTime
                    Dim EndDate As Date
                    If Not Date.TryParse(Protectionvalue, EndDate) Then Return False
                    If ThisDay > EndDate.Date Then Return False
                    Protectionvalue = EndDate.ToShortDateString()
                    Return True

                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' The registration prompt: says that this copy is not registered and where to register.
        ''' It accepts no key.
        ''' </summary>
        Public Sub ShowReg()
            MessageBox.Show("This copy of " & ApplicationName & " is not registered." & Environment.NewLine & Environment.NewLine _
                            & "To register, please visit:" & Environment.NewLine & LinkRegistration,
                            "Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

    End Class

End Namespace
