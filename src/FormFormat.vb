Imports System.IO

Public Class FormFormat
    Dim Language As System.Resources.ResourceManager
    Private Sub FormFormat_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadFormatOptions must run first, because it sets Language and fills C_Format, which
        ' SelectCurrentFormat searches and uses in its error message.
        Call LoadFormatOptions()
        Call SelectCurrentFormat()
    End Sub

    Public Sub LoadFormatOptions()
        C_Format.Items.Clear()

        Language = FormMain.Language

        Me.Text = Language.GetString("_SaveServiceDataAs")
        LB_Format.Text = Language.GetString("_Format")
        ' Adds "Version 2." to "Version 4."; through FindString's prefix match, a stored value of
        ' "Version 3" or "Version 3." selects index 1.
        For i As Integer = 2 To 4
            C_Format.Items.Add("Version " & CStr(i) & ".")
        Next
        B_Save.Text = Language.GetString("Save")

    End Sub

    Public Sub SelectCurrentFormat()
        Try
            'Service-Liste durchsuchen und Format suchen
            FormMain.SortChannel.RemoveFilter()

            ' Points FormMain's shared SortChannel view at the table named "pop" and leaves it
            ' there; column 2 of that table's first row holds the format text.
            For i As Integer = 0 To FormMain.ChannelData.Tables.Count - 1
                Select Case FormMain.ChannelData.Tables(i).TableName
                    Case "pop"
                        FormMain.SortChannel.DataSource = FormMain.ChannelData.Tables(i)
                        FormMain.SortChannel.RemoveFilter()
                End Select
            Next

            'ComoBox auf aktuelles Format einstellen
            C_Format.SelectedIndex = C_Format.FindString(CStr(FormMain.SortChannel(0).Item(2)))
        Catch ex As Exception
            FormMain.WriteErrorLog("LoadFormatOptions", ex.ToString)
            MsgBox(Language.GetString("_ErrorDetermineFileVers"), MsgBoxStyle.Critical, Language.GetString("@Error"))
        End Try
    End Sub

    Public Sub SaveServiceData()
        Try
            'Service-Liste durchsuchen und Format suchen
            FormMain.SortChannel.RemoveFilter()

            For i As Integer = 0 To FormMain.ChannelData.Tables.Count - 1
                Select Case FormMain.ChannelData.Tables(i).TableName
                    Case "pop"
                        FormMain.SortChannel.DataSource = FormMain.ChannelData.Tables(i)
                        FormMain.SortChannel.RemoveFilter()
                End Select
            Next

            'Format ändern und Servicelist speichern
            FormMain.SortChannel(0).Item(2) = C_Format.SelectedItem
            ' AcceptChanges runs before Copy, so ServiceData receives a snapshot with the new
            ' format and no pending row changes.
            FormMain.ChannelData.AcceptChanges()
            FormMain.ServiceData = FormMain.ChannelData.Copy

            FormMain.ServiceData.CaseSensitive = True

            ' FileMode.Create replaces the file at lastservicefile with the whole ChannelData
            ' DataSet.
            Using fs As New FileStream(My.Settings.lastservicefile, FileMode.Create)
                FormMain.ChannelData.WriteXml(fs)
            End Using

        Catch ex As Exception
            FormMain.WriteErrorLog("SaveServiceData", ex.ToString)
            MsgBox(Language.GetString("_ErrorSaveServiceFileAs"), MsgBoxStyle.Critical, Language.GetString("@Error"))
        End Try
    End Sub

    Private Sub B_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_Save.Click
        Call SaveServiceData()
        Me.Close()
    End Sub
End Class
