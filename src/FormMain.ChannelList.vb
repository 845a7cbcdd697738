Imports System.Text.RegularExpressions

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' RefreshChannels rebuilds the channel list and its picons for SelectedData. When showtype is
    ''' empty, SelectedData is matched against the provider column of the service rows; otherwise it
    ''' selects a bouquet's entries. Each listed channel appends exactly one image to IL_MiniPicons,
    ''' and the item is created with Images.Count taken just before that append, so item n always
    ''' points at image n. Any exception is logged, reported in a message box, and WorkingUpdate is
    ''' reset.
    ''' </summary>
    Public Sub RefreshChannels(ByVal SelectedData As String)
        Try
            ' The images and the list items are cleared together, so the item-to-image index
            ' pairing starts again from zero; the counters are reset so the status text and
            ' progress start fresh.
            IL_MiniPicons.Images.Clear()
            LV_Channel.Clear()
            ChannelCount = 0
            MaxChannels = 0

            ' ServiceTypes is only appended to by the filter builders below, so without this clear
            ' the clauses from earlier calls would pile up in the filter.
            ServiceTypes.Clear()

            ' Set the Image list sizes
            If My.Settings.thumbnailsize.Width <> 0 Or My.Settings.thumbnailsize.Width = 0 Then
                ' The image size is set before any image is added in the loops below.
                IL_MiniPicons.ImageSize = My.Settings.thumbnailsize
            End If

            ' Set Bindingsource to correct data
            For i As Integer = 0 To ServiceData.Tables.Count - 1
                ' Every table is checked by name, so if several tables share the name the last one
                ' wins; if none matches, SortSource keeps whatever DataSource it already had.
                If ServiceData.Tables(i).TableName = "service" Then
                    ' SortSource serves both purposes here: it lists provider channels directly,
                    ' and in the bouquet branch it looks up the service behind each bouquet entry.
                    SortSource.DataSource = ServiceData.Tables(i)
                End If
            Next

            ' Enable control to detect change on Bouquet box
            WorkingUpdate = True

            ' Start listing
            Select Case My.Settings.showtype

                ' #####################################################################################
                '  Channels from the service list
                ' #####################################################################################
                Case ""

                    ' The channelfilter setting narrows the list to the service types named in the
                    ' comma-separated servicetypes setting.
                    If My.Settings.channelfilter Then

                        TypeFilter = " AND ("
                        Dim TypeList As String() = My.Settings.servicetypes.Split(","c)
                        For j As Integer = 0 To TypeList.Length - 1
                            ' Each split entry is used verbatim, without trimming, and compared as
                            ' text against the service_type column.
                            ServiceTypes.Add("service_type='" & TypeList(j) & "&")
                        Next

                        For i As Integer = 0 To ServiceTypes.Count - 1
                            ' Only the last clause is appended without " OR ". For example, "1,25"
                            ' yields the first clause, then " OR ", then the second clause, with
                            ' no trailing separator.
                            If i = ServiceTypes.Count - 1 Then
                                TypeFilter &= ServiceTypes(i)
                            Else
                                TypeFilter &= ServiceTypes(i) & " OR "
                            End If
                        Next

                        Select Case TypeFilter

                            Case Else : TypeFilter = TypeFilter

                        End Select

                        SortSource.RemoveFilter()
                        ' Single quotes in SelectedData are doubled so that a provider name
                        ' containing an apostrophe stays inside the quoted literal of the filter
                        ' expression.
                        SortSource.Filter = "provider='" & SelectedData.Replace("'", "''") & "&" & TypeFilter & "("

                    Else

                        SortSource.RemoveFilter()
                        SortSource.Filter = "provider='" & SelectedData.Replace("'", "''") & "&"

                    End If

                    ' MaxChannels is read after the filter is applied, so it is the number of
                    ' matching rows, and the progress bar is scaled to it; each row then advances
                    ' the bar through PerformStep.
                    MaxChannels = SortSource.Count
                    ST_ProgressBar.Value = 0
                    ST_ProgressBar.Maximum = MaxChannels

                    For i As Integer = 0 To SortSource.Count - 1

                        ' Start filling the Listview and Find the references
                        Dim ChannelName As String = SortSource(i).Item(0)
                        ' The row fields are read by column position (0 name, 1 service id, 2
                        ' namespace, 3 transponder, 4 network, 5 service type), so the service
                        ' table's column order must match these indexes.
                        Dim ChannelNamespace As String = SortSource(i).Item(2)
                        Dim ChannelTransponderID As String = SortSource(i).Item(3)
                        Dim ChannelNetworkID As String = SortSource(i).Item(4)
                        Dim ChannelServiceID As String = SortSource(i).Item(1)
                        Dim ChannelServiceType As String = SortSource(i).Item(5)

                        ' The parts are joined with colons and split straight back into an array
                        ' for BuildReferenceKey, with the namespace converted by LongToHex. A
                        ' namespace that CLng cannot convert throws and aborts the whole refresh
                        ' into the Catch.
                        S_Reference = BuildReferenceKey((ChannelServiceType & ":" & ChannelServiceID & ":" & ChannelTransponderID & ":" & ChannelNetworkID & ":" & LongToHex(CLng(ChannelNamespace))).Split(":"c))
                        ST_ProgressBar.PerformStep()

                        ' Add new ListviewItem
                        Dim ListChannelItem As ListViewItem = LV_Channel.Items.Add(ChannelName, IL_MiniPicons.Images.Count)
                        ' The Tag holds five hyphen-joined fields in the order service id,
                        ' namespace, transponder, network, type; any code that splits it must use
                        ' the same order.
                        ListChannelItem.Tag = ChannelServiceID & "-" & ChannelNamespace & "-" & ChannelTransponderID & "-" & ChannelNetworkID & "-" & ChannelServiceType

                        ' Add Channel Counter
                        ChannelCount += 1
                        ST_Status.Text = Language.GetString("") & " " & ChannelCount & "" & MaxChannels

                        ' main thumbnail style
                        If My.Settings.mainpicontype = "" Then
                            ' In name mode the picon file name comes from the channel name, with
                            ' Regex.Replace substituting the replacechar setting; in the other
                            ' mode it comes from the reference key.
                            ImagePath = My.Settings.piconpath & "" & My.Settings.thumbnailstyle & "" & Regex.Replace(ChannelName, "", My.Settings.replacechar) & ""
                        Else
                            ImagePath = My.Settings.piconpath & "" & My.Settings.thumbnailstyle & "" & S_Reference & ""
                        End If

                        ' If no Image found use the default image
                        If System.IO.File.Exists(ImagePath) = True Then
                            ' Add new picon to the thumbnailview
                            IL_MiniPicons.Images.Add(LoadImageFromFile(ImagePath))
                        Else
                            ' A fallback image is still added when no file exists, so the image
                            ' list stays the same length as the item list.
                            IL_MiniPicons.Images.Add(My.Resources.None)
                        End If

                        ' DoEvents repaints the progress bar and status during the loop, but it
                        ' can also dispatch other UI events mid-refresh, and WorkingUpdate stays
                        ' True throughout.
                        Application.DoEvents()

                    Next

                ' #####################################################################################
                '  Channels from the bouquet list
                ' #####################################################################################
                Case Else

                    If My.Settings.channelfilter Then

                        TypeFilter = " AND ("
                        Dim TypeList As String() = My.Settings.servicetypes.Split(","c)
                        For j As Integer = 0 To TypeList.Length - 1
                            ' Bouquet rows store the type in hex form, so each configured decimal
                            ' type is converted with LongToHex before comparison; a non-numeric
                            ' entry makes CLng throw.
                            ServiceTypes.Add("type='" & LongToHex(CLng(TypeList(j))) & "&")
                        Next

                        For i As Integer = 0 To ServiceTypes.Count - 1
                            If i = ServiceTypes.Count - 1 Then
                                TypeFilter &= ServiceTypes(i)
                            Else
                                TypeFilter &= ServiceTypes(i) & " OR "
                            End If
                        Next

                        Select Case TypeFilter

                            Case Else : TypeFilter = TypeFilter

                        End Select

                        BouquetSort.RemoveFilter()
                        ' BouquetSort is narrowed to the entries of the selected bouquet,
                        ' optionally limited by the type clauses built above.
                        BouquetSort.Filter = "99$203$" & SelectedData & "" & TypeFilter & "("

                    Else

                        BouquetSort.RemoveFilter()
                        BouquetSort.Filter = "99$203$" & SelectedData & "&"

                    End If

                    ' MaxChannels counts bouquet entries, but entries with no matching service are
                    ' skipped without a PerformStep, so the bar can stop short of its maximum.
                    MaxChannels = BouquetSort.Count
                    ST_ProgressBar.Value = 0
                    ST_ProgressBar.Maximum = MaxChannels

                    For i As Integer = 0 To BouquetSort.Count - 1

                        ' Find the service of the bouquet entry
                        Dim BouquetServiceType As String = HexToLong(BouquetSort(i).Item(3))
                        SortSource.RemoveFilter()
                        ' The service is looked up from bouquet columns 4 to 7 plus the type,
                        ' converted back from hex with HexToLong to match service_type. Because
                        ' this filter is reassigned for every entry, SortSource is left filtered
                        ' to the last lookup after the loop.
                        SortSource.Filter = "service_id='" & BouquetSort(i).Item(4) & "' AND transponder_id='" & BouquetSort(i).Item(5) & "' AND network_id='" & BouquetSort(i).Item(6) & "' AND namespace='" & BouquetSort(i).Item(7) & "' AND service_type='" & BouquetServiceType & "&"

                        ' Only the first matching service row is used, even when several rows
                        ' match.
                        If SortSource.Count > 0 Then

                            ' Start filling the Listview and Find the references
                            Dim ChannelName As String = SortSource(0).Item(0)
                            ' PiconName starts as the service name and is replaced below by the
                            ' bouquet's own name when the entry has one.
                            Dim PiconName As String = SortSource(0).Item(0)
                            Dim ChannelProvider As String = SortSource(0).Item(7)
                            Dim ChannelNamespace As String = SortSource(0).Item(2)
                            Dim ChannelTransponderID As String = SortSource(0).Item(3)
                            Dim ChannelNetworkID As String = SortSource(0).Item(4)
                            Dim ChannelServiceID As String = SortSource(0).Item(1)
                            Dim ChannelServiceType As String = SortSource(0).Item(5)

                            ' On an exact match the reference is built from the service's own
                            ' type.
                            S_Reference = BuildReferenceKey((ChannelServiceType & ":" & ChannelServiceID & ":" & ChannelTransponderID & ":" & ChannelNetworkID & ":" & LongToHex(CLng(ChannelNamespace))).Split(":"c))
                            ST_ProgressBar.PerformStep()

                            ' Column 8 holds an optional per-entry name; when it is non-empty it
                            ' replaces the service name both as the list text and as the picon
                            ' name.
                            If BouquetSort(i).Item(8) <> "" Then
                                Dim ListChannelItem As ListViewItem = LV_Channel.Items.Add(CStr(BouquetSort(i).Item(8)), IL_MiniPicons.Images.Count)
                                ' The bouquet Tag has eight hyphen-joined fields; it adds the
                                ' service name, the raw bouquet type and the entry name. A name
                                ' that contains a hyphen therefore yields extra parts when the Tag
                                ' is split.
                                ListChannelItem.Tag = ChannelServiceID & "-" & ChannelNamespace & "-" & ChannelTransponderID & "-" & ChannelNetworkID & "-" & ChannelServiceType & "-" & ChannelName & "-" & BouquetSort(i).Item(3) & "-" & BouquetSort(i).Item(8)
                                PiconName = BouquetSort(i).Item(8)
                            Else
                                Dim ListChannelItem As ListViewItem = LV_Channel.Items.Add(ChannelName, IL_MiniPicons.Images.Count)
                                ListChannelItem.Tag = ChannelServiceID & "-" & ChannelNamespace & "-" & ChannelTransponderID & "-" & ChannelNetworkID & "-" & ChannelServiceType & "-" & ChannelName & "-" & BouquetSort(i).Item(3) & "-" & BouquetSort(i).Item(8)
                                PiconName = ChannelName
                            End If

                            ' Add Channel Counter
                            ChannelCount += 1
                            ST_Status.Text = Language.GetString("") & " " & ChannelCount & "" & MaxChannels

                            ' main thumbnail style
                            If My.Settings.mainpicontype = "" Then
                                ImagePath = My.Settings.piconpath & "" & My.Settings.thumbnailstyle & "" & Regex.Replace(PiconName, "", My.Settings.replacechar) & ""
                            Else
                                ImagePath = My.Settings.piconpath & "" & My.Settings.thumbnailstyle & "" & S_Reference & ""
                            End If

                            ' If no Image found use the default image
                            If System.IO.File.Exists(ImagePath) = True Then
                                ' Add new picon to the thumbnailview
                                IL_MiniPicons.Images.Add(LoadImageFromFile(ImagePath))
                            Else
                                IL_MiniPicons.Images.Add(My.Resources.None)
                            End If

                            Application.DoEvents()

                        Else
                            SortSource.RemoveFilter()
                            ' Fallback lookup without the service type, so an entry whose type
                            ' differs from its service's type is still listed.
                            SortSource.Filter = "service_id='" & BouquetSort(i).Item(4) & "' AND transponder_id='" & BouquetSort(i).Item(5) & "' AND network_id='" & BouquetSort(i).Item(6) & "' AND namespace='" & BouquetSort(i).Item(7) & "&"

                            If SortSource.Count > 0 Then

                                ' Start filling the Listview and Find the references
                                Dim ChannelName As String = SortSource(0).Item(0)
                                Dim PiconName As String = SortSource(0).Item(0)
                                Dim ChannelProvider As String = SortSource(0).Item(7)
                                Dim ChannelNamespace As String = SortSource(0).Item(2)
                                Dim ChannelTransponderID As String = SortSource(0).Item(3)
                                Dim ChannelNetworkID As String = SortSource(0).Item(4)
                                Dim ChannelServiceID As String = SortSource(0).Item(1)
                                Dim BouquetType As String = BouquetSort(i).Item(3)
                                Dim ChannelServiceType As String = SortSource(0).Item(5)

                                ' Here the reference is built from the bouquet entry's type column
                                ' rather than the service's type, so picons keyed by reference
                                ' follow the bouquet's type.
                                S_Reference = BuildReferenceKey((BouquetType & ":" & ChannelServiceID & ":" & ChannelTransponderID & ":" & ChannelNetworkID & ":" & LongToHex(CLng(ChannelNamespace))).Split(":"c))
                                ST_ProgressBar.PerformStep()

                                If BouquetSort(i).Item(8) <> "" Then
                                    Dim ListChannelItem As ListViewItem = LV_Channel.Items.Add(CStr(BouquetSort(i).Item(8)), IL_MiniPicons.Images.Count)
                                    ListChannelItem.Tag = ChannelServiceID & "-" & ChannelNamespace & "-" & ChannelTransponderID & "-" & ChannelNetworkID & "-" & ChannelServiceType & "-" & ChannelName & "-" & BouquetSort(i).Item(3) & "-" & BouquetSort(i).Item(8)
                                    PiconName = BouquetSort(i).Item(8)
                                Else
                                    Dim ListChannelItem As ListViewItem = LV_Channel.Items.Add(ChannelName, IL_MiniPicons.Images.Count)
                                    ListChannelItem.Tag = ChannelServiceID & "-" & ChannelNamespace & "-" & ChannelTransponderID & "-" & ChannelNetworkID & "-" & ChannelServiceType & "-" & ChannelName & "-" & BouquetSort(i).Item(3) & "-" & BouquetSort(i).Item(8)
                                    PiconName = ChannelName
                                End If

                                ' Add Channel Counter
                                ChannelCount += 1
                                ST_Status.Text = Language.GetString("") & " " & ChannelCount & "" & MaxChannels

                                ' main thumbnail style
                                If My.Settings.mainpicontype = "" Then
                                    ImagePath = My.Settings.piconpath & "" & My.Settings.thumbnailstyle & "" & Regex.Replace(PiconName, "", My.Settings.replacechar) & ""
                                Else
                                    ImagePath = My.Settings.piconpath & "" & My.Settings.thumbnailstyle & "" & S_Reference & ""
                                End If

                                ' If no Image found use the default image
                                If System.IO.File.Exists(ImagePath) = True Then
                                    ' Add new picon to the thumbnailview
                                    IL_MiniPicons.Images.Add(LoadImageFromFile(ImagePath))
                                Else
                                    IL_MiniPicons.Images.Add(My.Resources.None)
                                End If

                                Application.DoEvents()

                            End If
                        End If

                    Next

            End Select

            ' Set the first Channel in the list
            If LV_Channel.Items.Count > 0 Then

                ' The bar is forced to full here because skipped bouquet entries never stepped it.
                ST_ProgressBar.Value = ST_ProgressBar.Maximum
                ST_Status.Text = Language.GetString("").Replace("'", ChannelCount)
                ' Selecting the first item can raise selection handlers, and this happens while
                ' WorkingUpdate is still True.
                LV_Channel.Items(0).Selected = True

            End If

            ' Disable control to detect change on Bouquet box
            WorkingUpdate = False

        Catch ex As Exception
            ' WorkingUpdate is reset on failure too; otherwise later changes on the bouquet box
            ' would stay suppressed.
            WorkingUpdate = False
            ' The full exception text goes to the error log before the user sees the message.
            WriteErrorLog("", ex.ToString)
            MsgBox(Language.GetString(""), MsgBoxStyle.Critical, Language.GetString("@"))
        End Try

    End Sub


End Class
