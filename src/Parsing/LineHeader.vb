' Classifies a protocol line by its leading bytes: three ASCII digits followed by a hyphen (byte
' 45) make it a First line, three digits followed by anything else make it Single, and all other
' content leaves it Intermediate. The constructor classifies once, so Type and Code never change
' afterwards.
Imports App.Proxy.Protocol.Lines

Namespace Parsing
    Friend Class LineHeader
        Private _type As LineKind = LineKind.Unspecified
        Private _lineInfo As LineInfo = Nothing
        ''' <summary>
        ''' Stays -1 unless the line starts with three digits.
        ''' </summary>
        Private _code As Integer = -1

        Friend Sub New(ByVal line As LineInfo)
            _lineInfo = line
            ' The line and its content must be non-null here, because InitTypeAndCode reads them
            ' without the Content property's null check.
            Call InitTypeAndCode()
        End Sub

        Friend ReadOnly Property Code() As Integer
            Get
                Return _code
            End Get
        End Property

        Friend ReadOnly Property Type() As LineKind
            Get
                Return _type
            End Get
        End Property

        Friend ReadOnly Property Content() As LineContent
            Get
                If (_lineInfo Is Nothing = False) Then
                    Return _lineInfo.Content
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Private Sub InitTypeAndCode()
            _type = LineKind.Intermediate

            Dim content As Byte() = _lineInfo.Content.Data
            Dim length As Integer = content.Length
            ' At least four bytes are needed to read the byte after the digits, so a bare
            ' three-digit line stays Intermediate.
            If (length > 3) Then
                Dim first As Byte = content(0)
                Dim second As Byte = content(1)
                Dim third As Byte = content(2)
                If (Char.IsDigit(ChrW(first))) AndAlso _
                        (Char.IsDigit(ChrW(second))) AndAlso _
                        (Char.IsDigit(ChrW(third))) Then
                    Dim current As Byte = content(3)
                    If (current = 45) Then
                        _type = LineKind.First
                    Else
                        _type = LineKind.Single
                    End If

                    ' Sets the code
                    _code = first - 48
                    ' Subtracting 48 turns an ASCII digit into its value, so bytes "250-" give 2,
                    ' then 25, then 250.
                    _code = (10 * _code) + second - 48
                    _code = (10 * _code) + third - 48
                End If
            End If
        End Sub
    End Class
End Namespace
