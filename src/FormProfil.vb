''' <summary>
''' A dialog for naming a new network profile: on load it takes its captions from the main form's
''' resource manager, and its button stores the profile in settings and mirrors it into the main
''' window's menus and the options combo box.
''' </summary>
Public Class FormProfil

    Private Sub FormProfil_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ApplyLanguage()
    End Sub

    Private Language As Resources.ResourceManager

    Public Sub ApplyLanguage()
        Language = My.Forms.FormMain.Language
        Me.Text = Language.GetString("AddFastProfil")
        LB_AddProfil.Text = Language.GetString("LB_AddProfil")
        B_AddProfil.Text = Language.GetString("B_AddProfil")
    End Sub

    ''' <summary>Adds an empty profile under the name given; Options and the main window's profile menus take it in.</summary>
    Private Sub AddProfile(ByVal sender As Object, ByVal e As EventArgs) Handles B_AddProfil.Click
        Dim Profile As String = TB_AddProfil.Text
        Dim Main As FormMain = My.Forms.FormMain
        ' Eleven commas give the stored entry twelve comma-separated fields with only the first
        ' filled, e.g. "Home" becomes "Home,,,,,,,,,,,".
        My.Settings.networkprofiles.Add(Profile & New String(","c, 11))
        Dim Menus As ToolStripMenuItem() = {Main.MI_Open, Main.MI_ExportPicons, Main.MI_ImportPicons, Main.MI_SaveAs}
        Dim Handlers As EventHandler() = {AddressOf Main.OpenFromProfile, AddressOf Main.ShowSelectFormExportProfile, AddressOf Main.ShowSelectFormImportProfile, AddressOf Main.SaveToProfile}
        For index As Integer = 0 To Menus.Length - 1
            Dim Item As New ToolStripMenuItem(Profile, My.Resources.Box)
            ' All four menu items share the index of the new entry, e.g. a third stored profile
            ' gets "OPT_#2".
            Item.Name = "OPT_#" & (My.Settings.networkprofiles.Count - 1)
            AddHandler Item.Click, Handlers(index)
            Menus(index).DropDownItems.Add(Item)
        Next
        My.Forms.FormOptions.C_Profil.Items.Add(Profile)
        My.Forms.FormOptions.C_Profil.SelectedItem = Profile
        TB_AddProfil.Clear()
        Close()
    End Sub
End Class
