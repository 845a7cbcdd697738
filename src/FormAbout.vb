' Displays the about window, titled through FormMain's shared ResourceManager and filled with the
' about RTF resource. Closing removes it from FormMain.FormList before the list is checked.
Imports System.Resources
Imports System.ComponentModel
Public Class FormAbout
    Dim Language As ResourceManager

    Private Sub FormAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load

        Call ApplyLanguage()

        ' Ecriture Credit(s)
        RTB_Credits.Rtf = My.Resources.about
    End Sub


    Public Sub ApplyLanguage()
        Language = FormMain.Language

        ' Nom des controles:
        Me.Text = Language.GetString("FormAbout_Title")
        B_Close.Text = Language.GetString("FormOption_B_Close")
    End Sub


    Private Sub FormAbout_Closing(ByVal sender As Object, ByVal e As _
        CancelEventArgs) Handles MyBase.Closing
        FormMain.FormList.Remove(Me)
        ' With no form left in the list, FormMain's fade-in timer starts; otherwise the first
        ' remaining form is restored to normal size.
        Select Case FormMain.FormList.Count
            Case 0
                FormMain.TI_FadeIn.Enabled = True
            Case Else
                FormMain.FormList(0).WindowState = FormWindowState.Normal
        End Select
    End Sub

    Private Sub B_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Close.Click
        Me.Close()
    End Sub
End Class
