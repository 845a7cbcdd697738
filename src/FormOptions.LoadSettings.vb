Option Strict On
Option Explicit On

Partial Public Class FormOptions
    Inherits System.Windows.Forms.Form

    '#Region "Read Resource"
    '#End Region

    '#Region "Variablendeklaration"

    '#End Region

    '#Region "Settings"
    Public Sub LoadSettings()
        ' Copies the saved application settings and the current network profile into the option
        ' controls. LoadNetworkProfile runs first because the profile combos below read BoxType,
        ' SaveType and BoxTypeSoftware, which it sets. Stored codes are turned into localized
        ' combo entries through Language, so a language must already be loaded. An exception stops
        ' the copy part-way, is logged, and produces one error box; controls filled before the
        ' failure keep their new values.
        Try
            '#Region "Profile"
            LoadNetworkProfile(My.Settings.profile)
            ' Each stored profile is a comma-separated line whose first field is the profile name;
            ' only that name goes into the combo, and a name already listed is not added a second
            ' time.
            For i As Integer = 0 To My.Settings.networkprofiles.Count - 1
                Dim networkprofile As String = My.Settings.networkprofiles(i)
                Dim profileparts As String() = networkprofile.Split(New Char() {","c})
                If Not C_Profil.Items.Contains(profileparts(0)) Then
                    C_Profil.Items.Add(profileparts(0))
                End If
            Next
            ' FindString returns the first item that starts with the given text, ignoring case, or
            ' -1 if none does, and -1 leaves the combo with no selection. Every FindString call
            ' below behaves this way.
            C_Profil.SelectedIndex = C_Profil.FindString(My.Settings.profile)
            TB_ListDelete.Text = CStr(My.Settings.listdelete)
            If My.Settings.formeffect = True Then
                CB_FormEffects.Checked = True
            Else
                CB_FormEffects.Checked = False
            End If
            If My.Settings.autoload = True Then
                CB_AutoLoad.Checked = True
            Else
                CB_AutoLoad.Checked = False
            End If
            ' Each telnet checkbox also decides whether its text box can be edited, matching what
            ' OnTelnetUserChanged and OnTelnetPasswordChanged do later.
            If My.Settings.telnetlogin = True Then
                CB_TelnetUser.Checked = True
                TB_TelnetUser.Enabled = True
            Else
                CB_TelnetUser.Checked = False
                TB_TelnetUser.Enabled = False
            End If
            If My.Settings.telnetlogin2 = True Then
                CB_TelnetPassword.Checked = True
                TB_TelnetPassword.Enabled = True
            Else
                CB_TelnetPassword.Checked = False
                TB_TelnetPassword.Enabled = False
            End If
            TB_TelnetUser.Text = My.Settings.telnetuser
            TB_TelnetPassword.Text = My.Settings.telnetpassword
            TB_TelnetPort.Text = CStr(My.Settings.telnetport)
            TB_LoginDelay.Text = CStr(My.Settings.telnetconnect)
            TB_CommandDelay.Text = CStr(My.Settings.telnetcommand)

            C_BoxTypeSoftware.SelectedIndex = C_BoxTypeSoftware.FindString(BoxTypeSoftware)
            ' None of the Select Case blocks has a Case Else, so a stored code with no matching
            ' case leaves that combo's current selection unchanged.
            Select Case BoxType
                Case StringDecoder.agl("Fĳɒ")
                    C_BoxType.SelectedIndex = C_BoxType.FindString(Language.GetString("SettingsWindow_AMIHO"))
                Case StringDecoder.agl("Fĳɂ")
                    C_BoxType.SelectedIndex = C_BoxType.FindString(Language.GetString("SettingsWindow_IHAD"))
                Case StringDecoder.agl("Fĳɕ")
                    C_BoxType.SelectedIndex = C_BoxType.FindString(Language.GetString("SettingsWindow_WILLI"))
                Case StringDecoder.agl("Fİɀ")
                    C_BoxType.SelectedIndex = C_BoxType.FindString(Language.GetString(StringDecoder.agl("@Ķɂͮѭ")))
                Case StringDecoder.agl("N")
                    C_BoxType.SelectedIndex = C_BoxType.FindString(Language.GetString(StringDecoder.agl("JŰɫͧѳ")))
            End Select

            Select Case SaveType
                Case StringDecoder.agl("G")
                    C_PiconsType.SelectedIndex = C_PiconsType.FindString(Language.GetString(StringDecoder.agl("Cňɂ͑щ")))
                Case StringDecoder.agl("T")
                    C_PiconsType.SelectedIndex = C_PiconsType.FindString(Language.GetString(StringDecoder.agl("VőɃ")))
                Case StringDecoder.agl("B")
                    C_PiconsType.SelectedIndex = C_PiconsType.FindString(Language.GetString(StringDecoder.agl("AŇ")))
                Case StringDecoder.agl("I")
                    C_PiconsType.SelectedIndex = C_PiconsType.FindString(Language.GetString(StringDecoder.agl("KņɅ")))
                Case StringDecoder.agl("N")
                    C_PiconsType.SelectedIndex = C_PiconsType.FindString(Language.GetString(StringDecoder.agl("JŰɫͧѳ")))
            End Select

            Select Case My.Settings.mainservice
                Case StringDecoder.agl("Gİ")
                    C_MainService.SelectedIndex = C_MainService.FindString(Language.GetString(StringDecoder.agl("Gİ")))
                Case StringDecoder.agl("Gĳ")
                    C_MainService.SelectedIndex = C_MainService.FindString(Language.GetString(StringDecoder.agl("Gĳ")))
            End Select

            Select Case My.Settings.showtype
                Case "int"
                    C_ShowType.SelectedIndex = C_ShowType.FindString(Language.GetString("SID"))
                Case "hex"
                    C_ShowType.SelectedIndex = C_ShowType.FindString(Language.GetString("hex"))
            End Select

            Select Case My.Settings.sorting
                Case StringDecoder.agl("JŬɬͤ")
                    C_Sorting.SelectedIndex = C_Sorting.FindString(Language.GetString(StringDecoder.agl("JŬɬͤ")))
                Case "dm7025"
                    C_Sorting.SelectedIndex = C_Sorting.FindString(Language.GetString("dm7025"))
                Case "dreambox"
                    C_Sorting.SelectedIndex = C_Sorting.FindString(Language.GetString("dreambox"))
            End Select

            ' On first start the service path is forced to a Picons folder under My Documents
            ' instead of the saved value.
            If My.Settings.firststart = True Then
                TB_ServicePath.Text = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Picons"
                If System.IO.Directory.Exists(TB_ServicePath.Text) Then
                    ' Every subfolder of that folder is deleted recursively, while files lying
                    ' directly in it are kept.
                    Dim deleteservicepaths As String() = System.IO.Directory.GetDirectories(TB_ServicePath.Text)
                    For Each foundservicepath As String In deleteservicepaths
                        System.IO.Directory.Delete(foundservicepath, True)
                    Next
                End If
            Else
                TB_ServicePath.Text = My.Settings.servicepath
            End If

            If My.Settings.channelfilter = True Then
                CB_ServiceFilter.Checked = True
                LB_ServiceTypes.Enabled = True
                TB_ServiceTypes.Enabled = True
            Else
                CB_ServiceFilter.Checked = False
                LB_ServiceTypes.Enabled = False
                TB_ServiceTypes.Enabled = False
            End If
            ' The setting is passed through CBool before the comparison, unlike the other flags.
            If CBool(My.Settings.autoreload) = True Then
                CB_AutoReload.Checked = True
            Else
                CB_AutoReload.Checked = False
            End If

            TB_ServiceTypes.Text = My.Settings.servicetypes
            Select Case My.Settings.mainpicontype
                Case StringDecoder.agl("JŢɯͤ")
                    C_PiconType.SelectedIndex = C_PiconType.FindString(Language.GetString(StringDecoder.agl("JŢɯͤ")))
                Case "Name"
                    C_PiconType.SelectedIndex = C_PiconType.FindString(Language.GetString("Name"))
            End Select

            Select Case My.Settings.mainpiconstyle
                Case StringDecoder.agl("1Ņ")
                    C_PiconStyle.SelectedIndex = C_PiconStyle.FindString(Language.GetString(StringDecoder.agl("1Ņ")))
                Case StringDecoder.agl("JŅ")
                    C_PiconStyle.SelectedIndex = C_PiconStyle.FindString(Language.GetString(StringDecoder.agl("JŅ")))
                Case StringDecoder.agl("QŅ")
                    C_PiconStyle.SelectedIndex = C_PiconStyle.FindString(Language.GetString(StringDecoder.agl("QŅ")))
            End Select
            ' Sizes are written as width, the decoded separator, then height; for example a width
            ' of 220 and a height of 132 produce 220, the separator and 132.
            TB_PiconSize.Text = CStr(My.Settings.piconsize.Width) & StringDecoder.agl(":") & CStr(My.Settings.piconsize.Height)
            Select Case My.Settings.thumbnailstyle
                Case StringDecoder.agl("1Ņ")
                    C_ThumbnailStyle.SelectedIndex = C_ThumbnailStyle.FindString(Language.GetString(StringDecoder.agl("1Ņ")))
                Case StringDecoder.agl("JŅ")
                    C_ThumbnailStyle.SelectedIndex = C_ThumbnailStyle.FindString(Language.GetString(StringDecoder.agl("JŅ")))
                Case StringDecoder.agl("QŅ")
                    C_ThumbnailStyle.SelectedIndex = C_ThumbnailStyle.FindString(Language.GetString(StringDecoder.agl("QŅ")))
            End Select
            TB_SpecialChar.Text = My.Settings.replacechar
            TB_ThumbnailSize.Text = CStr(My.Settings.thumbnailsize.Width) & StringDecoder.agl(":") & CStr(My.Settings.thumbnailsize.Height)
            TB_HDPiconSize.Text = CStr(My.Settings.hdpiconsize.Width) & StringDecoder.agl(":") & CStr(My.Settings.hdpiconsize.Height)
            TB_SDPiconSize.Text = CStr(My.Settings.sdpiconsize.Width) & StringDecoder.agl(":") & CStr(My.Settings.sdpiconsize.Height)
            TB_3DPiconSize.Text = CStr(My.Settings.d3piconsize.Width) & StringDecoder.agl(":") & CStr(My.Settings.d3piconsize.Height)
            If My.Settings.winsymlinks = True Then
                CB_Symlinks.Checked = True
            Else
                CB_Symlinks.Checked = False
            End If
            If My.Settings.symlinktype = True Then
                CB_SymlinksType.Checked = True
            Else
                CB_SymlinksType.Checked = False
            End If
            ' The picon, template and export paths receive the same first-start default as the
            ' service path.
            If My.Settings.firststart = True Then
                TB_PiconPath.Text = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Picons"
            Else
                TB_PiconPath.Text = My.Settings.piconpath
            End If

            If My.Settings.firststart = True Then
                TB_TemplatePath.Text = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Picons"
            Else
                TB_TemplatePath.Text = My.Settings.templatepath
            End If

            If My.Settings.firststart = True Then
                TB_ExportPath.Text = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Picons"
            Else
                TB_ExportPath.Text = My.Settings.exportpath
            End If
            ' Setting SelectionStart to the text length puts the caret after the last character of
            ' each path box.
            TB_ServicePath.SelectionStart = TB_ServicePath.Text.Length
            TB_PiconPath.SelectionStart = TB_PiconPath.Text.Length
            TB_ExportPath.SelectionStart = TB_ExportPath.Text.Length
            TB_TemplatePath.SelectionStart = TB_TemplatePath.Text.Length
            ' Exit Try skips the Catch and leaves the method normally once every control has been
            ' filled.
            Exit Try
        Catch ex As Exception
            ' The full exception text goes to the main form's error log before the user sees the
            ' localized message.
            My.Forms.FormMain.WriteErrorLog("Masterbox_Error", ex.ToString)
            MsgBox(Language.GetString("Settings_Error_Text"), MsgBoxStyle.Critical, Language.GetString(StringDecoder.agl("@Ŷɱͭѳ")))
        End Try
    End Sub
    '#End Region
End Class
