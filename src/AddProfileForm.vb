Public Class FormProfil

    Private Sub AddProfileForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ApplyLanguage()
    End Sub

    Private Language As Resources.ResourceManager

    Public Sub ApplyLanguage()
        Language = Global.App.Configuration.AppServices.Forms.FormMain.Language
        Me.Text = Language.GetString("AddFastProfil")
        LB_AddProfil.Text = Language.GetString("LB_AddProfil")
        B_AddProfil.Text = Language.GetString("B_AddProfil")
    End Sub
End Class
