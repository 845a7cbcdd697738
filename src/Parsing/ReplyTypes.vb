Namespace Parsing
Public Interface IHostResolver
    Function Resolve(ByVal hostname As String) As ResolvedAddress
End Interface

Friend Enum LineKind
    Unspecified
    First
    Intermediate
    [Single]
End Enum

Friend Enum CompletionState
    NotCompleted
    Completed
    Invalid
End Enum

Public Enum TextMode
    Ascii
    Binary
End Enum

Public Enum FileKind
    Unresolved
    Folder
    SymbolicLink
    File
End Enum

Public Enum ProxyKind
    Socks4
    Socks4a
    Socks5
    HttpConnect
End Enum


Public Class ProxyException
    Inherits Exception
    ' default constructor
    Public Sub New()

    End Sub
    ' constructor that sets the error message
    Public Sub New(ByVal msg As String)
        MyBase.New(msg)
    End Sub
    ' constructor that sets error message and holds inner exception information
    Public Sub New(ByVal msg As String, ByVal ex As Exception)
        MyBase.New(msg, ex)
    End Sub
End Class
Public Class ProtocolErrorException
    Inherits ProxyErrorBase
    Public Sub New(ByVal msg As String, ByVal context As ParseContext)
        MyBase.New(msg, context)
    End Sub
End Class
Public Class ProxyFailureException
    Inherits ProxyException
    ' default constructor
    Public Sub New()
    End Sub
    ' constructor that sets the error message
    Public Sub New(ByVal msg As String)
        MyBase.New(msg)
    End Sub

    ' constructor that sets error message and holds inner exception information
    Public Sub New(ByVal msg As String, ByVal ex As Exception)
        MyBase.New(msg, ex)
    End Sub
End Class
End Namespace
