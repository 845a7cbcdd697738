''' <summary>
''' Lets the user reorder one kind of channel group by dragging in LB_Bouquet, then writes the whole
''' group DataSet to its XML file. PopulateBouquetList reads FormMain's shared BouquetData through
''' the shared BouquetSort view. It collects distinct group names of the chosen type from one table
''' and shows each name's entry from a second table. StoreBouquetOrder maps the list order back
''' through both tables and writes each position into the first. Changing C_Type stores the shown
''' order before reloading, and B_Save stores, writes and closes.
''' </summary>
Public Class FormBouquet
    Dim Language As Resources.ResourceManager
    ''' <summary>
    ''' Index of the item being dragged in LB_Bouquet, or -1 when no drag is active; it is set on
    ''' mouse down, follows each swap and is reset on mouse up.
    ''' </summary>
    Dim DragIndex As Integer = -1

    Dim BouquetFileTypeList As New List(Of String)

    Private Sub FormBouquet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ApplyLocalizedText()
        ' Raises C_Type_SelectedIndexChanged, which fills the list; the list is still empty then,
        ' so no order is stored first.
        C_Type.SelectedIndex = 0
    End Sub

    Public Sub ApplyLocalizedText()
        ' Cleared first so a repeat call does not append duplicates; TV must stay first because
        ' Load selects index 0.
        C_Type.Items.Clear()
        Language = FormMain.Language
        Me.Text = Language.GetString("Channel Group Editor")
        C_Type.Items.Add(Language.GetString("TV"))
        C_Type.Items.Add(Language.GetString("Radio"))
        B_Save.Text = Language.GetString("Save")
    End Sub

    Public Sub PopulateBouquetList(ByVal FileType As String)
        Try
            FormMain.BouquetFileList.Clear()

            LB_Bouquet.Items.Clear()

            FormMain.BouquetSort.RemoveFilter()
            For i = 0 To FormMain.BouquetData.Tables.Count - 1
                If FormMain.BouquetData.Tables.Item(i).TableName = "lŪɧͧѹ" Then
                    FormMain.BouquetSort.DataSource = FormMain.BouquetData.Tables(i)
                    FormMain.BouquetSort.RemoveFilter()
                End If
            Next i

            ' Count under this filter is read once when the loop below starts, so n runs from 0 to
            ' that count minus 1 while the filter changes inside. Example: three rows of this type
            ' with index values 0, 1 and 3 give n = 0, 1, 2, so only the rows indexed 0 and 1 are
            ' found.
            FormMain.BouquetSort.Filter = "sourcetype like '" & FileType & "'"

            For n = 0 To FormMain.BouquetSort.Count - 1
                FormMain.BouquetSort.RemoveFilter()
                FormMain.BouquetSort.Filter = "sourcetype like '" & FileType & "' AND index like '" & n & "'"
                If FormMain.BouquetSort.Count > 0 Then
                    Dim TempBouquetName As String = FormMain.BouquetSort.Item(0).Item(0)
                    Dim TempBouquetType As String = FormMain.BouquetSort.Item(0).Item(2)

                    If Not FormMain.BouquetFileList.Contains(TempBouquetName) Then
                        FormMain.BouquetFileList.Add(TempBouquetName)
                        BouquetFileTypeList.Add(TempBouquetType)
                    End If
                End If
            Next n

            FormMain.BouquetSort.RemoveFilter()
            For i = 0 To FormMain.BouquetData.Tables.Count - 1
                If FormMain.BouquetData.Tables.Item(i).TableName = "-SjǮPGp" Then
                    FormMain.BouquetSort.DataSource = FormMain.BouquetData.Tables(i)
                    FormMain.BouquetSort.RemoveFilter()
                End If
            Next i

            ' For each collected name, the first row of the second table whose filename matches
            ' supplies the shown text; a name with no such row adds nothing, so the list can be
            ' shorter than BouquetFileList.
            For n = 0 To FormMain.BouquetFileList.Count - 1

                FormMain.BouquetSort.RemoveFilter()
                FormMain.BouquetSort.Filter = "filename like '" & FormMain.BouquetFileList(n) & "'"

                If FormMain.BouquetSort.Count > 0 Then
                    LB_Bouquet.Items.Add(FormMain.BouquetSort.Item(0).Item(0))
                End If
            Next n
        Catch ex As Exception
            FormMain.WriteErrorLog("", ex.ToString)
            MsgBox(Language.GetString(""), MsgBoxStyle.Critical, Language.GetString("Error Loading Data"))
        End Try
    End Sub

    ''' <summary>
    ''' Reads LB_Bouquet top to bottom, maps each shown key to a group name through column 9 of the
    ''' second table, then writes each name's position into column 1 of its row in the first table.
    ''' Example: a list showing C, A, B stores 0 for C, 1 for A and 2 for B. The changes stay in
    ''' BouquetData until SaveBouquetData writes them.
    ''' </summary>
    Public Sub StoreBouquetOrder(ByVal FileType As String)

        Try
            FormMain.BouquetFileList.Clear()

            FormMain.BouquetSort.RemoveFilter()
            For i = 0 To FormMain.BouquetData.Tables.Count - 1
                If FormMain.BouquetData.Tables.Item(i).TableName = "-SjǮPGp" Then
                    FormMain.BouquetSort.DataSource = FormMain.BouquetData.Tables(i)
                    FormMain.BouquetSort.RemoveFilter()
                End If
            Next

            For i = 0 To LB_Bouquet.Items.Count - 1
                FormMain.BouquetSort.RemoveFilter()
                FormMain.BouquetSort.Filter = "key like '" & LB_Bouquet.Items.Item(i) & "'"
                ' Item(0) throws when no row matches; the Catch then logs and reports it, and no
                ' position is written because writing happens in the later loop.
                Dim TempBouquetName As String = FormMain.BouquetSort.Item(0).Item(9)

                If Not FormMain.BouquetFileList.Contains(TempBouquetName) Then
                    FormMain.BouquetFileList.Add(TempBouquetName)
                End If
            Next

            For i = 0 To FormMain.BouquetData.Tables.Count - 1
                If FormMain.BouquetData.Tables.Item(i).TableName = "lŪɧͧѹ" Then
                    FormMain.BouquetSort.DataSource = FormMain.BouquetData.Tables(i)
                    FormMain.BouquetSort.RemoveFilter()
                End If
            Next

            For i = 0 To FormMain.BouquetFileList.Count - 1
                FormMain.BouquetSort.RemoveFilter()
                FormMain.BouquetSort.Filter = "key like '" & FormMain.BouquetFileList.Item(i) & "'"

                FormMain.BouquetSort.Item(0).Item(1) = i
            Next

        Catch ex As Exception
            FormMain.WriteErrorLog("", ex.ToString)
            MsgBox(Language.GetString(""), MsgBoxStyle.Critical, Language.GetString("Error Loading Data"))
        End Try
    End Sub

    Public Sub SaveBouquetData()
        Try
            Using xmlSW As New IO.FileStream(My.Settings.lastbonquetfile, IO.FileMode.Create)

                FormMain.BouquetData.WriteXml(xmlSW)

            End Using

            FormMain.BouquetData.AcceptChanges()
        Catch ex As Exception
            FormMain.WriteErrorLog("", ex.ToString)
            MsgBox(Language.GetString(""), MsgBoxStyle.Critical, Language.GetString("Error Loading Data"))
        End Try
    End Sub

    Private Sub LB_Bouquet_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LB_Bouquet.MouseDown
        DragIndex = LB_Bouquet.SelectedIndex
    End Sub

    Private Sub LB_Bouquet_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LB_Bouquet.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' While the left button is held and the selection moves to another row, the two items
            ' swap and DragIndex follows. Example: dragging from 0 to 2 over 1 swaps 0 with 1,
            ' then 1 with 2.
            If DragIndex > -1 AndAlso DragIndex <> LB_Bouquet.SelectedIndex Then
                Dim tmp As Object = LB_Bouquet.Items(DragIndex)
                LB_Bouquet.Items(DragIndex) = LB_Bouquet.Items(LB_Bouquet.SelectedIndex)
                LB_Bouquet.Items(LB_Bouquet.SelectedIndex) = tmp
                DragIndex = LB_Bouquet.SelectedIndex
            End If
        End If
    End Sub

    Private Sub LB_Bouquet_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LB_Bouquet.MouseUp
        DragIndex = -1
    End Sub

    Private Sub B_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Save.Click
        ' Storing must come before saving so the new positions are in BouquetData when it is
        ' written.
        StoreBouquetOrder(C_Type.SelectedItem)
        SaveBouquetData()
        Me.Close()
    End Sub

    Private Sub C_Type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_Type.SelectedIndexChanged

        ' The list still holds the other type's groups, so their order is stored before reloading;
        ' an empty list, as on first load, skips the store.
        If C_Type.SelectedItem = "TV" Then
            If LB_Bouquet.Items.Count > 0 Then
                StoreBouquetOrder("Radio")
            End If
            PopulateBouquetList("TV")
        Else
            If LB_Bouquet.Items.Count > 0 Then
                StoreBouquetOrder("TV")
            End If
            PopulateBouquetList("Radio")
        End If
    End Sub
End Class
