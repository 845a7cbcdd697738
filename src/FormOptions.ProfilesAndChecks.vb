Imports System.IO
Imports System.Resources
Imports System.Text.RegularExpressions
Imports App.Parsing

Partial Public Class FormOptions
    Inherits System.Windows.Forms.Form

#Region "Function and Subs"
    ''' <summary>
    ''' Holds the shared profile routines and input checks of the options form together with the
    ''' handlers for its buttons, path boxes and numeric fields. Profiles are comma-split lines in
    ''' the settings list: LoadNetworkProfile reads one into shared fields, UpdateBoxTypeControls
    ''' shows them, and SaveNetworkProfile writes the controls back by field position. Path text
    ''' changes update Restart. LostFocus checks on numeric boxes set TBError and TBErrorName, which
    ''' the closing handler reads to refuse closing. Changing the language reloads every setting, so
    ''' unsaved edits in the form are replaced by the saved values.
    ''' </summary>
    Public Sub OpenLanguageFile(ByVal LanguageFile As String)
        My.Forms.FormMain.LoadLanguage(LanguageFile, StringDecoder.Decode("vŬɤͭ"), 16)
        LocalizeUi()
        ' LoadSettings runs after LocalizeUi because it finds combo entries by their localized
        ' text.
        LoadSettings()

        ' Only other forms that are currently visible are re-translated; hidden ones keep their
        ' old texts.
        If My.Forms.FormMain.Visible = True Then My.Forms.FormMain.ApplyMenuTexts()
        If My.Forms.FormLog.Visible = True Then My.Forms.FormLog.ApplyLanguageText()
        If My.Forms.FormSelect.Visible = True Then My.Forms.FormSelect.ApplyLanguage()
    End Sub
    Public Sub LoadNetworkProfile(ByVal Name As String)
        Try
            ' Every entry is checked and nothing stops the loop early, so when two entries share a
            ' name the last one wins.
            For i = 0 To My.Settings.networkprofiles.Count - 1
                Dim StringSplit() As String = My.Settings.networkprofiles(i).Split(",")
                ' A matching entry needs twelve fields (indexes 0 to 11); a shorter one raises an
                ' index error, which lands in the Catch, so only the fields assigned before it get
                ' new values.
                If StringSplit.Length > 1 Then
                    If StringSplit(0) = Name Then
                        IpAddress = StringSplit(1)
                        Port = StringSplit(2)
                        UserName = StringSplit(3)
                        Password = StringSplit(4)
                        ' Only the exact text "False" gives active mode; any other text, including
                        ' an empty field, gives passive mode.
                        If StringSplit(5) = "False" Then
                            Mode = False
                        Else
                            Mode = True
                        End If
                        BoxTypeSoftware = StringSplit(6)
                        BoxType = StringSplit(7)
                        ServicePath = StringSplit(8)
                        BouquetPath = StringSplit(9)
                        SaveType = StringSplit(10)
                        PiconPath = StringSplit(11)
                    End If
                End If
            Next
        Catch ex As Exception
            My.Forms.FormMain.WriteErrorLog("", ex.ToString())
            MsgBox(Language.GetString(""), MsgBoxStyle.Critical, Language.GetString(StringDecoder.Decode("@Ŷɱͭѳ")))
        End Try
    End Sub
    Public Sub SaveNetworkProfile()
        Try
            For i = 0 To My.Settings.networkprofiles.Count - 1
                Dim StringSplit() As String = My.Settings.networkprofiles(i).Split(",")
                ' Only the entry whose first field equals the selected profile name is rewritten;
                ' if no entry has that name, nothing is saved.
                If StringSplit(0) = C_Profil.SelectedItem Then
                    If C_BoxType.SelectedItem = Language.GetString("") Then
                        BoxType = StringDecoder.Decode("Fĳɒ")
                    ElseIf C_BoxType.SelectedItem = Language.GetString("") Then
                        BoxType = StringDecoder.Decode("Fĳɂ")
                    ElseIf C_BoxType.SelectedItem = Language.GetString("") Then
                        BoxType = StringDecoder.Decode("Fĳɕ")
                    ElseIf C_BoxType.SelectedItem = Language.GetString(StringDecoder.Decode("@Ķɂͮѭ")) Then
                        BoxType = StringDecoder.Decode("Fİɀ")
                    ElseIf C_BoxType.SelectedItem = Language.GetString(StringDecoder.Decode("JŰɫͧѳ")) Then
                        BoxType = StringDecoder.Decode("N")
                    End If

                    If C_PiconsType.SelectedItem = Language.GetString(StringDecoder.Decode("Cňɂ͑щ")) Then
                        SaveType = StringDecoder.Decode("G")
                    ElseIf C_PiconsType.SelectedItem = Language.GetString(StringDecoder.Decode("VőɃ")) Then
                        SaveType = StringDecoder.Decode("T")
                    ElseIf C_PiconsType.SelectedItem = Language.GetString(StringDecoder.Decode("AŇ")) Then
                        SaveType = StringDecoder.Decode("B")
                    ElseIf C_PiconsType.SelectedItem = Language.GetString(StringDecoder.Decode("KņɅ")) Then
                        SaveType = StringDecoder.Decode("I")
                    ElseIf C_PiconsType.SelectedItem = Language.GetString(StringDecoder.Decode("JŰɫͧѳ")) Then
                        SaveType = StringDecoder.Decode("N")
                    End If

                    ' The picons path is given the decoded trailing suffix when it lacks one, and
                    ' the text box itself is changed, not just the stored line.
                    If TB_PiconsPath.Text.EndsWith(StringDecoder.Decode(".")) = False Then
                        TB_PiconsPath.Text = TB_PiconsPath.Text + StringDecoder.Decode(".")
                    End If

                    ' Fields are joined in the order LoadNetworkProfile reads them by index: name,
                    ' address, port, user, password, passive flag, software, box type, services
                    ' path, bouquet path, save type, picons path. The passive flag is written as
                    ' the Boolean's text.
                    My.Settings.networkprofiles(i) = C_Profil.SelectedItem & StringDecoder.Decode("-") & IpTextBox.Text & StringDecoder.Decode("-") & TB_Port.Text & StringDecoder.Decode("-") & TB_UserName.Text & StringDecoder.Decode("-") & TB_Password.Text & StringDecoder.Decode("-") & RB_Passive.Checked & StringDecoder.Decode("-") & C_BoxTypeSoftware.SelectedItem & StringDecoder.Decode("-") & BoxType & StringDecoder.Decode("-") & TB_ServicesPath.Text & StringDecoder.Decode("-") & TB_BonquetPath.Text & StringDecoder.Decode("-") & SaveType & StringDecoder.Decode("-") & TB_PiconsPath.Text
                    My.Settings.profile = C_Profil.SelectedItem
                    ' Settings are saved inside the loop, once for each matching entry.
                    My.Settings.Save()
                End If
            Next

        Catch ex As Exception
            My.Forms.FormMain.WriteErrorLog("", ex.ToString())
            MsgBox(Language.GetString(""), MsgBoxStyle.Critical, Language.GetString(StringDecoder.Decode("@Ŷɱͭѳ")))
        End Try
    End Sub
    Public Sub UpdateBoxTypeControls()
        Dim MaxProfiles As Integer = C_BoxType.Items.Count
        Dim i As Integer = 0
        ' The loop body ends with Exit While, so it runs once when the box type combo has items
        ' and not at all when it has none.
        While MaxProfiles > i
            ' Every case starts with both path boxes read-only and the software combo hidden; only
            ' the last branch unlocks them.
            TB_ServicesPath.ReadOnly = True
            TB_BonquetPath.ReadOnly = True
            C_BoxTypeSoftware.Visible = False

            If C_BoxType.SelectedItem = Language.GetString("") Then
                TB_ServicesPath.Text = "/etc/tuxbox/"
                TB_BonquetPath.Text = "/var/tuxbox/config/"
                C_BoxTypeSoftware.SelectedIndex = C_BoxTypeSoftware.FindString(StringDecoder.Decode("Gİ"))
            ElseIf C_BoxType.SelectedItem = Language.GetString("") Then
                TB_ServicesPath.Text = "/usr/keys/"
                TB_BonquetPath.Text = ""
                C_BoxTypeSoftware.SelectedIndex = C_BoxTypeSoftware.FindString(StringDecoder.Decode("Gİ"))
            ElseIf C_BoxType.SelectedItem = Language.GetString("") Then
                TB_ServicesPath.Text = ""
                TB_BonquetPath.Text = ""
                C_BoxTypeSoftware.SelectedIndex = C_BoxTypeSoftware.FindString(StringDecoder.Decode("Gİ"))
            ElseIf C_BoxType.SelectedItem = Language.GetString(StringDecoder.Decode("@Ķɂͮѭ")) Then
                TB_ServicesPath.Text = "/" + "555010020030"
                TB_BonquetPath.Text = ""
                C_BoxTypeSoftware.SelectedIndex = C_BoxTypeSoftware.FindString(StringDecoder.Decode("Gĳ"))
            ElseIf C_BoxType.SelectedItem = Language.GetString(StringDecoder.Decode("JŰɫͧѳ")) Then
                ' In the last branch, the path boxes show ServicePath and BouquetPath from the
                ' last loaded profile, and the user can edit them.
                C_BoxTypeSoftware.Visible = True
                TB_ServicesPath.ReadOnly = False
                TB_BonquetPath.ReadOnly = False
                TB_ServicesPath.Text = ServicePath
                TB_BonquetPath.Text = BouquetPath
            End If

            Exit While
        End While

    End Sub
    ''' <summary>
    ''' Empty text and text without the decoded separator return False before the regex is tried.
    ''' The regex then needs digits, a colon, then digits: "220:132" passes it, while "220:" and
    ''' "220:13a" do not.
    ''' </summary>
    Public Function IsValidSize(ByVal strSize As String) As Boolean
        Dim Pattern As String = "^\d+:\d+$"

        If strSize.Contains(StringDecoder.Decode(":")) = False Or strSize = "" Then
            Return False
        End If

        Return Regex.IsMatch(strSize, Pattern)
    End Function
    Public Function IsValidLoginText(ByVal strText As String) As Boolean
        Dim Pattern As String = ""

        Return Regex.IsMatch(strText, Pattern)
    End Function
    ''' <summary>
    ''' Empty text returns False without using the regex; any other text is tested against the
    ''' decoded pattern.
    ''' </summary>
    Public Function IsValidNumber(ByVal strNumber As String) As Boolean
        Dim Pattern As String = StringDecoder.Decode("[Řɧ̨Х")

        If strNumber <> "" Then
            Return Regex.IsMatch(strNumber, Pattern)
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns False only when the text is non-empty and is a whole number from 0 to 255 with no
    ''' extra leading zeros. For example "42" and "255" give False, while "256", "abc" and "" give
    ''' True.
    ''' </summary>
    Public Function HasNoInvalidChars(ByVal strText As String) As Boolean
        Dim Pattern As String = "^([1]?[0-9][0-9]?|2[0-4][0-9]|25[0-5])$"

        If strText <> "" Then
            If Regex.IsMatch(strText, Pattern) = True Then
                Return False
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' Needs at least one digit and nothing else: "8080" gives True, while "" and "80a" give False.
    ''' </summary>
    Public Function IsDigitsOnly(ByVal strText As String) As Boolean
        Dim Pattern As String = "^([0-9])+$"

        Return Regex.IsMatch(strText, Pattern)
    End Function


