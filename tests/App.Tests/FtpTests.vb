Imports System.IO
Imports System.Text
Imports App.Parsing
Imports Xunit

' The FTP client against the receiver stand-in (stubs/receiver-ftp.sh, port RECEIVER_FTP_PORT or 2121).
Public Class FtpTests
    ''' <summary>
    ''' Reads the port from RECEIVER_FTP_PORT when that is set, and uses 2121 otherwise; CInt throws
    ''' if the variable is not a number.
    ''' </summary>
    Private Shared ReadOnly Port As Integer = CInt(If(Environment.GetEnvironmentVariable("RECEIVER_FTP_PORT"), "2121"))
    Private Const Timeout As Integer = 10
    Private Const PiconName As String = "1_0_19_283D_3FB_1_C00000_0_0_0.png"

    ''' <summary>
    ''' Feeds each string, as ASCII bytes, through AddLine in order, so the handlers run as they
    ''' would for lines read from a server. Any exception a handler raises escapes to the caller,
    ''' which MalformedRepliesRaise relies on.
    ''' </summary>
    Private Shared Function Parse(ByVal ParamArray lines As String()) As ParseContext
        Dim reply As New ParseContext()
        For Each line As String In lines
            reply.AddLine(New LineHeader(New LineInfo(New LineContent(Encoding.ASCII.GetBytes(line)))))
        Next
        Return reply
    End Function

    Private Shared Function LoggedIn(ByVal passive As Boolean) As FtpClient
        Dim client As New FtpClient With {.PassiveMode = passive}
        client.Connect(Timeout, "127.0.0.1", Port)
        client.Login(Timeout, "receiver", "receiver")
        Return client
    End Function

    <Fact>
    Public Sub RepliesOfOneAndOfManyLinesComplete()
        ' A code followed by a space makes a one-line reply, which completes at once with code
        ' 220.
        Dim one As ParseContext = Parse("220 ready")
        Assert.Equal(ParseState.Completed, one.State)
        Assert.Equal(220, one.Code)
        ' A code followed by "-" opens a multi-line reply, which stays Intermediate until a
        ' closing line with the same code and a space.
        Assert.Equal(ParseState.Intermediate, Parse("211-Features:", " PASV").State)
        Dim many As ParseContext = Parse("211-Features:", " PASV", "211 End")
        Assert.Equal(ParseState.Completed, many.State)
        Assert.Equal(211, many.Code)
    End Sub

    <Theory>
    <InlineData("no code")>
    <InlineData("211-Features:|212 End")>
    Public Sub MalformedRepliesRaise(ByVal lines As String)
        ' Each InlineData string is split at "|" into reply lines. "no code" has no numeric code,
        ' and "212 End" closes a reply opened with 211; both must raise ProtocolParseException.
        Assert.Throws(Of ProtocolParseException)(Function() Parse(lines.Split("|"c)))
    End Sub

    <Fact>
    Public Sub ListsFileFolderAndLink()
        Dim client As FtpClient = LoggedIn(True)
        Assert.True(client.IsConnected)
        Dim entries As List(Of FtpFileEntry) = client.GetSubContent(Timeout, "/usr/share/enigma2/picon/")
        Assert.Equal(FileKind.File, entries.Single(Function(e) e.Name = PiconName).ItemType)
        Assert.Equal(FileKind.Folder, entries.Single(Function(e) e.Name = "sd").ItemType)
        Dim link As FtpFileEntry = entries.Single(Function(e) e.Name = "daserstehd.png")
        Assert.Equal(FileKind.SymbolicLink, link.ItemType)
        ' For a link, RefName holds the name of the file it points to, here the reference-named
        ' picon.
        Assert.Equal(PiconName, link.RefName)
        client.Dispose(Timeout)
        ' IsConnected is expected to be false once Dispose has run.
        Assert.False(client.IsConnected)
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub SendsAndFetchesBinaryFile(ByVal passive As Boolean)
        ' The upper bound is inclusive, so this makes 70001 random bytes. The round trip only
        ' matches if every byte comes back unchanged.
        Dim sent As Byte() = New Byte(70000) {}
        Call New Random().NextBytes(sent)
        Dim source As String = Path.GetTempFileName()
        Dim target As String = Path.GetTempFileName()
        File.WriteAllBytes(source, sent)
        Dim client As FtpClient = LoggedIn(passive)
        ' Adding passive to the name gives "True" or "False", so the two theory cases use separate
        ' remote files.
        client.Upload(Timeout, "/etc/enigma2/sent-" & passive & ".bin", source)
        client.Download(Timeout, target, "/etc/enigma2/sent-" & passive & ".bin")
        client.Close(Timeout)
        Assert.Equal(sent, File.ReadAllBytes(target))
    End Sub

    <Fact>
    Public Sub RefusedLoginRaises()
        Dim client As New FtpClient With {.PassiveMode = True}
        client.Connect(Timeout, "127.0.0.1", Port)
        ' The wrong password must raise ProtocolErrorException, and the next assert expects the
        ' client to be disconnected after that.
        Assert.Throws(Of ProtocolErrorException)(Sub() client.Login(Timeout, "receiver", "wrong"))
        Assert.False(client.IsConnected)
        client.Dispose(Timeout)
    End Sub
End Class
