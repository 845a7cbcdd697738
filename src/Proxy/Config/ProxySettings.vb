' Enumerations for proxy selection, connection task status and authentication negotiation.
Namespace Proxy.Config
Public Enum ProxyType
    None
    Socks4
    Socks4a
    Socks5
    HttpConnect
End Enum

Friend Enum TaskStatus
    Working
    Timedout
    Finished
End Enum

Friend Enum AuthMethod
    None
    UsernamePassword
    NoAcceptable
End Enum

''' <summary>
''' Values match SOCKS5 address type codes.
''' </summary>
Friend Enum AddressType
    IPv4 = 1
    DomName = 3
    IPv6 = 4
End Enum
End Namespace
