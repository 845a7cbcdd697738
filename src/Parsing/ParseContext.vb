Namespace Parsing
''' <summary>
''' Collects the lines of one reply and passes each one to the current LineHandler. A handler can
''' swap itself out through SetHandler, and State reports whatever the handler in place at that
''' moment returns.
''' </summary>
Public Class ParseContext
    ''' <summary>
    ''' A new context always starts with an InitialHandler, whatever lines follow.
    ''' </summary>
    Private _handler As LineHandler = New InitialHandler()
    Private _lines As New List(Of String)
    ''' <summary>
    ''' Stays -1 until the first line arrives, so a context with no lines reports no code.
    ''' </summary>
    Friend Code As Integer = -1

    Friend Sub SetHandler(ByVal handler As LineHandler)
        _handler = handler
    End Sub

    Friend ReadOnly Property State() As ParseState
        Get
            Return _handler.GetState()
        End Get
    End Property

    Friend ReadOnly Property Text() As String
        Get
            ' Lines are joined with a single line feed, so "211-Features:" and " PASV" become two
            ' lines of one text with no trailing break.
            Return String.Join(vbLf, _lines)
        End Get
    End Property

    ' The first line of a reply sets its code; the handlers check every later line against it.
    Friend Sub AddLine(ByVal line As LineHeader)
        If _lines.Count = 0 Then Code = line.Code
        ' The stored text is the line's raw bytes decoded as UTF-8.
        _lines.Add(System.Text.Encoding.UTF8.GetString(line.Content.Data))
        ' Runs after the line is stored and Code is set, so the handler already sees this line and
        ' the reply's code.
        _handler.OnNewResponseLine(Me, line)
    End Sub
End Class

Friend Class LineInfo
    Friend Content As LineContent
    Friend Sub New(ByVal content As LineContent)
        Me.Content = content
    End Sub
End Class

Friend Class LineContent
    Friend Data As Byte()
    Friend Sub New(ByVal data As Byte())
        Me.Data = data
    End Sub
End Class

Public Class ResolvedAddress
End Class

Public Class ProxyErrorBase
    Inherits Exception
    Public Sub New(ByVal msg As String, ByVal context As ParseContext)
        MyBase.New(msg)
    End Sub
End Class

Public Class ProtocolParseException
    Inherits ProxyErrorBase
    Public Sub New(ByVal msg As String, ByVal context As ParseContext, ByVal line As Integer, ByVal position As Integer)
        MyBase.New(msg, context)
    End Sub
End Class
End Namespace
