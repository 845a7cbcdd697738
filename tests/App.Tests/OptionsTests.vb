
' Profiles, the settings backup and About, through the forms the program opens.
Public Class OptionsTests
    <Fact>
    Public Sub AddedProfileReachesMenusAndItsLineIsReadAsWritten()
        Dim Main As FormMain = My.Forms.FormMain
        Dim Profil As FormProfil = My.Forms.FormProfil
        Profil.Show()
        Profil.TB_AddProfil.Text = "Receiver"
        Profil.B_AddProfil.PerformClick()
        Assert.Contains("Receiver", Main.MI_SaveAs.DropDownItems.Cast(Of Windows.Forms.ToolStripItem)().Select(Function(Item) Item.Text))
        Assert.Contains("Receiver", My.Forms.FormOptions.C_Profil.Items.Cast(Of String)())

        ' The line as SaveNetworkProfile lays it out: name, address, port, user, password, passive, software, box type, paths, storage, picon path.
        Dim Profiles As Specialized.StringCollection = My.Settings.networkprofiles
        Profiles(Profiles.IndexOf("Receiver" & New String(","c, 11))) = "Receiver,localhost,2121,receiver,secret,False,Gİ,Fĳɒ,/etc/enigma2/,/etc/bouquets/,G,/picon/"
        Main.LoadNetworkProfile("Receiver")
        Assert.Equal({"localhost", "2121", "receiver", "secret", "Gİ", "/etc/enigma2/", "/etc/bouquets/", "/picon/"},
                     {Main.HostAddress, Main.Port, Main.UserName, Main.Password, Main.BoxType, Main.ServicePath, Main.BouquetPath, Main.PiconPath})
        Assert.False(Main.Mode)
        My.Forms.FormOptions.LoadNetworkProfile("Receiver")
        Assert.False(My.Forms.FormOptions.Mode)
    End Sub

    ' The Options dialog with the main window's language, as its Load sets it (Load itself stops at LocalizeUi's hidden strings).
    Private Shared Function LanguageSetOptions() As FormOptions
        IO.Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        Dim Main As FormMain = My.Forms.FormMain
        If Main.Language Is Nothing Then Main.LoadLanguage(My.Settings.languagefile, StringDecoder.Decode("vŬɤͭ"), 16)
        GetType(FormOptions).GetField("Language", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(My.Forms.FormOptions, Main.Language)
        Return My.Forms.FormOptions
    End Function

    ' A picon size box left with a new size "width:height", as LoadSettings shows it: accepted, and a restart is asked for.
    <Fact>
    Public Sub PiconSizeBoxTakesANewSize()
        Dim Options As FormOptions = LanguageSetOptions()
        Dim Restart As Reflection.FieldInfo = GetType(FormOptions).GetField("Restart", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Restart.SetValue(Options, "False")
        Options.TB_HDPiconSize.Text = "400:240"
        Dim Leave As Reflection.MethodInfo = GetType(Windows.Forms.Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Assert.Empty(MessageBoxes.Closed(Sub() Leave.Invoke(Options.TB_HDPiconSize, {EventArgs.Empty})))
        Assert.Equal(Drawing.Color.White, Options.TB_HDPiconSize.BackColor)
        Assert.True(CBool(Restart.GetValue(Options)))
    End Sub

    ' First start: the settings fill in with the folders under Documents before the picons folder exists there.
    <Fact>
    Public Sub FirstStartFillsTheSettingsBeforeThePiconsFolderExists()
        Dim Options As FormOptions = LanguageSetOptions()
        Dim Folder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Picons"
        Assert.False(IO.Directory.Exists(Folder), Folder & " exists: a first start would empty it")
        Dim FirstStart As Boolean = My.Settings.firststart
        My.Settings.firststart = True
        Try
            Assert.Empty(MessageBoxes.Closed(AddressOf Options.LoadSettings))
        Finally
            My.Settings.firststart = FirstStart
        End Try
        Assert.Equal(Folder, Options.TB_ExportPath.Text)
    End Sub

    <Fact>
    Public Sub SettingsBackupRestoresTheStoredSettings()
        Dim Main As FormMain = My.Forms.FormMain
        My.Settings.telnetuser = "backup"
        My.Settings.Save()
        ' The file that OpenExeConfiguration names when the program itself asks (under Mono, named after the asking assembly).
        Dim UserConfig As String = IO.Directory.GetFiles(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "user.config", IO.SearchOption.AllDirectories).Single(Function(File) File.Contains("App_"))
        Dim Backup As String = Main.EncryptFile(UserConfig, "SETTINGS_BACKUP_KEY", 16)
        My.Settings.telnetuser = "changed"
        My.Settings.Save()
        IO.File.Copy(Main.DecryptFileToXml(Backup, "SETTINGS_BACKUP_KEY", 16), UserConfig, True)
        My.Settings.Reload()
        Assert.Equal("backup", My.Settings.telnetuser)
    End Sub

    <Fact>
    Public Sub AboutOpensOnceTheMainWindowHasFadedOut()
        IO.Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        IO.Directory.CreateDirectory(My.Settings.servicepath)
        My.Settings.firststart = False
        My.Settings.formeffect = False
        Dim Main As FormMain = My.Forms.FormMain
        Main.Show()
        Dim Shown As Boolean = False
        AddHandler My.Forms.FormAbout.Shown, Sub()
                                                          Shown = True
                                                          My.Forms.FormAbout.Close()
                                                      End Sub
        Main.MI_About.PerformClick()
        Dim Until As Date = Date.Now.AddSeconds(10)
        While Not Shown AndAlso Date.Now < Until
            Windows.Forms.Application.DoEvents()
        End While
        Main.Close()
        Assert.True(Shown)
    End Sub
End Class
