Partial Public Class FormProgress
    Inherits System.Windows.Forms.Form

#Region "Deklarationen"
#End Region
#Region "Functions"
    ''' <summary>
    ''' Number of files handled so far in the current run. Each of the three methods resets it to
    ''' zero and adds one per file, after that file is done. The title-bar percentage and the
    ''' "n/total" label both read it, so it is shared across the partial class files.
    ''' </summary>
    Private _processedCount As Integer
    ''' <summary>
    ''' Scans every PNG under the style/type folder and builds a lookup key from each file name. It
    ''' filters the bound data views with that key. When the filter matches nothing, it moves the
    ''' file into the aside folder under the same relative path. It logs each file and ends with a
    ''' summary. Any exception stops the whole run, but files already moved stay where they were
    ''' moved to.
    ''' </summary>
    Sub MoveUnusedPiconsAside(ByVal Style As String, ByVal Type As String)
        Try
            ' Counts the files moved or deleted. The summary at the end picks its message by
            ' whether this is above zero.
            Dim ChangedCount As Integer = 0
            _processedCount = 0
            ' The first branch matches picons against CheckData alone. The ElseIf branch also
            ' consults CheckBouquetData before deciding.
            If My.Settings.showtype = "" Then
                Dim TableIndex As Integer
                ' Binds CheckBindData to the table whose name matches. If several tables match,
                ' the last one wins. If none match, the data source stays as it was before this
                ' call.
                For TableIndex = 0 To CheckData.Tables.Count - 1
                    If CheckData.Tables(TableIndex).TableName = "" Then
                        CheckBindData.DataSource = CheckData.Tables(TableIndex)
                    End If
                Next
                ' The localized "Copy_Picon" text has its '1' placeholder replaced by the style
                ' name before it is logged.
                LanguageString = Language.GetString("Copy_Picon")
                LanguageString = LanguageString.Replace("'1'", Style)
                FormLog.TB_Log.Text &= vbCrLf
                FormLog.TB_Log.Text &= LanguageString & " From: " & Type & " to Folder Conrifm ..."
                FormLog.TB_Log.Text &= vbCrLf
                ' Resets the progress bar before its Maximum is set from the file count, so
                ' PerformStep starts from zero.
                P_Status.Value = 0
                ' SourceFolder ends with "\", so the Replace calls below strip the whole prefix
                ' and leave a relative path. AsideFolder joins Style and Type with nothing between
                ' them. For example, piconpath "C:\p", Style "A" and Type "LCN" give "C:\p\A\LCN\"
                ' and "C:\p\ALCN\".
                Dim SourceFolder As String = My.Settings.piconpath & "\" & Style & "\" & Type & "\"
                Dim AsideFolder As String = My.Settings.piconpath & "\" & Style & "" & Type & "\"
                ' Creates the aside root up front, so it exists even when no file gets moved.
                If Not System.IO.Directory.Exists(AsideFolder) Then
                    System.IO.Directory.CreateDirectory(AsideFolder)
                End If
                ' Maximum comes from one directory scan and the loop does a second scan. If files
                ' change between the two scans, the number of steps no longer equals Maximum. With
                ' zero files the loop body never runs, so the division by Maximum below is never
                ' reached.
                P_Status.Maximum = System.IO.Directory.GetFiles(SourceFolder, "*.png", System.IO.SearchOption.AllDirectories).Length
                For Each PiconFile As String In System.IO.Directory.GetFiles(SourceFolder, "*.png", System.IO.SearchOption.AllDirectories)
                    LanguageString = Language.GetString("Copy_Picon")
                    LanguageString = LanguageString.Replace("'1'", Style)
                    ' The percentage uses the count before the current file. With 4 files the
                    ' title shows 0, 25, 50 and 75 %, never 100 inside the loop. VB "/" divides as
                    ' Double, so Math.Round is needed to get a whole number.
                    Text = LanguageString + " for : " & Type & " - Status: " & Math.Round((_processedCount / P_Status.Maximum * 100), 0) & " %"
                    ' Only the "LCN" and "Comfirm" types build a lookup. Any other Type just
                    ' advances the progress.
                    If Type = "LCN" Then
                        ' The search key is the relative path with "\Conrifm\" removed and "]"
                        ' turned into ".". The ".png" extension stays in the key.
                        Dim SearchName As String = PiconFile
                        SearchName = SearchName.Replace(SourceFolder, "")
                        SearchName = SearchName.Replace("\Conrifm\", "")
                        SearchName = SearchName.Replace("]", ".")
                        ' "&" becomes "%26", and single quotes are doubled so they stay inside the
                        ' quoted filter literal. For example, "x\Ab&c'd.png" becomes
                        ' "x\Ab%26c''d.png".
                        SearchName = SearchName.Replace("&", "%26").Replace("'", "''")
                        Dim RelativeName As String = PiconFile
                        RelativeName = RelativeName.Replace(SourceFolder, "")
                        LB_Details.Text = Language.GetString("Copytask") & "!" & RelativeName
                        LB_Status.Text = _processedCount + 1 & "/" & P_Status.Maximum
                        ' The key sits between % wildcards in the row filter. Count then tells
                        ' whether any row contains the name.
                        CheckBindData.Filter = "0 LIKE '%" & SearchName & "%'"
                        ' Zero rows means nothing refers to this picon, so it is moved aside. Any
                        ' match leaves the file untouched.
                        Select Case CheckBindData.Count
                            Case 0
                                ' The Then part is empty. The subfolder under the aside root is
                                ' created only when it is missing, which mirrors nested folders
                                ' from the source.
                                If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(AsideFolder & RelativeName)) Then
                                Else
                                    System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(AsideFolder & RelativeName))
                                End If
                                ' Copying with overwrite and then deleting acts as a move that
                                ' replaces an older aside copy. If the copy throws, the delete
                                ' never runs, so the original stays in place.
                                System.IO.File.Copy(PiconFile, AsideFolder & RelativeName, True)
                                System.IO.File.Delete(PiconFile)
                                ' After the delete, the file's folder is removed once it is empty.
                                ' GetDirectoryName returns no trailing separator, so "\" is
                                ' appended to compare with SourceFolder and keep the root. Only
                                ' one level is removed, so an emptied parent folder remains.
                                If System.IO.Directory.GetFileSystemEntries(System.IO.Path.GetDirectoryName(PiconFile)).Length = 0 Then
                                    If System.IO.Path.GetDirectoryName(PiconFile) & "\" <> SourceFolder Then
                                        System.IO.Directory.Delete(System.IO.Path.GetDirectoryName(PiconFile))
                                    End If
                                End If
                                ' The '2' placeholder receives the relative name of the moved
                                ' file.
                                LanguageString = Language.GetString("Copy_Picon_Result")
                                LanguageString = LanguageString.Replace("'2'", RelativeName)
                                FormLog.TB_Log.Text &= LanguageString & vbCrLf
                                ChangedCount += 1
                            Case Else

                        End Select
                    ElseIf Type = "Comfirm" Then
                        ' Splits the file name on "_". A name with nine underscores gives 10 parts
                        ' and goes through the lookup. Any other part count takes the Case Else
                        ' path below.
                        Dim NameParts() As String = System.IO.Path.GetFileName(PiconFile).Split("_")
                        Dim RelativeName As String = PiconFile
                        RelativeName = RelativeName.Replace(SourceFolder, "")
                        LB_Details.Text = Language.GetString("Copytask") & "!" & RelativeName
                        LB_Status.Text = _processedCount + 1 & "/" & P_Status.Maximum
                        Select Case NameParts.Length
                            Case "10"
                                ' The filter is built from parts 3, 4, 5, 6 and then 2, each
                                ' passed through ParseHexString, in exactly that order. Reordering
                                ' the parts changes the key.
                                CheckBindData.Filter = "" & ParseHexString(NameParts(3)) & "" & ParseHexString(NameParts(4)) & "" & ParseHexString(NameParts(5)) & "" & ParseHexString(NameParts(6)) & "" & ParseHexString(NameParts(2)) & "&"
                                Select Case CheckBindData.Count
                                    Case 0
                                        If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(AsideFolder & RelativeName)) Then
                                        Else
                                            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(AsideFolder & RelativeName))
                                        End If
                                        System.IO.File.Copy(PiconFile, AsideFolder & RelativeName, True)
                                        System.IO.File.Delete(PiconFile)
                                        If System.IO.Directory.GetFileSystemEntries(System.IO.Path.GetDirectoryName(PiconFile)).Length = 0 Then
                                            If System.IO.Path.GetDirectoryName(PiconFile) & "\" <> SourceFolder Then
                                                System.IO.Directory.Delete(System.IO.Path.GetDirectoryName(PiconFile))
                                            End If
                                        End If
                                        LanguageString = Language.GetString("Copy_Picon_Result")
                                        LanguageString = LanguageString.Replace("'2'", RelativeName)
                                        FormLog.TB_Log.Text &= LanguageString & vbCrLf
                                        ChangedCount += 1
                                    Case Else

                                End Select
                            Case Else
                                ' Names that do not split into 10 parts are deleted outright with
                                ' no aside copy. They are logged with the "Delete_Double_Result"
                                ' text and still counted in ChangedCount.
                                System.IO.File.Delete(PiconFile)
                                If System.IO.Directory.GetFileSystemEntries(System.IO.Path.GetDirectoryName(PiconFile)).Length = 0 Then
                                    If System.IO.Path.GetDirectoryName(PiconFile) & "\" <> SourceFolder Then
                                        System.IO.Directory.Delete(System.IO.Path.GetDirectoryName(PiconFile))
                                    End If
                                End If
                                LanguageString = Language.GetString("Delete_Double_Result")
                                LanguageString = LanguageString.Replace("'2'", RelativeName)
                                FormLog.TB_Log.Text &= LanguageString & vbCrLf
                                ChangedCount += 1
                        End Select
                    End If
                    ' DoEvents lets the form repaint and handle input during a long run, so other
                    ' UI events can fire while this loop is still working. The counter is
                    ' increased afterwards, so the label for the next file shows n+1.
                    P_Status.PerformStep()
                    System.Windows.Forms.Application.DoEvents()
                    _processedCount = _processedCount + 1
                Next
            ElseIf My.Settings.showtype = "" Then
                Dim TableIndex As Integer
                For TableIndex = 0 To CheckData.Tables.Count - 1
                    If CheckData.Tables(TableIndex).TableName = "" Then
                        CheckBindData.DataSource = CheckData.Tables(TableIndex)
                    End If
                Next
                ' Same table selection as above, but for BouquetCheckBindData. The last matching
                ' table name wins.
                For TableIndex = 0 To CheckBouquetData.Tables.Count - 1
                    If CheckBouquetData.Tables(TableIndex).TableName = "" Then
                        BouquetCheckBindData.DataSource = CheckBouquetData.Tables(TableIndex)
                    End If
                Next
                LanguageString = Language.GetString("Copy_Picon")
                LanguageString = LanguageString.Replace("'1'", Style)
                FormLog.TB_Log.Text &= vbCrLf
                FormLog.TB_Log.Text &= LanguageString & " From: " & Type & " to Folder Conrifm ..."
                FormLog.TB_Log.Text &= vbCrLf
                P_Status.Value = 0
                Dim SourceFolder As String = My.Settings.piconpath & "\" & Style & "\" & Type & "\"
                Dim AsideFolder As String = My.Settings.piconpath & "\" & Style & "" & Type & "\"
                'Function druchsuchen
                P_Status.Maximum = System.IO.Directory.GetFiles(SourceFolder, "*.png", System.IO.SearchOption.AllDirectories).Length
                For Each PiconFile As String In System.IO.Directory.GetFiles(SourceFolder, "*.png", System.IO.SearchOption.AllDirectories)
                    LanguageString = Language.GetString("Copy_Picon")
                    LanguageString = LanguageString.Replace("'1'", Style)
                    Text = LanguageString + " for : " & Type & " - Status: " & Math.Round((_processedCount / P_Status.Maximum * 100), 0) & " %"
                    If Type = "LCN" Then
                        Dim SearchName As String = PiconFile
                        SearchName = SearchName.Replace(SourceFolder, "")
                        SearchName = SearchName.Replace("\Conrifm\", "")
                        SearchName = SearchName.Replace("]", ".")
                        SearchName = SearchName.Replace("&", "%26").Replace("'", "''")
                        Dim RelativeName As String = PiconFile
                        RelativeName = RelativeName.Replace(SourceFolder, "")
                        LB_Details.Text = Language.GetString("Copytask") & "!" & RelativeName
                        LB_Status.Text = _processedCount + 1 & "/" & P_Status.Maximum
                        ' First lookup: the raw search key against the bouquet data. Any hit keeps
                        ' the file.
                        BouquetCheckBindData.Filter = "" & SearchName & "&"
                        Select Case BouquetCheckBindData.Count
                            Case 0
                                ' With no bouquet hit, the key is looked up in CheckData as a
                                ' wildcard match.
                                CheckBindData.Filter = "0 LIKE '%" & SearchName & "%'"
                                If CheckBindData.Count > 0 Then
                                    ' Only the first matching CheckData row is used. Its columns
                                    ' 1, 3 and 4 form a second bouquet filter, and the file is
                                    ' moved only if that filter also finds nothing.
                                    BouquetCheckBindData.Filter = "" & CheckBindData.Item(0).item(1) & "" & CheckBindData.Item(0).item(3) & "" & CheckBindData.Item(0).item(4) & "&"
                                    If BouquetCheckBindData.Count = 0 Then
                                        If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(AsideFolder & RelativeName)) Then
                                        Else
                                            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(AsideFolder & RelativeName))
                                        End If
                                        System.IO.File.Copy(PiconFile, AsideFolder & RelativeName, True)
                                        System.IO.File.Delete(PiconFile)
                                        If System.IO.Directory.GetFileSystemEntries(System.IO.Path.GetDirectoryName(PiconFile)).Length = 0 Then
                                            If System.IO.Path.GetDirectoryName(PiconFile) & "\" <> SourceFolder Then
                                                System.IO.Directory.Delete(System.IO.Path.GetDirectoryName(PiconFile))
                                            End If
                                        End If
                                        LanguageString = Language.GetString("Copy_Picon_Result")
                                        LanguageString = LanguageString.Replace("'2'", RelativeName)
                                        FormLog.TB_Log.Text &= LanguageString & vbCrLf
                                        ChangedCount += 1
                                    End If
                                Else
                                    ' No row in CheckData at all, so the file is moved without the
                                    ' second bouquet check.
                                    If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(AsideFolder & RelativeName)) Then
                                    Else
                                        System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(AsideFolder & RelativeName))
                                    End If
                                    System.IO.File.Copy(PiconFile, AsideFolder & RelativeName, True)
                                    System.IO.File.Delete(PiconFile)
                                    If System.IO.Directory.GetFileSystemEntries(System.IO.Path.GetDirectoryName(PiconFile)).Length = 0 Then
                                        If System.IO.Path.GetDirectoryName(PiconFile) & "\" <> SourceFolder Then
                                            System.IO.Directory.Delete(System.IO.Path.GetDirectoryName(PiconFile))
                                        End If
                                    End If
                                    LanguageString = Language.GetString("Copy_Picon_Result")
                                    LanguageString = LanguageString.Replace("'2'", RelativeName)
                                    FormLog.TB_Log.Text &= LanguageString & vbCrLf
                                    ChangedCount += 1
                                End If
                            Case Else

                        End Select
                    ElseIf Type = "Comfirm" Then
                        Dim NameParts() As String = System.IO.Path.GetFileName(PiconFile).Split("_")
                        Dim RelativeName As String = PiconFile
                        RelativeName = RelativeName.Replace(SourceFolder, "")
                        LB_Details.Text = Language.GetString("Copytask") & "!" & RelativeName
                        LB_Status.Text = _processedCount + 1 & "/" & P_Status.Maximum
                        Select Case NameParts.Length
                            Case "10"
                                ' In this branch, part 2 goes into the bouquet filter as it is,
                                ' not through ParseHexString. Parts 3 to 6 are still parsed.
                                BouquetCheckBindData.Filter = "" & ParseHexString(NameParts(3)) & "" & ParseHexString(NameParts(4)) & "" & ParseHexString(NameParts(5)) & "" & ParseHexString(NameParts(6)) & "" & NameParts(2) & "&"
                                Select Case BouquetCheckBindData.Count
                                    Case 0
                                        If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(AsideFolder & RelativeName)) Then
                                        Else
                                            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(AsideFolder & RelativeName))
                                        End If
                                        System.IO.File.Copy(PiconFile, AsideFolder & RelativeName, True)
                                        System.IO.File.Delete(PiconFile)
                                        If System.IO.Directory.GetFileSystemEntries(System.IO.Path.GetDirectoryName(PiconFile)).Length = 0 Then
                                            If System.IO.Path.GetDirectoryName(PiconFile) & "\" <> SourceFolder Then
                                                System.IO.Directory.Delete(System.IO.Path.GetDirectoryName(PiconFile))
                                            End If
                                        End If
                                        LanguageString = Language.GetString("Copy_Picon_Result")
                                        LanguageString = LanguageString.Replace("'2'", RelativeName)
                                        FormLog.TB_Log.Text &= LanguageString & vbCrLf
                                        ChangedCount += 1
                                    Case Else

                                End Select
                            Case Else
                                ' Same outright deletion as in the first branch for names that do
                                ' not split into 10 parts.
                                System.IO.File.Delete(PiconFile)
                                If System.IO.Directory.GetFileSystemEntries(System.IO.Path.GetDirectoryName(PiconFile)).Length = 0 Then
                                    If System.IO.Path.GetDirectoryName(PiconFile) & "\" <> SourceFolder Then
                                        System.IO.Directory.Delete(System.IO.Path.GetDirectoryName(PiconFile))
                                    End If
                                End If
                                LanguageString = Language.GetString("Delete_Double_Result")
                                LanguageString = LanguageString.Replace("'2'", RelativeName)
                                FormLog.TB_Log.Text &= LanguageString & vbCrLf
                                ChangedCount += 1
                        End Select
                    End If
                    P_Status.PerformStep()
                    System.Windows.Forms.Application.DoEvents()
                    _processedCount = _processedCount + 1
                Next
            End If
            ' The '1' placeholder in the summary receives the number of files moved or deleted.
            ' When that number is zero, only the "nothing" text is logged.
            If ChangedCount > 0 Then
                FormLog.TB_Log.Text &= vbCrLf
                LanguageString = Language.GetString("Status_Bouquet_Ok")
                LanguageString = LanguageString.Replace("'1'", ChangedCount)
                FormLog.TB_Log.Text &= LanguageString & vbCrLf
                FormLog.TB_Log.Text &= vbCrLf
            Else
                LanguageString = Language.GetString("Status_Bouquet_Nothing")
                FormLog.TB_Log.Text &= LanguageString & vbCrLf
                FormLog.TB_Log.Text &= vbCrLf
            End If
        Catch ex As Exception
            ' Logs the full exception and shows a critical message box. Files handled before the
            ' failure are not rolled back.
            FormMain.WriteErrorLog("Sub SlimCopy", ex.ToString)
            MsgBox(Language.GetString("Copy_Error"), MsgBoxStyle.Critical, Language.GetString("Warning_Error"))
        End Try
    End Sub

#End Region
End Class
