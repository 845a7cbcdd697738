Imports System.IO
Imports System.Text.RegularExpressions

Partial Public Class FormProgress
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Places a picon at a link path, as a copy or a Windows symbolic link of an existing target.
    ''' It also counts rows in FormMain's service tables and collects distinct bouquet file names to
    ''' size the progress bar, which can later be resized from that list alone. LoadBouquetFiles
    ''' fills FormMain.BouquetFileList, and ResetProgress sizes the bar from whatever that list
    ''' holds, so it reflects the last LoadBouquetFiles run. Each method catches every exception,
    ''' writes it to FormMain's error log and shows a critical message box instead of rethrowing, so
    ''' callers simply carry on.
    ''' </summary>
    Sub CopyPiconFile(ByVal LinkFile As String, ByVal TargetFile As String)
        Try
            ' Link and target are cleaned the same way: the regex swaps matched characters for the
            ' configured replacement character, then each result is appended to the configured
            ' picon folder, so both resolve under the same root.
            Dim LinkFileName As String = My.Settings.piconpath & Regex.Replace(LinkFile, StringDecoder.agl("CVn?"), My.Settings.replacechar)
            Dim TargetFileName As String = My.Settings.piconpath & Regex.Replace(TargetFile, StringDecoder.agl("CVn?"), My.Settings.replacechar)
            ' Only the link's folder is created; the target must already exist, and no folder is
            ' made for it.
            If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(LinkFileName)) Then
                System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(LinkFileName))
            End If
            ' Any file already at the link path is removed first, because a symbolic link cannot
            ' be created over an existing file; the copy branch would overwrite anyway.
            If (System.IO.File.Exists(LinkFileName)) Then
                System.IO.File.Delete(LinkFileName)
            End If
            ' When the target is missing, the old link has still been deleted and nothing replaces
            ' it, so the link path is left empty.
            If (System.IO.File.Exists(TargetFileName)) Then
                If My.Settings.winsymlinks = True Then
                    ' Flag 0 requests a file link rather than a directory link.
                    CreateSymbolicLinkA(LinkFileName, TargetFileName, 0)
                Else
                    System.IO.File.Copy(TargetFileName, LinkFileName, True)

                End If
            End If

        Catch ex As Exception
            ' A failure, such as lacking the right to create symbolic links, is logged and shown,
            ' and the calling loop then continues with its next item.
            App.My.Forms.FormMain.WriteErrorLog(StringDecoder.agl("CVnN\dIr"), ex.ToString)
            MsgBox(Language.GetString(StringDecoder.agl("CUn.h[cN_NVn=TnCcNWdIr")), MsgBoxStyle.Critical, Language.GetString(StringDecoder.agl("@Ŷɱͭѳ")))
        End Try
    End Sub
    ''' <summary>
    ''' Sets Maximum to the summed visible row counts of the matched service tables plus the full
    ''' row count of the matched bouquet table. It also fills BouquetFileList with the distinct
    ''' values found at index 9 of that bouquet table's rows.
    ''' </summary>
    Sub LoadBouquetFiles()
        Try

            ' Clearing first makes each call rebuild the list instead of adding to entries left
            ' over from an earlier run.
            App.My.Forms.FormMain.BouquetFileList.Clear()
            Maximum = 0
            ' The four cases differ only in the table name they match; each rebinds SortChannel,
            ' resets and sets its filter, and adds the visible count, so tables showing 120, 30, 5
            ' and 0 rows give Maximum = 155.
            For I = 0 To App.My.Forms.FormMain.ServiceData.Tables.Count - 1
                Select Case App.My.Forms.FormMain.ServiceData.Tables(I).TableName
                    Case StringDecoder.agl("fťɡͮѤ")
                        App.My.Forms.FormMain.SortChannel.RemoveFilter()
                        App.My.Forms.FormMain.SortChannel.DataSource = App.My.Forms.FormMain.ServiceData.Tables(I)
                        App.My.Forms.FormMain.SortChannel.Filter = StringDecoder.agl("")
                        Maximum += App.My.Forms.FormMain.SortChannel.Count
                    Case StringDecoder.agl("pţɵ")
                        App.My.Forms.FormMain.SortChannel.RemoveFilter()
                        App.My.Forms.FormMain.SortChannel.DataSource = App.My.Forms.FormMain.ServiceData.Tables(I)
                        App.My.Forms.FormMain.SortChannel.Filter = StringDecoder.agl("")
                        Maximum += App.My.Forms.FormMain.SortChannel.Count
                    Case StringDecoder.agl("dPG")
                        App.My.Forms.FormMain.SortChannel.RemoveFilter()
                        App.My.Forms.FormMain.SortChannel.DataSource = App.My.Forms.FormMain.ServiceData.Tables(I)
                        App.My.Forms.FormMain.SortChannel.Filter = StringDecoder.agl("")
                        Maximum += App.My.Forms.FormMain.SortChannel.Count
                    Case StringDecoder.agl("nPG")
                        App.My.Forms.FormMain.SortChannel.RemoveFilter()
                        App.My.Forms.FormMain.SortChannel.DataSource = App.My.Forms.FormMain.ServiceData.Tables(I)
                        App.My.Forms.FormMain.SortChannel.Filter = StringDecoder.agl("")
                        Maximum += App.My.Forms.FormMain.SortChannel.Count
                End Select
            Next
            ' The filter is dropped again after rebinding, so the count taken below covers the
            ' whole bouquet table.
            App.My.Forms.FormMain.BouquetSort.RemoveFilter()
            For j = 0 To App.My.Forms.FormMain.BouquetData.Tables.Count - 1


                Select Case App.My.Forms.FormMain.BouquetData.Tables(j).TableName
                    Case StringDecoder.agl("-SjǮPGp")
                        App.My.Forms.FormMain.BouquetSort.DataSource = App.My.Forms.FormMain.BouquetData.Tables(j)
                        App.My.Forms.FormMain.BouquetSort.RemoveFilter()
                        Maximum += App.My.Forms.FormMain.BouquetSort.Count
                        For i = 0 To App.My.Forms.FormMain.BouquetSort.Count - 1
                            ' The row's value at index 9 is read by name; the Contains check keeps
                            ' the list distinct, so 50 bouquet rows naming 4 files leave 4
                            ' entries.
                            Dim BouquetFileName As String = CStr(CallByName(App.My.Forms.FormMain.BouquetSort.Item(i), StringDecoder.agl("qŭɶ"), CallType.Get, 9))
                            If Not App.My.Forms.FormMain.BouquetFileList.Contains(BouquetFileName) Then
                                App.My.Forms.FormMain.BouquetFileList.Add(BouquetFileName)

                            End If
                        Next
                End Select
            Next
            P_Status.Value = 0
            ' Two extra steps are added to the counted rows, so 155 service rows plus 20 bouquet
            ' rows give a range of 177.
            P_Status.Maximum = Maximum + 2
        Catch ex As Exception
            App.My.Forms.FormMain.WriteErrorLog(StringDecoder.agl("CVnN\dIr"), ex.ToString)
            MsgBox(Language.GetString(StringDecoder.agl("CUn.h[cN_NVn=TnCcNWdIr")), MsgBoxStyle.Critical, Language.GetString(StringDecoder.agl("@Ŷɱͭѳ")))
        End Try
    End Sub
    ''' <summary>
    ''' Resets the bar to zero and sizes it as the number of distinct bouquet files plus 2, so 4
    ''' files give a range of 6; an unfilled list gives 2.
    ''' </summary>
    Sub ResetProgress()
        Try
            P_Status.Value = 0
            P_Status.Maximum = App.My.Forms.FormMain.BouquetFileList.Count + 2
        Catch ex As Exception
            App.My.Forms.FormMain.WriteErrorLog(StringDecoder.agl("CVnN\dIr"), ex.ToString)
            MsgBox(Language.GetString(StringDecoder.agl("CUn.h[cN_NVn=TnCcNWdIr")), MsgBoxStyle.Critical, Language.GetString(StringDecoder.agl("@Ŷɱͭѳ")))
        End Try
    End Sub

End Class
