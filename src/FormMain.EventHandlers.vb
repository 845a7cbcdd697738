Imports System.IO

Partial Public Class FormMain
    Inherits Form

    ''' <summary>
    ''' Runs when the channel list selection changes. Each pass of the loop reads the first selected
    ''' item, however many are selected; with nothing selected the body is skipped and the boxes
    ''' keep the previous channel. LoadChannel gets the item's text and Tag, and the S_, F_, T_ and
    ''' P_ values copied below are read after it returns.
    ''' </summary>
    Private Sub LoadChannelDetails(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LV_Channel.SelectedIndexChanged
        'Detailansicht
        For index As Integer = 0 To LV_Channel.SelectedIndices.Count - 1
            LoadChannel(LV_Channel.SelectedItems.Item(0).Text, LV_Channel.SelectedItems.Item(0).Tag)

            TB_Name.Text = S_Name
            TB_Provider.Text = S_Provider
            TB_ServiceType.Text = S_ServiceType
            TB_ServiceID.Text = S_ServiceID
            TB_ServiceIndex.Text = S_ServiceIndex
            TB_Reference.Text = S_Reference

            ' The three flags share one rule: the string "0" ticks the box, and any other value,
            ' Nothing included, clears it.
            Select Case F_Keep
                Case "0"
                    CB_Keep.Checked = True
                Case Else
                    CB_Keep.Checked = False
            End Select

            Select Case F_Hide
                Case "0"
                    CB_Hide.Checked = True
                Case Else
                    CB_Hide.Checked = False
            End Select

            ' Changing PmtCheckBox.Checked raises CheckedChanged, so TogglePidsTab adds or removes
            ' the PIDs tab as a side effect of loading a channel.
            Select Case F_PMT
                Case "0"
                    PmtCheckBox.Checked = True
                Case Else
                    PmtCheckBox.Checked = False
            End Select

            TB_TransponderID.Text = T_TransponderID
            TB_NetworkID.Text = T_NetworkID
            TB_Namespace.Text = LongToHex(T_Namespace)
            TB_Frequency.Text = T_Frequency
            TB_Other.Text = T_Other

            TB_VideoPid.Text = P_Video
            TB_AudioPid.Text = P_Audio
            TB_TeletextPid.Text = P_Teletext
            TB_PCRPid.Text = P_PCR
            TB_AC3Pid.Text = P_AC3
            TB_BitstreamDelay.Text = P_Bitstream
            TB_PCMDelay.Text = P_PCMDelay

            ' Runs last so the picon checks use the S_Name and S_Reference of the channel just
            ' loaded; it returns at once when S_Name is Nothing.
            RefreshPiconSizes()
        Next
    End Sub

    ''' <summary>
    ''' While WorkingUpdate is True the combo box is forced back to ComboSelect, so the provider
    ''' cannot change during an update. Otherwise the new index is remembered for that purpose and
    ''' the channel list is rebuilt for the chosen provider.
    ''' </summary>
    Private Sub OnProviderSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Provider.SelectedIndexChanged
        If WorkingUpdate = True Then
            CB_Provider.SelectedIndex = ComboSelect
        Else
            ComboSelect = CB_Provider.SelectedIndex
            RefreshChannels(CB_Provider.SelectedItem)
        End If
    End Sub

    ''' <summary>
    ''' The Contains test keeps the PIDs page from being added twice; an added page goes to the end
    ''' of the tab row.
    ''' </summary>
    Private Sub TogglePidsTab(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PmtCheckBox.CheckedChanged
        If PmtCheckBox.Checked = True Then
            If TP_Details.TabPages.Contains(PidsTab) = False Then TP_Details.TabPages.Add(PidsTab)
        Else
            TP_Details.TabPages.Remove(PidsTab)
        End If
    End Sub

    ''' <summary>
    ''' The Tag of each large picon box holds the style last shown in it, set by UpdatePiconDisplay,
    ''' so the copy uses the style the user is viewing. A kind of "" means by reference, the value
    ''' the reference handlers below pass.
    ''' </summary>
    Private Sub CopyReferencePiconToName(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P_ToName.Click
        CopyPiconToOtherKind(P_PiconReference.Tag, "")
    End Sub

    Private Sub CopyNamePiconToReference(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P_ToReference.Click
        CopyPiconToOtherKind(P_PiconName.Tag, My.Resources.NAMETYPE)
    End Sub

    ''' <summary>
    ''' The six handlers below each fix a kind, NAMETYPE for by name or "" for by reference, and a
    ''' style, and pass the current channel name or reference to HandlePiconClick. HD pairs with
    ''' TRANSPARENT, SD with BLACK and 3D with WHITEALPHA, the same order RefreshPiconSizes uses.
    ''' </summary>
    Private Sub ClickNamePiconHD(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        HandlePiconClick(e, My.Resources.NAMETYPE, My.Resources.TRANSPARENT, S_Name)
    End Sub

    Private Sub ClickNamePiconSD(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        HandlePiconClick(e, My.Resources.NAMETYPE, My.Resources.BLACK, S_Name)
    End Sub

    Private Sub ClickNamePicon3D(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        HandlePiconClick(e, My.Resources.NAMETYPE, My.Resources.WHITEALPHA, S_Name)
    End Sub

    Private Sub ClickReferencePiconHD(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        HandlePiconClick(e, "", My.Resources.TRANSPARENT, S_Reference)
    End Sub

    Private Sub ClickReferencePiconSD(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        HandlePiconClick(e, "", My.Resources.BLACK, S_Reference)
    End Sub

    Private Sub ClickReferencePicon3D(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        HandlePiconClick(e, "", My.Resources.WHITEALPHA, S_Reference)
    End Sub

    ''' <summary>
    ''' Selected stays -1 when nothing is selected and otherwise becomes the first selected index;
    ''' the edit is applied only in the second case, and to the first selected item.
    ''' </summary>
    Private Sub SaveChannelEdit(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Save.Click
        Dim Selected As Integer = -1
        For index As Integer = 0 To LV_Channel.SelectedIndices.Count - 1
            Selected = LV_Channel.SelectedIndices(0)
        Next
        If Not Selected = -1 Then
            ApplyChannelEdit(LV_Channel.SelectedItems.Item(0).Text, LV_Channel.SelectedItems.Item(0).Tag)
        End If
    End Sub

    ''' <summary>
    ''' The chosen filter, not the file's extension, sets BoxType. lastprofil becomes "local", which
    ''' later sends SaveChannelList down its TSRestore branch, and lastsourcefile is the file
    ''' ShrinkHeightThenReload reloads.
    ''' </summary>
    Private Sub OpenSourceFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_OpenLocal.Click
        With F_Open
            .Title = Language.GetString("title.open")
            .InitialDirectory = Application.StartupPath
            .Filter = "Bouquets TV|*.tv|Bouquets Radio|*.radio"
            .FileName = ""
            Select Case My.Settings.mainservice
                Case "Gİ" : .FilterIndex = 1
                Case "Gĳ" : .FilterIndex = 2
            End Select
            Select Case .ShowDialog()
                Case Windows.Forms.DialogResult.OK
                    Select Case .FilterIndex
                        Case 1 : BoxType = "Gİ"
                        Case 2 : BoxType = "Gĳ"
                    End Select
                    My.Settings.lastsourcefile = .FileName
                    My.Settings.lastprofil = "local"
                    OpenServiceFile(My.Settings.lastsourcefile, False)
                    Me.Text = "PiconManager " + Language.GetString("local")
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Has no Handles clause; it takes the profile name from the clicked menu item's text, and
    ''' DirectCast throws if the sender is of any other type.
    ''' </summary>
    Public Sub OpenFromProfile(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ImportFromFtp(DirectCast(sender, ToolStripMenuItem).Text)
    End Sub

    ''' <summary>
    ''' A local list goes through the progress form's TSRestore mode; any other last profile uses
    ''' SymLink mode, with Profile set to that profile name before the modal dialog opens.
    ''' </summary>
    Private Sub SaveChannelList(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_Save.Click
        If My.Settings.lastprofil = "local" Then
            My.Forms.FormProgress.SelectType = "TSRestore"
            My.Forms.FormProgress.ShowDialog()
        Else
            My.Forms.FormProgress.SelectType = "SymLink"
            Profile = My.Settings.lastprofil
            My.Forms.FormProgress.ShowDialog()
        End If
    End Sub

    Private Sub SaveSourceFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_SaveAsLocal.Click
        With F_Save
            .Title = Language.GetString("title.save")
            .InitialDirectory = Application.StartupPath
            .Filter = "Bouquets TV|*.tv|Bouquets Radio|*.radio"
            ' Same preselection as in OpenSourceFile; both branches of the next Select clear
            ' FileName, so the dialog opens without a proposed name.
            Select Case My.Settings.mainservice
                Case "Gİ" : .FilterIndex = 1
                Case "Gĳ" : .FilterIndex = 2
            End Select
            Select Case .FilterIndex
                Case 1 : .FileName = ""
                Case Else : .FileName = ""
            End Select
            Select Case .ShowDialog()
                Case Windows.Forms.DialogResult.OK
                    ' On OK, Profile is taken from the profile setting and the progress form runs
                    ' in TSRestore mode, the same mode as a local save.
                    Profile = My.Settings.profile
                    My.Forms.FormProgress.SelectType = "TSRestore"
                    My.Forms.FormProgress.ShowDialog()
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Like the remote branch of SaveChannelList, but the profile named on the clicked menu item is
    ''' used instead of the last one, and lastprofil is left unchanged.
    ''' </summary>
    Public Sub SaveToProfile(ByVal sender As System.Object, ByVal e As System.EventArgs)
        My.Forms.FormProgress.SelectType = "SymLink"
        Profile = DirectCast(sender, ToolStripMenuItem).Text
        My.Forms.FormProgress.ShowDialog()
    End Sub

    ''' <summary>
    ''' My.Forms keeps one default instance of FormSelect, so each handler sets SelectType right
    ''' before ShowDialog; otherwise the mode from the previous opening would carry over.
    ''' </summary>
    Private Sub ShowSelectFormExportLocal(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_ExportLocal.Click
        My.Forms.FormSelect.SelectType = "TCLBackup"
        My.Forms.FormSelect.ShowDialog()
    End Sub

    Public Sub ShowSelectFormExportProfile(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The profile is loaded before the dialog opens so its host, paths and login are in the
        ' public fields. The Boolean result is not looked at; an unknown name leaves the fields
        ' from the last profile loaded.
        LoadNetworkProfile(DirectCast(sender, ToolStripMenuItem).Text)
        My.Forms.FormSelect.SelectType = "TCLBilder"
        My.Forms.FormSelect.ShowDialog()
    End Sub

    Private Sub ShowSelectFormImportLocal(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_ImportLocal.Click
        Select Case F_Import.ShowDialog()
            Case Windows.Forms.DialogResult.OK
                My.Forms.FormSelect.SelectType = "TCLIcons"
                Select Case My.Forms.FormSelect.ShowDialog
                End Select
        End Select
    End Sub

    Public Sub ShowSelectFormImportProfile(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoadNetworkProfile(DirectCast(sender, ToolStripMenuItem).Text)
        My.Forms.FormSelect.SelectType = "TCLLogos"
        My.Forms.FormSelect.ShowDialog()
    End Sub

    ''' <summary>
    ''' The maintenance items below differ only in the SelectType string they hand to FormSelect.
    ''' </summary>
    Private Sub ShowSelectFormCheckPicons(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_CheckPicons.Click
        My.Forms.FormSelect.SelectType = "Check"
        My.Forms.FormSelect.ShowDialog()
    End Sub

    Private Sub ShowSelectFormCheckUnused(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_CheckUnusedPicons.Click
        My.Forms.FormSelect.SelectType = "ImportE1"
        My.Forms.FormSelect.ShowDialog()
    End Sub

    Private Sub ShowSelectFormRestoreUnused(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_RestoreUnusedPicons.Click
        My.Forms.FormSelect.SelectType = "ImportFTP"
        My.Forms.FormSelect.ShowDialog()
    End Sub

    Private Sub ShowSelectFormDeleteUnused(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_DeleteUnusedPicons.Click
        My.Forms.FormSelect.SelectType = "ImportClean"
        My.Forms.FormSelect.ShowDialog()
    End Sub

    Private Sub ShowSelectFormCheckSymlinks(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_CheckSymlinks.Click
        My.Forms.FormSelect.SelectType = "ImportTCL"
        My.Forms.FormSelect.ShowDialog()
    End Sub

    Private Sub ShowSelectFormCreatePicons(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_CreatePicons.Click
        My.Forms.FormSelect.SelectType = "ImportTuxbox"
        My.Forms.FormSelect.ShowDialog()
    End Sub

    Private Sub ShowConvertForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_ConvertPicons.Click
        My.Forms.FormConvert.ShowDialog()
    End Sub

    Private Sub ShowBouquetForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_BouquetSort.Click
        My.Forms.FormBouquet.ShowDialog()
    End Sub

    Private Sub ShowFormatForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_FormatChange.Click
        My.Forms.FormFormat.ShowDialog()
    End Sub

    ''' <summary>
    ''' ShowForm is set before the fade-out timer starts, so the value is in place at its first
    ''' tick; the tray's Options item does the same.
    ''' </summary>
    Private Sub FadeOutToOptions(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_SettingEdit.Click
        ShowForm = "FormOptions"
        TI_FadeOut.Enabled = True
    End Sub

    Private Sub ResetSettingsAndRestart(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_SettingDelete.Click
        ' Order matters: Reset restores defaults, settingreset is set afterwards so the reset does
        ' not wipe it, and Save writes both to disk before Application.Restart starts a new
        ' instance.
        My.Settings.Reset()
        My.Settings.settingreset = True
        My.Settings.Save()
        MsgBox(Language.GetString("mi.settingdelete.message").Replace(vbNewLine, ""), MsgBoxStyle.Information, Language.GetString("mi.settingdelete.title"))
        Application.Restart()
    End Sub

    Private Sub ImportSettingsFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_SettingImport.Click
        With S_Open
            .Title = Language.GetString("mi.settingimport.title")
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\"
            .Filter = Language.GetString("backup") + "|*.config"
            .FileName = Language.GetString("backup") + ".config"
            Select Case .ShowDialog()
                Case Windows.Forms.DialogResult.OK
                    ' The PerUserRoamingAndLocal level gives the path of the per-user config file
                    ' where My.Settings keeps user-scoped values; that file is overwritten with
                    ' the restored copy and the restart makes the new instance read it.
                    Dim config As System.Configuration.Configuration = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.PerUserRoamingAndLocal)
                    ' The decrypted text goes to a separate file that is copied over the config
                    ' and then deleted; the key argument and 16 match the ones ExportSettingsFile
                    ' passes to EncryptFile.
                    Dim RestoredFile As String = DecryptFileToXml(.FileName, "SETTINGS_BACKUP_KEY", 16)
                    File.Copy(RestoredFile, config.FilePath, True)
                    If File.Exists(RestoredFile) = True Then File.Delete(RestoredFile)
                    MsgBox(Language.GetString("").Replace(vbNewLine, ""), MsgBoxStyle.Information, Language.GetString("mi.settingimport.title"))
                    Application.Restart()
            End Select
        End With
    End Sub

    Private Sub ExportSettingsFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_SettingExport.Click
        With S_Save
            .Title = Language.GetString("mi.settingexport.title")
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\"
            .Filter = Language.GetString("backup") + "|*.config"
            .FileName = Language.GetString("backup") + ".config"
            Select Case .ShowDialog()
                Case Windows.Forms.DialogResult.OK
                    Dim config As System.Configuration.Configuration = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.PerUserRoamingAndLocal)
                    ' The config file on disk is encrypted into a separate file, copied to the
                    ' chosen name with overwrite, and that separate file is then removed.
                    Dim BackupFile As String = EncryptFile(config.FilePath, "SETTINGS_BACKUP_KEY", 16)
                    File.Copy(BackupFile, .FileName, True)
                    If File.Exists(BackupFile) = True Then File.Delete(BackupFile)
                    MsgBox(Language.GetString("").Replace(vbNewLine, ""), MsgBoxStyle.Information, Language.GetString("mi.settingexport.title"))
            End Select
        End With
    End Sub

    Private Sub CloseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_Close.Click
        Me.Close()
    End Sub

    Private Sub FadeOutToAbout(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_About.Click
        ShowForm = "FormAbout"
        TI_FadeOut.Enabled = True
    End Sub

    ''' <summary>
    ''' Adds a PNG as a copy for the style and kind in PiconStyle and PiconType; HandlePiconClick
    ''' sets both on the right-click that opened this menu.
    ''' </summary>
    Private Sub AddPicon(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_Add.Click
        With F_Open
            .Title = Language.GetString("add.title")
            .InitialDirectory = My.Settings.piconpath
            .Filter = "PNG-Bild|*.png"
            .FileName = ""
            Select Case .ShowDialog()
                Case Windows.Forms.DialogResult.OK
                    ImportPicture(.FileName, PiconStyle, PiconType, False)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Same dialog as AddPicon, but ImportPicture gets asLink True, so the symlink list also
    ''' records the chosen file.
    ''' </summary>
    Private Sub AddPiconAsLink(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_AddLink.Click
        With F_Open
            .Title = Language.GetString("add.title")
            .InitialDirectory = My.Settings.piconpath
            .Filter = "PNG-Bild|*.png"
            .FileName = ""
            Select Case .ShowDialog()
                Case Windows.Forms.DialogResult.OK
                    ImportPicture(.FileName, PiconStyle, PiconType, True)
            End Select
        End With
    End Sub

    Private Sub DeletePicon(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_Delete.Click
        Dim PiconItem As String = String.Empty
        ' PiconType picks the channel name or reference. In Visual Basic a Nothing string equals
        ' "", so before any right-click the reference branch is taken.
        Select Case PiconType
            Case My.Resources.NAMETYPE
                PiconItem = S_Name
            Case ""
                PiconItem = S_Reference
        End Select
        RemovePicture(PiconItem, PiconStyle, PiconType)
    End Sub

    Private Sub ShowOrHideFromTray(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CM_Show.Click
        ' A fully opaque window fades out with ShowForm empty; any lower opacity, such as a hidden
        ' window, fades back in as the main form.
        Select Case Me.Opacity
            Case 1
                ShowForm = ""
                TI_FadeOut.Enabled = True
            Case Else
                ShowForm = "Main"
                TI_FadeIn.Enabled = True
        End Select
    End Sub

    Private Sub FadeOutToOptionsFromTray(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CM_Options.Click
        ShowForm = "FormOptions"
        TI_FadeOut.Enabled = True
    End Sub

    Private Sub ExitClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CM_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Grows the form 20 pixels per tick and clamps to 475: from 431 the ticks give 451, 471, then
    ''' 491, which is cut to 475 and stops the timer.
    ''' </summary>
    Private Sub ExpandHeightStep(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TI_Open.Tick
        Me.Height = Me.Height + 20
        Select Case Me.Height
            Case Is >= 475 : Me.Height = 475 : TI_Open.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' With formeffect on, the form shrinks 20 pixels per tick; with it off, the first tick jumps
    ''' straight to the collapsed height. That height is 51 plus the caption height, for example 74
    ''' with a 23-pixel caption.
    ''' </summary>
    Private Sub ShrinkHeightThenReload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TI_Close.Tick
        If My.Settings.formeffect = True Then
            Me.Height = Me.Height - 20
        Else : Me.Height = 51 + SystemInformation.CaptionHeight
        End If
        Select Case Me.Height
            ' At the floor the timer is stopped before LoadServiceData runs, so the last source
            ' file is reloaded once.
            Case Is <= 51 + SystemInformation.CaptionHeight : Me.Height = 51 + SystemInformation.CaptionHeight : TI_Close.Enabled = False : LoadServiceData(My.Settings.lastsourcefile, True)
        End Select
    End Sub

    Private Sub FadeInWindow(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TI_FadeIn.Tick
        CM_Show.Text = Language.GetString("cm.hide")
        CM_Show.Image = My.Resources.Hide
        Me.Activate()
        ' Opacity rises 0.05 per tick, about 20 ticks from 0, or jumps to 1 without the effect;
        ' Form.Opacity keeps values within 0 to 1, and reaching 1 stops the timer.
        If My.Settings.formeffect = True Then
            Me.Opacity += 0.05
        Else : Me.Opacity = 1
        End If
        Select Case Me.Opacity
            Case 1 : TI_FadeIn.Enabled = False
        End Select
    End Sub
End Class
