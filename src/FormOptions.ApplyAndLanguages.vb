Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Reflection
Imports System.Resources

Partial Public Class FormOptions
    Inherits Form

#Region "Save"
    ''' <summary>
    ''' Copies every options control into My.Settings, creates missing folders, and saves once near
    ''' the end. Any exception jumps to the Catch, which skips the rest, including Save and the
    ''' restart prompt.
    ''' </summary>
    Public Sub ApplySettings()
        Try
            ' Languages and the C_Language items are filled together by LoadLanguages, so
            ' SelectedIndex picks the matching Languages entry. With no selection the index is -1,
            ' Item throws, and the Catch runs.
            My.Settings.languagefile = Application.StartupPath & StringDecoder.Decode("") & Path.GetFileName(Languages.Item(C_Language.SelectedIndex))
            ' Stored as typed. ValidateListDelete flags a bad entry on LostFocus, but nothing here
            ' blocks saving it.
            My.Settings.listdelete = TB_ListDelete.Text
            If CB_FormEffects.Checked = True Then
                My.Settings.formeffect = True
            Else
                My.Settings.formeffect = False
            End If
            If CB_AutoLoad.Checked = True Then
                My.Settings.autoload = True
            Else
                My.Settings.autoload = False
            End If
            If CB_TelnetUser.Checked = True Then
                My.Settings.telnetlogin = True
            Else
                My.Settings.telnetlogin = False
            End If
            If CB_TelnetPassword.Checked = True Then
                My.Settings.telnetlogin2 = True
            Else
                My.Settings.telnetlogin2 = False
            End If
            My.Settings.telnetpassword = TB_TelnetPassword.Text
            My.Settings.telnetuser = TB_TelnetUser.Text
            ' The telnet port and the two delay values are copied straight from their text boxes.
            ' The command delay is the only one with a LostFocus validator here.
            My.Settings.telnetport = TB_TelnetPort.Text
            My.Settings.telnetconnect = TB_LoginDelay.Text
            My.Settings.telnetcommand = TB_CommandDelay.Text

            ' The network profile is saved before the combo-box settings. If it throws, nothing
            ' after this line is applied.
            SaveNetworkProfile()

            ' Each combo shows localised text, but the setting stores the key. Every case compares
            ' the displayed text with Language.GetString(key) and stores the key, so saved values
            ' stay the same whatever the UI language. Text matching no case leaves the old setting
            ' unchanged.
            Select Case C_MainService.Text
                Case Language.GetString(StringDecoder.Decode("Gİ"))
                    My.Settings.mainservice = StringDecoder.Decode("Gİ")
                Case Language.GetString(StringDecoder.Decode("Gĳ"))
                    My.Settings.mainservice = StringDecoder.Decode("Gĳ")
            End Select

            Select Case C_ShowType.Text
                Case Language.GetString(StringDecoder.Decode(""))
                    My.Settings.showtype = StringDecoder.Decode("")
                Case Language.GetString(StringDecoder.Decode(""))
                    My.Settings.showtype = StringDecoder.Decode("")
            End Select
            Select Case C_Sorting.Text
                Case Language.GetString(StringDecoder.Decode(""))
                    My.Settings.sorting = StringDecoder.Decode("")
                Case Language.GetString(StringDecoder.Decode(""))
                    My.Settings.sorting = StringDecoder.Decode("")
                Case Language.GetString(StringDecoder.Decode("JŬɬͤ"))
                    My.Settings.sorting = StringDecoder.Decode("JŬɬͤ")
            End Select

            My.Settings.servicepath = TB_ServicePath.Text
            If Directory.Exists(My.Settings.servicepath) = False Then Directory.CreateDirectory(My.Settings.servicepath)
            If CB_ServiceFilter.Checked = True Then
                My.Settings.channelfilter = True
            Else
                My.Settings.channelfilter = False
            End If
            My.Settings.servicetypes = TB_ServiceTypes.Text
            If CB_AutoReload.Checked = True Then
                My.Settings.autoreload = True
            Else
                My.Settings.autoreload = False
            End If

            Select Case C_PiconType.Text
                Case Language.GetString(StringDecoder.Decode("JŢɯͤ"))
                    My.Settings.mainpicontype = StringDecoder.Decode("JŢɯͤ")
                Case Language.GetString(StringDecoder.Decode(""))
                    My.Settings.mainpicontype = StringDecoder.Decode("")
            End Select

            Select Case C_PiconStyle.Text
                Case Language.GetString(StringDecoder.Decode("JŅ"))
                    My.Settings.mainpiconstyle = StringDecoder.Decode("JŅ")
                Case Language.GetString(StringDecoder.Decode("1Ņ"))
                    My.Settings.mainpiconstyle = StringDecoder.Decode("1Ņ")
                Case Language.GetString(StringDecoder.Decode("QŅ"))
                    My.Settings.mainpiconstyle = StringDecoder.Decode("QŅ")
            End Select
            ' Sizes are entered as "W:H". For "220:132" the split yields "220" and "132", and
            ' these convert implicitly to Size(220, 132). Text without a colon makes SizeParts(1)
            ' throw, and the Catch skips the remaining settings and the Save.
            Dim SizeParts() As String = TB_PiconSize.Text.Split(":"c)
            My.Settings.piconsize = New Size(SizeParts(0), SizeParts(1))
            My.Settings.replacechar = TB_SpecialChar.Text
            Select Case C_ThumbnailStyle.Text
                Case Language.GetString(StringDecoder.Decode("JŅ"))
                    My.Settings.thumbnailstyle = StringDecoder.Decode("JŅ")
                Case Language.GetString(StringDecoder.Decode("1Ņ"))
                    My.Settings.thumbnailstyle = StringDecoder.Decode("1Ņ")
                Case Language.GetString(StringDecoder.Decode("QŅ"))
                    My.Settings.thumbnailstyle = StringDecoder.Decode("QŅ")
            End Select
            SizeParts = TB_ThumbnailSize.Text.Split(":"c)
            My.Settings.thumbnailsize = New Size(SizeParts(0), SizeParts(1))
            My.Settings.piconpath = TB_PiconPath.Text
            My.Settings.exportpath = TB_ExportPath.Text
            My.Settings.templatepath = TB_TemplatePath.Text
            ' Missing picon and export folders are created. The template path is stored but no
            ' folder is created for it.
            If Directory.Exists(My.Settings.piconpath) = False Then Directory.CreateDirectory(My.Settings.piconpath)
            If Directory.Exists(My.Settings.exportpath) = False Then Directory.CreateDirectory(My.Settings.exportpath)
            SizeParts = TB_HDPiconSize.Text.Split(":"c)
            My.Settings.hdpiconsize = New Size(SizeParts(0), SizeParts(1))
            SizeParts = TB_SDPiconSize.Text.Split(":"c)
            My.Settings.sdpiconsize = New Size(SizeParts(0), SizeParts(1))
            SizeParts = TB_3DPiconSize.Text.Split(":"c)
            My.Settings.d3piconsize = New Size(SizeParts(0), SizeParts(1))
            If CB_Symlinks.Checked = True Then
                My.Settings.winsymlinks = True
            Else
                My.Settings.winsymlinks = False
            End If
            If CB_SymlinksType.Checked = True Then
                My.Settings.symlinktype = True
            Else
                My.Settings.symlinktype = False
            End If
            ' The first-start flag is cleared before Save, so this single Save persists it
            ' together with every value assigned above.
            With My.Settings
                If .firststart = True Then .firststart = False
                .Save()
            End With
            ' Restart is set by the change handlers in the field-validation code whenever a value
            ' that needs a restart differs from its stored setting.
            If Restart Then
                If MsgBox(Language.GetString(StringDecoder.Decode("")), MsgBoxStyle.Information, Language.GetString(StringDecoder.Decode(""))) = MsgBoxResult.Ok Then
                    My.Settings.restart = True
                    My.Settings.Save()
                    ' The tray icon is disposed before restarting so it does not stay in the
                    ' notification area after this process ends.
                    My.Forms.FormMain.NI_Tray.Dispose()
                    Application.Restart()
                End If
            End If
        Catch ex As Exception
            ' The failure is logged and reported, and the form stays open. Values assigned before
            ' the exception remain in My.Settings but were not saved by this call.
            My.Forms.FormMain.WriteErrorLog(StringDecoder.Decode(""), ex.ToString)
            MsgBox(Language.GetString(StringDecoder.Decode("")), MsgBoxStyle.Critical, Language.GetString(StringDecoder.Decode("@Ŷɱͭѳ")))
        End Try
    End Sub
#End Region

#Region "Language"
    ''' <summary>
    ''' Decrypts one language file into a temporary assembly. The file layout is ivLength bytes of
    ''' IV followed by Rijndael ciphertext. The key is the MD5 hash of the key string. On success,
    ''' tmpLanguage holds a ResourceManager over the decrypted assembly and a path is appended to
    ''' Languages. Every exception is swallowed, so a file that fails simply adds nothing.
    ''' </summary>
    Private Sub DecryptLanguageFile(ByVal fileName As String, ByVal key As String, ByVal ivLength As Integer)
        Try
            Dim RijndaelAlg As RijndaelManaged = New RijndaelManaged
            Dim HashProvider As MD5CryptoServiceProvider = New MD5CryptoServiceProvider
            ' MD5 always yields 16 bytes, so the Rijndael key is 128 bits whatever the key
            ' string's length.
            Dim HashBytes() As Byte = HashProvider.ComputeHash(Encoding.UTF8.GetBytes(key))
            Dim InStream As FileStream = New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.Read)
            Dim DecFilename As String = Path.GetTempFileName
            Dim OutStream As FileStream = New FileStream(DecFilename, FileMode.Create, FileAccess.Write, FileShare.None)
            ' VB array bounds are upper bounds, so IV(ivLength - 1) holds exactly ivLength bytes.
            ' LoadLanguages passes 16, which matches RijndaelManaged's default 128-bit block size.
            ' An IV of any other length is rejected by the IV setter.
            Dim IV(ivLength - 1) As Byte
            HashProvider.Clear()
            ' Reading the IV first leaves InStream positioned at the first ciphertext byte. The
            ' CryptoStream created below then starts decrypting there.
            InStream.Read(IV, 0, ivLength)
            RijndaelAlg.IV = IV
            RijndaelAlg.Key = HashBytes
            Dim DecStream As CryptoStream = New CryptoStream(InStream, RijndaelAlg.CreateDecryptor, _
            CryptoStreamMode.Read)
            ' With the upper-bound rule the buffer is one byte longer than the ciphertext. For a
            ' 1040-byte file and a 16-byte IV, the buffer holds 1025 bytes for 1024 bytes of
            ' ciphertext.
            Dim FileContent(InStream.Length - ivLength) As Byte
            ' Only the count returned by this one Read is written. Because the decryptor strips
            ' padding, that count is normally smaller than the ciphertext length.
            OutStream.Write(FileContent, 0, DecStream.Read(FileContent, 0, (FileContent.Length)))
            OutStream.Close()
            InStream.Close()
            DecStream.Close()
            RijndaelAlg.Clear()
            ' tmpLanguage is shared with LoadLanguages, which reads it immediately after each
            ' call. A failed call leaves it pointing at the previously loaded language.
            tmpLanguage = New ResourceManager(StringDecoder.Decode(""), Assembly.LoadFile(DecFilename))
            ' The stored path is the startup path plus a file name read from the language's own
            ' resources. ApplySettings later keeps only the file-name part of this path.
            Languages.Add(Application.StartupPath & StringDecoder.Decode("") & tmpLanguage.GetString(StringDecoder.Decode("")))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Works in two passes. The first decrypts every matching file in the folder, and each success
    ''' appends a path to Languages. The second decrypts each of those paths again to reload
    ''' tmpLanguage, then adds that language's image and name to C_Language.
    ''' </summary>
    Private Sub LoadLanguages()
        Try
            C_Language.Items.Clear()
            C_Language.ImageList.Images.Clear()
            Languages.Clear()
            For Each File As String In Directory.GetFiles(Application.StartupPath & StringDecoder.Decode(""), StringDecoder.Decode("/Īɧͣѵ"))
                ' Every language file uses the same key string and a 16-byte IV.
                DecryptLanguageFile(File, StringDecoder.Decode("vŬɤͭ"), 16)
            Next
            ' The loop bound is evaluated once. Although each DecryptLanguageFile call appends
            ' another path, only the entries from the first pass are visited, and item index i
            ' matches Languages index i.
            For i As Integer = 0 To Languages.Count - 1
                DecryptLanguageFile(Languages.Item(i), StringDecoder.Decode("vŬɤͭ"), 16)
                ' Calls an image-collection method chosen by name, passing an image taken from the
                ' language resources. Images are added in the same order as the combo items.
                CallByName(C_Language.ImageList.Images, StringDecoder.Decode("BŦɥ"), CallType.Method, StringDecoder.Decode(""), tmpLanguage.GetObject(tmpLanguage.GetString(StringDecoder.Decode(""))))
                ' Each item carries its Languages index i, which lets ApplySettings map the
                ' selection back to a path.
                C_Language.Items.Add(New ImageItem(tmpLanguage.GetString(StringDecoder.Decode("")), i))
            Next
            ' FindString matches a case-insensitive prefix and returns -1 when nothing matches,
            ' which leaves the combo with no selection.
            C_Language.SelectedIndex = C_Language.FindString(Language.GetString(StringDecoder.Decode("")))
        Catch ex As Exception
            My.Forms.FormMain.WriteErrorLog(StringDecoder.Decode(""), ex.ToString)
            MsgBox(Language.GetString(StringDecoder.Decode("")), MsgBoxStyle.Critical, Language.GetString(StringDecoder.Decode("@Ŷɱͭѳ")))
        End Try
    End Sub
