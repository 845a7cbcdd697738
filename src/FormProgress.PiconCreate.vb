Imports System.IO
Imports System.Text.RegularExpressions

Partial Public Class FormProgress
    Inherits Form

#Region " Export Funktion "
    ''' <summary>
    ''' Style picks the subfolder under My.Settings.piconpath and goes into every message. Type
    ''' picks the direction: the reference-named file is copied onto the name-based file, or the
    ''' reverse. My.Settings.showtype picks the data source. One branch walks the filtered channel
    ''' rows of CheckBindData. The other walks BouquetCheckBindData and looks up the matching
    ''' channel row for each entry. Both branches derive the same two paths per record and then run
    ''' the same copy or symlink logic.
    ''' </summary>
    Public Sub CreatePicons(ByVal Style As String, ByVal Type As String)
        Try
            ' Counts records whose source picture file is absent. In bouquet mode it also counts
            ' entries with no matching channel row. The summary at the end subtracts it from the
            ' total to get the found count.
            Dim MissingCount As Integer = 0
            If My.Settings.showtype = ("") Then
                ' Binds CheckBindData to the table whose name matches. If several tables match,
                ' the last one wins. If none match, the DataSource keeps whatever it held before
                ' this call.
                For i As Integer = 0 To CheckData.Tables.Count - 1 'Abfragen der Datensätze
                    If CheckData.Tables(i).TableName = ("") Then
                        CheckBindData.DataSource = CheckData.Tables(i)
                    End If
                Next
                ' With the channel filter on, the comma-separated service types become one filter
                ' expression. Each value is wrapped, and a separator is inserted between
                ' neighbours but not after the last. Two configured types give two wrapped pieces
                ' with one separator between them.
                If My.Settings.channelfilter = True Then

                    TypeFilter = ""

                    ' ServiceTypes is a member list that outlives this call, so it is cleared
                    ' first; otherwise types from an earlier export would pile up in the filter.
                    ServiceTypes.Clear()

                    For Each s As String In My.Settings.servicetypes.Split(CChar(",")) 'erstellen der Filtersuchstring
                        ServiceTypes.Add("" & s & "&")
                    Next

                    For i = 0 To ServiceTypes.Count - 1
                        If i = ServiceTypes.Count - 1 Then
                            TypeFilter = TypeFilter & ServiceTypes(i)
                        Else
                            TypeFilter = TypeFilter & ServiceTypes(i) & "$Ōɐ̡"
                        End If
                    Next

                    ' The joined pieces get an opening and closing wrapper, making a single
                    ' expression for the BindingSource filter.
                    TypeFilter = (")") & TypeFilter & ("")

                    ' The old filter is dropped before the new expression is applied, so the row
                    ' count read below reflects only the new one.
                    CheckBindData.RemoveFilter()

                    CheckBindData.Filter = TypeFilter

                Else 'wenn Haken bei Filter entfernt wurde
                    ' Without the filter setting, every row of the selected channel table is
                    ' exported.
                    CheckBindData.RemoveFilter()
                    CheckBindData.Filter = ""
                End If

                ' The localized start text has its placeholder replaced by the style name, and
                ' Type is appended, so the log names both the folder and the direction.
                LanguageString = Language.GetString("ExportStart")
                LanguageString = LanguageString.Replace("'ő", Style)

                FormLog.TB_Log.Text = FormLog.TB_Log.Text & ("")
                FormLog.TB_Log.Text = FormLog.TB_Log.Text & LanguageString & ("""ĩ") & Type & ("*ďȋ")
                FormLog.TB_Log.Text = FormLog.TB_Log.Text & ("")

                P_Status.Value = 0
                ' The progress maximum equals the number of filtered channel rows. The copy,
                ' missing-file and linked-symlink paths each perform one step. A zero-length
                ' source without exactly one symlink entry performs none, so the bar can stop
                ' short of the maximum.
                P_Status.Maximum = CheckBindData.Count

                ' Each pass reads one filtered row by index. The row order is the order
                ' CheckBindData presents after filtering.
                For i As Integer = 0 To CheckBindData.Count - 1 'bearbeiten Datensaätze

                    LanguageString = Language.GetString("ExportStatus")
                    LanguageString = LanguageString.Replace("'ő", Style)

                    ' The caption percentage is computed before the record is handled and rounded
                    ' with Math.Round's default to-even rule. For example, i = 3 of 8 gives 37.5,
                    ' which rounds to 38, and the last record of 8 shows 88 rather than 100.
                    Me.Text = LanguageString & ("""ĩ") & Type & ("-ģȯ̡") & _
                        Math.Round((i / CheckBindData.Count) * 100, 0) & ("$") 'Formular-Beschriftung
                    ' Column 0 of the channel row supplies the display name that becomes the
                    ' name-based file name below.
                    Me.Name = CStr(CheckBindData(i).qŭɶ(0)) 'Name aus dsCheck
                    ' Columns 5, 1, 3 and 4 plus column 2 in hex are joined with semicolons and
                    ' passed, through the call shown, to FormMain.BuildReferenceKey. CLng throws
                    ' on a non-numeric column 2, and the outer Catch then aborts the whole export.
                    Reference = FormMain.BuildReferenceKey((CheckBindData(i).qŭɶ(5) & ";" & CheckBindData(i).qŭɶ(1) & ";" & CheckBindData(i).qŭɶ(3) & ";" & CheckBindData(i).qŭɶ(4) & ";" & ToHexString(CLng(CheckBindData(i).qŭɶ(2)))).VŴɯͫѵ(";")) 'Referenz berrechnen

                    ' The regex swaps each character in its class (slashes, colon, asterisk,
                    ' question mark, angle brackets, pipe, whitespace and the rest of the class)
                    ' for the configured replacement. For example, with "_" as the replacement,
                    ' "ZDF HD" becomes "ZDF_HD". The result is a legal file name under piconpath
                    ' and the style folder.
                    Me.NamePath = My.Settings.piconpath & ("]") & Style & "Zŋɥͮѧ՝" & Regex.Replace(Me.Name, "[\\/:*?e<e>|\s]", My.Settings.replacechar) & ("*ųɬͦ")  'Pfad Namensfile lokal
                    ' The reference-based path uses the computed key as its file name in the same
                    ' style folder, so both files of a record are siblings.
                    Me.ReferencePath = My.Settings.piconpath & ("]") & Style & "" & Reference & ("*ųɬͦ") 'Pfad Referenzfile lokal

                    ' The export paths are assembled from exactly the same pieces as the local
                    ' paths, so after these two lines each pair holds equal strings.
                    Me.ExportNamePath = My.Settings.piconpath & ("]") & Style & "Zŋɥͮѧ՝" & Regex.Replace(Me.Name, "[\\/:*?e<e>|\s]", My.Settings.replacechar) & ("*ųɬͦ") 'Pfad Namensdatei Export
                    Me.ExportReferencePath = My.Settings.piconpath & ("]") & Style & "" & Reference & ("*ųɬͦ") 'Pfad Referenzdatei Export

                    ' This branch treats the reference file as the source and the name-based file
                    ' as the target.
                    If Type = ("JŢɯͤ") Then 'Reference => NamePath

                        ' Without the source file nothing is written. The record goes to the
                        ' not-found handling at the end of this branch.
                        If File.Exists(ReferencePath) Then 'Prüfen ob Referenzdatei vorhanden

                            ' An existing target is removed first so that both the symlink
                            ' creation and the copy start from an empty slot.
                            If File.Exists(NamePath) Then 'Prüfen ob Name-Datei vorhanden
                                File.Delete(NamePath)
                            End If

                            ' A parent folder for the name-based path is created only when the
                            ' name contains one of the two checked characters. All other names
                            ' rely on the style folder already existing.
                            If Me.Name.Contains(".") Or Me.Name.Contains("]") Then 'Ordnerstruktur anlegen wenn es ein '.' im Text gibt
                                If Directory.Exists(Path.GetDirectoryName(NamePath)) = False Then
                                    Directory.CreateDirectory(Path.GetDirectoryName(NamePath))
                                End If
                            End If

                            Dim fiRefernce As New FileInfo(ReferencePath)

                            ' File length decides the action. A zero-length source is treated as a
                            ' symlink placeholder resolved through the symlink table. Any other
                            ' length is a real picture and is copied.
                            Select Case fiRefernce.Length
                                Case 0 'Reference-Symlink
                                    ' The symlink table is searched for the entry of this
                                    ' direction and style whose stored path equals the source path
                                    ' with piconpath stripped off. Relative paths keep the table
                                    ' independent of where piconpath points.
                                    SymlinkBindData.RemoveFilter()
                                    SymlinkBindData.Filter = "rżɴͦпԦ" & Type & "*ĬɊ̈́эԨٴݲࡼ२੦ିద" & Style & "" & ReferencePath.Replace(My.Settings.piconpath, "") & "&"
                                    ' Only exactly one match is acted on. Zero or several matches
                                    ' leave this record untouched, with no progress step and no
                                    ' entry in the missing count.
                                    If SymlinkBindData.Count = 1 Then
                                        ' Column 4 of the match holds the link target relative to
                                        ' piconpath. It must be read before the filter changes,
                                        ' because index 0 points at a different row afterwards.
                                        Dim referencename As String = SymlinkBindData(0).qŭɶ(4)
                                        SymlinkBindData.RemoveFilter()
                                        ' A second lookup finds whether the target path already
                                        ' has an entry, so the table keeps at most one row per
                                        ' target.
                                        SymlinkBindData.Filter = "" & Style & "" & NamePath.Replace(My.Settings.piconpath, "") & "&" 'erstellen des Filter für suche

                                        ' With no entry, a new row is added and filled. The
                                        ' existing-row branch writes the same five fields, so
                                        ' either way the table ends with the direction, style,
                                        ' relative target path and link target. If the lookup
                                        ' finds more than one row, no row is written, but the link
                                        ' is still created below.
                                        If SymlinkBindData.Count = 0 Then
                                            SymlinkBindData.AddNew()
                                            SymlinkBindData.Current("pźɲͤ") = "JŢɯͤ"
                                            SymlinkBindData.Current("vŰɺͮѤ") = Style
                                            SymlinkBindData.Current("tŢɶͩ") = ""
                                            SymlinkBindData.Current("jŢɯͤ") = NamePath.Replace(My.Settings.piconpath, "")
                                            SymlinkBindData.Current("qŧɧ") = referencename
                                            ' EndEdit commits the pending row into the underlying
                                            ' table. Without it, the WriteXml below would not
                                            ' include the change.
                                            SymlinkBindData.EndEdit() 'Eintrag wird in DB geschrieben
                                        ElseIf SymlinkBindData.Count = 1 Then
                                            SymlinkBindData.Current("pźɲͤ") = "JŢɯͤ"
                                            SymlinkBindData.Current("vŰɺͮѤ") = Style
                                            SymlinkBindData.Current("tŢɶͩ") = ""
                                            SymlinkBindData.Current("jŢɯͤ") = NamePath.Replace(My.Settings.piconpath, "")
                                            SymlinkBindData.Current("qŧɧ") = referencename
                                            SymlinkBindData.EndEdit() 'Eintrag wird in DB geschrieben
                                        End If

                                        ' Label, counter and bar are updated before the file
                                        ' operation. Application.DoEvents lets the form repaint
                                        ' mid-loop and also processes user input while the export
                                        ' is still running.
                                        LB_Details.Text = Language.GetString("ExportCopy") & "!" & Path.GetFileName(NamePath)
                                        LB_Status.Text = (i + 1) & ("#ĭȡ") & P_Status.Maximum
                                        P_Status.PerformStep()
                                        Application.DoEvents()

                                        ' The target path becomes a symbolic link to the resolved
                                        ' picture under piconpath. Flag 0 asks for a file link
                                        ' rather than a directory link.
                                        CreateSymbolicLinkA(NamePath, My.Settings.piconpath & referencename, 0)
                                        ' The whole symlink table is written out after every
                                        ' linked record. Entries already made survive even if a
                                        ' later record throws.
                                        SymlinkData.WriteXml(My.Settings.piconpath & ("")) 'Symlink-Datei herausschreiben

                                    End If

                                ' A real picture is copied. Any symlink entry still recorded for
                                ' the target path is now stale and is removed.
                                Case Else 'Copyvorgang
                                    SymlinkBindData.RemoveFilter()
                                    ' The target path, relative to piconpath and with one
                                    ' character substitution applied, forms the lookup filter.
                                    SymlinkBindData.Filter = "" & Style & "" & NamePath.Replace(My.Settings.piconpath, "").Replace("&", "%Ħ") & "&"

                                    If SymlinkBindData.Count = 1 Then 'bei einem Eintrag in Symlink-Datei, wird Datensatz gelöscht
                                        ' With the filter narrowed to one row, RemoveCurrent
                                        ' deletes exactly that entry. EndEdit commits the deletion
                                        ' before the table is saved.
                                        SymlinkBindData.RemoveCurrent()
                                        SymlinkBindData.EndEdit() 'Eintrag wird in DB gelöscht
                                        SymlinkData.WriteXml(My.Settings.piconpath & ("")) 'Symlink-Datei herausschreiben
                                    End If

                                    LB_Details.Text = Language.GetString("ExportCopy") & "!" & Path.GetFileName(NamePath)
                                    LB_Status.Text = (i + 1) & ("#ĭȡ") & P_Status.Maximum
                                    P_Status.PerformStep()
                                    Application.DoEvents()

                                    ' Overwrite is allowed, but the target was already deleted
                                    ' above, so the copy lands in an empty slot either way.
                                    File.Copy(ReferencePath, NamePath, True)
                            End Select

                        Else 'wenn Referenzdatei nicht vorhanden
                            ' The not-found text gets the style and the name-based file name
                            ' filled in. The progress bar still advances, so missing files do not
                            ' stall it.
                            LanguageString = Language.GetString("ExportFileNotFound")
                            LanguageString = LanguageString.Replace("'ő", Style)
                            LanguageString = LanguageString.Replace("'ŏ", Path.GetFileNameWithoutExtension(NamePath))

                            LB_Details.Text = Language.GetString("ExportCopy") & "!" & Path.GetFileName(NamePath)
                            LB_Status.Text = (i + 1) & ("#ĭȡ") & P_Status.Maximum
                            P_Status.PerformStep()
                            Application.DoEvents()

                            FormLog.TB_Log.Text = FormLog.TB_Log.Text & LanguageString & ("")
                            ' Each absent source adds one to the missing count. The summary uses
                            ' it to report how many of the total were found.
                            MissingCount = MissingCount + 1 'Anzahl nicht gefundener Bilder
                        End If

                    ElseIf Type = ("") Then 'NamePath => ReferencePath

                        ' The reverse direction mirrors the branch above with source and target
                        ' swapped. Here no folder is created for the target, since the reference
                        ' path always sits directly in the style folder.
                        If File.Exists(NamePath) Then 'Prüfen ob Name-Datei vorhanden

                            If File.Exists(ReferencePath) Then 'Prüfen ob Referenzdatei vorhanden
                                File.Delete(ReferencePath)
                            End If

                            Dim fiName As New FileInfo(NamePath)

                            ' The same rule applies: a zero-length name file is resolved through
                            ' the symlink table and anything longer is copied.
                            Select Case fiName.Length
                                Case 0 'Reference-Symlink
                                    SymlinkBindData.RemoveFilter()
                                    ' The lookup now uses the name-based path, because that file
                                    ' is the source in this direction.
                                    SymlinkBindData.Filter = "rżɴͦпԦ" & Type & "*ĬɊ̈́эԨٴݲࡼ२੦ିద" & Style & "" & NamePath.Replace(My.Settings.piconpath, "") & "&"
                                    If SymlinkBindData.Count = 1 Then
                                        ' The link target is taken from the single match before
                                        ' the filter is replaced.
                                        Dim referencename As String = SymlinkBindData(0).qŭɶ(4)

                                        SymlinkBindData.RemoveFilter()
                                        ' The target in this direction is the reference path, so
                                        ' the existing-entry lookup uses it.
                                        SymlinkBindData.Filter = "" & Style & "" & ReferencePath.Replace(My.Settings.piconpath, "") & "&" 'erstellen des Filter für suche

                                        ' The table entry is added or updated the same way as
                                        ' above, but records the reference path as the target.
                                        If SymlinkBindData.Count = 0 Then
                                            SymlinkBindData.AddNew()
                                            SymlinkBindData.Current("pźɲͤ") = ""
                                            SymlinkBindData.Current("vŰɺͮѤ") = Style
                                            SymlinkBindData.Current("tŢɶͩ") = ""
                                            SymlinkBindData.Current("jŢɯͤ") = ReferencePath.Replace(My.Settings.piconpath, "")
                                            SymlinkBindData.Current("qŧɧ") = referencename
                                            SymlinkBindData.EndEdit() 'Eintrag wird in DB geschrieben
                                        ElseIf SymlinkBindData.Count = 1 Then
                                            SymlinkBindData.Current("pźɲͤ") = ""
                                            SymlinkBindData.Current("vŰɺͮѤ") = Style
                                            SymlinkBindData.Current("tŢɶͩ") = ""
                                            SymlinkBindData.Current("jŢɯͤ") = ReferencePath.Replace(My.Settings.piconpath, "")
                                            SymlinkBindData.Current("qŧɧ") = referencename
                                            SymlinkBindData.EndEdit() 'Eintrag wird in DB geschrieben
                                        End If

                                        LB_Details.Text = Language.GetString("ExportCopy") & "!" & Path.GetFileName(ReferencePath)
                                        LB_Status.Text = (i + 1) & ("#ĭȡ") & P_Status.Maximum
                                        P_Status.PerformStep()
                                        Application.DoEvents()

                                        ' The reference path becomes the link, pointing at the
                                        ' same resolved file the name entry pointed to.
                                        CreateSymbolicLinkA(ReferencePath, My.Settings.piconpath & referencename, 0)
                                        SymlinkData.WriteXml(My.Settings.piconpath & ("")) 'Symlink-Datei herausschreiben

                                    End If

                                ' A real name file is copied onto the reference path, and any
                                ' symlink entry recorded for that reference path is dropped first.
                                Case Else 'Copyvorgang
                                    SymlinkBindData.RemoveFilter()
                                    SymlinkBindData.Filter = "" & Style & "" & ReferencePath.Replace(My.Settings.piconpath, "") & "&"

                                    If SymlinkBindData.Count = 1 Then 'bei einem Eintrag in Symlink-Datei, wird Datensatz gelöscht
                                        SymlinkBindData.RemoveCurrent()
                                        SymlinkBindData.EndEdit() 'Eintrag wird in DB gelöscht
                                        SymlinkData.WriteXml(My.Settings.piconpath & ("")) 'Symlink-Datei herausschreiben
                                    End If

                                    LB_Details.Text = Language.GetString("ExportCopy") & "!" & Path.GetFileName(ReferencePath)
                                    LB_Status.Text = (i + 1) & ("#ĭȡ") & P_Status.Maximum
                                    P_Status.PerformStep()
                                    Application.DoEvents()

                                    ' Overwrite is allowed, though the target was already deleted
                                    ' above.
                                    File.Copy(NamePath, ReferencePath, True)
                            End Select

                        Else 'wenn Name-Datei nicht vorhanden
                            ' The not-found message here fills the second placeholder with the
                            ' reference file name instead of the name file name.
                            LanguageString = Language.GetString("ExportFileNotFound")
                            LanguageString = LanguageString.Replace("'ő", Style)
                            LanguageString = LanguageString.Replace("'œ", Path.GetFileNameWithoutExtension(ReferencePath))

                            LB_Details.Text = Language.GetString("ExportCopy") & "!" & Path.GetFileName(ReferencePath)
                            LB_Status.Text = (i + 1) & ("#ĭȡ") & P_Status.Maximum
                            P_Status.PerformStep()
                            Application.DoEvents()

                            FormLog.TB_Log.Text = FormLog.TB_Log.Text & LanguageString & ("")
                            MissingCount = MissingCount + 1 'Anzahl nicht gefundener Bilder
                        End If
                    End If

                Next i

            ElseIf My.Settings.showtype = ("") Then ' Anzeige von Bouquets

                ' Bouquet mode binds two sources: channel rows for names and keys, and bouquet
                ' rows for iteration.
                For i As Integer = 0 To CheckData.Tables.Count - 1 'Abfragen der Datensätze
                    If CheckData.Tables(i).TableName = ("") Then
                        CheckBindData.DataSource = CheckData.Tables(i)
                    End If
                Next

                For i As Integer = 0 To CheckBouquetData.Tables.Count - 1 'Abfragen der Datensätze
                    If CheckBouquetData.Tables(i).TableName = ("") Then
                        BouquetCheckBindData.DataSource = CheckBouquetData.Tables(i)
                    End If
                Next

                If My.Settings.channelfilter = True Then

                    TypeFilter = ""
                    HexTypeFilter = ""

                    ServiceTypes.Clear()
                    HexServiceTypes.Clear()

                    ' Each service type is added in both decimal and hex form. CLng throws on any
                    ' non-numeric entry, which aborts the export through the outer Catch.
                    For Each s As String In My.Settings.servicetypes.Split(CChar(",")) 'erstellen der Filtersuchstring
                        ServiceTypes.Add("" & s & "&")
                        HexServiceTypes.Add("" & ToUpperHexString(CLng(s)) & "&")
                    Next

                    For i = 0 To ServiceTypes.Count - 1
                        If i = ServiceTypes.Count - 1 Then
                            TypeFilter = TypeFilter & ServiceTypes(i)
                            HexTypeFilter = HexTypeFilter & HexServiceTypes(i)
                        Else
                            TypeFilter = TypeFilter & ServiceTypes(i) & "$Ōɐ̡"
                            HexTypeFilter = HexTypeFilter & HexServiceTypes(i) & "$Ōɐ̡"
                        End If
                    Next

                    ' Only the bouquet filter gets the wrapping around the hex expression. The
                    ' channel filter receives the plain joined decimal expression.
                    BouquetCheckBindData.RemoveFilter()
                    BouquetCheckBindData.Filter = (")") & HexTypeFilter & ("")

                    CheckBindData.RemoveFilter()
                    CheckBindData.Filter = TypeFilter

                Else 'wenn Haken bei Filter entfernt wurde
                    ' With the filter setting off, both sources show all their rows.
                    BouquetCheckBindData.RemoveFilter()
                    BouquetCheckBindData.Filter = ""
                    CheckBindData.RemoveFilter()
                    CheckBindData.Filter = ""
                End If

                LanguageString = Language.GetString("ExportStart")
                LanguageString = LanguageString.Replace("'ő", Style)
                FormLog.TB_Log.Text = FormLog.TB_Log.Text & ("")
                FormLog.TB_Log.Text = FormLog.TB_Log.Text & LanguageString & ("""ĩ") & Type & ("*ďȋ")
                FormLog.TB_Log.Text = FormLog.TB_Log.Text & ("")

                P_Status.Value = 0
                ' Progress is measured against bouquet entries, not channels, since the loop walks
                ' the bouquet rows.
                P_Status.Maximum = BouquetCheckBindData.Count

                For i As Integer = 0 To BouquetCheckBindData.Count - 1 'bearbeiten Datensaätze
                    ' Column 3 of the bouquet row is parsed from hex into the ID used to match a
                    ' channel row.
                    Me.ID = ParseHexString(CStr(BouquetCheckBindData(i).qŭɶ(3))) 'aufrufen des ID

                    ' The channel filter is replaced for every bouquet entry by a match on bouquet
                    ' columns 4, 5 and 6 plus the parsed ID. This also discards the service-type
                    ' filter set above.
                    CheckBindData.RemoveFilter()

                    CheckBindData.Filter = "" & BouquetCheckBindData(i).qŭɶ(4) & "" & BouquetCheckBindData(i).qŭɶ(5) & "" & BouquetCheckBindData(i).qŭɶ(6) & "" & Me.ID & "&"

                    LanguageString = Language.GetString("ExportStatus")
                    LanguageString = LanguageString.Replace("'ő", Style)

                    ' The caption percentage is rounded the same way as in the channel loop, but
                    ' based on the bouquet count.
                    Me.Text = LanguageString & ("""ĩ") & Type & ("-ģȯ̡") & _
                        Math.Round((i / BouquetCheckBindData.Count) * 100, 0) & ("$") 'Formular-Beschriftung

                    ' When a channel row matches, the first match supplies the name and key data.
                    If CheckBindData.Count > 0 Then
                        ' Column 8 of the bouquet entry overrides the channel name unless it
                        ' equals the compared literal, in which case the channel row's column 0 is
                        ' used.
                        If BouquetCheckBindData(i).qŭɶ(8) = ("") Then
                            Me.Name = CStr(CheckBindData(0).qŭɶ(0)) 'Name aus Bouquet Satellites
                        Else
                            Me.Name = CStr(BouquetCheckBindData(i).qŭɶ(8)) 'Name aus Bouquet
                        End If

                        ' The key here comes entirely from the matched channel row, in the same
                        ' column order as the channel loop.
                        Reference = FormMain.BuildReferenceKey((CheckBindData(0).qŭɶ(5) & ";" & CheckBindData(0).qŭɶ(1) & ";" & CheckBindData(0).qŭɶ(3) & ";" & CheckBindData(0).qŭɶ(4) & ";" & ToHexString(CLng(CheckBindData(0).qŭɶ(2)))).VŴɯͫѵ(";")) 'Referenz aus Bouquet Satellites berrechnen

                        Me.NamePath = My.Settings.piconpath & ("]") & Style & "Zŋɥͮѧ՝" & Regex.Replace(Me.Name, "[\\/:*?e<e>|\s]", My.Settings.replacechar) & ("*ųɬͦ") 'Pfad Namensfile lokal
                        Me.ReferencePath = My.Settings.piconpath & ("]") & Style & "" & Reference & ("*ųɬͦ") 'Pfad Referenzfile lokal

                        Me.ExportNamePath = My.Settings.piconpath & ("]") & Style & "Zŋɥͮѧ՝" & Regex.Replace(Me.Name, "[\\/:*?e<e>|\s]", My.Settings.replacechar) & ("*ųɬͦ") 'Pfad Namensdatei Export
                        Me.ExportReferencePath = My.Settings.piconpath & ("]") & Style & "" & Reference & ("*ųɬͦ") 'Pfad Referenzdatei Export

                    Else
                        ' With no match on the ID, a second lookup drops the ID and matches on
                        ' columns 4, 5 and 6 only.
                        CheckBindData.RemoveFilter()

                        CheckBindData.Filter = "" & BouquetCheckBindData(i).qŭɶ(4) & "" & BouquetCheckBindData(i).qŭɶ(5) & "" & BouquetCheckBindData(i).qŭɶ(6) & "&"
                        ' If even the looser lookup finds nothing, the entry counts as missing and
                        ' is skipped without a progress step, so the bar may not reach its
                        ' maximum.
                        If CheckBindData.Count = 0 Then MissingCount = MissingCount + 1 : Continue For 'kein Eintrag in Bouquet Satellites: als nicht gefunden zählen

                        If BouquetCheckBindData(i).qŭɶ(8) = ("") Then
                            Me.Name = CStr(CheckBindData(0).qŭɶ(0)) 'Name aus Bouquet Satellites
                        Else
                            Me.Name = CStr(BouquetCheckBindData(i).qŭɶ(8)) 'Name aus Bouquet
                        End If

                        ' Unlike the exact-match case, the key takes its first part from the
                        ' bouquet entry's raw column 3 instead of the channel row's column 5. The
                        ' result carries the bouquet's own ID while reusing the other channel
                        ' values.
                        Reference = FormMain.BuildReferenceKey((BouquetCheckBindData(i).qŭɶ(3) & ";" & CheckBindData(0).qŭɶ(1) & ";" & CheckBindData(0).qŭɶ(3) & ";" & CheckBindData(0).qŭɶ(4) & ";" & ToHexString(CLng(CheckBindData(0).qŭɶ(2)))).VŴɯͫѵ(";")) 'Referenz berrechnen

                        Me.NamePath = My.Settings.piconpath & ("]") & Style & "Zŋɥͮѧ՝" & Regex.Replace(Me.Name, "[\\/:*?e<e>|\s]", My.Settings.replacechar) & ("*ųɬͦ") 'Pfad Namensfile lokal
                        Me.ReferencePath = My.Settings.piconpath & ("]") & Style & "" & Reference & ("*ųɬͦ") 'Pfad Referenzfile lokal

                        Me.ExportNamePath = My.Settings.piconpath & ("]") & Style & "Zŋɥͮѧ՝" & Regex.Replace(Me.Name, "[\\/:*?e<e>|\s]", My.Settings.replacechar) & ("*ųɬͦ") 'Pfad Namensdatei Export
                        Me.ExportReferencePath = My.Settings.piconpath & ("]") & Style & "" & Reference & ("*ųɬͦ") 'Pfad Referenzdatei Export
                    End If

                    ' From here the copy and symlink handling repeats the channel-mode logic for
                    ' the paths just built.
                    If Type = ("JŢɯͤ") Then 'Reference => NamePath

                        If File.Exists(ReferencePath) Then 'Prüfen ob Referenzdatei vorhanden

                            If File.Exists(NamePath) Then 'Prüfen ob Name-Datei vorhanden
                                File.Delete(NamePath)
                            End If

                            ' As in channel mode, a parent folder is created only when the name
                            ' contains one of the checked characters.
                            If Me.Name.Contains(".") Or Me.Name.Contains("]") Then 'Ordnerstruktur anlegen wenn es ein '.' im Text gibt
                                If Directory.Exists(Path.GetDirectoryName(NamePath)) = False Then
                                    Directory.CreateDirectory(Path.GetDirectoryName(NamePath))
                                End If
                            End If

                            Dim fiRefernce As New FileInfo(ReferencePath)

                            ' Zero length again marks a symlink placeholder, and any other length
                            ' means a real copy.
                            Select Case fiRefernce.Length
                                Case 0 'Reference-Symlink
                                    SymlinkBindData.RemoveFilter()
                                    SymlinkBindData.Filter = "rżɴͦпԦ" & Type & "*ĬɊ̈́эԨٴݲࡼ२੦ିద" & Style & "" & ReferencePath.Replace(My.Settings.piconpath, "") & "&"
                                    If SymlinkBindData.Count = 1 Then
                                        ' The link target is read from the single match before the
                                        ' filter is changed.
                                        Dim referencename As String = SymlinkBindData(0).qŭɶ(4)
                                        SymlinkBindData.RemoveFilter()
                                        SymlinkBindData.Filter = "" & Style & "" & NamePath.Replace(My.Settings.piconpath, "") & "&" 'erstellen des Filter für suche

                                        If SymlinkBindData.Count = 0 Then
                                            SymlinkBindData.AddNew()
                                            SymlinkBindData.Current("pźɲͤ") = "JŢɯͤ"
                                            SymlinkBindData.Current("vŰɺͮѤ") = Style
                                            SymlinkBindData.Current("tŢɶͩ") = ""
                                            SymlinkBindData.Current("jŢɯͤ") = NamePath.Replace(My.Settings.piconpath, "")
                                            SymlinkBindData.Current("qŧɧ") = referencename
                                            SymlinkBindData.EndEdit() 'Eintrag wird in DB geschrieben
                                        ElseIf SymlinkBindData.Count = 1 Then
                                            SymlinkBindData.Current("pźɲͤ") = "JŢɯͤ"
                                            SymlinkBindData.Current("vŰɺͮѤ") = Style
                                            SymlinkBindData.Current("tŢɶͩ") = ""
                                            SymlinkBindData.Current("jŢɯͤ") = NamePath.Replace(My.Settings.piconpath, "")
                                            SymlinkBindData.Current("qŧɧ") = referencename
                                            SymlinkBindData.EndEdit() 'Eintrag wird in DB geschrieben
                                        End If

                                        LB_Details.Text = Language.GetString("ExportCopy") & "!" & Path.GetFileName(NamePath)
                                        LB_Status.Text = (i + 1) & ("#ĭȡ") & P_Status.Maximum
                                        P_Status.PerformStep()
                                        Application.DoEvents()

                                        ' The name file is linked to the resolved picture, and the
                                        ' table is saved right after.
                                        CreateSymbolicLinkA(NamePath, My.Settings.piconpath & referencename, 0)
                                        SymlinkData.WriteXml(My.Settings.piconpath & ("")) 'Symlink-Datei herausschreiben

                                    End If

                                ' Any stale symlink entry for the name path is removed before the
                                ' copy.
                                Case Else 'Copyvorgang
                                    SymlinkBindData.RemoveFilter()
                                    SymlinkBindData.Filter = "" & Style & "" & NamePath.Replace(My.Settings.piconpath, "").Replace("&", "%Ħ") & "&"

                                    If SymlinkBindData.Count = 1 Then 'bei einem Eintrag in Symlink-Datei, wird Datensatz gelöscht
                                        SymlinkBindData.RemoveCurrent()
                                        SymlinkBindData.EndEdit() 'Eintrag wird in DB gelöscht
                                        SymlinkData.WriteXml(My.Settings.piconpath & ("")) 'Symlink-Datei herausschreiben
                                    End If

                                    LB_Details.Text = Language.GetString("ExportCopy") & "!" & Path.GetFileName(NamePath)
                                    LB_Status.Text = (i + 1) & ("#ĭȡ") & P_Status.Maximum
                                    P_Status.PerformStep()
                                    Application.DoEvents()

                                    File.Copy(ReferencePath, NamePath, True)
                            End Select

                        Else 'wenn Referenzdatei nicht vorhanden
                            ' A missing reference source is logged with the name file name and
                            ' counted.
                            LanguageString = Language.GetString("ExportFileNotFound")
                            LanguageString = LanguageString.Replace("'ő", Style)
                            LanguageString = LanguageString.Replace("'ŏ", Path.GetFileNameWithoutExtension(NamePath))

                            LB_Details.Text = Language.GetString("ExportCopy") & "!" & Path.GetFileName(NamePath)
                            LB_Status.Text = (i + 1) & ("#ĭȡ") & P_Status.Maximum
                            P_Status.PerformStep()
                            Application.DoEvents()

                            FormLog.TB_Log.Text = FormLog.TB_Log.Text & LanguageString & ("")
                            MissingCount = MissingCount + 1 'Anzahl nicht gefundener Bilder
                        End If

                    ElseIf Type = ("") Then 'NamePath => ReferencePath

                        ' The reverse direction for bouquet entries mirrors the channel-mode
                        ' reverse branch.
                        If File.Exists(NamePath) Then 'Prüfen ob Name-Datei vorhanden

                            If File.Exists(ReferencePath) Then 'Prüfen ob Referenzdatei vorhanden
                                File.Delete(ReferencePath)
                            End If

                            Dim fiName As New FileInfo(NamePath)

                            Select Case fiName.Length
                                Case 0 'Reference-Symlink
                                    SymlinkBindData.RemoveFilter()
                                    SymlinkBindData.Filter = "rżɴͦпԦ" & Type & "*ĬɊ̈́эԨٴݲࡼ२੦ିద" & Style & "" & NamePath.Replace(My.Settings.piconpath, "") & "&"
                                    If SymlinkBindData.Count = 1 Then
                                        ' The link target is read before the filter is replaced.
                                        Dim referencename As String = SymlinkBindData(0).qŭɶ(4)

                                        SymlinkBindData.RemoveFilter()
                                        SymlinkBindData.Filter = "" & Style & "" & ReferencePath.Replace(My.Settings.piconpath, "") & "&" 'erstellen des Filter für suche

                                        If SymlinkBindData.Count = 0 Then
                                            SymlinkBindData.AddNew()
                                            SymlinkBindData.Current("pźɲͤ") = ""
                                            SymlinkBindData.Current("vŰɺͮѤ") = Style
                                            SymlinkBindData.Current("tŢɶͩ") = ""
                                            SymlinkBindData.Current("jŢɯͤ") = ReferencePath.Replace(My.Settings.piconpath, "")
                                            SymlinkBindData.Current("qŧɧ") = referencename
                                            SymlinkBindData.EndEdit() 'Eintrag wird in DB geschrieben
                                        ElseIf SymlinkBindData.Count = 1 Then
                                            SymlinkBindData.Current("pźɲͤ") = ""
                                            SymlinkBindData.Current("vŰɺͮѤ") = Style
                                            SymlinkBindData.Current("tŢɶͩ") = ""
                                            SymlinkBindData.Current("jŢɯͤ") = ReferencePath.Replace(My.Settings.piconpath, "")
                                            SymlinkBindData.Current("qŧɧ") = referencename
                                            SymlinkBindData.EndEdit() 'Eintrag wird in DB geschrieben
                                        End If

                                        LB_Details.Text = Language.GetString("ExportCopy") & "!" & Path.GetFileName(ReferencePath)
                                        LB_Status.Text = (i + 1) & ("#ĭȡ") & P_Status.Maximum
                                        P_Status.PerformStep()
                                        Application.DoEvents()

                                        ' The reference path is linked to the resolved picture.
                                        CreateSymbolicLinkA(ReferencePath, My.Settings.piconpath & referencename, 0)
                                        SymlinkData.WriteXml(My.Settings.piconpath & ("")) 'Symlink-Datei herausschreiben

                                    End If

                                ' Any symlink entry for the reference path is dropped before the
                                ' copy.
                                Case Else 'Copyvorgang
                                    SymlinkBindData.RemoveFilter()
                                    SymlinkBindData.Filter = "" & Style & "" & ReferencePath.Replace(My.Settings.piconpath, "") & "&"

                                    If SymlinkBindData.Count = 1 Then 'bei einem Eintrag in Symlink-Datei, wird Datensatz gelöscht
                                        SymlinkBindData.RemoveCurrent()
                                        SymlinkBindData.EndEdit() 'Eintrag wird in DB gelöscht
                                        SymlinkData.WriteXml(My.Settings.piconpath & ("")) 'Symlink-Datei herausschreiben
                                    End If

                                    LB_Details.Text = Language.GetString("ExportCopy") & "!" & Path.GetFileName(ReferencePath)
                                    LB_Status.Text = (i + 1) & ("#ĭȡ") & P_Status.Maximum
                                    P_Status.PerformStep()
                                    Application.DoEvents()

                                    File.Copy(NamePath, ReferencePath, True)
                            End Select

                        Else 'wenn Name-Datei nicht vorhanden
                            ' A missing name source is logged with the reference file name and
                            ' counted.
                            LanguageString = Language.GetString("ExportFileNotFound")
                            LanguageString = LanguageString.Replace("'ő", Style)
                            LanguageString = LanguageString.Replace("'œ", Path.GetFileNameWithoutExtension(ReferencePath))

                            LB_Details.Text = Language.GetString("ExportCopy") & "!" & Path.GetFileName(ReferencePath)
                            LB_Status.Text = (i + 1) & ("#ĭȡ") & P_Status.Maximum
                            P_Status.PerformStep()
                            Application.DoEvents()

                            FormLog.TB_Log.Text = FormLog.TB_Log.Text & LanguageString & ("")
                            MissingCount = MissingCount + 1 'Anzahl nicht gefundener Bilder
                        End If
                    End If
                Next
            End If

            ' --- Meldungen ---

            If MissingCount > 0 Then
                'Anzahl nicht gefundener Bilder gefunden
                FormLog.TB_Log.Text = FormLog.TB_Log.Text & ("")

                ' The summary needs a total and a found count. In bouquet mode the total comes
                ' from the bouquet source, because CheckBindData was re-filtered per entry and its
                ' count no longer means anything here.
                LanguageString = Language.GetString("ExportFileNotFoundCount") 'Anzahl der nicht gefundenen Bilder setzen
                If My.Settings.showtype = ("") Then
                    LanguageString = LanguageString.Replace("&ŇɆ", BouquetCheckBindData.Count) 'Anzahl Dateien
                    ' Found is the total minus missing. For example, 120 entries with 7 missing
                    ' report 113 found.
                    LanguageString = LanguageString.Replace("'ń", BouquetCheckBindData.Count - MissingCount) 'Anzahl gefundener Dateien
                Else
                    ' In channel mode the total is the filtered channel count the loop walked.
                    LanguageString = LanguageString.Replace("&ŇɆ", CheckBindData.Count) 'Anzahl Dateien
                    LanguageString = LanguageString.Replace("'ń", CheckBindData.Count - MissingCount) 'Anzahl gefundener Dateien
                End If

                FormLog.TB_Log.Text = FormLog.TB_Log.Text & LanguageString & ("")

                FormLog.TB_Log.Text = FormLog.TB_Log.Text & ("")
                Exit Sub
            Else
                ' With nothing missing, the progress maximum serves as the count of exported
                ' records.
                FormLog.TB_Log.Text = FormLog.TB_Log.Text & Language.GetString("ExportDoneComplete").Replace("'ő", P_Status.Maximum) & ("")
                FormLog.TB_Log.Text = FormLog.TB_Log.Text & ("")
                Exit Sub
            End If

        Catch ex As Exception
            ' Any exception ends the export at the record that failed. Files already copied or
            ' linked, and symlink table saves already done, stay in place. The full exception text
            ' goes to the error log, and the user sees a generic localized message.
            FormMain.WriteErrorLog("", ex.ToString)
            MsgBox(Language.GetString("ErrorUnknow"), MsgBoxStyle.Critical, Language.GetString("@Ŷɱͭѳ"))
        End Try
    End Sub

#End Region

End Class
