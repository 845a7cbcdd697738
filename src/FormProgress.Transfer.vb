Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Resources

Partial Public Class FormProgress
    Inherits System.Windows.Forms.Form

    'Telnet

    Public Sub RunImportFromProfile()
        ' The log is cleared once for the whole batch, so every checked option appends its own
        ' block to a single log that is shown at the end.
        FormLog.TB_Log.Clear()
        ' LoadNetworkProfile runs before any download because DownloadPicons reads the host, port,
        ' user, password, passive mode and picon path from FormMain.
        FormMain.LoadNetworkProfile(FormMain.Profile)
        ' Each checked box triggers one DownloadPicons call, in the fixed order of the three name
        ' boxes and then the three reference boxes. The name boxes pass the kind "JŢɯͤ" and the
        ' reference boxes pass "Nur Picons"; DownloadPicons treats any kind other than "JŢɯͤ"
        ' alike when choosing files.
        If FormSelect.CB_SDPiconsName.Checked = True Then
            DownloadPicons("QŅ", "JŢɯͤ")
        End If
        If FormSelect.CB_HDPiconsName.Checked = True Then
            DownloadPicons("JŅ", "JŢɯͤ")
        End If
        If FormSelect.CB_3DPiconsName.Checked = True Then
            DownloadPicons("1Ņ", "JŢɯͤ")
        End If
        If FormSelect.CB_SDPiconsReference.Checked = True Then
            DownloadPicons("QŅ", "Nur Picons")
        End If
        If FormSelect.CB_HDPiconsReference.Checked = True Then
            DownloadPicons("JŅ", "Nur Picons")
        End If
        If FormSelect.CB_3DPiconsReference.Checked = True Then
            DownloadPicons("1Ņ", "Nur Picons")
        End If
        ' The progress form closes before the log opens modally, so the log dialog is what stays
        ' on screen once the batch is done.
        Me.Close()
        FormLog.ShowDialog()
    End Sub

    ''' <summary>
    ''' This follows the same sequence as the profile import but without loading a network profile;
    ''' the reference boxes pass an empty kind.
    ''' </summary>
    Public Sub RunImportLocal()
        FormLog.TB_Log.Clear()
        If FormSelect.CB_SDPiconsName.Checked = True Then
            ImportLocalPicons("QŅ", "JŢɯͤ")
        End If
        If FormSelect.CB_HDPiconsName.Checked = True Then
            ImportLocalPicons("JŅ", "JŢɯͤ")
        End If
        If FormSelect.CB_3DPiconsName.Checked = True Then
            ImportLocalPicons("1Ņ", "JŢɯͤ")
        End If
        If FormSelect.CB_SDPiconsReference.Checked = True Then
            ImportLocalPicons("QŅ", "")
        End If
        If FormSelect.CB_HDPiconsReference.Checked = True Then
            ImportLocalPicons("JŅ", "")
        End If
        If FormSelect.CB_3DPiconsReference.Checked = True Then
            ImportLocalPicons("1Ņ", "")
        End If
        Me.Close()
        FormLog.ShowDialog()
    End Sub

    ''' <summary>
    ''' The profile is loaded first because UploadPicons connects with FormMain's host, port,
    ''' credentials and mode and writes into FormMain.PiconPath; the reference boxes pass an empty
    ''' kind.
    ''' </summary>
    Public Sub RunExportToProfile()
        FormLog.TB_Log.Clear()
        FormMain.LoadNetworkProfile(FormMain.Profile)
        If FormSelect.CB_SDPiconsName.Checked = True Then
            UploadPicons("QŅ", "JŢɯͤ")
        End If
        If FormSelect.CB_HDPiconsName.Checked = True Then
            UploadPicons("JŅ", "JŢɯͤ")
        End If
        If FormSelect.CB_3DPiconsName.Checked = True Then
            UploadPicons("1Ņ", "JŢɯͤ")
        End If
        If FormSelect.CB_SDPiconsReference.Checked = True Then
            UploadPicons("QŅ", "")
        End If
        If FormSelect.CB_HDPiconsReference.Checked = True Then
            UploadPicons("JŅ", "")
        End If
        If FormSelect.CB_3DPiconsReference.Checked = True Then
            UploadPicons("1Ņ", "")
        End If
        Me.Close()
        FormLog.ShowDialog()
    End Sub

    ''' <summary>
    ''' CreatePicons runs for every checked box in the same order, without a network profile.
    ''' </summary>
    Public Sub RunCreatePicons()
        FormLog.TB_Log.Clear()
        If FormSelect.CB_SDPiconsName.Checked = True Then
            CreatePicons("QŅ", "JŢɯͤ")
        End If
        If FormSelect.CB_HDPiconsName.Checked = True Then
            CreatePicons("JŅ", "JŢɯͤ")
        End If
        If FormSelect.CB_3DPiconsName.Checked = True Then
            CreatePicons("1Ņ", "JŢɯͤ")
        End If
        If FormSelect.CB_SDPiconsReference.Checked = True Then
            CreatePicons("QŅ", "")
        End If
        If FormSelect.CB_HDPiconsReference.Checked = True Then
            CreatePicons("JŅ", "")
        End If
        If FormSelect.CB_3DPiconsReference.Checked = True Then
            CreatePicons("1Ņ", "")
        End If
        Me.Close()
        FormLog.ShowDialog()
    End Sub

    ''' <summary>
    ''' Conversion ignores the check boxes; a single GeneratePicons call runs between clearing the
    ''' log and showing it.
    ''' </summary>
    Public Sub RunConvertPicons()
        FormLog.TB_Log.Clear()
        GeneratePicons()
        Me.Close()
        FormLog.ShowDialog()
    End Sub

    Public Sub SaveChannelListToFile()
        ' LoadBouquetFiles runs first, before any of the three exports.
        LoadBouquetFiles()
        ' A chosen save file name takes precedence over lastsourcefile. The dialog's FilterIndex 1
        ' or 2 sets BoxType, and any other index leaves BoxType as it was.
        If FormMain.F_Save.FileName <> "" Then
            If FormMain.F_Save.FilterIndex = 1 Then
                FormMain.BoxType = "Gİ"
            ElseIf FormMain.F_Save.FilterIndex = 2 Then
                FormMain.BoxType = "Gĳ"
            End If
            ' All three exports receive the same file name; ExportServices writes lamedb into that
            ' file's folder rather than to the name itself.
            ExportServices(FormMain.F_Save.FileName)
            ExportBouquetIndex(FormMain.F_Save.FileName)
            ExportBouquets(FormMain.F_Save.FileName)
        Else
            ExportServices(My.Settings.lastsourcefile)
            ExportBouquetIndex(My.Settings.lastsourcefile)
            ExportBouquets(My.Settings.lastsourcefile)
        End If
        Me.Close()
    End Sub

    Public Sub SaveChannelListToProfile()
        FormMain.LoadNetworkProfile(FormMain.Profile)
        LoadBouquetFiles()

        ' BoxType picks the file name passed to the exports inside the folder of lastsourcefile. A
        ' BoxType matching neither value writes nothing, yet the profile upload below still runs.
        If FormMain.BoxType = "Gİ" Then
            ExportServices(System.IO.Path.GetDirectoryName(My.Settings.lastsourcefile) & "\.001")
            ExportBouquetIndex(System.IO.Path.GetDirectoryName(My.Settings.lastsourcefile) & "\.001")
            ExportBouquets(System.IO.Path.GetDirectoryName(My.Settings.lastsourcefile) & "\.001")
        ElseIf FormMain.BoxType = "Gĳ" Then
            ExportServices(System.IO.Path.GetDirectoryName(My.Settings.lastsourcefile) & "\.002")
            ExportBouquetIndex(System.IO.Path.GetDirectoryName(My.Settings.lastsourcefile) & "\.002")
            ExportBouquets(System.IO.Path.GetDirectoryName(My.Settings.lastsourcefile) & "\.002")
        End If

        ' The bar is reset before UploadProfile, and the upload starts only after all export calls
        ' have returned.
        ResetProgress()
        FormMain.UploadProfile(FormMain.Profile)

        Try
            ' The Telnet reload runs only for the first BoxType value and only when autoreload is
            ' set.
            If FormMain.BoxType = "Gİ" And My.Settings.autoreload Then
                LB_Status.Text = ""
                Text = Language.GetString("Reload")
                LB_Details.Text = Language.GetString("Reload_details")
                ' A Maximum of 1 with one step shows the bar as full while the reload runs.
                P_Status.Maximum = 1
                P_Status.PerformStep()
                Application.DoEvents()
                ' The sequence is: connect, send the user and password lines when their login
                ' settings are on, then send a bare carriage return. The thread then sleeps
                ' telnetconnect milliseconds before disconnecting, which blocks the UI for that
                ' time.
                ConnectTelnet(FormMain.HostAddress, My.Settings.telnetport) 'Connect
                If My.Settings.telnetlogin = True Then SendTelnetCommand(My.Settings.telnetuser) 'TelnetUser
                If My.Settings.telnetlogin2 = True Then SendTelnetCommand(My.Settings.telnetpassword) 'TelnetPassword
                SendTelnetCommand(vbCr)
                System.Threading.Thread.Sleep(My.Settings.telnetconnect)
                Telnet.Disconnect(False) ' Close
                Telnet.Close()
            End If
            ' Me.Close sits inside the Try, so a failed reload leaves this form open after the
            ' message box.
            Me.Close()
        Catch ex As Exception
            MsgBox(Language.GetString("Reload_problem"))
        End Try
    End Sub

    ''' <summary>
    ''' Fetches strURL with an HTTP request and streams the response body into strFile; errors are
    ''' logged and reported in a message box instead of being thrown to the caller.
    ''' </summary>
    Public Sub DownloadFile(ByVal strURL As String, ByVal strFile As String)
        Try
            Dim BytesRead As Integer
            ' Buffer(1024) holds 1025 bytes, but reads and writes use only the first 1024.
            Dim Buffer(1024) As Byte
            Dim Request As Net.HttpWebRequest
            Dim Response As Net.HttpWebResponse
            Dim Target As FileStream
            Dim Reader As BinaryReader
            Dim Writer As BinaryWriter

            Request = DirectCast(WebRequest.Create(strURL), Net.HttpWebRequest)
            Response = DirectCast(Request.GetResponse, Net.HttpWebResponse)

            ' FileMode.Create truncates an existing file, so a failed download can leave a partial
            ' or empty file behind.
            Target = New FileStream(strFile, FileMode.Create)
            Reader = New BinaryReader(Response.GetResponseStream)
            Writer = New BinaryWriter(Target)

            ' Do...Loop Until runs the body before testing: the last Read returns 0 at the end of
            ' the stream, and writing 0 bytes adds nothing.
            Do
                BytesRead = Reader.Read(Buffer, 0, 1024)
                Writer.Write(Buffer, 0, BytesRead)
            Loop Until BytesRead = 0

            Writer.Close()
            Reader.Close()
            Target.Close()
        Catch ex As Exception
            FormMain.WriteErrorLog("Download", ex.ToString)
            MsgBox(Language.GetString("Downloaderror"), MsgBoxStyle.Critical, Language.GetString("DownloaderrorHead"))
        End Try

    End Sub

    ' Fetches the picons of a style and kind from the profile's picon folder on the receiver into piconpath\style\kind;
    ' the files of the folder itself here, its subfolders through CountDirectoryPicons (count) and DownloadDirectory.
    Public Sub DownloadPicons(ByVal Style As String, ByVal Type As String)
        Try
            ' These shared counters and the style, kind and path fields are reset and set here,
            ' before any subfolder is counted or downloaded.
            _processedCount = 0 : Picon = 0 : Links = 0 : PiconCount = 0
            PiconStyle = Style : PiconType = Type
            imagepath = My.Settings.piconpath & "\" & Style & "\" & Type & "\"
            subimagepath = imagepath : PiconSubPath = FormMain.PiconPath : CheckPath = FormMain.PiconPath
            ' The local target folder is created only if it is missing; files already in it are
            ' left alone here.
            If Not Directory.Exists(imagepath) Then Directory.CreateDirectory(imagepath)

            LanguageString = Language.GetString("TheFound")
            FormLog.TB_Log.Text &= vbCrLf & LanguageString & ": " & Style & " " & Type & " <- " & FormMain.ProfilName & vbCrLf & vbCrLf

            ' The client is kept in the ftpclient field and stays open through the root listing,
            ' the root downloads and the DownloadDirectory calls; it is closed only after all of
            ' them.
            ftpclient = New Parsing.FtpClient
            ftpclient.PassiveMode = FormMain.Mode
            ftpclient.Connect(My.Settings.ftptimeout, FormMain.HostAddress, FormMain.Port)
            ftpclient.Login(My.Settings.ftptimeout, FormMain.UserName, FormMain.Password)

            Dim RootFiles As New List(Of Parsing.FtpFileEntry)
            Dim RootFolders As New List(Of Parsing.FtpFileEntry)
            ' Folders are passed to CountDirectoryPicons during the listing, before PiconCount is
            ' copied into Maximum, and they are downloaded only after all root files.
            For Each Item As Parsing.FtpFileEntry In ftpclient.GetSubContent(My.Settings.ftptimeout, FormMain.PiconPath)
                If Item.ItemType = Parsing.FileKind.Folder Then
                    RootFolders.Add(Item) : CountDirectoryPicons(Item)
                ElseIf Item.Name.Contains("5ŜȲ͞") <> (PiconType = "JŢɯͤ") Then 'the same choice as DownloadDirectory
                    RootFiles.Add(Item) : PiconCount += 1
                End If
            Next
            P_Status.Value = 0
            P_Status.Maximum = PiconCount

            For Each Item As Parsing.FtpFileEntry In RootFiles
                ' The percentage compares files handled so far against Maximum and is taken before
                ' each download: with a Maximum of 4, the second file shows 25 %.
                Me.Text = LanguageString & ": " & Style & " " & Type & " - " & Math.Round(_processedCount / P_Status.Maximum * 100, 0) & " %"
                LB_Details.Text = Language.GetString("LoadingImageFile") & ": " & Item.Name
                LB_Status.Text = _processedCount + 1 & "/" & P_Status.Maximum
                Application.DoEvents()
                ' The first path is the local target inside imagepath and the second is the file
                ' in the profile's picon folder; both reuse the remote name unchanged.
                ftpclient.Download(My.Settings.ftptimeout, imagepath & Item.Name, FormMain.PiconPath & Item.Name)
                P_Status.PerformStep()
                ' Picon is the number later reported as imported, while _processedCount drives the
                ' title and the status label.
                _processedCount += 1 : Picon += 1
            Next
            For Each Item As Parsing.FtpFileEntry In RootFolders
                DownloadDirectory(Item)
            Next
            ftpclient.Close(My.Settings.ftptimeout)

            ' The imported count is logged only when every step succeeded; after an exception only
            ' the error message appears.
            FormLog.TB_Log.Text &= Language.GetString("PiconsImported") & " " & Picon & vbCrLf & vbCrLf
        Catch ex As Exception
            ' A failure ends the whole call, including any folders not yet downloaded.
            FormMain.WriteErrorLog("DownloadPicons", ex.ToString)
            MsgBox(Language.GetString("DownloadError"), MsgBoxStyle.Critical, Language.GetString("Error"))
        End Try
    End Sub

    ' Sends the picons of piconpath\style\kind (each .png) to the profile's picon folder on the receiver.
    Public Sub UploadPicons(ByVal Style As String, ByVal Type As String)
        Try
            Dim LocalPath As String = My.Settings.piconpath & "\" & Style & "\" & Type & "\"
            ' Creating a missing folder first lets the listing return an empty array, giving a run
            ' with zero uploads instead of a DirectoryNotFoundException.
            If Not Directory.Exists(LocalPath) Then Directory.CreateDirectory(LocalPath)
            ' Only .png files directly in the folder are listed; subfolders are not searched.
            Dim UploadFiles As FileInfo() = New DirectoryInfo(LocalPath).GetFiles("*.png")

            LanguageString = Language.GetString("ExportStatus")
            FormLog.TB_Log.Text &= vbCrLf & LanguageString & ": " & Style & " " & Type & " -> " & FormMain.ProfilName & vbCrLf & vbCrLf
            P_Status.Value = 0
            P_Status.Maximum = UploadFiles.Length

            ' A separate FtpClient local to this call is used, not the ftpclient field of the
            ' download path.
            Dim Upload As New Parsing.FtpClient
            Upload.PassiveMode = FormMain.Mode
            Upload.Connect(My.Settings.ftptimeout, FormMain.HostAddress, FormMain.Port)
            Upload.Login(My.Settings.ftptimeout, FormMain.UserName, FormMain.Password)
            For Index As Integer = 0 To UploadFiles.Length - 1
                ' The percentage is taken before each upload, so the title shows 0 % for the first
                ' file.
                Me.Text = LanguageString & ": " & Style & " " & Type & " - " & Math.Round(Index / UploadFiles.Length * 100, 0) & " %"
                LB_Details.Text = Language.GetString("UploadingFile") & ": " & UploadFiles(Index).Name
                LB_Status.Text = Index + 1 & "/" & P_Status.Maximum
                Application.DoEvents()
                ' The remote name is FormMain.PiconPath followed by the local file name, and the
                ' local full path is the source.
                Upload.Upload(My.Settings.ftptimeout, FormMain.PiconPath & UploadFiles(Index).Name, UploadFiles(Index).FullName)
                P_Status.PerformStep()
            Next
            Upload.Close(My.Settings.ftptimeout)

            ' The logged count is the full array length, and this line is reached only when no
            ' upload threw.
            FormLog.TB_Log.Text &= Language.GetString("ExportDoneComplete") & " " & UploadFiles.Length & vbCrLf & vbCrLf
        Catch ex As Exception
            FormMain.WriteErrorLog("SyncPicons", ex.ToString)
            MsgBox(Language.GetString("Message_Upload_Fehler"), MsgBoxStyle.Critical, Language.GetString("Error"))
        End Try
    End Sub

    ' Checks the symlink list of a style and kind: each link whose target picon is missing goes into the log.
    Public Sub CheckSymlinks(ByVal Style As String, ByVal Type As String)
        Try
            Dim Checked As Integer = 0
            Dim Missing As Integer = 0
            ' Select with no arguments returns every row of the first table, and Maximum is set to
            ' that count. The bar therefore steps over all rows, while only rows with a matching
            ' style and kind are checked.
            Dim SymlinkRows As DataRow() = SymlinkData.Tables(0).Select()

            LanguageString = Language.GetString("MI_CheckSymlinks")
            FormLog.TB_Log.Text &= vbCrLf & LanguageString & ": " & Style & " " & Type & vbCrLf & vbCrLf
            P_Status.Value = 0
            P_Status.Maximum = SymlinkRows.Length

            For Each Link As DataRow In SymlinkRows
                ' A row is checked only when both columns, compared as text, equal Style and Type
                ' exactly.
                If Link("vŰɺͮѤ").ToString = Style AndAlso Link("pźɲͤ").ToString = Type Then
                    Checked += 1
                    ' The percentage uses P_Status.Value, which counts all rows passed so far,
                    ' matching or not.
                    Me.Text = LanguageString & ": " & Style & " " & Type & " - " & Math.Round(P_Status.Value / P_Status.Maximum * 100, 0) & " %"
                    LB_Details.Text = Path.GetFileName(Link("jŢɯͤ").ToString)
                    LB_Status.Text = P_Status.Value + 1 & "/" & P_Status.Maximum
                    ' The target column is appended to piconpath as is, with no separator added,
                    ' so the existence test looks at exactly that concatenated path.
                    If Not File.Exists(My.Settings.piconpath & Link("qŧɧ").ToString) Then
                        ' The missing line shows the link column, an arrow and the target column.
                        FormLog.TB_Log.Text &= Language.GetString("C_PiconNotExisting").Replace("$ServiceString", Style).Replace("$anylonganddatasting", Link("jŢɯͤ").ToString & " -> " & Link("qŧɧ").ToString) & vbCrLf
                        Missing += 1
                    End If
                End If
                P_Status.PerformStep()
                Application.DoEvents()
            Next

            ' Missing is shown against Checked, for example 3/40; with no misses, only the checked
            ' count is logged.
            If Missing > 0 Then
                FormLog.TB_Log.Text &= vbCrLf & Language.GetString("ExportFileNotFoundCount") & " " & Missing & "/" & Checked & vbCrLf & vbCrLf
            Else
                FormLog.TB_Log.Text &= Language.GetString("Ready") & ": " & Checked & vbCrLf & vbCrLf
            End If
        Catch ex As Exception
            FormMain.WriteErrorLog("ProcessSymlinks", ex.ToString)
            MsgBox(Language.GetString("ErrorUnknow"), MsgBoxStyle.Critical, Language.GetString("Error"))
        End Try
    End Sub

    ' Writes the service list (FormMain.ChannelData: tables sat, cab, ter and service) as an Enigma2 lamedb (version 4) beside the bouquet files.
    Public Sub ExportServices(ByVal FileName As String)
        Try
            ' Only the folder of FileName is used: the output is always a file named lamedb beside
            ' it, and an existing lamedb is replaced.
            Dim Writer As New StreamWriter(Path.GetDirectoryName(FileName) & "\lamedb")
            ' Lines end with LF alone instead of the Windows CR LF default.
            Writer.NewLine = vbLf
            Me.Text = Language.GetString("UploadChannels")
            LB_Details.Text = Language.GetString("UploadingFile") & ": lamedb"
            ' The status total is the bouquet file count plus four.
            LB_Status.Text = 1 & "/" & (FormMain.BouquetFileList.Count + 4)
            Application.DoEvents()

            ' The header version is the first digit found in sourcetype of the first row of table
            ' pop, so a value of "lamedb4" writes "eDVB services /4/". An empty pop table makes
            ' Rows(0) throw, which the Catch reports.
            Writer.WriteLine("eDVB services /" & System.Text.RegularExpressions.Regex.Match(FormMain.ChannelData.Tables("pop").Rows(0)("sourcetype").ToString, "\d").Value & "/")
            Writer.WriteLine("transponders")
            ' Transponder tables are written in the fixed order sat, cab, ter, and a missing table
            ' is skipped without error.
            For Each TableName As String In New String() {"sat", "cab", "ter"}
                If Not FormMain.ChannelData.Tables.Contains(TableName) Then Continue For
                For Each Row As DataRow In FormMain.ChannelData.Tables(TableName).Select()
                    ' Each transponder starts with the namespace, transponder id and network id in
                    ' lowercase hex of at least 8, 4 and 4 digits: 12582912, 1101 and 1 give
                    ' "00c00000:044d:0001".
                    Writer.WriteLine(CLng(Row("namespace")).ToString("x8") & ":" & CLng(Row("transponder_id")).ToString("x4") & ":" & CLng(Row("network_id")).ToString("x4"))
                    Select Case TableName
                        Case "sat"
                            Dim Line As String = vbTab & "s " & Row("frequency") & ":" & Row("symbols_rate") & ":" & Row("polarisation") & ":" & Row("fec") & ":" & Row("orbital_position") & ":" & Row("inversion") & ":" & Row("flags")
                            ' The four extra fields are appended only when the system column
                            ' exists and holds a value in this row; rows without it keep the
                            ' seven-field form.
                            If Row.Table.Columns.Contains("system") AndAlso Not IsDBNull(Row("system")) Then Line &= ":" & Row("system") & ":" & Row("modulation") & ":" & Row("rolloff") & ":" & Row("pilot")
                            Writer.WriteLine(Line)
                        Case "cab"
                            Writer.WriteLine(vbTab & "c " & Row("frequency") & ":" & Row("symbols_rate") & ":" & Row("inversion") & ":" & Row("modulation") & ":" & Row("fec") & ":" & Row("flags"))
                        Case "ter"
                            Writer.WriteLine(vbTab & "t " & Row("frequency") & ":" & Row("bandwidth") & ":" & Row("code_rate_hp") & ":" & Row("code_rate_lp") & ":" & Row("modulation") & ":" & Row("transmission_mode") & ":" & Row("guard_interval") & ":" & Row("hierarchy") & ":" & Row("inversion") & ":" & Row("flags"))
                    End Select
                    ' Each transponder block ends with a slash line, and the section below ends
                    ' with end even when no table was present.
                    Writer.WriteLine("/")
                    P_Status.PerformStep()
                Next
            Next
            Writer.WriteLine("end")

            Writer.WriteLine("services")
            If FormMain.ChannelData.Tables.Contains("service") Then
                ' PIDs by their cache number; keep, hide and pmt hold "0" for a set flag
                Dim Pids As String() = {"video", "audio", "teletext", "pcr", "ac3", "", "", "bitstream", "pcmdelay"}
                ' The empty names at indexes 5 and 6 are skipped, so each remaining PID keeps its
                ' cache number: bitstream writes c:07 and pcmdelay writes c:08.
                For Each Row As DataRow In FormMain.ChannelData.Tables("service").Select()
                    ' The first service line keys the service the same way as its transponder,
                    ' with the service id in four hex digits; service_type and service_index are
                    ' written as stored.
                    Writer.WriteLine(CLng(Row("service_id")).ToString("x4") & ":" & CLng(Row("namespace")).ToString("x8") & ":" & CLng(Row("transponder_id")).ToString("x4") & ":" & CLng(Row("network_id")).ToString("x4") & ":" & Row("service_type") & ":" & Row("service_index"))
                    ' The second line is the key column, written unchanged.
                    Writer.WriteLine(Row("key"))
                    Dim Line As String = "p:" & Row("provider")
                    For Cache As Integer = 0 To Pids.Length - 1
                        ' A PID is written only when its column holds a number of at least 0. It
                        ' is written as ",c:" plus the two-digit cache number plus four lowercase
                        ' hex digits, so audio 102 gives ",c:010066".
                        If Pids(Cache) <> "" AndAlso IsNumeric(Row(Pids(Cache))) AndAlso CLng(Row(Pids(Cache))) >= 0 Then Line &= ",c:" & Cache.ToString("00") & CLng(Row(Pids(Cache))).ToString("x4")
                    Next
                    ' Flags starts from otherflags and gains 1, 2 or 4 for each of keep, hide and
                    ' pmt that holds "0". With otherflags parsing to 0 and hide and pmt set, Flags
                    ' is 6 and ",f:06" is written; a result of 0 adds nothing.
                    Dim Flags As Long = ParseHexString(Row("otherflags"))
                    If Row("keep").ToString = "0" Then Flags = Flags Or 1
                    If Row("hide").ToString = "0" Then Flags = Flags Or 2
                    If Row("pmt").ToString = "0" Then Flags = Flags Or 4
                    If Flags <> 0 Then Line &= ",f:" & Flags.ToString("x2")
                    Writer.WriteLine(Line)
                    P_Status.PerformStep()
                Next
            End If
            ' The services section closes with end, followed by one trailing text line before the
            ' file is closed.
            Writer.WriteLine("end")
            Writer.WriteLine("Have a lot of bugs!")
            Writer.Close()
        Catch ex As Exception
            ' An exception skips the rest of the file and is reported to the error log and in a
            ' message box.
            FormMain.WriteErrorLog("ExportServices", ex.ToString)
            MsgBox(Language.GetString("Message_Upload_Fehler"), MsgBoxStyle.Critical, Language.GetString("Error"))
        End Try
    End Sub
End Class
