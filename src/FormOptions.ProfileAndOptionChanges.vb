
Partial Public Class FormOptions
    Inherits Form

    ''' <summary>
    ''' Keeps the profile tab and the restart flag in step with what the user picks. Choosing a
    ''' profile reloads its fields through LoadNetworkProfile and writes them into the connection
    ''' controls and combos. Each checkbox handler compares its control with the saved setting to
    ''' set Restart and enables or disables the text boxes that depend on it. Deleting a profile
    ''' removes it from the settings list, from four menus of the main form and from the profile
    ''' combo.
    ''' </summary>
    Private Sub OnProfileChanged(ByVal sender As Object, ByVal e As EventArgs) Handles C_Profil.SelectedIndexChanged
        LoadNetworkProfile(C_Profil.SelectedItem)
        ' The shared profile fields were just filled by LoadNetworkProfile; if no stored entry had
        ' this name, they still hold the previous profile's values.
        IpTextBox.Text = IpAddress 'Einstellungen anzeigen
        TB_Port.Text = Port
        TB_UserName.Text = UserName
        TB_Password.Text = Password
        ' Only a Mode equal to "True" selects passive; anything else selects active.
        Select Case Mode
            Case "True"
                RB_Passive.Checked = True
            Case Else
                RB_Active.Checked = True
        End Select
        Select Case BoxType
            Case StringDecoder.Decode("Fĳɒ")
                C_BoxType.SelectedIndex = C_BoxType.FindString(Language.GetString(StringDecoder.Decode("@ĵɐͣѵ")))
            Case StringDecoder.Decode("Fĳɂ")
                C_BoxType.SelectedIndex = Me.C_BoxType.FindString(Language.GetString("Viper"))
            Case StringDecoder.Decode("Fĳɕ")
                C_BoxType.SelectedIndex = C_BoxType.FindString(Language.GetString("Technomate"))
            Case StringDecoder.Decode("Fİɀ")
                C_BoxType.SelectedIndex = C_BoxType.FindString(Language.GetString(StringDecoder.Decode("@Ķɂͮѭ")))
            Case StringDecoder.Decode("N")
                C_BoxType.SelectedIndex = C_BoxType.FindString(Language.GetString(StringDecoder.Decode("JŰɫͧѳ")))
        End Select
        C_BoxTypeSoftware.SelectedIndex = C_BoxTypeSoftware.FindString(BoxTypeSoftware)
        ' The picons path box is filled only in the last case; for the other save types it keeps
        ' its previous text.
        Select Case SaveType
            Case StringDecoder.Decode("G")
                C_PiconsType.SelectedIndex = C_PiconsType.FindString(Language.GetString(StringDecoder.Decode("Cňɂ͑щ")))
            Case StringDecoder.Decode("T")
                C_PiconsType.SelectedIndex = Me.C_PiconsType.FindString(Language.GetString(StringDecoder.Decode("VőɃ")))
            Case StringDecoder.Decode("B")
                C_PiconsType.SelectedIndex = C_PiconsType.FindString(Language.GetString(StringDecoder.Decode("AŇ")))
            Case StringDecoder.Decode("I")
                C_PiconsType.SelectedIndex = Me.C_PiconsType.FindString(Language.GetString(StringDecoder.Decode("KņɅ")))
            Case StringDecoder.Decode("N")
                C_PiconsType.SelectedIndex = Me.C_PiconsType.FindString(Language.GetString(StringDecoder.Decode("JŰɫͧѳ")))
                TB_PiconsPath.Text = PiconPath
        End Select
    End Sub

    Private Sub OnServiceFilterChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_ServiceFilter.CheckedChanged
        ' Restart is overwritten by each handler from its own control alone, so it reflects only
        ' the most recent change. For example, differing from the saved value sets it, and a later
        ' handler whose control matches its saved value clears it again.
        If CB_ServiceFilter.Checked <> My.Settings.channelfilter Then
            Restart = True
        Else
            Restart = False
        End If
        ' The service type label and text box can be used only while filtering is on.
        If CB_ServiceFilter.Checked = True Then
            LB_ServiceTypes.Enabled = True
            TB_ServiceTypes.Enabled = True
        Else
            LB_ServiceTypes.Enabled = False
            TB_ServiceTypes.Enabled = False
        End If
    End Sub

    Private Sub OnProfileTabEnter(ByVal sender As Object, ByVal e As EventArgs) Handles TAB_Profil.Enter
        ' The path boxes and software combo are refreshed each time the profile tab is entered,
        ' based on the box type selected at that moment.
        UpdateBoxTypeControls()
    End Sub

    Private Sub OnWinSymlinksChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_Symlinks.CheckedChanged
        If CB_Symlinks.Checked <> My.Settings.winsymlinks Then
            Restart = True
        Else
            Restart = False
        End If
    End Sub

    Private Sub OnSymlinksTypeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_SymlinksType.CheckedChanged
        If CB_SymlinksType.Checked <> My.Settings.symlinktype Then
            Restart = True
        Else
            Restart = False
        End If
    End Sub

    Private Sub OnTelnetUserChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_TelnetUser.CheckedChanged
        ' The telnet user box is enabled exactly when its checkbox is ticked, whatever happens to
        ' Restart.
        If CB_TelnetUser.Checked <> My.Settings.telnetlogin Then
            Restart = True
        Else
            Restart = False
        End If
        If CB_TelnetUser.Checked = True Then
            TB_TelnetUser.Enabled = True
        Else
            TB_TelnetUser.Enabled = False
        End If
    End Sub

    Private Sub OnTelnetPasswordChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_TelnetPassword.CheckedChanged
        If CB_TelnetPassword.Checked <> My.Settings.telnetlogin2 Then
            Restart = True
        Else
            Restart = False
        End If
        If CB_TelnetPassword.Checked = True Then
            TB_TelnetPassword.Enabled = True
        Else
            TB_TelnetPassword.Enabled = False
        End If
    End Sub

    Private Sub OnAddProfileClick(ByVal sender As Object, ByVal e As EventArgs) Handles P_AddProfil.Click
        ' The profile dialog is shown modally, so this handler waits until it closes.
        My.Forms.FormProfil.ShowDialog()
    End Sub

    Private Sub OnDeleteProfileClick(ByVal sender As Object, ByVal e As EventArgs) Handles P_RemoveProfil.Click
        Try
            ' The localized confirmation text has the decoded placeholder replaced by the profile
            ' name; cancelling does nothing.
            Select Case MsgBox(Language.GetString("Remove profile").Replace(StringDecoder.Decode("'ő"), C_Profil.Text), vbOKCancel, Language.GetString("Confirm"))
                Case vbOK
                    For i As Integer = 0 To My.Settings.networkprofiles.Count - 1
                        ' The name check sits inside the loop, so selecting "Default" shows the
                        ' notice and returns on the first pass. If the settings list is empty, the
                        ' loop never runs and nothing happens.
                        If Not C_Profil.SelectedItem = "Default" Then
                            ' Contains matches anywhere in the stored line, so a selected name
                            ' "Box" also matches an entry for "Box2". The first entry that matches
                            ' is the one removed.
                            If My.Settings.networkprofiles(i).Contains(C_Profil.SelectedItem) Then
                                ' The main form's four menus are treated as parallel lists. The
                                ' item found by its text in the open menu fixes index j, and the
                                ' item at that same index is removed from the other three menus.
                                For j As Integer = 0 To My.Forms.FormMain.MI_Open.DropDownItems.Count - 1
                                    If My.Forms.FormMain.MI_Open.DropDownItems(j).Text = C_Profil.SelectedItem Then
                                        My.Forms.FormMain.MI_Open.DropDownItems.RemoveAt(j)
                                        My.Forms.FormMain.MI_SaveAs.DropDownItems.RemoveAt(j)
                                        My.Forms.FormMain.MI_ExportPicons.DropDownItems.RemoveAt(j)
                                        My.Forms.FormMain.MI_ImportPicons.DropDownItems.RemoveAt(j)
                                        Exit For
                                    End If
                                Next
                                ' Index i is removed directly, which is sound here only because
                                ' the method returns straight afterwards, before the loop
                                ' continues.
                                My.Settings.networkprofiles.RemoveAt(i)
                                C_Profil.Items.RemoveAt(C_Profil.SelectedIndex)
                                ' After a removal, the selection moves to the first profile, which
                                ' raises OnProfileChanged and loads that profile.
                                C_Profil.SelectedIndex = 0
                                Exit Sub
                            End If
                        Else
                            MsgBox(Language.GetString("Internal"), vbOKOnly, Language.GetString("General"))
                            Exit Sub
                        End If
                    Next
            End Select
        Catch ex As Exception
            ' Failures are logged under this handler's name before the localized error box is
            ' shown.
            My.Forms.FormMain.WriteErrorLog("P_RemoveProfil_Click: ", ex.ToString)
            MsgBox(Language.GetString("Default network profile removal failed."), vbCritical, Language.GetString(StringDecoder.Decode("@Ŷɱͭѳ")))
        End Try
    End Sub
End Class
