Partial Public Class FormMain
    Inherits Form

    Public ProfilName As String
    Public HostAddress As String
    Public Port As String
    Public UserName As String
    Public Password As String
    Public Mode As Boolean
    Public ServicePath As String
    Public BoxType As String
    Public BouquetPath As String
    Public PiconPath As String


#Region " Profil laden "
    Public Function LoadNetworkProfile(ByVal profileName As String) As Boolean
        Try
            For i As Integer = 0 To My.Settings.networkprofiles.Count - 1
                Dim x As String = My.Settings.networkprofiles.Item(i)
                Dim trennzeichen As Char = ","
                Dim Text As String() = x.Split(trennzeichen)
                If Text(0) = profileName Then
                    Me.ProfilName = Text(0)
                    Me.HostAddress = Text(1)
                    Me.Port = Text(2)
                    Me.UserName = Text(3)
                    Me.Password = Text(4)
                    If Text(5) = "True" Then
                        Me.Mode = True
                    Else
                        Me.Mode = False
                    End If
                    Me.BoxType = Text(6)
                    Me.ServicePath = Text(8)
                    Me.BouquetPath = Text(9)
                    Me.PiconPath = Text(11)
                    Return True
                End If
            Next
        Catch ex As Exception
            WriteErrorLog("", ex.ToString)
            MsgBox(Me.Language.GetString(""), MsgBoxStyle.Critical, Me.Language.GetString("@"))
        End Try
    End Function
#End Region


End Class