#End Region

#Region "Language"
    ''' <summary>
    ''' Clears every combo box first, so repeated calls rebuild the lists instead of appending
    ''' duplicates. It then refills all captions and items from the ResourceManager shared with
    ''' FormMain.
    ''' </summary>
    Public Sub LocalizeUi()
        C_MainService.Items.Clear()
        C_PiconStyle.Items.Clear()
        C_PiconType.Items.Clear()
        C_ThumbnailStyle.Items.Clear()
        C_PiconsType.Items.Clear()
        C_BoxType.Items.Clear()
        C_ShowType.Items.Clear()
        C_Sorting.Items.Clear()
        C_BoxTypeSoftware.Items.Clear()
        ' The form takes FormMain's ResourceManager before any lookup below, so both forms always
        ' show the same language.
        Language = My.Forms.FormMain.Language
        Me.Text = Language.GetString(StringDecoder.Decode(""))
        TAB_General.Text = Language.GetString(StringDecoder.Decode(""))
        GB_General.Text = Language.GetString(StringDecoder.Decode(""))
        LB_Language.Text = Language.GetString(StringDecoder.Decode(""))
        LB_ListDelete.Text = Language.GetString(StringDecoder.Decode(""))
        LB_MoreListDelete.Text = Language.GetString(StringDecoder.Decode(""))
        CB_AutoLoad.Text = Language.GetString(StringDecoder.Decode(""))
        CB_FormEffects.Text = Language.GetString(StringDecoder.Decode(""))
        GB_Telnet.Text = Language.GetString(StringDecoder.Decode(""))
        LB_TelnetUser.Text = Language.GetString(StringDecoder.Decode(""))
        LB_TelnetPassword.Text = Language.GetString(StringDecoder.Decode(""))
        LB_TelnetPort.Text = Language.GetString(StringDecoder.Decode(""))
        LB_TelnetDefaultPort.Text = Language.GetString(StringDecoder.Decode(""))
        LB_LoginDelay.Text = Language.GetString(StringDecoder.Decode(""))
        LB_CommandDelay.Text = Language.GetString(StringDecoder.Decode(""))
        LB_LoginMS.Text = Language.GetString(StringDecoder.Decode("OŒ"))
        LB_CommandMS.Text = Language.GetString(StringDecoder.Decode("OŒ"))
        TAB_Profil.Text = Language.GetString(StringDecoder.Decode(""))
        LB_Profile.Text = Language.GetString(StringDecoder.Decode(""))
        GB_Network.Text = Language.GetString(StringDecoder.Decode(""))
        GB_NetworkDetails.Text = Language.GetString(StringDecoder.Decode(""))
        GB_NetworkPicons.Text = Language.GetString(StringDecoder.Decode(""))
        GB_NetworkType.Text = Language.GetString(StringDecoder.Decode("Pźɲͤ"))
        IpLabel.Text = Language.GetString(StringDecoder.Decode("Kő"))
        LB_Port.Text = Language.GetString(StringDecoder.Decode("TŬɰ͵"))
        LB_UserName.Text = Language.GetString(StringDecoder.Decode(""))
        LB_Password.Text = Language.GetString(StringDecoder.Decode(""))
        LB_BoxType.Text = Language.GetString(StringDecoder.Decode(""))
        LB_ServicesPath.Text = Language.GetString(StringDecoder.Decode(""))
        LB_BonquetPath.Text = Language.GetString(StringDecoder.Decode(""))
        LB_PiconsType.Text = Language.GetString(StringDecoder.Decode(""))
        LB_PiconsPath.Text = Language.GetString(StringDecoder.Decode(""))
        RB_Active.Text = Language.GetString(StringDecoder.Decode(""))
        RB_Passive.Text = Language.GetString(StringDecoder.Decode(""))
        B_FTPCheck.Text = Language.GetString(StringDecoder.Decode(""))
        ' These two items are the localised text of the two service keys, each passed through a
        ' text replacement before it is added.
        C_BoxTypeSoftware.Items.Add(Language.GetString(StringDecoder.Decode("Gİ")).Replace(StringDecoder.Decode(""), StringDecoder.Decode("")))
        C_BoxTypeSoftware.Items.Add(Language.GetString(StringDecoder.Decode("Gĳ")).Replace(StringDecoder.Decode(""), StringDecoder.Decode("")))
        C_BoxType.Items.Add(Language.GetString(StringDecoder.Decode("")))
        C_BoxType.Items.Add(Language.GetString(StringDecoder.Decode("")))
        C_BoxType.Items.Add(Language.GetString(StringDecoder.Decode("")))
        C_BoxType.Items.Add(Language.GetString(StringDecoder.Decode("@Ķɂͮѭ")))
        C_BoxType.Items.Add(Language.GetString(StringDecoder.Decode("JŰɫͧѳ")))
        C_PiconsType.Items.Add(Language.GetString(StringDecoder.Decode("VőɃ")))
        C_PiconsType.Items.Add(Language.GetString(StringDecoder.Decode("Cňɂ͑щ")))
        C_PiconsType.Items.Add(Language.GetString(StringDecoder.Decode("AŇ")))
        C_PiconsType.Items.Add(Language.GetString(StringDecoder.Decode("KņɅ")))
        C_PiconsType.Items.Add(Language.GetString(StringDecoder.Decode("JŰɫͧѳ")))
        TAB_Services.Text = Language.GetString(StringDecoder.Decode(""))
        GB_Services.Text = Language.GetString(StringDecoder.Decode(""))
        LB_MainService.Text = Language.GetString(StringDecoder.Decode(""))
        LB_ShowType.Text = Language.GetString(StringDecoder.Decode(""))
        LB_Sorting.Text = Language.GetString(StringDecoder.Decode(""))
        LB_ServicePath.Text = Language.GetString(StringDecoder.Decode(""))
        B_ServicePath.Text = Language.GetString(StringDecoder.Decode(""))
        CB_ServiceFilter.Text = Language.GetString(StringDecoder.Decode(""))
        LB_ServiceTypes.Text = Language.GetString(StringDecoder.Decode(""))
        ' These items are the same localised strings that ApplySettings compares against, so the
        ' Select Case there can map the chosen text back to its key. Item order does not matter
        ' for that mapping, only the text.
        C_MainService.Items.Add(Language.GetString(StringDecoder.Decode("Gİ")))
        C_MainService.Items.Add(Language.GetString(StringDecoder.Decode("Gĳ")))
        C_ShowType.Items.Add(Language.GetString(StringDecoder.Decode("")))
        C_ShowType.Items.Add(Language.GetString(StringDecoder.Decode("")))
        C_Sorting.Items.Add(Language.GetString(StringDecoder.Decode("")))
        C_Sorting.Items.Add(Language.GetString(StringDecoder.Decode("")))
        C_Sorting.Items.Add(Language.GetString(StringDecoder.Decode("JŬɬͤ")))
        CB_AutoReload.Text = Language.GetString(StringDecoder.Decode(""))
        TAB_Picons.Text = Language.GetString(StringDecoder.Decode(""))
        GB_Picons.Text = Language.GetString(StringDecoder.Decode(""))
        LB_PiconType.Text = Language.GetString(StringDecoder.Decode(""))
        LB_PiconStyle.Text = Language.GetString(StringDecoder.Decode(""))
        LB_ThumbnailStyle.Text = Language.GetString(StringDecoder.Decode(""))
        LB_PiconSize.Text = Language.GetString(StringDecoder.Decode(""))
        LB_ThumbnailSize.Text = Language.GetString(StringDecoder.Decode(""))
        LB_ExportPath.Text = Language.GetString(StringDecoder.Decode(""))
        LB_PiconPath.Text = Language.GetString(StringDecoder.Decode(""))
        LB_SpecialChar.Text = Language.GetString(StringDecoder.Decode(""))
        LB_SpecialCharDesc.Text = Language.GetString(StringDecoder.Decode(""))
        B_ExportPath.Text = Language.GetString(StringDecoder.Decode(""))
        B_PiconPath.Text = Language.GetString(StringDecoder.Decode(""))
        B_TemplatePath.Text = Language.GetString(StringDecoder.Decode(""))
        CB_Symlinks.Text = Language.GetString(StringDecoder.Decode(""))
        CB_SymlinksType.Text = Language.GetString(StringDecoder.Decode(""))
        GB_PiconSize.Text = Language.GetString(StringDecoder.Decode(""))
        ' Each size label joins a style name, a separator and a common suffix, so the three labels
        ' differ only in their style name.
        LB_HDPiconSize.Text = Language.GetString(StringDecoder.Decode("JŅ")) & StringDecoder.Decode("!") & Language.GetString(StringDecoder.Decode(""))
        LB_SDPiconSize.Text = Language.GetString(StringDecoder.Decode("QŅ")) & StringDecoder.Decode("!") & Language.GetString(StringDecoder.Decode(""))
        LB_3DPiconSize.Text = Language.GetString(StringDecoder.Decode("1Ņ")) & StringDecoder.Decode("!") & Language.GetString(StringDecoder.Decode(""))
        C_PiconType.Items.Add(Language.GetString(StringDecoder.Decode("JŢɯͤ")))
        C_PiconType.Items.Add(Language.GetString(StringDecoder.Decode("")))
        ' The picon style and thumbnail style lists are filled in a different order from the
        ' Select Case in ApplySettings. This is harmless because the mapping compares text, not
        ' position.
        C_PiconStyle.Items.Add(Language.GetString(StringDecoder.Decode("1Ņ")))
        C_PiconStyle.Items.Add(Language.GetString(StringDecoder.Decode("JŅ")))
        C_PiconStyle.Items.Add(Language.GetString(StringDecoder.Decode("QŅ")))
        C_ThumbnailStyle.Items.Add(Language.GetString(StringDecoder.Decode("1Ņ")))
        C_ThumbnailStyle.Items.Add(Language.GetString(StringDecoder.Decode("JŅ")))
        C_ThumbnailStyle.Items.Add(Language.GetString(StringDecoder.Decode("QŅ")))
        B_Save.Text = Language.GetString(StringDecoder.Decode("WŢɴͤ"))
    End Sub
#End Region

End Class
