Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Resources

Partial Public Class PiconSyncForm
    Inherits System.Windows.Forms.Form

    'Telnet

    Public Sub RunAllPiconDownloads()
        FormLog.TB_Log.Clear()
        MainForm.LoadNetworkProfile(MainForm.Profile)
        If FormSelect.CB_SDPiconsName.Checked = True Then
            DownloadPicons("SD", "Name")
        End If
        If FormSelect.CB_HDPiconsName.Checked = True Then
            DownloadPicons("HD", "Name")
        End If
        If FormSelect.CB_3DPiconsName.Checked = True Then
            DownloadPicons("3D", "Name")
        End If
        If FormSelect.CB_SDPiconsReference.Checked = True Then
            DownloadPicons("SD", "Reference")
        End If
        If FormSelect.CB_HDPiconsReference.Checked = True Then
            DownloadPicons("HD", "Reference")
        End If
        If FormSelect.CB_3DPiconsReference.Checked = True Then
            DownloadPicons("3D", "Reference")
        End If
        Me.Close()
        FormLog.ShowDialog()
    End Sub

    Public Sub RunSelectedPiconDownloads()
        FormLog.TB_Log.Clear()
        If FormSelect.CB_SDPiconsName.Checked = True Then
            CopyPictures("SD", "Name")
        End If
        If FormSelect.CB_HDPiconsName.Checked = True Then
            CopyPictures("HD", "Name")
        End If
        If FormSelect.CB_3DPiconsName.Checked = True Then
            CopyPictures("3D", "Name")
        End If
        If FormSelect.CB_SDPiconsReference.Checked = True Then
            CopyPictures("SD", "Reference")
        End If
        If FormSelect.CB_HDPiconsReference.Checked = True Then
            CopyPictures("HD", "Reference")
        End If
        If FormSelect.CB_3DPiconsReference.Checked = True Then
            CopyPictures("3D", "Reference")
        End If
        Me.Close()
        FormLog.ShowDialog()
    End Sub

    Public Sub RunPiconDownloadsWithReset()
        FormLog.TB_Log.Clear()
        MainForm.LoadNetworkProfile(MainForm.Profile)
        If FormSelect.CB_SDPiconsName.Checked = True Then
            SyncPicons("SD", "Name")
        End If
        If FormSelect.CB_HDPiconsName.Checked = True Then
            SyncPicons("HD", "Name")
        End If
        If FormSelect.CB_3DPiconsName.Checked = True Then
            SyncPicons("3D", "Name")
        End If
        If FormSelect.CB_SDPiconsReference.Checked = True Then
            SyncPicons("SD", "Reference")
        End If
        If FormSelect.CB_HDPiconsReference.Checked = True Then
            SyncPicons("HD", "Reference")
        End If
        If FormSelect.CB_3DPiconsReference.Checked = True Then
            SyncPicons("3D", "Reference")
        End If
        Me.Close()
        FormLog.ShowDialog()
    End Sub

    Public Sub RunPiconDownloadsWithoutReset()
        FormLog.TB_Log.Clear()
        If FormSelect.CB_SDPiconsName.Checked = True Then
            SyncPicons2("SD", "Name")
        End If
        If FormSelect.CB_HDPiconsName.Checked = True Then
            SyncPicons2("HD", "Name")
        End If
        If FormSelect.CB_3DPiconsName.Checked = True Then
            SyncPicons2("3D", "Name")
        End If
        If FormSelect.CB_SDPiconsReference.Checked = True Then
            SyncPicons2("SD", "Reference")
        End If
        If FormSelect.CB_HDPiconsReference.Checked = True Then
            SyncPicons2("HD", "Reference")
        End If
        If FormSelect.CB_3DPiconsReference.Checked = True Then
            SyncPicons2("3D", "Reference")
        End If
        Me.Close()
        FormLog.ShowDialog()
    End Sub

    Public Sub CloseAndShowLog()
        FormLog.TB_Log.Clear()
        GeneratePicons()
        Me.Close()
        FormLog.ShowDialog()
    End Sub

    Public Sub SaveSelectedFile()
        LoadBouquetFiles()
        If MainForm.F_Save.FileName <> "" Then
            If MainForm.F_Save.FilterIndex = 1 Then
                MainForm.BoxType = "VUduo"
            ElseIf MainForm.F_Save.FilterIndex = 2 Then
                MainForm.BoxType = "VUduo 2"
            End If
            ExportServices(MainForm.F_Save.FileName)
            ExportBouquet(MainForm.F_Save.FileName)
            ExportBouquets(MainForm.F_Save.FileName)
        Else
            ExportServices(My.Settings.lastsourcefile)
            ExportBouquet(My.Settings.lastsourcefile)
            ExportBouquets(My.Settings.lastsourcefile)
        End If
        Me.Close()
    End Sub

    Public Sub ConnectAndLoadFiles()
        MainForm.LoadNetworkProfile(MainForm.Profile)
        LoadBouquetFiles()

        If MainForm.BoxType = "VUduo" Then
            ExportServices(System.IO.Path.GetDirectoryName(My.Settings.lastsourcefile) & ".001")
            ExportBouquet(System.IO.Path.GetDirectoryName(My.Settings.lastsourcefile) & ".001")
            ExportBouquets(System.IO.Path.GetDirectoryName(My.Settings.lastsourcefile) & ".001")
        ElseIf MainForm.BoxType = "VUduo 2" Then
            ExportServices(System.IO.Path.GetDirectoryName(My.Settings.lastsourcefile) & ".002")
            ExportBouquet(System.IO.Path.GetDirectoryName(My.Settings.lastsourcefile) & ".002")
            ExportBouquets(System.IO.Path.GetDirectoryName(My.Settings.lastsourcefile) & ".002")
        End If

        ResetProgress()
        MainForm.UploadProfile(MainForm.Profile)

        Try
            If MainForm.BoxType = "VUduo" And CBool(My.Settings.autoreload) Then
                LB_Status.Text = ""
                Text = Language.GetString("Reload")
                LB_Details.Text = Language.GetString("Reload_details")
                P_Status.Maximum = 1
                P_Status.PerformStep()
                Application.DoEvents()
                ConnectTelnet(MainForm.HostAddress, My.Settings.telnetport) 'Connect
                If My.Settings.telnetlogin = True Then SendTelnetCommand(My.Settings.telnetuser) 'TelnetUser
                If My.Settings.telnetlogin2 = True Then SendTelnetCommand(My.Settings.telnetpassword) 'TelnetPassword
                SendTelnetCommand(Chr(13))
                System.Threading.Thread.Sleep(My.Settings.telnetconnect)
                Telnet.Disconnect(False) ' Close
            End If
            Me.Close()
        Catch ex As Exception
            MsgBox(Language.GetString("Reload_problem"))
        End Try
    End Sub

    Public Sub DownloadFile(ByVal strURL As String, ByVal strFile As String)
        Try
            Dim BytesRead As Integer
            Dim Buffer(1024) As Byte
            Dim rResponse As Net.HttpWebRequest
            Dim aResponse As Net.HttpWebResponse
            Dim sTream As FileStream
            Dim Reader As BinaryReader
            Dim Writer As BinaryWriter

            rResponse = DirectCast(WebRequest.Create(strURL), Net.HttpWebRequest)
            aResponse = DirectCast(rResponse.GetResponse, Net.HttpWebResponse)

            sTream = New FileStream(strFile, FileMode.Create)
            Reader = New BinaryReader(aResponse.GetResponseStream)
            Writer = New BinaryWriter(sTream)

            Do
                BytesRead = Reader.Read(Buffer, 0, 1024)
                Writer.Write(Buffer, 0, BytesRead)
            Loop Until BytesRead = 0

            Writer.Close()
            Reader.Close()
            sTream.Close()
        Catch ex As Exception
            MainForm.WriteErrorLog("Download", ex.ToString)
            MsgBox(Language.GetString("Downloaderror"), MsgBoxStyle.Critical, Language.GetString("DownloaderrorHead"))
        End Try

    End Sub
End Class
