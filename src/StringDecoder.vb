' Stand-in: the program's own string decoder is not part of this source. It decodes
' nothing; each call hands back the text it is given, unchanged.
Friend NotInheritable Class StringDecoder
    Friend Shared Function Decode(ByVal text As String) As String
        Return text
    End Function

    Friend Shared Function agl(ByVal text As String) As String
        Return text
    End Function
End Class

' Stand-in: the program's own numbered string table is not part of this source. It
' decodes nothing; x hands back its number as text.
Friend NotInheritable Class g
    Friend Shared Function x(ByVal number As Integer) As String
        Return number.ToString()
    End Function
End Class
