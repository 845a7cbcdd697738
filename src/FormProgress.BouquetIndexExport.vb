Imports System.IO
Imports System.Resources

Partial Public Class FormProgress
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes index files into the folder of fileName plus one small file per bouquet, laid out by
    ''' FormMain.BoxType: the first branch writes two list files, the second three files, and any
    ''' other box type writes nothing.
    ''' </summary>
    Public Sub ExportBouquetIndex(ByVal fileName As String)
        Try

            ' This test uses the same argument as the ElseIf further down, so E1Path is set only
            ' when that branch will run.
            If FormMain.BoxType = StringDecoder.agl("Gİ") Then
                ' As in ExportBouquets, the last table whose name matches is the one left bound.
                For tableIndex As Integer = 0 To FormMain.BouquetData.Tables.Count - 1
                    If (FormMain.BouquetData.Tables(tableIndex).TableName = StringDecoder.agl("")) Then
                        FormMain.BouquetSort.DataSource = FormMain.BouquetData.Tables(tableIndex)
                    End If
                Next
                ' E1Path comes from a property of the first row, read late-bound through
                ' CallByName; an empty view makes Item(0) throw, which ends in the Catch.
                E1Path = CStr(CallByName(FormMain.BouquetSort.Item(0), StringDecoder.agl("qŭɶ"), CallType.Get, 0))
            End If


            ' This rebinding replaces the one above whenever a table matches; if none does,
            ' BouquetSort keeps its earlier source.
            For i As Integer = 0 To FormMain.BouquetData.Tables.Count - 1
                If (FormMain.BouquetData.Tables(i).TableName = StringDecoder.agl("lŪɧͧѹ")) Then
                    FormMain.BouquetSort.DataSource = FormMain.BouquetData.Tables(i)
                End If
            Next
            If FormMain.BoxType = StringDecoder.agl("Gĳ") Then
                ' The path is the folder of fileName joined with a suffix from StringDecoder.agl,
                ' so the name part of fileName plays no role.
                Dim listWriter As New StreamWriter(System.IO.Path.GetDirectoryName(fileName) & StringDecoder.agl(""))

                'write header
                listWriter.WriteLine(StringDecoder.agl(""))

                'write each favourite
                FormMain.BouquetSort.RemoveFilter()
                FormMain.BouquetSort.Filter = StringDecoder.agl("")
                ' The bound is taken once from the view under the filter set just above; changing
                ' the filter inside the loop does not change how many passes run.
                For BouquetIndex As Integer = 0 To FormMain.BouquetSort.Count - 1
                    FormMain.BouquetSort.RemoveFilter()
                    ' Each pass narrows the view to the rows for that index and reads the first;
                    ' every index must match a row, since Item(0) on an empty view throws and
                    ' stops the export.
                    FormMain.BouquetSort.Filter = StringDecoder.agl("") & CStr(BouquetIndex) & StringDecoder.agl("&")

                    Me.Text = Language.GetString(StringDecoder.agl("WŢɴͤ"))
                    LB_Details.Text = Language.GetString(StringDecoder.agl("")) & StringDecoder.agl("")
                    ' The counter shows steps 2 and 3 of count + 3, the same total ExportBouquets
                    ' uses with TypeIndex 4, where five bouquet files then run 4/8 to 8/8.
                    LB_Status.Text = 2 & StringDecoder.agl("]") & (FormMain.BouquetFileList.Count + 3)
                    ' PerformStep runs once per bouquet here, not once per file.
                    P_Status.PerformStep()
                    Application.DoEvents()

                    ' Each bouquet adds one list line built around the name read from its first
                    ' row.
                    listWriter.WriteLine(StringDecoder.agl("") & CallByName(FormMain.BouquetSort.Item(0), StringDecoder.agl("qŭɶ"), CallType.Get, 0) & StringDecoder.agl(""))


                    'create the file with the bouquetname
                    Dim bouquetFile As String = CStr(System.IO.Path.GetDirectoryName(fileName) & StringDecoder.agl(".") & CallByName(FormMain.BouquetSort.Item(0), StringDecoder.agl("qŭɶ"), CallType.Get, 0))
                    ' A bouquet file is written only when absent, so an existing file is never
                    ' overwritten.
                    If Not File.Exists(bouquetFile) Then
                        ' The name is split on dots and its second segment, uppercased, goes into
                        ' the first line: "abc.def" gives "DEF"; a name without a dot has no
                        ' second segment and throws.
                        Dim nameParts As String() = CallByName(FormMain.BouquetSort.Item(0), StringDecoder.agl("qŭɶ"), CallType.Get, 0).ToString.Split("."c)
                        Dim bouquetWriter As New StreamWriter(bouquetFile)
                        bouquetWriter.WriteLine(StringDecoder.agl("%ŋɅ͎чԡ") & nameParts(1).ToUpper & StringDecoder.agl("%Ĭɗ͔Ш"))
                        bouquetWriter.WriteLine(StringDecoder.agl(""))
                        bouquetWriter.Write(StringDecoder.agl(""))
                        bouquetWriter.Close()
                    End If

                Next
                listWriter.WriteLine(StringDecoder.agl(""))
                listWriter.Write(StringDecoder.agl(""))
                listWriter.Close()

                ' The same writer variable is reused for a second list file once the first is
                ' closed, and the loop below repeats the one above.
                listWriter = New StreamWriter(System.IO.Path.GetDirectoryName(fileName) & StringDecoder.agl(""))

                'write header
                listWriter.WriteLine(StringDecoder.agl(""))

                'write each favourite
                FormMain.BouquetSort.RemoveFilter()
                FormMain.BouquetSort.Filter = StringDecoder.agl("")
                For BouquetIndex As Integer = 0 To FormMain.BouquetSort.Count - 1
                    FormMain.BouquetSort.RemoveFilter()
                    FormMain.BouquetSort.Filter = StringDecoder.agl("") & CStr(BouquetIndex) & StringDecoder.agl("&")

                    Me.Text = Language.GetString(StringDecoder.agl("WŢɴͤ"))
                    LB_Details.Text = Language.GetString(StringDecoder.agl("")) & StringDecoder.agl("")
                    ' Step 3 of the same count + 3 total.
                    LB_Status.Text = 3 & StringDecoder.agl("]") & (FormMain.BouquetFileList.Count + 3)
                    P_Status.PerformStep()
                    Application.DoEvents()

                    listWriter.WriteLine(StringDecoder.agl("") & CallByName(FormMain.BouquetSort.Item(0), StringDecoder.agl("qŭɶ"), CallType.Get, 0) & StringDecoder.agl(""))


                    'create the file with the bouquetname
                    Dim bouquetFile As String = CStr(System.IO.Path.GetDirectoryName(fileName) & StringDecoder.agl(".") & CallByName(FormMain.BouquetSort.Item(0), StringDecoder.agl("qŭɶ"), CallType.Get, 0))
                    ' A bouquet file created in the first pass exists by now and is skipped, so
                    ' for such names this pass adds only the list line.
                    If Not File.Exists(bouquetFile) Then
                        Dim nameParts As String() = CallByName(FormMain.BouquetSort.Item(0), StringDecoder.agl("qŭɶ"), CallType.Get, 0).ToString.Split("."c)
                        Dim bouquetWriter As New StreamWriter(bouquetFile)
                        bouquetWriter.WriteLine(StringDecoder.agl("%ŋɅ͎чԡ") & nameParts(1).ToUpper & StringDecoder.agl(""))
                        bouquetWriter.WriteLine(StringDecoder.agl(""))
                        bouquetWriter.Write(StringDecoder.agl(""))
                        bouquetWriter.Close()
                    End If

                Next
                listWriter.WriteLine(StringDecoder.agl(""))
                listWriter.Write(StringDecoder.agl(""))
                listWriter.Close()
            ElseIf FormMain.BoxType = StringDecoder.agl("Gİ") Then
                ' The second layout writes three files; this first one holds only fixed lines from
                ' StringDecoder.agl and no bouquet data.
                Dim writer As New StreamWriter(System.IO.Path.GetDirectoryName(fileName) & StringDecoder.agl(""))
                Me.Text = Language.GetString(StringDecoder.agl("WŢɴͤ"))
                LB_Details.Text = Language.GetString(StringDecoder.agl("")) & StringDecoder.agl("")
                ' Steps 2, 3 and 4 of count + 4 match ExportBouquets with TypeIndex 5, whose files
                ' then start at step 5.
                LB_Status.Text = 2 & StringDecoder.agl("]") & (FormMain.BouquetFileList.Count + 4)

                writer.WriteLine(StringDecoder.agl(""))

                writer.WriteLine(StringDecoder.agl(""))
                writer.WriteLine(StringDecoder.agl("0"))
                writer.WriteLine(StringDecoder.agl(""))
                writer.WriteLine(StringDecoder.agl("]"))
                writer.WriteLine(StringDecoder.agl("fŬɥ"))
                writer.WriteLine(StringDecoder.agl(""))

                writer.Write(StringDecoder.agl(""))
                writer.Close()

                writer = New StreamWriter(System.IO.Path.GetDirectoryName(fileName) & StringDecoder.agl(""))
                writer.WriteLine(StringDecoder.agl(""))
                FormMain.BouquetSort.RemoveFilter()
                FormMain.BouquetSort.Filter = StringDecoder.agl("")

                For BouquetIndex As Integer = 0 To FormMain.BouquetSort.Count - 1
                    FormMain.BouquetSort.RemoveFilter()
                    FormMain.BouquetSort.Filter = StringDecoder.agl("") & CStr(BouquetIndex) & StringDecoder.agl("&")

                    Me.Text = Language.GetString(StringDecoder.agl("WŢɴͤ"))
                    LB_Details.Text = Language.GetString(StringDecoder.agl("")) & StringDecoder.agl("")
                    LB_Status.Text = 3 & StringDecoder.agl("]") & (FormMain.BouquetFileList.Count + 4)
                    P_Status.PerformStep()
                    Application.DoEvents()

                    ' Unlike the first layout, an index with no matching row is skipped here
                    ' instead of throwing.
                    If FormMain.BouquetSort.Count > 0 Then
                        Dim bouquetFile As String = CStr(System.IO.Path.GetDirectoryName(fileName) & StringDecoder.agl(".") & CallByName(FormMain.BouquetSort.Item(0), StringDecoder.agl("qŭɶ"), CallType.Get, 0))
                        If Not File.Exists(bouquetFile) Then
                            Dim nameParts As String() = CallByName(FormMain.BouquetSort.Item(0), StringDecoder.agl("qŭɶ"), CallType.Get, 0).ToString.Split("."c)
                            Dim bouquetWriter As New StreamWriter(bouquetFile)
                            bouquetWriter.WriteLine(StringDecoder.agl("%ŋɅ͎чԡ") & nameParts(1).ToUpper & StringDecoder.agl("%Ĭɗ͔Ш"))
                            bouquetWriter.WriteLine(StringDecoder.agl(""))
                            bouquetWriter.Write(StringDecoder.agl(""))
                            bouquetWriter.Close()
                        End If

                        Dim bouquetName As String = CStr(CallByName(FormMain.BouquetSort.Item(0), StringDecoder.agl("qŭɶ"), CallType.Get, 0))
                        ' bouquetParts(1) again needs at least one dot in the bouquet name.
                        Dim bouquetParts As String() = bouquetName.Split("."c)

                        ' SelectType picks the path prefix: one case uses E1Path read from the
                        ' bouquet table at the start, the other FormMain.BouquetPath; each bouquet
                        ' gets three lines, the second fixed and the third the full path alone.
                        If SelectType = StringDecoder.agl("") Then
                            FormMain.SortSource.RemoveFilter()
                            ' This leaves FormMain.SortSource unfiltered and bound to
                            ' ServiceData.Tables(1) after the export.
                            FormMain.SortSource.DataSource = FormMain.ServiceData.Tables(1)
                            Dim ref As String = CStr(CallByName(FormMain.SortSource.Item(0), StringDecoder.agl("qŭɶ"), CallType.Get, 0))
                            writer.WriteLine(StringDecoder.agl("") & bouquetParts(1) & StringDecoder.agl("") & E1Path & bouquetName)
                            writer.WriteLine(StringDecoder.agl(""))
                            writer.WriteLine(E1Path & bouquetName)
                        Else
                            writer.WriteLine(StringDecoder.agl("") & bouquetParts(1) & StringDecoder.agl("") & FormMain.BouquetPath & bouquetName)
                            writer.WriteLine(StringDecoder.agl(""))
                            writer.WriteLine(FormMain.BouquetPath & bouquetName)
                        End If
                    End If

                Next

                writer.WriteLine(StringDecoder.agl(""))
                writer.Write(StringDecoder.agl(""))
                writer.Close()

                ' The third file repeats the per-bouquet loop above as step 4, with the same
                ' three-line entries.
                writer = New StreamWriter(System.IO.Path.GetDirectoryName(fileName) & StringDecoder.agl(""))
                writer.WriteLine(StringDecoder.agl(""))
                FormMain.BouquetSort.RemoveFilter()
                FormMain.BouquetSort.RemoveFilter()
                FormMain.BouquetSort.Filter = StringDecoder.agl("")

                For BouquetIndex As Integer = 0 To FormMain.BouquetSort.Count - 1

                    FormMain.BouquetSort.RemoveFilter()
                    FormMain.BouquetSort.Filter = StringDecoder.agl("") & CStr(BouquetIndex) & StringDecoder.agl("&")

                    Me.Text = Language.GetString(StringDecoder.agl("WŢɴͤ"))
                    LB_Details.Text = Language.GetString(StringDecoder.agl("")) & StringDecoder.agl("")
                    LB_Status.Text = 4 & StringDecoder.agl("]") & (FormMain.BouquetFileList.Count + 4)
                    P_Status.PerformStep()
                    Application.DoEvents()

                    If FormMain.BouquetSort.Count > 0 Then
                        Dim bouquetFile As String = CStr(System.IO.Path.GetDirectoryName(fileName) & StringDecoder.agl(".") & CallByName(FormMain.BouquetSort.Item(0), StringDecoder.agl("qŭɶ"), CallType.Get, 0))
                        If Not File.Exists(bouquetFile) Then
                            Dim nameParts As String() = CallByName(FormMain.BouquetSort.Item(0), StringDecoder.agl("qŭɶ"), CallType.Get, 0).ToString.Split("."c)
                            Dim bouquetWriter As New StreamWriter(bouquetFile)
                            bouquetWriter.WriteLine(StringDecoder.agl("%ŋɅ͎чԡ") & nameParts(1).ToUpper & StringDecoder.agl(""))
                            bouquetWriter.WriteLine(StringDecoder.agl(""))
                            bouquetWriter.Write(StringDecoder.agl(""))
                            bouquetWriter.Close()

                        End If
                        'write each favourite
                        Dim bouquetName As String = CStr(CallByName(FormMain.BouquetSort.Item(0), StringDecoder.agl("qŭɶ"), CallType.Get, 0))
                        Dim bouquetParts As String() = bouquetName.Split("."c)
                        If SelectType = StringDecoder.agl("") Then
                            FormMain.SortSource.RemoveFilter()
                            FormMain.SortSource.DataSource = FormMain.ServiceData.Tables(1)
                            Dim ref As String = CStr(CallByName(FormMain.SortSource.Item(0), StringDecoder.agl("qŭɶ"), CallType.Get, 0))
                            writer.WriteLine(StringDecoder.agl("") & bouquetParts(1) & StringDecoder.agl("") & E1Path & bouquetName)
                            writer.WriteLine(StringDecoder.agl(""))
                            writer.WriteLine(E1Path & bouquetName)
                        Else
                            writer.WriteLine(StringDecoder.agl("") & bouquetParts(1) & StringDecoder.agl("") & FormMain.BouquetPath & bouquetName)
                            writer.WriteLine(StringDecoder.agl(""))
                            writer.WriteLine(FormMain.BouquetPath & bouquetName)
                        End If
                    End If
                Next
                writer.WriteLine(StringDecoder.agl(""))
                writer.Write(StringDecoder.agl(""))
                writer.Close()

            End If

        Catch ex As Exception
            ' Any failure stops the export, and files closed before it stay on disk.
            FormMain.WriteErrorLog(StringDecoder.agl(""), ex.ToString)
            MsgBox(Language.GetString(StringDecoder.agl("")), MsgBoxStyle.Critical, Language.GetString(StringDecoder.agl("@Ŷɱͭѳ")))
        End Try
    End Sub

End Class
