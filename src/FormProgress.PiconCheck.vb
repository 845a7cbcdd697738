Imports System.Text.RegularExpressions

Partial Public Class FormProgress
    Inherits Form

    ''' <summary>
    ''' Checks each service or bouquet entry in the current view for a non-empty picon file under
    ''' the picon folder for Style and Type, then writes one line per missing entry and a final
    ''' summary to FormLog. My.Settings.showtype picks the view: one case walks CheckBindData
    ''' directly, the other walks BouquetCheckBindData and looks each entry up in CheckBindData by
    ''' filter. Depending on Type, the file name comes from the service name or from
    ''' FormMain.BuildReferenceKey over several values of the row. Existing files are split into
    ''' links and real picons by a lookup in SymlinkBindData, and zero-byte files count as links.
    ''' Any exception ends the whole check with an error log entry and a message box.
    ''' </summary>
    Public Sub CheckPicons(ByVal Style As String, ByVal Type As String)
        Try
            ' MissingCount and LinkCount are local, but Picon is a shared field reset here, so the
            ' summary at the end reports this run only.
            Dim MissingCount As Integer = 0
            Picon = 0
            Dim LinkCount As Integer = 0
            Select Case My.Settings.showtype
                Case StringDecoder.agl("")
                    ' Each qualifying table replaces the previous binding, so CheckBindData ends
                    ' up bound to the last table whose name passes the test.
                    For TablePointer As Integer = 0 To CheckData.Tables.Count - 1
                        If CheckData.Tables(TablePointer).TableName <> StringDecoder.agl("") Then
                            CheckBindData.DataSource = CheckData.Tables(TablePointer)
                        End If
                    Next

                    ' With the channel filter on, the comma-separated service types from settings
                    ' become one clause each, and the clauses are joined by a fixed connector:
                    ' "1,22" gives two clauses with one connector between them and none after the
                    ' last.
                    If My.Settings.channelfilter = True Then
                        TypeFilter = StringDecoder.agl("")
                        ServiceTypes.Clear()

                        ' Entries are used exactly as split, so spaces around commas stay in the
                        ' clauses.
                        Dim typeslist() As String = My.Settings.servicetypes.Split(CChar(","))
                        For servicetype As Integer = 0 To typeslist.Length - 1
                            ServiceTypes.Add(StringDecoder.agl("") & typeslist(servicetype) & StringDecoder.agl("&"))
                        Next

                        For servicetype As Integer = 0 To ServiceTypes.Count - 1
                            If servicetype = ServiceTypes.Count - 1 Then
                                TypeFilter = TypeFilter & ServiceTypes(servicetype)
                            Else
                                TypeFilter = TypeFilter & ServiceTypes(servicetype) & StringDecoder.agl("$Ōɐ̡")
                            End If
                        Next
                        TypeFilter = TypeFilter & StringDecoder.agl("")

                        ' The previous filter is removed before the new one is set, so the count
                        ' taken below reflects only this filter.
                        CheckBindData.RemoveFilter()
                        CheckBindData.Filter = TypeFilter
                    Else
                        CheckBindData.RemoveFilter()
                        CheckBindData.Filter = StringDecoder.agl("")
                    End If
                    LanguageString = Language.GetString(StringDecoder.agl(""))
                    LanguageString = LanguageString.Replace(StringDecoder.agl("'ő"), Style)
                    FormLog.TB_Log.Text = FormLog.TB_Log.Text + StringDecoder.agl("")
                    FormLog.TB_Log.Text = FormLog.TB_Log.Text & LanguageString & StringDecoder.agl("""ĩ") & Type & StringDecoder.agl("*ďȋ")
                    FormLog.TB_Log.Text = FormLog.TB_Log.Text + StringDecoder.agl("")

                    P_Status.Value = 0
                    ' The bar gets one step per visible service, matching the single PerformStep
                    ' at the end of each pass through the loop.
                    P_Status.Maximum = CheckBindData.Count

                    For Service As Integer = 0 To CheckBindData.Count - 1
                        LanguageString = Language.GetString(StringDecoder.agl(""))
                        LanguageString = LanguageString.Replace(StringDecoder.agl("'ő"), Style)
                        ' The percentage uses the zero-based index, so with 8 services the last
                        ' one shows 7/8 of 100, that is 87.5, which Math.Round's banker's rounding
                        ' turns into 88.
                        Me.Text = LanguageString & StringDecoder.agl("""ĩ") & Type & StringDecoder.agl("-ģȯ̡") & Math.Round(((Service / CheckBindData.Count) * 100), 0) & StringDecoder.agl("$")

                        If Type = StringDecoder.agl("JŢɯͤ") Then
                            ' The row's value at index 0 is the service name; the file path is
                            ' that name, with regex matches replaced by the replacement character,
                            ' under style and type, plus a fixed extension.
                            Dim ServiceName As String = CStr(CallByName(CheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 0))
                            Dim PiconPath As String = My.Settings.piconpath & StringDecoder.agl("]") & Style & StringDecoder.agl("]") & Type & StringDecoder.agl("]") & Regex.Replace(ServiceName, StringDecoder.agl(""), My.Settings.replacechar) & StringDecoder.agl("*ųɬͦ")

                            LB_Details.Text = CStr(Language.GetString(StringDecoder.agl("")) & StringDecoder.agl("!") & CallByName(CheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 0))
                            LB_Status.Text = Service + 1 & StringDecoder.agl("#ĭȡ") & P_Status.Maximum

                            ' A zero-length file counts as a link; a file with content counts as a
                            ' link only when exactly one SymlinkBindData row matches its relative
                            ' path for this Type and Style, otherwise as a picon.
                            If IO.File.Exists(PiconPath) = True Then
                                Dim FileData As IO.FileInfo = New IO.FileInfo(PiconPath)
                                If FileData.Length > 0 Then
                                    SymlinkBindData.RemoveFilter()
                                    ' Records hold paths relative to the picon folder, so that
                                    ' prefix is cut from PiconPath, and the same character
                                    ' substitution is applied as when links are looked up during
                                    ' download.
                                    SymlinkBindData.Filter = StringDecoder.agl("rżɴͦпԦ") & Type & StringDecoder.agl("*ĬɊ̈́эԨٴݲࡼ२੦ିద") & Style & StringDecoder.agl("") & PiconPath.Replace(My.Settings.piconpath, StringDecoder.agl("")).Replace(StringDecoder.agl("&"), StringDecoder.agl("%Ħ")) & StringDecoder.agl("&")
                                    ' Two or more matching records fall through to the Picon
                                    ' count, since only a count of exactly 1 marks a link.
                                    If SymlinkBindData.Count = 1 Then
                                        LinkCount += 1
                                    Else
                                        Picon += 1
                                    End If
                                Else
                                    LinkCount += 1
                                End If
                            Else
                                ' The missing line names the style and the service; nothing is
                                ' downloaded or created for it.
                                LanguageString = Language.GetString(StringDecoder.agl(""))
                                LanguageString = LanguageString.Replace(StringDecoder.agl("'ő"), Style)
                                LanguageString = LanguageString.Replace(StringDecoder.agl("'ŏ"), ServiceName)
                                FormLog.TB_Log.Text = FormLog.TB_Log.Text & LanguageString + StringDecoder.agl("")
                                MissingCount = MissingCount + 1
                            End If
                        ElseIf Type = StringDecoder.agl("") Then
                            Dim ServiceName As String = CStr(CallByName(CheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 0))
                            ' The values at indexes 5, 1, 3 and 4 and the hex form of index 2 are
                            ' joined with a separator, and a string method taking that separator
                            ' turns them into a String array for BuildReferenceKey. A value at
                            ' index 2 that CLng cannot convert throws and ends the whole check.
                            Dim PiconName As String = FormMain.BuildReferenceKey(DirectCast(CallByName(
                                CallByName(CheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 5) & StringDecoder.agl(";") &
                                CallByName(CheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 1) & StringDecoder.agl(";") &
                                CallByName(CheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 3) & StringDecoder.agl(";") &
                                CallByName(CheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 4) & StringDecoder.agl(";") &
                                ToHexString(CLng(CallByName(CheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 2))),
                                StringDecoder.agl("VŴɯͫѵ"), CallType.Get, StringDecoder.agl(";")), String()))
                            Dim PiconPath As String = My.Settings.piconpath & StringDecoder.agl("]") & Style & StringDecoder.agl("]") & Type & StringDecoder.agl("]") & PiconName & StringDecoder.agl("*ųɬͦ")
                            LB_Details.Text = Language.GetString(StringDecoder.agl("")) & StringDecoder.agl("!") & PiconName
                            LB_Status.Text = Service + 1 & StringDecoder.agl("#ĭȡ") & P_Status.Maximum

                            If IO.File.Exists(PiconPath) = True Then
                                Dim FileData As IO.FileInfo = New IO.FileInfo(PiconPath)
                                If FileData.Length > 0 Then
                                    SymlinkBindData.RemoveFilter()
                                    SymlinkBindData.Filter = StringDecoder.agl("rżɴͦпԦ") & Type & StringDecoder.agl("*ĬɊ̈́эԨٴݲࡼ२੦ିద") & Style & StringDecoder.agl("") & PiconPath.Replace(My.Settings.piconpath, StringDecoder.agl("")) & StringDecoder.agl("&")
                                    If SymlinkBindData.Count = 1 Then
                                        LinkCount += 1
                                    Else
                                        Picon += 1
                                    End If
                                Else
                                    LinkCount += 1
                                End If
                            Else
                                LanguageString = Language.GetString(StringDecoder.agl(""))
                                LanguageString = LanguageString.Replace(StringDecoder.agl("'ő"), Style)
                                ' Both the built picon name and the service name fill
                                ' placeholders, so the log shows which file was expected for which
                                ' service.
                                LanguageString = LanguageString.Replace(StringDecoder.agl("'œ"), PiconName)
                                LanguageString = LanguageString.Replace(StringDecoder.agl("'ŏ"), ServiceName)
                                FormLog.TB_Log.Text = FormLog.TB_Log.Text & LanguageString + StringDecoder.agl("")
                                MissingCount = MissingCount + 1
                            End If
                        End If
                        ' The bar steps for every entry, found or missing, so it reaches Maximum
                        ' after the last one.
                        P_Status.PerformStep()
                        Application.DoEvents()
                    Next

                Case StringDecoder.agl("")

                    ' The service binding works as in the first case; BouquetCheckBindData is
                    ' likewise bound to the last bouquet table whose name passes its test.
                    For TablePointer As Integer = 0 To CheckData.Tables.Count - 1
                        If CheckData.Tables(TablePointer).TableName <> StringDecoder.agl("") Then
                            CheckBindData.DataSource = CheckData.Tables(TablePointer)
                        End If
                    Next

                    For TablePointer As Integer = 0 To CheckBouquetData.Tables.Count - 1
                        If CheckBouquetData.Tables(TablePointer).TableName <> StringDecoder.agl("") Then
                            Me.BouquetCheckBindData.DataSource = CheckBouquetData.Tables(TablePointer)
                        End If
                    Next
                    ' A second clause list holds each type as upper-case hex, for example "25"
                    ' becomes "19"; the bouquet view is filtered with the hex list and the service
                    ' view with the decimal one.
                    If My.Settings.channelfilter = True Then
                        TypeFilter = StringDecoder.agl("")
                        HexTypeFilter = StringDecoder.agl("")

                        ServiceTypes.Clear()
                        HexServiceTypes.Clear()

                        Dim typeslist() As String = My.Settings.servicetypes.Split(CChar(","))
                        For servicetype As Integer = 0 To typeslist.Length - 1
                            ServiceTypes.Add(StringDecoder.agl("") & typeslist(servicetype) & StringDecoder.agl("&"))
                            HexServiceTypes.Add(StringDecoder.agl("") & ToUpperHexString(CLng(typeslist(servicetype))) & StringDecoder.agl("&"))
                        Next

                        For servicetype As Integer = 0 To ServiceTypes.Count - 1
                            If servicetype = ServiceTypes.Count - 1 Then
                                TypeFilter = TypeFilter & ServiceTypes(servicetype)
                                HexTypeFilter = HexTypeFilter & HexServiceTypes(servicetype)
                            Else
                                TypeFilter = TypeFilter & ServiceTypes(servicetype) & StringDecoder.agl("$Ōɐ̡")
                                HexTypeFilter = HexTypeFilter & HexServiceTypes(servicetype) & StringDecoder.agl("$Ōɐ̡")
                            End If
                        Next
                    End If

                    ' Both views are refiltered before counting, so the bouquet count used for the
                    ' bar already honours the type setting.
                    If My.Settings.channelfilter = True Then
                        BouquetCheckBindData.RemoveFilter()
                        BouquetCheckBindData.Filter = StringDecoder.agl(")") & HexTypeFilter & StringDecoder.agl("")
                        CheckBindData.RemoveFilter()
                        CheckBindData.Filter = TypeFilter
                    Else
                        BouquetCheckBindData.RemoveFilter()
                        BouquetCheckBindData.Filter = StringDecoder.agl("")
                        CheckBindData.RemoveFilter()
                        CheckBindData.Filter = StringDecoder.agl("")
                    End If

                    LanguageString = Language.GetString(StringDecoder.agl(""))
                    LanguageString = LanguageString.Replace(StringDecoder.agl("'ő"), Style)
                    FormLog.TB_Log.Text = FormLog.TB_Log.Text + StringDecoder.agl("")
                    FormLog.TB_Log.Text = FormLog.TB_Log.Text & LanguageString & StringDecoder.agl("""ĩ") & Type & StringDecoder.agl("*ďȋ")
                    FormLog.TB_Log.Text = FormLog.TB_Log.Text + StringDecoder.agl("")

                    P_Status.Value = 0
                    ' The bar gets one step per visible bouquet entry rather than per service.
                    P_Status.Maximum = Me.BouquetCheckBindData.Count
                    For Service As Integer = 0 To BouquetCheckBindData.Count - 1
                        ' The bouquet row's value at index 3 goes through ParseHexString and is
                        ' kept as text in the shared ID field, which the first service lookup
                        ' below uses as its last key.
                        Me.ID = CStr(ParseHexString(CStr(CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 3))))
                        LanguageString = Language.GetString(StringDecoder.agl(""))
                        LanguageString = LanguageString.Replace(StringDecoder.agl("'ő"), Style)
                        Me.Text = LanguageString & StringDecoder.agl("""ĩ") & Type & StringDecoder.agl("-ģȯ̡") & Math.Round(((Service / BouquetCheckBindData.Count) * 100), 0) & StringDecoder.agl("$")
                        If Type = StringDecoder.agl("JŢɯͤ") Then
                            Dim ServiceName As String = String.Empty
                            Dim PiconPath As String = String.Empty
                            CheckBindData.RemoveFilter()
                            ' The first lookup filters services on the bouquet row's values at
                            ' indexes 4, 5 and 6 plus ID; the filter is replaced for every entry,
                            ' so after the loop CheckBindData keeps the last entry's filter.
                            CheckBindData.Filter = CStr(StringDecoder.agl("") & CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 4) & StringDecoder.agl("") & CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 5) & StringDecoder.agl("") & CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 6) & StringDecoder.agl("") & ID & StringDecoder.agl("&"))
                            If CheckBindData.Count > 0 Then
                                ' When the bouquet row's value at index 8 differs from the fixed
                                ' comparison text, it is used as the name; otherwise the first
                                ' matched service's index 0 is.
                                If CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 8) <> StringDecoder.agl("") Then
                                    ServiceName = CStr(CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 8))
                                Else
                                    ServiceName = CStr(CallByName(CheckBindData(0), StringDecoder.agl("qŭɶ"), CallType.Get, 0))
                                End If
                                PiconPath = My.Settings.piconpath & StringDecoder.agl("]") & Style & StringDecoder.agl("]") & Type & StringDecoder.agl("]") & Regex.Replace(ServiceName, StringDecoder.agl(""), My.Settings.replacechar) & StringDecoder.agl("*ųɬͦ")
                            Else
                                ' If nothing matches, the lookup is retried on indexes 4, 5 and 6
                                ' alone, dropping ID; here index 8 is not consulted, and the first
                                ' match's own name is always used.
                                CheckBindData.RemoveFilter()
                                CheckBindData.Filter = CStr(StringDecoder.agl("") & CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 4) & StringDecoder.agl("") & CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 5) & StringDecoder.agl("") & CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 6) & StringDecoder.agl("&"))
                                If CheckBindData.Count > 0 Then
                                    ServiceName = CStr(CallByName(CheckBindData(0), StringDecoder.agl("qŭɶ"), CallType.Get, 0))
                                    PiconPath = My.Settings.piconpath & StringDecoder.agl("]") & Style & StringDecoder.agl("]") & Type & StringDecoder.agl("]") & Regex.Replace(ServiceName, StringDecoder.agl(""), My.Settings.replacechar) & StringDecoder.agl("*ųɬͦ")
                                End If
                            End If
                            LB_Details.Text = Language.GetString(StringDecoder.agl("")) & StringDecoder.agl("!") & ServiceName
                            LB_Status.Text = Service + 1 & StringDecoder.agl("#ĭȡ") & P_Status.Maximum

                            ' If the retry also finds nothing, PiconPath stays String.Empty,
                            ' File.Exists returns False, and the entry is logged as missing with
                            ' an empty service name.
                            If IO.File.Exists(PiconPath) = True Then
                                Dim FileData As IO.FileInfo = New IO.FileInfo(PiconPath)
                                If FileData.Length > 0 Then
                                    SymlinkBindData.RemoveFilter()
                                    ' Same link-or-picon split as in the first case, including the
                                    ' character substitution on the relative path.
                                    SymlinkBindData.Filter = StringDecoder.agl("rżɴͦпԦ") & Type & StringDecoder.agl("*ĬɊ̈́эԨٴݲࡼ२੦ିద") & Style & StringDecoder.agl("") & PiconPath.Replace(My.Settings.piconpath, StringDecoder.agl("")).Replace(StringDecoder.agl("&"), StringDecoder.agl("%Ħ")) & StringDecoder.agl("&")
                                    If SymlinkBindData.Count = 1 Then
                                        LinkCount += 1
                                    Else
                                        Picon += 1
                                    End If
                                Else
                                    LinkCount += 1
                                End If
                            Else
                                LanguageString = Language.GetString(StringDecoder.agl(""))
                                LanguageString = LanguageString.Replace(StringDecoder.agl("'ő"), Style)
                                LanguageString = LanguageString.Replace(StringDecoder.agl("'ŏ"), ServiceName)
                                FormLog.TB_Log.Text = FormLog.TB_Log.Text & LanguageString + StringDecoder.agl("")
                                MissingCount = MissingCount + 1
                            End If
                        ElseIf Type = StringDecoder.agl("") Then
                            ' The same two-stage lookup as the name-based branch, except that the
                            ' picon name is built from the parsed bouquet value at index 3 and the
                            ' first matched service's values at indexes 1, 3, 4 and 2.
                            Dim ServiceName As String = String.Empty
                            Dim PiconPath As String = String.Empty
                            Dim PiconName As String = String.Empty

                            CheckBindData.RemoveFilter()
                            CheckBindData.Filter = CStr(StringDecoder.agl("") & CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 4) & StringDecoder.agl("") & CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 5) & StringDecoder.agl("") & CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 6) & StringDecoder.agl("") & ID & StringDecoder.agl("&"))
                            If CheckBindData.Count > 0 Then
                                If CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 8) <> StringDecoder.agl("") Then
                                    ServiceName = CStr(CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 8))
                                Else
                                    ServiceName = CStr(CallByName(CheckBindData(0), StringDecoder.agl("qŭɶ"), CallType.Get, 0))
                                End If
                                ' The bouquet's own index 3, not the service's index 5, leads the
                                ' key here, so the name follows the bouquet entry's ID.
                                PiconName = FormMain.BuildReferenceKey(DirectCast(CallByName(
                                    CStr(ParseHexString(CStr(CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 3)))) & StringDecoder.agl(";") &
                                    CallByName(CheckBindData(0), StringDecoder.agl("qŭɶ"), CallType.Get, 1) & StringDecoder.agl(";") &
                                    CallByName(CheckBindData(0), StringDecoder.agl("qŭɶ"), CallType.Get, 3) & StringDecoder.agl(";") &
                                    CallByName(CheckBindData(0), StringDecoder.agl("qŭɶ"), CallType.Get, 4) & StringDecoder.agl(";") &
                                    ToHexString(CLng(CallByName(CheckBindData(0), StringDecoder.agl("qŭɶ"), CallType.Get, 2))),
                                    StringDecoder.agl("VŴɯͫѵ"), CallType.Get, StringDecoder.agl(";")), String()))
                                PiconPath = My.Settings.piconpath & StringDecoder.agl("]") & Style & StringDecoder.agl("]") & Type & StringDecoder.agl("]") & PiconName & StringDecoder.agl("*ųɬͦ")
                            Else
                                ' Unlike the name-based branch, this retry still lets the bouquet
                                ' row's index 8 supply the display name.
                                CheckBindData.RemoveFilter()
                                CheckBindData.Filter = CStr(StringDecoder.agl("") & CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 4) & StringDecoder.agl("") & CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 5) & StringDecoder.agl("") & CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 6) & StringDecoder.agl("&"))
                                If CheckBindData.Count > 0 Then
                                    If CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 8) <> StringDecoder.agl("") Then
                                        ServiceName = CStr(CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 8))
                                    Else
                                        ServiceName = CStr(CallByName(CheckBindData(0), StringDecoder.agl("qŭɶ"), CallType.Get, 0))
                                    End If
                                    PiconName = FormMain.BuildReferenceKey(DirectCast(CallByName(
                                        CStr(ParseHexString(CStr(CallByName(BouquetCheckBindData(Service), StringDecoder.agl("qŭɶ"), CallType.Get, 3)))) & StringDecoder.agl(";") &
                                        CallByName(CheckBindData(0), StringDecoder.agl("qŭɶ"), CallType.Get, 1) & StringDecoder.agl(";") &
                                        CallByName(CheckBindData(0), StringDecoder.agl("qŭɶ"), CallType.Get, 3) & StringDecoder.agl(";") &
                                        CallByName(CheckBindData(0), StringDecoder.agl("qŭɶ"), CallType.Get, 4) & StringDecoder.agl(";") &
                                        ToHexString(CLng(CallByName(CheckBindData(0), StringDecoder.agl("qŭɶ"), CallType.Get, 2))),
                                        StringDecoder.agl("VŴɯͫѵ"), CallType.Get, StringDecoder.agl(";")), String()))
                                    PiconPath = My.Settings.piconpath & StringDecoder.agl("]") & Style & StringDecoder.agl("]") & Type & StringDecoder.agl("]") & PiconName & StringDecoder.agl("*ųɬͦ")
                                End If
                            End If
                            ' If neither lookup matched, PiconName is String.Empty, so the detail
                            ' label shows only the fixed prefix text and the file test below
                            ' fails.
                            LB_Details.Text = Language.GetString(StringDecoder.agl("")) & StringDecoder.agl("!") & PiconName
                            LB_Status.Text = Service + 1 & StringDecoder.agl("#ĭȡ") & P_Status.Maximum

                            If IO.File.Exists(PiconPath) = True Then
                                Dim FileData As IO.FileInfo = New IO.FileInfo(PiconPath)
                                If FileData.Length > 0 Then
                                    SymlinkBindData.RemoveFilter()
                                    SymlinkBindData.Filter = StringDecoder.agl("rżɴͦпԦ") & Type & StringDecoder.agl("*ĬɊ̈́эԨٴݲࡼ२੦ିద") & Style & StringDecoder.agl("") & PiconPath.Replace(My.Settings.piconpath, StringDecoder.agl("")) & StringDecoder.agl("&")
                                    If SymlinkBindData.Count = 1 Then
                                        LinkCount += 1
                                    Else
                                        Picon += 1
                                    End If
                                Else
                                    LinkCount += 1
                                End If
                            Else
                                LanguageString = Language.GetString(StringDecoder.agl(""))
                                LanguageString = LanguageString.Replace(StringDecoder.agl("'ő"), Style)
                                LanguageString = LanguageString.Replace(StringDecoder.agl("'œ"), PiconName)
                                LanguageString = LanguageString.Replace(StringDecoder.agl("'ŏ"), ServiceName)
                                FormLog.TB_Log.Text = FormLog.TB_Log.Text + LanguageString + StringDecoder.agl("")
                                MissingCount = MissingCount + 1
                            End If
                        End If
                        ' The bar steps and the UI is refreshed for every bouquet entry, whether
                        ' or not a service was found.
                        P_Status.PerformStep()
                        Application.DoEvents()
                    Next
            End Select
            ' Any missing entry switches the summary to the missing count alone; otherwise it
            ' reports picons, plus links when any were found.
            If MissingCount > 0 Then
                FormLog.TB_Log.Text = FormLog.TB_Log.Text + StringDecoder.agl("")
                LanguageString = Language.GetString(StringDecoder.agl(""))
                ' MissingCount fills the placeholder, so 3 missing out of 200 gives a summary
                ' showing 3, without the found counts.
                LanguageString = LanguageString.Replace(StringDecoder.agl("'ń"), CStr(MissingCount))
                FormLog.TB_Log.Text = FormLog.TB_Log.Text + LanguageString + StringDecoder.agl("")
                FormLog.TB_Log.Text = FormLog.TB_Log.Text + StringDecoder.agl("")
            Else
                If LinkCount > 0 Then
                    LanguageString = Language.GetString(StringDecoder.agl(""))
                    ' Picon and LinkCount fill two placeholders, for example 180 picons and 20
                    ' links when all 200 entries were found.
                    LanguageString = LanguageString.Replace(StringDecoder.agl("'ő"), CStr(Picon))
                    LanguageString = LanguageString.Replace(StringDecoder.agl("'Œ"), CStr(LinkCount))
                    FormLog.TB_Log.Text = FormLog.TB_Log.Text + LanguageString + StringDecoder.agl("")
                    FormLog.TB_Log.Text = FormLog.TB_Log.Text + StringDecoder.agl("")
                Else
                    LanguageString = Language.GetString(StringDecoder.agl(""))
                    LanguageString = LanguageString.Replace(StringDecoder.agl("'ő"), CStr(Picon))
                    FormLog.TB_Log.Text = FormLog.TB_Log.Text + LanguageString + StringDecoder.agl("")
                    FormLog.TB_Log.Text = FormLog.TB_Log.Text + StringDecoder.agl("")
                End If

            End If
        Catch ex As Exception
            ' An error in any entry stops the loop, but lines already written to FormLog stay
            ' there.
            FormMain.WriteErrorLog(StringDecoder.agl(""), ex.ToString)

            MsgBox(Language.GetString(StringDecoder.agl("")), MsgBoxStyle.Critical, Language.GetString(StringDecoder.agl("@Ŷɱͭѳ")))
        End Try
    End Sub

End Class
