Imports System.Security.Cryptography
Imports System.IO
Imports System.Xml
Imports App.Parsing

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    'Variables
    Public BouquetFileList As New List(Of String)

    ''' <summary>
    ''' DataSet that FormMain_Load always gives the embedded symlink schema. It also gets the rows
    ''' from symlink.xml in the picon folder when that file exists. Its first table is bound to
    ''' SymlinkBindData.
    ''' </summary>
    Public SymlinkData As New Data.DataSet

    Private BouquetFile As String
    ''' <summary>
    ''' Set per box type in UploadProfile and added to BouquetFileList.Count to give the total in
    ''' the status label. For example, 6 listed bouquet files plus 4 gives a total of 10.
    ''' </summary>
    Private MaxIndex As Integer
    'Functions

    Public Sub UploadProfile(ByVal profile As String)
        ' Any exception at any step ends the whole upload and goes to the Catch. Nothing here
        ' removes files already sent before the failure.
        Try
            ' One-based number of the file currently being sent. It is shown next to the total in
            ' LB_Status and incremented after each upload.
            Dim Counter As Integer = 1
            Dim FTP As New FtpClient

            ' Called before HostAddress, Port, UserName, Password, Mode, BoxType and the remote
            ' paths are read below, so whatever it sets for this profile is in place before
            ' connecting.
            LoadNetworkProfile(profile)

            'Connect to FTP server
            FormProgress.Text = Language.GetString("frmProgressName1").Replace("'ő", ProfilName)
            FormProgress.LB_Details.Text = ""
            FormProgress.LB_Status.Text = ""
            FTP.PassiveMode = Mode
            ' Connect and Login both get the configured timeout. If the client is not connected
            ' afterwards without throwing, the If below skips every upload, and lastprofil is not
            ' changed either.
            FTP.Connect(My.Settings.ftptimeout, HostAddress, Port)
            FTP.Login(My.Settings.ftptimeout, UserName, Password)

            'Download all data
            If FTP.IsConnected Then

                ' The directory of the last opened source file is the local folder from which
                ' every file is uploaded.
                Dim Source As String = My.Settings.lastsourcefile

                FormProgress.Text = Language.GetString("frmProgressName")

                ' The box type picks which fixed files go first. A BoxType matching neither case
                ' uploads no fixed file, but the bouquet loop below still runs.
                Select Case BoxType

                    Case ("Gİ")
                        ' Two fixed files are sent in this branch: the bouquet index first, then
                        ' the service file.
                        MaxIndex = 4
                        Servicefile = "lamedb"
                        BouquetFile = "bouquets.tv"

                        FormProgress.LB_Details.Text = Language.GetString("frmProgressLB") & "!" & BouquetFile
                        FormProgress.LB_Status.Text = Counter & "]" & BouquetFileList.Count + MaxIndex

                        ' DoEvents lets the progress form repaint the new labels before the
                        ' blocking upload call starts.
                        Application.DoEvents()
                        ' The first argument is the remote target (box folder plus file name), the
                        ' second is the local file.
                        FTP.Upload(My.Settings.ftptimeout, BouquetPath & BouquetFile, Path.GetDirectoryName(Source) & "]" & BouquetFile)
                        Counter += 1

                        FormProgress.LB_Details.Text = Language.GetString("frmProgressLB") & "!" & Servicefile
                        FormProgress.LB_Status.Text = Counter & "]" & BouquetFileList.Count + MaxIndex

                        Application.DoEvents()
                        FTP.Upload(My.Settings.ftptimeout, ServicePath & Servicefile, Path.GetDirectoryName(Source) & "]" & Servicefile)
                        Counter += 1

                    Case ("Gĳ")
                        ' Only the service file is sent in this branch; no bouquet index upload
                        ' happens here.
                        MaxIndex = 3
                        Servicefile = "services"

                        FormProgress.LB_Details.Text = Language.GetString("frmProgressLB") & "!" & Servicefile
                        FormProgress.LB_Status.Text = Counter & "]" & BouquetFileList.Count + MaxIndex

                        Application.DoEvents()
                        FTP.Upload(My.Settings.ftptimeout, ServicePath & Servicefile, Path.GetDirectoryName(Source) & "]" & Servicefile)
                        Counter += 1
                End Select

                Dim Savedirectory As String = Path.GetDirectoryName(My.Settings.lastsourcefile) & "]"

                ' GetFiles lists files only, not subfolders, and gives no guaranteed order, so
                ' bouquet files may upload in any sequence.
                For Each Element As String In Directory.GetFiles(Savedirectory)
                    If Element.Contains("userbouquet.") Or Element.Contains("subbouquet.") Then
                        Select Case BoxType
                            Case ("Gİ")
                                ' Skips the index file name. Every other matching file is sent to
                                ' BouquetPath under its own name.
                                If Path.GetFileName(Element) <> "bouquets.tv" And Path.GetFileName(Element) <> "bouquets.tv" Then

                                    ' The progress bar advances by its Step once per bouquet file
                                    ' only. The fixed files sent above do not step it.
                                    FormProgress.P_Status.PerformStep()

                                    FormProgress.LB_Details.Text = Language.GetString("frmProgressLB") & "!" & Path.GetFileName(Element)
                                    FormProgress.LB_Status.Text = Counter & "]" & BouquetFileList.Count + 4

                                    Application.DoEvents()

                                    FTP.Upload(My.Settings.ftptimeout, BouquetPath & Path.GetFileName(Element), Savedirectory & Path.GetFileName(Element))

                                    Counter += 1
                                End If

                            Case ("Gĳ")
                                If Path.GetFileName(Element) <> "bouquets" And Path.GetFileName(Element) <> "bouquets" Then

                                    FormProgress.P_Status.PerformStep()

                                    FormProgress.LB_Details.Text = Language.GetString("frmProgressLB") & "!" & Path.GetFileName(Element)
                                    FormProgress.LB_Status.Text = Counter & "]" & BouquetFileList.Count + 4

                                    Application.DoEvents()

                                    FTP.Upload(My.Settings.ftptimeout, BouquetPath & Path.GetFileName(Element), Savedirectory & Path.GetFileName(Element))

                                    Counter += 1
                                End If
                        End Select
                    End If
                Next

                'Write settings
                My.Settings.lastprofil = ProfilName
                ' Reached only when every upload finished without an exception. The title then
                ' shows the profile name and lastprofil is updated in memory.
                Text = "Picon-Manager" & " | " & ProfilName
                FTP.Close(My.Settings.ftptimeout)
            End If

        Catch ex As Exception
            ' The status bar gets the progress title text with the last stored profile name
            ' substituted. The full exception text goes to the log file.
            ST_Status.Text = Language.GetString("frmProgressName1").Replace("'ő", My.Settings.lastprofil)
            WriteErrorLog("Download Failed", ex.ToString)
            MsgBox(Language.GetString("frmMainMsg10"), MsgBoxStyle.Critical, Language.GetString("frmMainMsg11"))
        End Try
    End Sub

    ''' <summary>
    ''' Appends one entry to a log file in the user's Documents folder. When that file was last
    ''' accessed 10 or more days ago, it is deleted first so the log starts over.
    ''' </summary>
    Sub WriteErrorLog(ByVal title As String, ByVal details As String)
        'Delete Logfile if it is too old
        Dim LogFile = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\picon_manager.log"
        ' Whole days since the last access. For example, 12 days and 3 hours gives 12, so the file
        ' is deleted. For a missing file GetLastAccessTime returns a very early default time, and
        ' File.Delete does not throw on a missing file.
        Dim Age As Integer = (Date.Now - File.GetLastAccessTime(LogFile)).Days
        Dim MaxAge As Integer = 10

        If Age >= MaxAge Then
            File.Delete(LogFile)
        End If

        ' Append mode creates the file when it is missing, which it is right after the deletion
        ' above.
        Dim Writer As TextWriter = New StreamWriter(LogFile, True)

        'Write Logfile
        With Writer
            ' Each entry is the timestamp, a separator, the title and ";", then a blank line, the
            ' details and two blank lines.
            .WriteLine(Date.Now & "!" & title & ";")
            .WriteLine("")
            .WriteLine(details)
            .WriteLine("")
            .WriteLine("")
            .Flush()
            .Close()
        End With

    End Sub

    ''' <summary>
    ''' Parses a base-16 string, for example "1F" gives 31. Convert.ToInt64 throws FormatException
    ''' on non-hex text, and 16 F digits give -1 (two's complement).
    ''' </summary>
    Function HexToLong(ByVal hex As String) As Long
        Return Convert.ToInt64(hex, 16)
    End Function

    Function LongToHex(ByVal value As Long) As String
        ' Uppercase hex with no prefix or leading zeros, for example 31 gives "1F" and 0 gives
        ' "0". Negative values come out as 16 digits.
        Return value.ToString("X")
    End Function

    ''' <summary>
    ''' Encrypts a whole file into a new temp file and returns that path. On any failure it shows an
    ''' error box and returns Nothing. The output is the plain IV followed by the ciphertext, which
    ''' is the layout DecryptFileToXml reads back.
    ''' </summary>
    Function EncryptFile(ByVal File As String, ByVal Password As String, ByVal length As Integer) As String
        Try
            Dim Cipher As New RijndaelManaged
            Dim md5 As New MD5CryptoServiceProvider

            ' MD5 always yields 16 bytes, so the Rijndael key is 128 bits for any password,
            ' including an empty one.
            Dim key As Byte() = md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(Password))

            Dim inStream As New FileStream(File, FileMode.Open, FileAccess.Read, FileShare.Read)

            'encrypted file
            Dim EncryptedFile As String = Path.GetTempFileName
            Dim outfile As New FileStream(EncryptedFile, FileMode.Create, FileAccess.Write, FileShare.None)


            'encryption of data
            md5.Clear()
            Cipher.Key = key
            ' A fresh random IV is made on every call, so encrypting the same file with the same
            ' password gives different output each time.
            Cipher.GenerateIV()

            'Write Inizialisation vector for decryption of file
            Dim InitVector() As Byte = Cipher.IV
            ' The IV is written unencrypted at the start. The decryptor reads the first length
            ' bytes back as the IV, so callers must pass length equal to this IV size.
            outfile.Write(InitVector, 0, InitVector.Length)

            'Create stream for encryption
            Dim EncStream As New CryptoStream(outfile, Cipher.CreateEncryptor, CryptoStreamMode.Write)

            'Encryption of data
            Dim Buffer(CInt(inStream.Length - 1)) As Byte
            inStream.Read(Buffer, 0, Buffer.Length)
            EncStream.Write(Buffer, 0, Buffer.Length)
            ' FlushFinalBlock pads and writes the last block. For example, 100 plaintext bytes
            ' become 112 cipher bytes, which with the 16-byte IV gives a 128-byte file.
            EncStream.FlushFinalBlock()

            inStream.Close()
            EncStream.Close()

            Cipher.Clear()

            Return EncryptedFile
        Catch ex As Exception
            MsgBox(Language.GetString("frmMainMsg35"), MsgBoxStyle.Critical, Language.GetString("frmMainMsg36"))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reverses EncryptFile into a temp file, then parses the result as XML. A wrong password or
    ''' non-XML content therefore ends in the Catch, which shows an error box and returns Nothing.
    ''' </summary>
    Function DecryptFileToXml(ByVal File As String, ByVal Password As String, ByVal length As Integer) As String
        Try
            Dim Cipher As New RijndaelManaged
            Dim md5 As New MD5CryptoServiceProvider

            Dim key As Byte() = md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(Password))

            Dim inStream As New FileStream(File, FileMode.Open, FileAccess.Read, FileShare.Read)

            'decrypted File
            Dim DecryptedFile As String = Path.GetTempFileName
            Dim outfile As New FileStream(DecryptedFile, FileMode.Create, FileAccess.Write, FileShare.None)

            'Read Inizialisation vektor for decryption of file
            Dim InitVector As Byte() = New Byte(length - 1) {}

            'Decryption of data
            md5.Clear()
            inStream.Read(InitVector, 0, length)
            ' IV and Key are both set before CreateDecryptor, which takes the cipher's current
            ' values.
            Cipher.IV = InitVector
            Cipher.Key = key

            'Create stream for decryption
            Dim DecStream As New CryptoStream(inStream, Cipher.CreateDecryptor, CryptoStreamMode.Read)

            'Decryption of data
            Dim Buffer(CInt(inStream.Length - length)) As Byte
            ' Only the byte count returned by Read is written, so the spare buffer bytes never
            ' reach the file.
            outfile.Write(Buffer, 0, DecStream.Read(Buffer, 0, Buffer.Length))
            outfile.Close()
            inStream.Close()
            DecStream.Close()
            Cipher.Clear()

            'Check xml structure
            Dim doc As New XmlDocument
            ' Only used as a check: Load throws on malformed XML, which sends control to the Catch
            ' instead of returning the path.
            doc.Load(DecryptedFile)

            Return DecryptedFile

        Catch ex As Exception
            MsgBox(Language.GetString("frmMainMsg35"), MsgBoxStyle.Critical, Language.GetString("frmMainMsg36"))
            Return Nothing
        End Try
    End Function

    'Event

    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        P_PiconName.AllowDrop = True
        P_PiconReference.AllowDrop = True

        'Enable symlink button if prerequisites are given
        My.User.InitializeWithWindowsUser()
        Dim Admin As Boolean = My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator)
        Try
            ' The symlink option stays enabled only when the Documents drive is NTFS, the Windows
            ' major version is at least 6, and the user is an administrator. Otherwise the setting
            ' is forced off and saved. VB And evaluates all three operands.
            If My.Computer.FileSystem.GetDriveInfo(System.IO.Path.GetPathRoot(Environment.GetFolderPath(System.Environment.SpecialFolder.Personal))).DriveFormat = "NTFS" And Environment.OSVersion.Version.Major >= 6 And Admin Then
                FormOptions.CB_Symlinks.Enabled = True
            Else
                FormOptions.CB_Symlinks.Enabled = False
                My.Settings.winsymlinks = False
                My.Settings.Save()
            End If
        Catch ex As Exception
            My.Settings.winsymlinks = False
            My.Settings.winsymlinks = False
            My.Settings.Save()
        End Try

        ' Centered horizontally, but the vertical offset is divided by 1.2, so the form sits below
        ' center. For example, a working height of 1040 and a form height of 400 give 533.
        Location = New Point((Screen.PrimaryScreen.WorkingArea.Width - Width) / 2, (Screen.PrimaryScreen.WorkingArea.Height - Height) / 1.2)
        ' The window starts only 51 pixels taller than its caption bar.
        Height = 51 + Windows.Forms.SystemInformation.CaptionHeight

        TP_Details.TabPages.Remove(PidsTab)

        'Load language
        LoadLanguage(My.Settings.languagefile, StringDecoder.Decode("vŬɤͭ"), 16)
        ApplyMenuTexts()

        'update old config files
        If My.Settings.upgrading And Not My.Settings.settingreset Then
            My.Settings.Reload()
            My.Settings.Upgrade()
            My.Settings.Save()
            If Not My.Settings.firststart Then
                'Change language
                LoadLanguage(My.Settings.languagefile, StringDecoder.Decode("vŬɤͭ"), 16)
                ApplyMenuTexts()

                MsgBox(Language.GetString("frmMainMsg27"), MsgBoxStyle.Information, Language.GetString("frmMainMsg28"))
                My.Settings.upgrading = False
                My.Settings.Save()
            End If
        End If

        'Call Options when programm start for the first time
        If My.Settings.firststart Then
            MsgBox(Language.GetString("frmMainMsg16").Replace("-ů", ""), MsgBoxStyle.Information, Language.GetString("frmMainMsg17"))
            ' Modal, so the rest of Load waits until the options dialog is closed.
            FormOptions.ShowDialog()
        End If

        'Create Droplist for Cannellistfiles
        MI_Open.DropDownItems.Clear()
        MI_ExportPicons.DropDownItems.Clear()
        MI_ImportPicons.DropDownItems.Clear()

        'Create Droplist for profiles and local files
        MI_Open.DropDownItems.Add(MI_OpenLocal)
        MI_ImportPicons.DropDownItems.Add(MI_ImportLocal)
        MI_ExportPicons.DropDownItems.Add(MI_ExportLocal)
        For i = 0 To My.Settings.networkprofiles.Count - 1

            ' Each networkprofiles entry is a comma-separated record whose first field is used as
            ' the menu caption.
            Dim ProfileFields As String() = My.Settings.networkprofiles(i).Split(","c)

            Dim OpenItem As New ToolStripMenuItem
            With OpenItem
                ' Every profile gets four items named "OPT_#" plus its index i, one each for open,
                ' export, import and save as, each wired to its own handler.
                .Name = "OPT_#" & i.ToString
                .Text = ProfileFields(0)
                .Image = My.Resources.Box
            End With
            If MI_Open.DropDownItems.Contains(OpenItem) = False Then
                MI_Open.DropDownItems.Add(OpenItem)
                AddHandler OpenItem.Click, AddressOf OpenFromProfile
            End If

            Dim ExportItem As New ToolStripMenuItem
            With ExportItem
                .Name = "OPT_#" & i.ToString
                .Text = ProfileFields(0)
                .Image = My.Resources.Box
            End With
            If MI_ExportPicons.DropDownItems.Contains(ExportItem) = False Then
                MI_ExportPicons.DropDownItems.Add(ExportItem)
                AddHandler ExportItem.Click, AddressOf ShowSelectFormExportProfile
            End If

            Dim ImportItem As New ToolStripMenuItem
            With ImportItem
                .Name = "OPT_#" & i.ToString
                .Text = ProfileFields(0)
                .Image = My.Resources.Box
            End With
            If MI_ImportPicons.DropDownItems.Contains(ImportItem) = False Then
                MI_ImportPicons.DropDownItems.Add(ImportItem)
                AddHandler ImportItem.Click, AddressOf ShowSelectFormImportProfile
            End If

            Dim SaveAsItem As New ToolStripMenuItem
            With SaveAsItem
                .Name = "OPT_#" & i.ToString
                .Text = ProfileFields(0)
                .Image = My.Resources.Box
            End With
            If MI_SaveAs.DropDownItems.Contains(SaveAsItem) = False Then
                MI_SaveAs.DropDownItems.Add(SaveAsItem)
                AddHandler SaveAsItem.Click, AddressOf SaveToProfile
            End If
        Next

        'Sort channellist
        Select Case My.Settings.sorting
            Case ("Unsorted")
                LV_Channel.Sorting = SortOrder.None
            Case ("Ascending")
                LV_Channel.Sorting = SortOrder.Ascending
            Case ("Descending")
                LV_Channel.Sorting = SortOrder.Descending
        End Select

        CleanOldServiceFolders()

        ' The link panels are re-parented into the picon panels and pinned to their bottom
        ' 16-pixel strip, so they overlay the picture and move with it.
        P_LinkReference.Parent = P_PiconReference
        P_LinkReference.Location = New Point(0, P_PiconReference.Height - 16)
        P_LinkName.Parent = P_PiconName
        P_LinkName.Location = New Point(0, P_PiconName.Height - 16)

        ' The schema is read in both branches, so Tables(0) exists even when there is no
        ' symlink.xml to read rows from.
        If File.Exists(My.Settings.piconpath & "\symlink.xml") Then
            SymlinkData.ReadXmlSchema(New System.IO.StringReader(My.Resources.symlinkschema))
            SymlinkData.ReadXml(My.Settings.piconpath & "\symlink.xml")
            SymlinkBindData.DataSource = SymlinkData.Tables(0)
        Else
            SymlinkData.ReadXmlSchema(New System.IO.StringReader(My.Resources.symlinkschema))
            SymlinkBindData.DataSource = SymlinkData.Tables(0)
        End If

    End Sub


    ''' <summary>
    ''' Runs on Shown, after Load has finished. The restart flag is cleared on entry, so the next
    ''' start only reloads when autoload is set.
    ''' </summary>
    Private Sub RestoreLastSession(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        If (My.Settings.autoload Or My.Settings.restart) Then
            'Load file when autoloadsetting is true
            My.Settings.restart = False
            If IO.File.Exists(My.Settings.lastservicefile) Then
                Select Case My.Settings.lastprofil
                    ' Any profile name except "local" reloads through FTP. "local" reopens the
                    ' last source file from disk.
                    Case Is <> "local"
                        ST_Status.Text = Language.GetString("frmMainMsg4").Replace("'ő", My.Settings.lastprofil)
                        Application.DoEvents()
                        ImportFromFtp(My.Settings.lastprofil)
                    Case Else
                        OpenServiceFile(My.Settings.lastsourcefile, True)
                End Select
                Text = "Picon-Manager" & " | " & My.Settings.lastprofil
            End If
        End If
    End Sub
    'Beim Close des Programmes sicherstellen das Icon aus Systray verschwindet
    Private Sub DisposeTray(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.FormClosing
        NI_Tray.Dispose()
    End Sub

End Class
