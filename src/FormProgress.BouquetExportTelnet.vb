Partial Public Class FormProgress
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes one file per entry of FormMain.BouquetFileList into the folder of FileName, each
    ''' built from the BouquetSort rows whose filename column matches that entry; the name part of
    ''' FileName is not used.
    ''' </summary>
    Public Sub ExportBouquets(ByVal FileName As String)
        Try
            ' With no SelectType and no box type yet, the box type falls back to the saved
            ' mainservice setting before TypeIndex is chosen.
            If SelectType = "" AndAlso FormMain.BoxType = "" Then : FormMain.BoxType = My.Settings.mainservice : End If
            If FormMain.BoxType = "Gĳ" Then
                TypeIndex = 4
            Else
                TypeIndex = 5
            End If
            FormMain.BouquetSort.RemoveFilter()
            ' Every table with a non-empty name is bound in turn, so BouquetSort ends up on the
            ' last such table.
            For i As Integer = 0 To FormMain.BouquetData.Tables.Count - 1
                If FormMain.BouquetData.Tables(i).TableName <> "" Then
                    FormMain.BouquetSort.DataSource = FormMain.BouquetData.Tables(i)
                End If
            Next
            FormMain.BouquetSort.RemoveFilter()
            For FileIndex As Integer = 0 To FormMain.BouquetFileList.Count - 1
                FormMain.BouquetSort.RemoveFilter()
                ' Single quotes are doubled for the DataView filter syntax, so a file named it's
                ' becomes filename='it''s'.
                FormMain.BouquetSort.Filter = "filename='" & FormMain.BouquetFileList(FileIndex).Replace("'", "''") & "'"
                Dim Writer As New System.IO.StreamWriter(System.IO.Path.GetDirectoryName(FileName) & "\" & FormMain.BouquetFileList(FileIndex))
                Me.Text = Language.GetString("UploadChannels")
                LB_Details.Text = Language.GetString("UploadingFile") & ": " & FormMain.BouquetFileList(FileIndex)
                ' Progress reads (FileIndex + TypeIndex)/(count + TypeIndex - 1): with three files
                ' and TypeIndex 4 it runs 4/6, 5/6, 6/6, so the last file lands on the total.
                LB_Status.Text = (FileIndex + TypeIndex).ToString & "/" & (FormMain.BouquetFileList.Count + (TypeIndex - 1)).ToString
                System.Windows.Forms.Application.DoEvents()
                If FormMain.BouquetSort.Count > 0 Then
                    ' The header name comes from column 0 of the first matching row and is left
                    ' out when the file has no rows.
                    Writer.WriteLine("#NAME " & FormMain.BouquetSort.Item(0).Item(0))
                End If
                For i As Integer = 0 To FormMain.BouquetSort.Count - 1
                    ' Both box types write columns 1 to 3 as stored and columns 4 to 7 as
                    ' uppercase hex; they differ only in the optional tag line from column 8,
                    ' which the second type writes with colons turned into semicolons.
                    Dim TagType As String = FormMain.BouquetSort.Item(i).Item(8)
                    If FormMain.BoxType = "Gİ" Then
                        Writer.WriteLine("0;" & FormMain.BouquetSort.Item(i).Item(1) & ";" & FormMain.BouquetSort.Item(i).Item(2) & ";" & FormMain.BouquetSort.Item(i).Item(3) & ";" & ToHexString(FormMain.BouquetSort.Item(i).Item(4)) & ";" & ToHexString(FormMain.BouquetSort.Item(i).Item(5)) & ";" _
                                     & ToHexString(FormMain.BouquetSort.Item(i).Item(6)) & ";" & ToHexString(FormMain.BouquetSort.Item(i).Item(7)) & "")
                        If TagType <> "" Then : Writer.WriteLine("" & TagType)
                        End If
                    ElseIf FormMain.BoxType = "Gĳ" Then
                        Writer.WriteLine("0;" & FormMain.BouquetSort.Item(i).Item(1) & ";" & FormMain.BouquetSort.Item(i).Item(2) & ";" & FormMain.BouquetSort.Item(i).Item(3) & ";" & ToHexString(FormMain.BouquetSort.Item(i).Item(4)) & ";" & ToHexString(FormMain.BouquetSort.Item(i).Item(5)) & ";" _
                                  & ToHexString(FormMain.BouquetSort.Item(i).Item(6)) & ";" & ToHexString(FormMain.BouquetSort.Item(i).Item(7)) & "")
                        If TagType <> "" Then : Writer.WriteLine("" & TagType.Replace(":", ";"))
                        End If
                    End If
                    P_Status.PerformStep()
                    System.Windows.Forms.Application.DoEvents()
                Next
                Writer.WriteLine("")
                Writer.Write("")
                Writer.Close()
            Next
        Catch ex As Exception
            ' Any failure ends the whole export, and files already written stay on disk.
            My.Forms.FormMain.WriteErrorLog("", ex.ToString)
            MsgBox(Language.GetString("Message_Upload_Fehler"), MsgBoxStyle.Critical, Language.GetString("Error"))
        End Try
    End Sub

    Sub ConnectTelnet(ByVal Host As String, ByVal Port As Integer)
        Try
            ' IPAddress.Parse takes only a literal address, so a host name fails here and is
            ' reported through the Catch.
            Dim endPoint As New System.Net.IPEndPoint(System.Net.IPAddress.Parse(Host), Port)
            Telnet = New System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Stream, System.Net.Sockets.ProtocolType.Tcp)
            Telnet.Connect(endPoint)
            ' The pause, in milliseconds from settings, comes before SendTelnetCommand writes on
            ' the shared Telnet socket.
            System.Threading.Thread.Sleep(My.Settings.telnetconnect)
        Catch ex As Exception
            My.Forms.FormMain.WriteErrorLog("", ex.ToString)
            MsgBox(Language.GetString("Error_TCP_Connect"), MsgBoxStyle.Critical, Language.GetString("Error"))
        End Try
    End Sub

    Sub SendTelnetCommand(ByVal Command As String)
        Try
            ' Commands go out in the system default encoding with CRLF appended.
            Dim data As Byte() = System.Text.Encoding.Default.GetBytes(Command & vbCrLf)
            ' An unconnected socket drops the command without error; a failed Connect leaves
            ' Telnet in that state.
            If Telnet.Connected = False Then : Else
                Telnet.Send(data, data.Length, System.Net.Sockets.SocketFlags.None)
                System.Threading.Thread.Sleep(My.Settings.telnetcommand)
            End If
        Catch ex As Exception
            My.Forms.FormMain.WriteErrorLog("", ex.ToString)
            MsgBox(Language.GetString("Error_TCP_Command"), MsgBoxStyle.Critical, Language.GetString("Error"))
        End Try
    End Sub

    Function ToHexString(ByVal value As Int64) As String
        ' Uppercase hex with no prefix or padding: 255 gives "FF", and a negative value gives its
        ' 16-digit two's complement, -1 giving "FFFFFFFFFFFFFFFF".
        Return value.ToString("X")
    End Function

    Function ToUpperHexString(ByVal value As Int64) As String
        Return value.ToString("X")
    End Function

    Function ParseHexString(ByVal value As String) As Int64
        ' Reads base 16 back, so "FF" gives 255 and "FFFFFFFFFFFFFFFF" gives -1, the inverse of
        ' ToHexString.
        Return Convert.ToInt64(value, 16)
    End Function


End Class
