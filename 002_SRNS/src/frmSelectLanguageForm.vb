''' <summary>
''' Lets the user choose the program's interface language, either by following the original regional
''' culture or by picking one of nine language radio buttons. All state is shared through modSheep:
''' UseRegionalSettings, LanguageSetting (a culture code such as "es-ES"), curCulture and
''' orgCulture. Load copies that state into the controls. Checking any language button, whether the
''' user or code does it, runs radLanguage_CheckedChanged, which writes LanguageSetting, applies it
''' with SetRegionalData and relabels the form with SetUp. Closing the form by any route ends in
''' frmMain.SetUpSheep.
''' </summary>
Public Class frmSelectLanguageForm
    ''' <summary>
    ''' Set on the first OK click so that a repeated click cannot call SetUpSheep and Close again.
    ''' </summary>
    Private OKButtonClicked As Boolean = False
    Private Sub frmSelectLanguageForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        grpLanguage.Enabled = True

        Select Case modSheep.UseRegionalSettings
            Case True
                ' Parent is the neutral culture, so "es-MX" and "es-ES" both give "Spanish". A
                ' name not listed here leaves every button unchecked and LanguageSetting
                ' untouched.
                Select Case modSheep.curCulture.Parent.EnglishName
                    Case "English"
                        ' Setting Checked raises radLanguage_CheckedChanged, so loading the form
                        ' already rewrites LanguageSetting and calls SetRegionalData for the
                        ' chosen button.
                        radEnglish.Checked = True
                    Case "Spanish"
                        radSpanish.Checked = True
                    Case "French"
                        radFrench.Checked = True
                    Case "Italian"
                        radItalian.Checked = True
                    Case "Korean"
                        radKorean.Checked = True
                    Case "Portuguese"
                        radPortuguese.Checked = True
                    Case "Chinese"
                        radChinese.Checked = True
                    Case "Arabic"
                        radArabic.Checked = True
                    Case "Turkish"
                        radTurkish.Checked = True
                End Select
                grpLanguage.Enabled = False
            Case Else
                ' Without regional settings, the stored code picks the button. An unrecognised
                ' code checks nothing.
                Select Case modSheep.LanguageSetting
                    Case "en-US"
                        radEnglish.Checked = True
                    Case "es-ES"
                        radSpanish.Checked = True
                    Case "fr-FR"
                        radFrench.Checked = True
                    Case "it-IT"
                        radItalian.Checked = True
                    Case "ko-KR"
                        radKorean.Checked = True
                    Case "pt-BR"
                        radPortuguese.Checked = True
                    Case "ar-SA"
                        radArabic.Checked = True
                    Case "zh-CN"
                        radChinese.Checked = True
                    Case "tr-TR"
                        radTurkish.Checked = True
                End Select
        End Select

        ' Assigning chkUseRegionalSettings.Checked raises its CheckedChanged handler only when the
        ' value differs from the control's current state. That handler then repeats the culture
        ' mapping.
        Select Case modSheep.UseRegionalSettings
            Case True
                chkUseRegionalSettings.Checked = True
                grpLanguage.Enabled = False
            Case Else
                chkUseRegionalSettings.Checked = False
                grpLanguage.Enabled = True
        End Select

        ' Runs last so that the captions follow whatever culture the steps above left in place.
        SetUp()
    End Sub
    Private Sub chkUseRegionalSettings_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseRegionalSettings.CheckedChanged
        Select Case chkUseRegionalSettings.Checked
            Case True
                ' Turning regional settings on discards any earlier manual choice by restoring
                ' orgCulture for both curCulture and the thread's UI culture.
                modSheep.UseRegionalSettings = True
                modSheep.curCulture = modSheep.orgCulture
                Threading.Thread.CurrentThread.CurrentUICulture = modSheep.orgCulture
                Select Case modSheep.curCulture.Parent.EnglishName
                    Case "English"
                        radEnglish.Checked = True
                        ' Assigned explicitly because checking a button that is already checked
                        ' raises no event, and LanguageSetting would then keep a stale code. When
                        ' the event does fire, RetrieveLanguage has already stored this same code.
                        modSheep.LanguageSetting = "en-US"
                    Case "Spanish"
                        radSpanish.Checked = True
                        modSheep.LanguageSetting = "es-ES"
                    Case "French"
                        radFrench.Checked = True
                        modSheep.LanguageSetting = "fr-FR"
                    Case "Italian"
                        radItalian.Checked = True
                        modSheep.LanguageSetting = "it-IT"
                    Case "Korean"
                        radKorean.Checked = True
                        modSheep.LanguageSetting = "ko-KR"
                    Case "Portuguese"
                        radPortuguese.Checked = True
                        modSheep.LanguageSetting = "pt-BR"
                    Case "Chinese"
                        radChinese.Checked = True
                        modSheep.LanguageSetting = "zh-CN"
                    Case "Arabic"
                        radArabic.Checked = True
                        modSheep.LanguageSetting = "ar-SA"
                    Case "Turkish"
                        radTurkish.Checked = True
                        modSheep.LanguageSetting = "tr-TR"
                End Select
                grpLanguage.Enabled = False
            Case False
                ' Turning regional settings off keeps curCulture as it is. The currently shown
                ' language becomes the manual choice, and the user can change it from here.
                modSheep.UseRegionalSettings = False
                grpLanguage.Enabled = True
                Select Case modSheep.curCulture.Parent.EnglishName
                    Case "English"
                        radEnglish.Checked = True
                        modSheep.LanguageSetting = "en-US"
                    Case "Spanish"
                        radSpanish.Checked = True
                        modSheep.LanguageSetting = "es-ES"
                    Case "French"
                        radFrench.Checked = True
                        modSheep.LanguageSetting = "fr-FR"
                    Case "Italian"
                        radItalian.Checked = True
                        modSheep.LanguageSetting = "it-IT"
                    Case "Korean"
                        radKorean.Checked = True
                        modSheep.LanguageSetting = "ko-KR"
                    Case "Portuguese"
                        radPortuguese.Checked = True
                        modSheep.LanguageSetting = "pt-BR"
                    Case "Chinese"
                        radChinese.Checked = True
                        modSheep.LanguageSetting = "zh-CN"
                    Case "Arabic"
                        radArabic.Checked = True
                        modSheep.LanguageSetting = "ar-SA"
                    Case "Turkish"
                        radTurkish.Checked = True
                        modSheep.LanguageSetting = "tr-TR"
                End Select
        End Select

        ' Relabels the form, because the True branch may have switched the UI culture.
        SetUp()
    End Sub
    ''' <summary>
    ''' Looks up every caption by resource key and must be called again after each culture change,
    ''' or the form keeps its old language.
    ''' </summary>
    Private Sub SetUp()
        Me.Text = modSheep.RM.GetString("slTitle")
        chkUseRegionalSettings.Text = modSheep.RM.GetString("slCheckbox")
        grpLanguage.Text = modSheep.RM.GetString("slLanguage")
        radEnglish.Text = modSheep.RM.GetString("slEnglish")
        radSpanish.Text = modSheep.RM.GetString("slSpanish")
        radFrench.Text = modSheep.RM.GetString("slFrench")
        radItalian.Text = modSheep.RM.GetString("slItalian")
        radKorean.Text = modSheep.RM.GetString("slKorean")
        radPortuguese.Text = modSheep.RM.GetString("slPortuguese")
        radChinese.Text = modSheep.RM.GetString("slChinese")
        radArabic.Text = modSheep.RM.GetString("slArabic")
        radTurkish.Text = modSheep.RM.GetString("slTurkish")
    End Sub
    ''' <summary>
    ''' Every language button raises this handler. It runs for both the button losing the check
    ''' and the one gaining it.
    ''' </summary>
    Private Sub radLanguage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radEnglish.CheckedChanged, radSpanish.CheckedChanged, radItalian.CheckedChanged, radFrench.CheckedChanged, radKorean.CheckedChanged, radPortuguese.CheckedChanged, radChinese.CheckedChanged, radArabic.CheckedChanged, radTurkish.CheckedChanged
        ' Reads the buttons instead of using sender, so the call for the button losing its check
        ' and the call for the one gaining it both store whichever button is checked at that
        ' moment.
        RetrieveLanguage()
        modSheep.SetRegionalData(modSheep.LanguageSetting)
        SetUp()
    End Sub
    ''' <summary>
    ''' Converts the checked button into a culture code, and the first checked button in this order
    ''' wins. With none checked, LanguageSetting keeps its previous value.
    ''' </summary>
    Private Sub RetrieveLanguage()
        If radEnglish.Checked Then
            modSheep.LanguageSetting = "en-US"
        ElseIf radSpanish.Checked Then
            modSheep.LanguageSetting = "es-ES"
        ElseIf radFrench.Checked Then
            modSheep.LanguageSetting = "fr-FR"
        ElseIf radItalian.Checked Then
            modSheep.LanguageSetting = "it-IT"
        ElseIf radKorean.Checked Then
            modSheep.LanguageSetting = "ko-KR"
        ElseIf radPortuguese.Checked Then
            modSheep.LanguageSetting = "pt-BR"
        ElseIf radChinese.Checked Then
            modSheep.LanguageSetting = "zh-CN"
        ElseIf radArabic.Checked Then
            modSheep.LanguageSetting = "ar-SA"
        ElseIf radTurkish.Checked Then
            modSheep.LanguageSetting = "tr-TR"
        End If
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If OKButtonClicked = False Then
            OKButtonClicked = True
            ' Rebuilds the main form with the language now in modSheep before this dialog closes.
            modSheep.frmMain.SetUpSheep()
            Me.Close()
        End If
    End Sub
    Private Sub frmSelectLanguageForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Runs on every close, including the window's close box, so the main form picks up the
        ' language even when OK is not used.
        modSheep.frmMain.SetUpSheep()
    End Sub
End Class
