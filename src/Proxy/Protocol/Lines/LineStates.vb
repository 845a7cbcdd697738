' Enumerations classifying line input tokens, line completion, traffic direction and stream
' access.
Namespace Proxy.Protocol.Lines
Friend Enum LineToken
    Data
    CR
    LF
End Enum
Friend Enum LineStatus
    NotCompleted
    Completed
    Invalid
End Enum
Friend Enum Direction
    Inbound
    Outbound
End Enum
Friend Enum StreamAccess
    ForReading
    ForWriting
End Enum
End Namespace
