' Implements reply parsing as a state machine of line handlers. The context holds the current
' handler and swaps it through SetHandler. Each handler reacts to a LineHeader by installing its
' successor, and GetState reports progress. Starting from InitialHandler, a Single line completes
' the reply, while a First line leads to IntermediateHandler until a Single line closes it. On a
' format error, ErrorHandler is installed before the exception is thrown, so the context then
' reports FormatError.
Namespace Parsing
Friend Enum ParseState
    NotCompleted
    Intermediate
    Completed
    FormatError
End Enum
Friend MustInherit Class LineHandler
    Friend MustOverride Sub OnNewResponseLine(ByVal response As ParseContext, ByVal line As LineHeader)
    Friend MustOverride Function GetState() As ParseState
End Class
Friend Class InitialHandler
    Inherits LineHandler

    Friend Overrides Function GetState() As ParseState
        Dim result As ParseState = ParseState.NotCompleted

        Return result
    End Function

    ''' <summary>
    ''' A Single line completes the reply at once and a First line opens a multi-line reply.
    ''' Unspecified or Intermediate as the opening line is a format error.
    ''' </summary>
    Friend Overrides Sub OnNewResponseLine(ByVal response As ParseContext, ByVal line As LineHeader)
        Select Case line.Type
            Case LineKind.Single
                response.SetHandler(New CompletedHandler())
            Case LineKind.First
                response.SetHandler(New IntermediateHandler())
            Case Else
                response.SetHandler(New ErrorHandler())
                Throw New ProtocolParseException("", Nothing, -1, -1)

        End Select
    End Sub
End Class
Friend Class IntermediateHandler
    Inherits LineHandler
    Friend Overrides Function GetState() As ParseState
        Dim result As ParseState = ParseState.Intermediate

        Return result
    End Function
    Friend Overrides Sub OnNewResponseLine(ByVal response As ParseContext, ByVal line As LineHeader)
        Select Case line.Type
            Case LineKind.Single
                ' The closing line must carry response.Code, so a Single line with code 550 after
                ' a First line with code 250 fails.
                If line.Code <> response.Code Then
                    response.SetHandler(New ErrorHandler())
                    Throw New ProtocolParseException("", Nothing, -1, -1)
                End If
                response.SetHandler(New CompletedHandler())
            ' Continuation lines, including a repeated First line, leave the handler unchanged.
            Case LineKind.Intermediate, LineKind.First
            Case Else
                response.SetHandler(New ErrorHandler())
                Throw New ProtocolParseException("", Nothing, -1, -1)

        End Select
    End Sub
End Class
Friend Class CompletedHandler
    Inherits LineHandler
    Friend Overrides Function GetState() As ParseState
        Dim result As ParseState = ParseState.Completed

        Return result
    End Function
    ''' <summary>
    ''' Terminal state: callers must stop feeding lines once GetState returns Completed or
    ''' FormatError, or InvalidOperationException is raised.
    ''' </summary>
    Friend Overrides Sub OnNewResponseLine(ByVal response As ParseContext, ByVal line As LineHeader)
        Throw New InvalidOperationException("")
    End Sub
End Class
Friend Class ErrorHandler
    Inherits LineHandler
    Friend Overrides Function GetState() As ParseState
        Dim result As ParseState = ParseState.FormatError

        Return result
    End Function
    Friend Overrides Sub OnNewResponseLine(ByVal response As ParseContext, ByVal line As LineHeader)
        Throw New InvalidOperationException("")

    End Sub
End Class
End Namespace