#End Region

#Region "Buttons"
    Private Sub OnLanguageChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_Language.SelectedIndexChanged
        ' The selected index is used directly as an index into Languages, so the combo and that
        ' list must hold the same files in the same order.
        OpenLanguageFile(Application.StartupPath + "" + Path.GetFileName(Languages(C_Language.SelectedIndex)))
    End Sub
    Private Sub OnSaveClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Save.Click
        ' Close raises the closing handler, so an invalid field still cancels the close after the
        ' settings have been applied.
        ApplySettings()
        Me.Close()
    End Sub
    Private Sub OnBrowseExportPath(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ExportPath.Click
        ' All four browse buttons share one folder dialog. A choice that is not an existing
        ' directory leaves the text box unchanged.
        If F_Folder.ShowDialog() = DialogResult.OK Then
            If Directory.Exists(F_Folder.SelectedPath) = True Then
                TB_ExportPath.Text = F_Folder.SelectedPath
            End If
        End If
    End Sub
    Private Sub OnBrowseServicePath(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ServicePath.Click
        If F_Folder.ShowDialog() = DialogResult.OK Then
            If Directory.Exists(F_Folder.SelectedPath) = True Then
                TB_ServicePath.Text = F_Folder.SelectedPath
            End If
        End If
    End Sub
    Private Sub OnBrowsePiconPath(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_PiconPath.Click
        If F_Folder.ShowDialog() = DialogResult.OK Then
            If Directory.Exists(F_Folder.SelectedPath) = True Then
                TB_PiconPath.Text = F_Folder.SelectedPath
            End If
        End If
    End Sub
    Private Sub OnBrowseTemplatePath(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_TemplatePath.Click
        If F_Folder.ShowDialog() = DialogResult.OK Then
            If Directory.Exists(F_Folder.SelectedPath) = True Then
                TB_TemplatePath.Text = F_Folder.SelectedPath
            End If
        End If
    End Sub
    ''' <summary>
    ''' Tests the connection with the values currently typed on the profile tab, not the saved
    ''' profile.
    ''' </summary>
    Private Sub OnTestConnectionClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_FTPCheck.Click
        Try
            Dim TestFTP As New FtpClient

            If RB_Active.Checked = True Then
                TestFTP.PassiveMode = False
            Else
                TestFTP.PassiveMode = True
            End If

            ' CInt on a non-numeric port throws, and the Catch turns that into the same message
            ' box as a failed connection.
            TestFTP.Connect(CInt(My.Settings.ftptimeout), IpTextBox.Text, CInt(TB_Port.Text))
            TestFTP.Login(CInt(My.Settings.ftptimeout), TB_UserName.Text, TB_Password.Text)

            ' The success message appears only when the client reports being connected after
            ' login; otherwise no message is shown.
            If TestFTP.IsConnected = True Then
                MsgBox(Language.GetString(StringDecoder.Decode("CŐɓ͍ъ")), MsgBoxStyle.Information, Language.GetString(""))
            End If
            TestFTP.Dispose(CInt(My.Settings.ftptimeout))

        Catch ex As Exception
            MsgBox(Language.GetString(""), MsgBoxStyle.Information, Language.GetString(""))
        End Try
    End Sub
#End Region

#Region "Changes"
    ''' <summary>
    ''' These handlers also run when LoadSettings or a browse button sets the text, and each one
    ''' sets Restart from its own box only.
    ''' </summary>
    Private Sub OnExportPathChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_ExportPath.TextChanged
        If TB_ExportPath.Text <> My.Settings.exportpath Then
            Restart = True
        Else
            Restart = False
        End If
    End Sub
    Private Sub OnPiconPathChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_PiconPath.TextChanged
        If TB_PiconPath.Text <> My.Settings.piconpath Then
            Restart = True
        Else
            Restart = False
        End If
    End Sub
    Private Sub OnServicePathChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_ServicePath.TextChanged
        If TB_ServicePath.Text <> My.Settings.servicepath Then
            Restart = True
        Else
            Restart = False
        End If
    End Sub
    Private Sub OnServiceTypesChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_ServiceTypes.TextChanged
        If TB_ServiceTypes.Text <> My.Settings.servicetypes Then
            Restart = True
        Else
            Restart = False
        End If
    End Sub
#End Region

#Region "Error"
    ''' <summary>
    ''' Runs when the telnet port box loses focus.
    ''' </summary>
    Private Sub ValidateTelnetPort(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_TelnetPort.LostFocus
        If IsValidNumber(CType(sender, System.Windows.Forms.TextBox).Text) = True Then
            CType(sender, System.Windows.Forms.TextBox).BackColor = Color.White
            ' The error is cleared only if this box is the one recorded in TBErrorName. When two
            ' boxes are invalid, only the one that failed last is recorded, so fixing the other
            ' leaves TBError set.
            If TBErrorName = CType(sender, System.Windows.Forms.TextBox).Name Then
                TBError = False
                TBErrorName = ""
            End If
        Else
            CType(sender, System.Windows.Forms.TextBox).BackColor = Color.Red
            TBError = True
            TBErrorName = CType(sender, System.Windows.Forms.TextBox).Name
            ' The message appears only if the first tab was already showing. The tab is then
            ' switched and focus returned, so the user stays on the bad box.
            If TAB_Options.SelectedIndex = 0 Then
                MsgBox(Language.GetString(""), MsgBoxStyle.Information, Language.GetString(""))
            End If
            TAB_Options.SelectedIndex = 0
            CType(sender, System.Windows.Forms.TextBox).Focus()
        End If
    End Sub
    ''' <summary>
    ''' Checks the login delay box with exactly the same steps as the telnet port check, sharing the
    ''' same TBError and TBErrorName pair.
    ''' </summary>
    Private Sub ValidateLoginDelay(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_LoginDelay.LostFocus
        If IsValidNumber(CType(sender, System.Windows.Forms.TextBox).Text) = True Then
            CType(sender, System.Windows.Forms.TextBox).BackColor = Color.White
            If TBErrorName = CType(sender, System.Windows.Forms.TextBox).Name Then
                TBError = False
                TBErrorName = ""
            End If
        Else
            CType(sender, System.Windows.Forms.TextBox).BackColor = Color.Red
            TBError = True
            TBErrorName = CType(sender, System.Windows.Forms.TextBox).Name
            If TAB_Options.SelectedIndex = 0 Then
                MsgBox(Language.GetString(""), MsgBoxStyle.Information, Language.GetString(""))
            End If
            TAB_Options.SelectedIndex = 0
            CType(sender, System.Windows.Forms.TextBox).Focus()
        End If
    End Sub
#End Region

End Class
