Imports System.Text.RegularExpressions
Imports System.IO

Partial Public Class FormProgress
    Inherits Form

    Public Sub ExportPicons(ByVal Style As String, ByVal Type As String)

        Try
            Dim MissingCount As Integer = 0
            Dim OverwrittenCount As Integer = 0
            PiconCount = 0
            PiconFiles = 0
            If My.Settings.showtype = "" Then
                ' The loop does not stop at the first match, so when several tables match, the
                ' last one becomes the data source; when none match, CheckBindData keeps whatever
                ' source it had before.
                For i As Integer = 0 To CheckData.Tables.Count - 1

                    If CheckData.Tables(i).TableName = "" Then
                        CheckBindData.DataSource = CheckData.Tables(i)
                    End If

                Next i
                ' The filter joins every comma-separated servicetypes entry, each wrapped as quote
                ' + type + asterisk, with "-or-" and then appends a closing quote. Example:
                ' servicetypes "1,19" gives ServiceTypes {"'1*", "'19*"}, then TypeFilter
                ' "'1*-or-'19*", and finally "'1*-or-'19*'".
                If My.Settings.channelfilter = True Then
                    ' TypeFilter and ServiceTypes are shared fields, so both are emptied first;
                    ' otherwise types from an earlier call would be appended again.
                    TypeFilter = ""
                    ServiceTypes.Clear()
                    For Each servicetype As String In My.Settings.servicetypes.Split(",")
                        ServiceTypes.Add("'" + servicetype + "*")
                    Next

                    For type_index As Integer = 0 To ServiceTypes.Count - 1
                        ' Only the last entry is added without the separator, so the joined string
                        ' never ends in "-or-".
                        If type_index = ServiceTypes.Count - 1 Then
                            TypeFilter += ServiceTypes(type_index)
                        Else
                            TypeFilter += ServiceTypes(type_index) + "-or-"
                        End If
                    Next
                    TypeFilter += "'"

                    CheckBindData.RemoveFilter()
                    CheckBindData.Filter = TypeFilter
                Else
                    ' Without channelfilter the view is unfiltered, so every row of the bound
                    ' table is exported.
                    CheckBindData.RemoveFilter()
                    CheckBindData.Filter = ""
                End If
                ' The heading reuses the export template with $AnzahlSender replaced by Style,
                ' followed by Type.
                LanguageString = Language.GetString("U_TB_Log_ExportPicons")
                LanguageString = LanguageString.Replace("$AnzahlSender", Style)
                My.Forms.FormLog.TB_Log.Text &= Environment.NewLine
                My.Forms.FormLog.TB_Log.Text &= LanguageString & " " + Type & "- " & Language.GetString("Iūɠͣѭ") & ""
                My.Forms.FormLog.TB_Log.Text &= Environment.NewLine
                P_Status.Value = 0
                ' The bar gets one PerformStep per row of the filtered view, found or missing, so
                ' Maximum equals that row count.
                P_Status.Maximum = CheckBindData.Count
                ' ServiceFolder is the second-to-last backslash segment of lastservicefile:
                ' "C:\lists\box1\lamedb" splits into four parts and gives "box1". A value with no
                ' backslash yields one part, so index -1 throws and the Catch ends the export.
                Dim ServiceFileParts() As String = My.Settings.lastservicefile.Split("\")
                Dim ServiceFolder As String = ServiceFileParts(ServiceFileParts.Length - 2)
                Dim ExportPath As String = My.Settings.exportpath & "]" & Date.Today & "]" & ServiceFolder & "]" & Style & "]" & Type & "]"
                ' An existing export folder for the same day, service folder, Style and Type is
                ' removed with all its content before the walk, so this branch starts each run
                ' from an empty target.
                If Directory.Exists(ExportPath) Then
                    Directory.Delete(ExportPath, True)
                    Directory.CreateDirectory(Path.GetDirectoryName(ExportPath))
                Else
                    Directory.CreateDirectory(Path.GetDirectoryName(ExportPath))
                End If
                ' Rows are visited in the view's current order; i is zero-based, while the status
                ' label shows i + 1.
                For i As Integer = 0 To CheckBindData.Count - 1
                    LanguageString = Language.GetString("U_TB_Log_ExportPicons")
                    LanguageString = LanguageString.Replace("$AnzahlSender", Style)
                    ' The percentage is taken before the row is handled. With 8 rows, i = 2 gives
                    ' 25, and the last row (i = 7) gives 87.5, which Math.Round rounds to even,
                    ' 88. The title therefore never reaches 100 inside the loop.
                    Me.Text = LanguageString & " " + Type & "- " + CStr(Math.Round((i / CheckBindData.Count * 100), 0)) + "%"
                    ' PiconFiles counts every visited row, whether or not a file was copied, and
                    ' feeds the closing summary.
                    PiconFiles += 1
                    ' A Type matching neither case copies nothing and logs nothing, but the row
                    ' still counts in PiconFiles and still moves the progress bar.
                    Select Case Type
                        Case "Servicename"
                            ' Column 0 of the service row is used unchanged as the file name, with
                            ' no character replacement.
                            Dim picon As String = CheckBindData.Item(i).Item(0)
                            Dim PiconFile As String = My.Settings.piconpath & "]" & Style & "]" & Type & "]" & picon & ".png"
                            LB_Details.Text = Language.GetString("C_ExportCreatingPicon") & "! " & CheckBindData.Item(i).Item(0)
                            LB_Status.Text = CStr(i + 1) + " von " + CStr(P_Status.Maximum)
                            ' Only an existing source file is copied; otherwise a missing line
                            ' with Style and the name substituted into the template is logged and
                            ' nothing is written.
                            If File.Exists(PiconFile) Then
                                Dim CopyPath As String = My.Settings.exportpath & "]" & Date.Today & "]" & ServiceFolder & "]" & Style & "]" & Type & "]" & picon & ".png"
                                If Not Directory.Exists(Path.GetDirectoryName(CopyPath)) Then
                                    Directory.CreateDirectory(Path.GetDirectoryName(CopyPath))
                                End If
                                ' File.Copy below overwrites without notice, so an existing target
                                ' is counted beforehand to feed the summary.
                                If File.Exists(CopyPath) Then
                                    OverwrittenCount += 1
                                End If
                                File.Copy(PiconFile, CopyPath, True)
                                PiconCount += 1
                            Else
                                LanguageString = Language.GetString("C_PiconNotExisting")
                                LanguageString = LanguageString.Replace("$ServiceString", Style)
                                LanguageString = LanguageString.Replace("$anylonganddatasting", picon)
                                My.Forms.FormLog.TB_Log.Text &= LanguageString & Environment.NewLine
                                MissingCount += 1
                            End If
                        Case "SNR_NS_ON_ES_TS"
                            Dim piconname As String = CheckBindData.Item(i).Item(0)
                            ' Columns 5, 1, 3 and 4, plus column 2 converted by ToHexString, are
                            ' joined with semicolons and split back into an array in that order
                            ' for BuildReferenceKey, whose result becomes the file name. A value
                            ' that itself contains a semicolon yields extra elements and shifts
                            ' the later ones.
                            Dim serviceList() As String = (CheckBindData.Item(i).Item(5) & ";" & CheckBindData.Item(i).Item(1) & ";" & CheckBindData.Item(i).Item(3) & ";" & CheckBindData.Item(i).Item(4) & ";" & ToHexString(CheckBindData.Item(i).Item(2))).Split(";")
                            Dim picon As String = My.Forms.FormMain.BuildReferenceKey(serviceList)
                            Dim PiconFile As String = My.Settings.piconpath & "]" & Style & "]" & Type & "]" & picon & ".png"

                            LB_Details.Text = Language.GetString("C_ExportCreatingPicon") & "! " & picon
                            LB_Status.Text = CStr(i + 1) + " von " + CStr(P_Status.Maximum)

                            If File.Exists(PiconFile) Then
                                Dim CopyPath As String = My.Settings.exportpath & "]" & Date.Today & "]" & ServiceFolder & "]" & Style & "]" & Type & "]" & picon & ".png"
                                If Not Directory.Exists(Path.GetDirectoryName(CopyPath)) Then
                                    Directory.CreateDirectory(Path.GetDirectoryName(CopyPath))
                                End If
                                If File.Exists(CopyPath) Then
                                    OverwrittenCount += 1
                                End If
                                File.Copy(PiconFile, CopyPath, True)
                                PiconCount += 1
                            Else
                                LanguageString = Language.GetString("C_PiconNotExisting")
                                LanguageString = LanguageString.Replace("$ServiceString", Style)
                                ' The missing line names the service and, in place of
                                ' ($PiconrepoZugriff), the reference key that was looked for.
                                LanguageString = LanguageString.Replace("$anylonganddatasting", piconname)
                                LanguageString = LanguageString.Replace("($PiconrepoZugriff)", picon)
                                My.Forms.FormLog.TB_Log.Text &= LanguageString & Environment.NewLine
                                MissingCount += 1
                            End If
                    End Select
                    ' The loop runs on the UI thread, so DoEvents lets the form repaint its labels
                    ' and bar between rows; it also lets other queued UI events run in the middle
                    ' of the export.
                    P_Status.PerformStep()
                    System.Windows.Forms.Application.DoEvents()
                Next
            Else
                ' This branch binds two views, each with the same last-match rule as above:
                ' CheckBindData for service lookups and BouquetCheckBindData for the entries to
                ' walk.
                For i As Integer = 0 To CheckData.Tables.Count - 1
                    If CheckData.Tables(i).TableName = "" Then
                        CheckBindData.DataSource = CheckData.Tables(i)
                    End If
                Next i
                For i As Integer = 0 To CheckBouquetData.Tables.Count - 1
                    If CheckBouquetData.Tables(i).TableName = "" Then
                        BouquetCheckBindData.DataSource = CheckBouquetData.Tables(i)
                    End If
                Next i
                If My.Settings.channelfilter = True Then
                    TypeFilter = ""
                    HexTypeFilter = ""
                    ServiceTypes.Clear()
                    HexServiceTypes.Clear()
                    For Each servicetype As String In My.Settings.servicetypes.Split(",")
                        ServiceTypes.Add("'" + servicetype + "*")
                        ' Each type is added twice: in plain form for the service filter and in
                        ' ToUpperHexString form for the bouquet filter.
                        HexServiceTypes.Add("'" + ToUpperHexString(servicetype) + "*")
                    Next
                    For type_index As Integer = 0 To ServiceTypes.Count - 1
                        If type_index = ServiceTypes.Count - 1 Then
                            TypeFilter += ServiceTypes(type_index)
                            HexTypeFilter += HexServiceTypes(type_index)
                        Else
                            TypeFilter += ServiceTypes(type_index) + "-or-"
                            HexTypeFilter += HexServiceTypes(type_index) + "-or-"
                        End If
                    Next

                    BouquetCheckBindData.RemoveFilter()
                    ' The bouquet filter is the hex list with "(" in front and the closing quote
                    ' appended here; the service filter set next is replaced inside the loop for
                    ' every entry.
                    BouquetCheckBindData.Filter = "(" & HexTypeFilter & "'"

                    CheckBindData.RemoveFilter()
                    CheckBindData.Filter = TypeFilter
                Else
                    ' Without channelfilter both views lose their filter, so every bouquet entry
                    ' is walked.
                    BouquetCheckBindData.RemoveFilter()
                    CheckBindData.RemoveFilter()
                    CheckBindData.Filter = ""
                End If
                LanguageString = Language.GetString("U_TB_Log_ExportPicons")
                LanguageString = LanguageString.Replace("$AnzahlSender", Style)
                My.Forms.FormLog.TB_Log.Text &= Environment.NewLine
                My.Forms.FormLog.TB_Log.Text &= LanguageString & " " + Type & "- " & Language.GetString("Iūɠͣѭ") & ""
                My.Forms.FormLog.TB_Log.Text &= Environment.NewLine
                P_Status.Value = 0
                ' Maximum is the bouquet entry count, and each entry gets exactly one PerformStep.
                P_Status.Maximum = BouquetCheckBindData.Count
                ' No export folder is deleted in this branch, so files from an earlier export to
                ' the same folder remain and count as overwritten when they are met again.
                Dim ServiceFileParts() As String = My.Settings.lastservicefile.Split("\")
                Dim ServiceFolder As String = ServiceFileParts(ServiceFileParts.Length - 2)
                For counter As Integer = 0 To BouquetCheckBindData.Count - 1
                    ' ID is a shared field holding column 3 of the entry parsed by ParseHexString;
                    ' it takes part only in the first, stricter service filter.
                    ID = ParseHexString(BouquetCheckBindData.Item(counter).Item(3))
                    PiconFiles += 1
                    LanguageString = Language.GetString("U_TB_Log_ExportPicons")
                    LanguageString = LanguageString.Replace("$AnzahlSender", Style)
                    Me.Text = LanguageString & " " + Type & "- " + CStr(Math.Round((counter / BouquetCheckBindData.Count * 100), 0)) + "%"
                    Select Case Type
                        Case "Servicename"
                            CheckBindData.RemoveFilter()
                            ' The service view is refiltered for each entry from columns 4, 5 and
                            ' 6 plus ID, which replaces the type filter set above.
                            CheckBindData.Filter = "" & BouquetCheckBindData.Item(counter).Item(4) & "" & BouquetCheckBindData.Item(counter).Item(5) & "" & BouquetCheckBindData.Item(counter).Item(6) & "" & ID & "&"

                            Dim piconname As String = String.Empty
                            Dim PiconFile As String = String.Empty
                            ' First attempt, with ID: column 8 of the bouquet entry wins when it
                            ' is not empty; otherwise column 0 of the first matching service is
                            ' used.
                            If CheckBindData.Count > 0 Then
                                If BouquetCheckBindData.Item(counter).Item(8) = "" Then
                                    piconname = CheckBindData.Item(0).Item(0)
                                Else
                                    piconname = BouquetCheckBindData.Item(counter).Item(8)
                                End If
                                ' The characters \ : * ? " < > | in the name become replacechar
                                ' before the name is used in a path. With replacechar "_", "News:
                                ' 24/7" becomes "News_ 24/7", since "/" is not in the set.
                                PiconFile = My.Settings.piconpath & "]" & Style & "]" & Type & "]" & Regex.Replace(piconname, "[\\\:\*\?""<>\|]", My.Settings.replacechar) & ".png"

                            Else
                                ' Fallback when nothing matched with ID: the filter is rebuilt
                                ' from columns 4, 5 and 6 only, and the first match is taken with
                                ' the same naming rule.
                                CheckBindData.RemoveFilter()
                                CheckBindData.Filter = "" & BouquetCheckBindData.Item(counter).Item(4) & "" & BouquetCheckBindData.Item(counter).Item(5) & "" & BouquetCheckBindData.Item(counter).Item(6) & "&"
                                If CheckBindData.Count > 0 Then
                                    If BouquetCheckBindData.Item(counter).Item(8) = "" Then
                                        piconname = CheckBindData.Item(0).Item(0)
                                    Else
                                        piconname = BouquetCheckBindData.Item(counter).Item(8)
                                    End If
                                    PiconFile = My.Settings.piconpath & "]" & Style & "]" & Type & "]" & Regex.Replace(piconname, "[\\\:\*\?""<>\|]", My.Settings.replacechar) & ".png"

                                End If
                            End If
                            ' When neither filter matched, piconname and PiconFile still hold
                            ' their String.Empty start values here.
                            LB_Details.Text = Language.GetString("C_ExportCreatingPicon") & "! " & piconname
                            LB_Status.Text = CStr(counter + 1) + " von " + CStr(P_Status.Maximum)
                            If File.Exists(PiconFile) Then
                                ' The export name gets the same character replacement as the
                                ' source name, so both files share one name.
                                Dim CopyPath As String = My.Settings.exportpath & "]" & Date.Today & "]" & ServiceFolder & "]" & Style & "]" & Type & "]" & Regex.Replace(piconname, "[\\\:\*\?""<>\|]", My.Settings.replacechar) & ".png"
                                If Not Directory.Exists(Path.GetDirectoryName(CopyPath)) Then
                                    Directory.CreateDirectory(Path.GetDirectoryName(CopyPath))
                                End If
                                If File.Exists(CopyPath) Then
                                    OverwrittenCount += 1
                                End If
                                File.Copy(PiconFile, CopyPath, True)
                                PiconCount += 1
                            Else
                                LanguageString = Language.GetString("C_PiconNotExisting")
                                LanguageString = LanguageString.Replace("$ServiceString", Style)
                                LanguageString = LanguageString.Replace("$anylonganddatasting", piconname)
                                My.Forms.FormLog.TB_Log.Text &= LanguageString & Environment.NewLine
                                MissingCount += 1
                            End If
                        Case "SNR_NS_ON_ES_TS"
                            CheckBindData.RemoveFilter()
                            ' This is the same two-step lookup as the Servicename case, but the
                            ' file name is the reference key built from the first matching service
                            ' instead of a display name.
                            CheckBindData.Filter = "" & BouquetCheckBindData.Item(counter).Item(4) & "" & BouquetCheckBindData.Item(counter).Item(5) & "" & BouquetCheckBindData.Item(counter).Item(6) & "" & ID & "&"
                            Dim piconname As String = String.Empty
                            Dim ReferenceKey As String = String.Empty
                            Dim PiconFile As String = String.Empty
                            If CheckBindData.Count > 0 Then
                                piconname = CheckBindData.Item(0).Item(0)
                                ' The list is built in the same column order as in the
                                ' service-list walk, so both branches derive the same key for the
                                ' same service row.
                                Dim serviceList() As String = (CheckBindData.Item(0).Item(5) & ";" & CheckBindData.Item(0).Item(1) & ";" & CheckBindData.Item(0).Item(3) & ";" & CheckBindData.Item(0).Item(4) & ";" & ToHexString(CheckBindData.Item(0).Item(2))).Split(";")
                                ReferenceKey = My.Forms.FormMain.BuildReferenceKey(serviceList)
                                PiconFile = My.Settings.piconpath & "]" & Style & "]" & Type & "]" & ReferenceKey & ".png"
                            Else
                                CheckBindData.RemoveFilter()
                                CheckBindData.Filter = "" & BouquetCheckBindData.Item(counter).Item(4) & "" & BouquetCheckBindData.Item(counter).Item(5) & "" & BouquetCheckBindData.Item(counter).Item(6) & "&"
                                If CheckBindData.Count > 0 Then
                                    piconname = CheckBindData.Item(0).Item(0)
                                    Dim serviceList() As String = (CheckBindData.Item(0).Item(5) & ";" & CheckBindData.Item(0).Item(1) & ";" & CheckBindData.Item(0).Item(3) & ";" & CheckBindData.Item(0).Item(4) & ";" & ToHexString(CheckBindData.Item(0).Item(2))).Split(";")
                                    ReferenceKey = My.Forms.FormMain.BuildReferenceKey(serviceList)
                                    PiconFile = My.Settings.piconpath & "]" & Style & "]" & Type & "]" & ReferenceKey & ".png"
                                End If
                            End If
                            ' ReferenceKey stays String.Empty when neither filter matched, so the
                            ' label then shows no key.
                            LB_Details.Text = Language.GetString("C_ExportCreatingPicon") & "! " & ReferenceKey
                            LB_Status.Text = CStr(counter + 1) + " von " + CStr(P_Status.Maximum)
                            If File.Exists(PiconFile) Then
                                Dim CopyPath As String = My.Settings.exportpath & "]" & Date.Today & "]" & ServiceFolder & "]" & Style & "]" & Type & "]" & ReferenceKey & ".png"
                                If Not Directory.Exists(Path.GetDirectoryName(CopyPath)) Then
                                    Directory.CreateDirectory(Path.GetDirectoryName(CopyPath))
                                End If
                                If File.Exists(CopyPath) Then
                                    OverwrittenCount += 1
                                End If
                                File.Copy(PiconFile, CopyPath, True)
                                PiconCount += 1
                            Else
                                LanguageString = Language.GetString("C_PiconNotExisting")
                                LanguageString = LanguageString.Replace("$ServiceString", Style)
                                LanguageString = LanguageString.Replace("$anylonganddatasting", piconname)
                                ' Both the service name and its reference key go into the missing
                                ' line.
                                LanguageString = LanguageString.Replace("($PiconrepoZugriff)", ReferenceKey)
                                My.Forms.FormLog.TB_Log.Text &= LanguageString & Environment.NewLine
                                MissingCount += 1
                            End If
                    End Select
                    P_Status.PerformStep()
                    System.Windows.Forms.Application.DoEvents()
                Next
            End If

            ' The summary template depends on whether anything was missing. With misses, two
            ' placeholders get PiconFiles and PiconFiles - OverwrittenCount - MissingCount: 10
            ' entries with 2 overwritten and 3 missing give 10 and 5. Without misses, $Anzahl gets
            ' PiconFiles. In both cases the counts are converted to text implicitly.
            If MissingCount > 0 Then
                My.Forms.FormLog.TB_Log.Text &= Environment.NewLine
                LanguageString = Language.GetString("U_TB_Log_ExportPiconsOK")
                LanguageString = LanguageString.Replace("&ŇɆ", PiconFiles)
                LanguageString = LanguageString.Replace("'ń", PiconFiles - OverwrittenCount - MissingCount)
                My.Forms.FormLog.TB_Log.Text += LanguageString & Environment.NewLine
                My.Forms.FormLog.TB_Log.Text &= Environment.NewLine
            Else
                My.Forms.FormLog.TB_Log.Text &= Language.GetString("U_TB_Log_ExportPiconsNOTOK").Replace("$Anzahl", PiconFiles) & Environment.NewLine
                My.Forms.FormLog.TB_Log.Text &= Environment.NewLine
            End If

        Catch ex As Exception
            ' Any exception ends the whole export at that point. Files already copied stay in
            ' place, the counters keep their partial values, the full exception text goes to the
            ' error log and the user sees a critical message box; no summary is written.
            My.Forms.FormMain.WriteErrorLog("C_Error", ex.ToString())
            MsgBox(Language.GetString("U_ExportPiconError"), MsgBoxStyle.Critical, Language.GetString("C_Error"))
        End Try
    End Sub
End Class
