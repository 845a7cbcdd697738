''' <summary>
''' Shows log text in TB_Log with a localized close button; closing it restores full opacity on
''' three other forms.
''' </summary>
Public Class FormLog
    Dim Language As System.Resources.ResourceManager

    Private Sub FormLog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TB_Log.SelectionStart = 0
        Call ApplyLanguageText()
    End Sub

    Public Sub ApplyLanguageText()
        Language = FormMain.Language

        B_Close.Text = Language.GetString("_Close")
    End Sub

    Private Sub B_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Close.Click
        ' Undoes the Opacity = 0 set in FormConvert's B_Convert_Click.
        FormConvert.Opacity = 1
        FormSelect.Opacity = 1
        FormProgress.Opacity = 1
        Me.Close()
    End Sub

End Class
