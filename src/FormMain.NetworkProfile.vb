Partial Public Class FormMain
    Inherits Form

    ''' <summary>
    ''' Filled by LoadNetworkProfile and read by ImportFromFtp; they keep their values until another
    ''' profile loads.
    ''' </summary>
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
    ''' <summary>
    ''' Each setting line is comma-separated: field 0 name, 1 host, 2 port, 3 user, 4 password, 5
    ''' passive flag ("True" only), 6 box type, 8 service path, 9 bouquet path, 11 picon path; 7 and
    ''' 10 are not read. The first matching line wins. With no match, or a line under 12 fields,
    ''' which throws and is logged, the function ends without Return and yields False.
    ''' </summary>
    Public Function LoadNetworkProfile(ByVal profileName As String) As Boolean
        Try
            For i As Integer = 0 To My.Settings.networkprofiles.Count - 1
                Dim ProfileLine As String = My.Settings.networkprofiles.Item(i)
                Dim Fields As String() = ProfileLine.Split(","c)
                If Fields(0) = profileName Then
                    Me.ProfilName = Fields(0)
                    Me.HostAddress = Fields(1)
                    Me.Port = Fields(2)
                    Me.UserName = Fields(3)
                    Me.Password = Fields(4)
                    If Fields(5) = "True" Then
                        Me.Mode = True
                    Else
                        Me.Mode = False
                    End If
                    Me.BoxType = Fields(6)
                    Me.ServicePath = Fields(8)
                    Me.BouquetPath = Fields(9)
                    Me.PiconPath = Fields(11)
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
