Imports System.ComponentModel
Partial Public Class FormOptions
    Inherits System.Windows.Forms.Form

#Region "Variables & constants"
#End Region

    ''' <summary>
    ''' Prepares the options form on load and decides on close whether it may shut. Loading takes
    ''' the main form's language, fills and translates the controls, then copies in saved settings.
    ''' Closing is refused while a field is flagged invalid and ends the whole program on first
    ''' start. Otherwise it reapplies the language and restores either the main form or the next
    ''' open form.
    ''' </summary>
    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Language = FormMain.Language
        LoadLanguages()
        LocalizeUi()
        LoadSettings()
    End Sub

    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'Check the values
        If TBError = True Then
            e.Cancel = True
            Exit Sub
        End If

        'If first start, show the notice and quit
        If My.Settings.firststart = True Then
            MsgBox(Language.GetString("general_finishfirststart").Replace("^#^", vbNewLine), MsgBoxStyle.Critical, Title:=Language.GetString("general_finishfirststart_title"))
            Environment.Exit(0)
        End If

        'Load language
        OpenLanguageFile(My.Settings.languagefile)

        'Fadein main form
        FormMain.FormList.Remove(Me)
        If FormMain.FormList.Count = 0 Then
            FormMain.TI_FadeIn.Enabled = True
        Else
            FormMain.FormList(0).WindowState = FormWindowState.Normal
        End If
    End Sub

End Class
