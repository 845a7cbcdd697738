Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Parsing
''' <summary>
''' Holds one row of a folder listing from GetSubContent; RefName is filled only for symbolic links.
''' </summary>
Public Class FtpFileEntry
    Public Property Name As String
    Public Property ItemType As FileKind
    ''' <summary>
    ''' The target of a symbolic link, as the server gives it.
    ''' </summary>
    Public Property RefName As String
End Class

''' <summary>
''' FTP client for the receiver. Every timeout is in seconds.
''' </summary>
Public Class FtpClient
    ''' <summary>
    ''' Control connection state: Connect sets the client and stream, Login sets _loggedIn, and
    ''' Close clears the client and the flag.
    ''' </summary>
    Private _control As TcpClient = Nothing
    Private _stream As NetworkStream = Nothing
    Private _loggedIn As Boolean = False

    ''' <summary>
    ''' True: PASV; False: PORT to a listener of this side.
    ''' </summary>
    Public Property PassiveMode As Boolean

    ''' <summary>
    ''' True only after a successful Login, and only while the control socket still reports
    ''' connected.
    ''' </summary>
    Public ReadOnly Property IsConnected() As Boolean
        Get
            Return _loggedIn AndAlso _control IsNot Nothing AndAlso _control.Connected
        End Get
    End Property

    ''' <summary>
    ''' Calls go Connect, Login, then transfers, then Close. The connect waits up to timeout seconds
    ''' (10 gives 10000 ms); on expiry the client is closed and a TimeoutException names the host
    ''' and port. The server's greeting must be a 2xx reply.
    ''' </summary>
    Public Sub Connect(ByVal timeout As Integer, ByVal host As String, ByVal port As Integer)
        _control = New TcpClient()
        Dim pending As IAsyncResult = _control.BeginConnect(host, port, Nothing, Nothing)
        If Not pending.AsyncWaitHandle.WaitOne(timeout * 1000) Then
            _control.Close()
            Throw New TimeoutException(host & ":" & port)
        End If
        ' EndConnect raises any error from the finished attempt, such as a refused connection.
        _control.EndConnect(pending)
        _stream = _control.GetStream()
        SetTimeout(timeout)
        Check(ReadReply(), 2)
    End Sub

    ''' <summary>
    ''' Sends USER, and only a 3xx reply, which asks for more, leads to PASS. Example: 331 gives 331
    ''' \ 100 = 3, so PASS is sent and its 230 passes Check; a 230 straight after USER skips PASS.
    ''' </summary>
    Public Sub Login(ByVal timeout As Integer, ByVal user As String, ByVal password As String)
        SetTimeout(timeout)
        Dim reply As ParseContext = Command("USER " & user)
        If reply.Code \ 100 = 3 Then reply = Command("PASS " & password)
        Check(reply, 2)
        _loggedIn = True
    End Sub

    ''' <summary>
    ''' Sends the local file to the remote path.
    ''' </summary>
    Public Sub Upload(ByVal timeout As Integer, ByVal remote As String, ByVal local As String)
        ' The local file is streamed into the data connection that Transfer opens; Download
        ' mirrors this, creating or overwriting the local file.
        Transfer(timeout, TextMode.Binary, "STOR " & remote, Sub(data As Stream)
                                                                 Using source As FileStream = File.OpenRead(local)
                                                                     source.CopyTo(data)
                                                                 End Using
                                                             End Sub)
    End Sub

    ''' <summary>
    ''' Fetches the remote file into the local path.
    ''' </summary>
    Public Sub Download(ByVal timeout As Integer, ByVal local As String, ByVal remote As String)
        Transfer(timeout, TextMode.Binary, "RETR " & remote, Sub(data As Stream)
                                                                 Using target As FileStream = File.Create(local)
                                                                     data.CopyTo(target)
                                                                 End Using
                                                             End Sub)
    End Sub

    ''' <summary>
    ''' Lists a folder from the Unix "ls -l" lines the server sends.
    ''' </summary>
    Public Function GetSubContent(ByVal timeout As Integer, ByVal folder As String) As List(Of FtpFileEntry)
        ' The whole listing is read as UTF-8 text, in ASCII transfer type, before any parsing.
        Dim listing As String = ""
        Transfer(timeout, TextMode.Ascii, "LIST " & folder, Sub(data As Stream)
                                                                Using reader As New StreamReader(data, Encoding.UTF8)
                                                                    listing = reader.ReadToEnd()
                                                                End Using
                                                            End Sub)
        Dim entries As New List(Of FtpFileEntry)
        ' Kind, permissions, links, owner, group, size, month, day, time or year, name.
        For Each row As Match In Regex.Matches(listing, "^([-dl])\S*\s+\d+\s+\S+\s+\S+\s+\d+\s+\S+\s+\d+\s+\S+ (.+?)\r?$", RegexOptions.Multiline)
            Dim entry As New FtpFileEntry With {.Name = row.Groups(2).Value, .ItemType = FileKind.File}
            Select Case row.Groups(1).Value
                Case "d"
                    entry.ItemType = FileKind.Folder
                Case "l"
                    Dim arrow As Integer = entry.Name.IndexOf(" -> ")
                    entry.ItemType = FileKind.SymbolicLink
                    ' arrow + 4 skips the four characters of " -> ", so the example above yields
                    ' RefName "b.png" and Name "a.png".
                    entry.RefName = entry.Name.Substring(arrow + 4)
                    entry.Name = entry.Name.Substring(0, arrow)
            End Select
            entries.Add(entry)
        Next
        Return entries
    End Function

    ''' <summary>
    ''' Does nothing before Connect. Otherwise it sends QUIT, and the Finally closes the socket and
    ''' clears the state even when QUIT fails, with the error still raised.
    ''' </summary>
    Public Sub Close(ByVal timeout As Integer)
        If _control Is Nothing Then Exit Sub
        Try
            SetTimeout(timeout)
            Command("QUIT")
        Finally
            _control.Close()
            _control = Nothing
            _loggedIn = False
        End Try
    End Sub

    Public Sub Dispose(ByVal timeout As Integer)
        Close(timeout)
    End Sub

    ' Opens the data connection, sends the request, lets work use the data stream and reads the closing reply.
    Private Sub Transfer(ByVal timeout As Integer, ByVal mode As TextMode, ByVal request As String, ByVal work As Action(Of Stream))
        ' The order matters: transfer type, then PASV or PORT, then the request, which must answer
        ' 1xx. The data stream is then used and closed, and only after that is the final 2xx reply
        ' read, since the server sends it once the data connection ends.
        SetTimeout(timeout)
        Check(Command(If(mode = TextMode.Binary, "TYPE I", "TYPE A")), 2)
        Dim listener As TcpListener = Nothing
        Dim data As TcpClient = Nothing
        Try
            If PassiveMode Then
                ' 227 Entering Passive Mode (h1,h2,h3,h4,p1,p2)
                Dim parts As String() = Regex.Match(Check(Command("PASV"), 2).Text, "\d+(,\d+){5}").Value.Split(","c)
                data = New TcpClient()
                data.Connect(String.Join(".", parts, 0, 4), CInt(parts(4)) * 256 + CInt(parts(5)))
            Else
                ' The listener binds to the local address of the control connection on port 0, so
                ' the system picks a free port; port 5001 is announced as 19,137.
                Dim address As IPAddress = CType(_control.Client.LocalEndPoint, IPEndPoint).Address
                listener = New TcpListener(address, 0)
                listener.Start()
                Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
                Check(Command("PORT " & address.ToString().Replace("."c, ","c) & "," & (port \ 256) & "," & (port Mod 256)), 2)
            End If
            Check(Command(request), 1)
            If listener IsNot Nothing Then
                ' In active mode the server connects back only after the request, so the accept
                ' waits here for up to timeout seconds.
                Dim pending As IAsyncResult = listener.BeginAcceptTcpClient(Nothing, Nothing)
                If Not pending.AsyncWaitHandle.WaitOne(timeout * 1000) Then Throw New TimeoutException(request)
                data = listener.EndAcceptTcpClient(pending)
            End If
            data.ReceiveTimeout = timeout * 1000
            data.SendTimeout = timeout * 1000
            work(data.GetStream())
            ' Closing here ends an upload for the server before the final reply is awaited. The
            ' Finally closes the connection again without harm and stops the listener on every
            ' path.
            data.Close()
            Check(ReadReply(), 2)
        Finally
            If data IsNot Nothing Then data.Close()
            If listener IsNot Nothing Then listener.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' Timeouts arrive in seconds and are set in milliseconds on the control socket.
    ''' </summary>
    Private Sub SetTimeout(ByVal timeout As Integer)
        _control.ReceiveTimeout = timeout * 1000
        _control.SendTimeout = timeout * 1000
    End Sub

    ''' <summary>
    ''' Each command is sent as UTF-8 with CRLF, and its reply is read before returning.
    ''' </summary>
    Private Function Command(ByVal text As String) As ParseContext
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(text & vbCrLf)
        _stream.Write(bytes, 0, bytes.Length)
        Return ReadReply()
    End Function

    ' Reads lines through LineHeader and the handlers until the reply is complete.
    Private Function ReadReply() As ParseContext
        ' A reply may span several lines, so lines are fed to the ParseContext until it reports
        ' Completed.
        Dim reply As New ParseContext()
        Do
            reply.AddLine(New LineHeader(New LineInfo(New LineContent(ReadLine()))))
        Loop Until reply.State = ParseState.Completed
        Return reply
    End Function

    ''' <summary>
    ''' Reads one byte at a time up to LF, dropping CR, so nothing past the line is taken from the
    ''' stream. End of stream raises IOException.
    ''' </summary>
    Private Function ReadLine() As Byte()
        Dim line As New List(Of Byte)
        Do
            Dim value As Integer = _stream.ReadByte()
            If value < 0 Then Throw New IOException("Connection closed")
            If value = 10 Then Return line.ToArray()
            If value <> 13 Then line.Add(CByte(value))
        Loop
    End Function

    ' A reply of another first digit than kind is a refusal.
    Private Shared Function Check(ByVal reply As ParseContext, ByVal kind As Integer) As ParseContext
        ' Example: 226 \ 100 = 2 passes a check for 2, while 550 fails it and throws
        ' ProtocolErrorException carrying the reply text.
        If reply.Code \ 100 <> kind Then Throw New ProtocolErrorException(reply.Text, reply)
        Return reply
    End Function
End Class
End Namespace
