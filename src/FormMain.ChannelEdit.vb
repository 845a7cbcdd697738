
Partial Public Class FormMain
    Inherits Form

    ''' <summary>
    ''' Writes the edit form's values into the selected channel's service row (through SortChannel)
    ''' and its bouquet row (through BouquetSort). It keeps LV_Channel's item text and
    ''' dash-separated tag in step, then saves ChannelData and BouquetData to the files recorded by
    ''' LoadServiceData. It depends on S_ServiceType, S_ServiceIndex, S_ServiceID and S_Provider
    ''' holding the values from before the edit, and it updates S_ServiceType once a new type is
    ''' written. Any exception, including CInt or CLng on non-numeric text, is logged and reported.
    ''' </summary>
    Public Sub ApplyChannelEdit(ByVal oldName As String, ByVal itemTag As String)
        Try
            'Current provider
            NewProvider = TB_Provider.Text
            'current SERVICETYPE
            Dim EditedType As String
            ' The type text is captured before any edit step. In the provider-change step it
            ' decides whether the new provider is offered in CB_Provider, which happens only when
            ' this type is listed in the servicetypes setting.
            EditedType = TB_ServiceType.Text
            Dim OldServiceID As String
            OldServiceID = S_ServiceID ' save original service id
            Dim OldProvider As String
            ' The original provider is kept for two checks: whether the provider changed, and
            ' which CB_Provider entry to drop when the edit leaves LV_Channel empty.
            OldProvider = S_Provider
            ' Set when the new service type is not in the servicetypes setting, or when the
            ' provider changed while showtype is empty. In the first branch a true value removes
            ' the edited item from LV_Channel after its tag is rewritten.
            Dim remove As Boolean = False
            ' SortChannel is bound to the ChannelData table named "service". The loop does not
            ' stop at a match, so if several tables shared that name the last one would win. If
            ' none matches, the previous DataSource stays.
            For i As Integer = 0 To ChannelData.Tables.Count - 1

                If ChannelData.Tables(i).TableName = "service" Then
                    SortChannel.DataSource = ChannelData.Tables(i)
                End If
            Next

            ' BouquetSort is bound to the BouquetData table whose name is the same string that
            ' WriteBouquetFile encodes as the element name of each bouquet channel row.
            For i As Integer = 0 To BouquetData.Tables.Count - 1
                If BouquetData.Tables(i).TableName = "-SjǮPGp" Then
                    BouquetSort.DataSource = BouquetData.Tables(i)
                End If
            Next

            ' itemTag is comma-separated. Positions 0 to 3 are matched against service id,
            ' namespace, transponder id and network id, and position 5 is the service key used
            ' when showtype is set. For example "100,200,300,400,,Alpha" matches service_id 100
            ' and, in the second branch, key Alpha.
            Dim Fields As String()
            Fields = itemTag.Split(",")

            ' An empty showtype edits the service table's own key and finds the row by oldName.
            ' Any other showtype finds the row by Fields(5) and writes a changed name into the
            ' bouquet row instead.
            If My.Settings.showtype = "" Then
                SortChannel.RemoveFilter()
                ' Apostrophes are doubled, so a name like Bob's becomes 'Bob''s' and stays a valid
                ' filter literal. RemoveFilter first clears whatever filter an earlier call left
                ' on SortChannel.
                SortChannel.Filter = "key LIKE '" & oldName.Replace("&", "%&").Replace("'", "''") & "' AND service_id LIKE '" & Fields(0) & "' AND namespace LIKE '" & Fields(1) & "' AND transponder_id LIKE '" & Fields(2) & "' AND network_id LIKE '" & Fields(3) & "'"
                BouquetSort.RemoveFilter()
                ' The bouquet table uses its own column names (sid, tsid, onid) for the same four
                ' identifiers.
                BouquetSort.Filter = "sid LIKE '" & Fields(0) & "' AND namespace LIKE '" & Fields(1) & "' AND tsid LIKE '" & Fields(2) & "' AND onid LIKE '" & Fields(3) & "'"
                ' Nothing is changed or saved unless a service row matched. The service-row writes
                ' below all go through SortChannel(0), the first match.
                If SortChannel.Count > 0 Then



                    ' ItemIndex is the first selected list item; the tag, text and possible
                    ' removal below all apply to it.
                    Dim ItemIndex As Integer = -1
                    If LV_Channel.SelectedIndices.Count > 0 Then
                        ItemIndex = LV_Channel.SelectedIndices(0)
                    End If
                    Dim TagParts() As String
                    ' The item tag is a dash-separated list. In this branch slot 0 receives the
                    ' new service id and slot 4 the new type, and the parts are rejoined after the
                    ' edits.
                    TagParts = LV_Channel.Items(ItemIndex).Tag.Split("-")
                    If oldName <> TB_Name.Text Then

                        ' Column 0 is the key. Once it holds the new name the old key filter no
                        ' longer matches, so the filter is rebuilt below with TB_Name before any
                        ' further write to SortChannel(0).
                        SortChannel(0).Row(0) = TB_Name.Text
                        LV_Channel.Items(ItemIndex).Text = TB_Name.Text
                        RenamePiconFiles("Service Renamed")
                        SortChannel.RemoveFilter()
                        SortChannel.Filter = "key LIKE '" & TB_Name.Text.Replace("&", "%&").Replace("'", "''") & "' AND service_id LIKE '" & Fields(0) & "' AND namespace LIKE '" & Fields(1) & "' AND transponder_id LIKE '" & Fields(2) & "' AND network_id LIKE '" & Fields(3) & "'"

                    End If

                    If S_ServiceType <> TB_ServiceType.Text Then
                        ' The bouquet row stores the type as LongToHex output in column 3, while
                        ' the service row keeps the decimal text in column 5.
                        If BouquetSort.Count > 0 Then BouquetSort(0).Row(3) = LongToHex(CLng(TB_ServiceType.Text))


                        SortChannel(0).Row(5) = TB_ServiceType.Text
                        ' Updating S_ServiceType makes a later apply without a new type change
                        ' skip this block.
                        S_ServiceType = TB_ServiceType.Text
                        TagParts(4) = LongToHex(CLng(TB_ServiceType.Text))
                        Dim ServiceTypeList() As String
                        ' The servicetypes setting is a comma list. For example, with "1,2,25" a
                        ' new type of 22 finds no match, so remove is set.
                        ServiceTypeList = My.Settings.servicetypes.Split(",")
                        Dim match As Boolean = False
                        For s As Integer = 0 To ServiceTypeList.Length - 1

                            If ServiceTypeList(s) = TB_ServiceType.Text Then
                                match = True
                                Exit For
                            End If
                        Next

                        If match = False Then remove = True
                        RenamePiconFiles("")
                    End If
                    ' The service index goes to bouquet column 1 and service column 6, but only
                    ' when it differs from S_ServiceIndex.
                    If S_ServiceIndex <> TB_ServiceIndex.Text Then
                        If BouquetSort.Count > 0 Then BouquetSort(0).Row(1) = TB_ServiceIndex.Text
                        SortChannel(0).Row(6) = TB_ServiceIndex.Text

                    End If

                    ' A checked box is stored as "0" and an unchecked one as "1". This is the same
                    ' inverted form ImportServiceFlags produces, where a set flag bit becomes 0.
                    If CB_Keep.Checked = True Then
                        F_Keep = "0"
                    Else
                        F_Keep = "1"
                    End If

                    If CB_Hide.Checked = True Then
                        F_Hide = "0"
                    Else
                        F_Hide = "1"
                    End If

                    If PmtCheckBox.Checked = True Then
                        F_PMT = "0"
                    Else
                        F_PMT = "1"
                    End If

                    ' Flag and PID columns 8 to 17 are rewritten from the form on every apply,
                    ' whether changed or not.
                    SortChannel(0).Row(8) = F_Keep
                    SortChannel(0).Row(9) = F_Hide
                    SortChannel(0).Row(10) = F_PMT
                    SortChannel(0).Row(11) = TB_VideoPid.Text
                    SortChannel(0).Row(12) = TB_AudioPid.Text
                    SortChannel(0).Row(13) = TB_TeletextPid.Text
                    SortChannel(0).Row(14) = TB_PCRPid.Text
                    SortChannel(0).Row(15) = TB_AC3Pid.Text
                    SortChannel(0).Row(16) = TB_BitstreamDelay.Text
                    SortChannel(0).Row(17) = TB_PCMDelay.Text
                    Dim NewServiceID As Integer
                    ' The ID is converted before the comparison, so non-numeric text fails here
                    ' even when it is unchanged.
                    NewServiceID = CInt(TB_ServiceID.Text)
                    If OldServiceID <> TB_ServiceID.Text Then
                        If BouquetSort.Count > 0 Then
                            ' After the bouquet row gets the new sid, its filter is rebuilt with
                            ' that id so BouquetSort still holds the same row.
                            BouquetSort(0).Row(4) = NewServiceID
                            BouquetSort.RemoveFilter()
                            BouquetSort.Filter = "sid LIKE '" & NewServiceID & "' AND namespace LIKE '" & Fields(1) & "' AND tsid LIKE '" & Fields(2) & "' AND onid LIKE '" & Fields(3) & "'"
                        End If

                        ' Slot 0 of the tag follows the new id so the rebuilt tag matches the row.
                        SortChannel(0).Row(1) = NewServiceID
                        TagParts(0) = NewServiceID
                        RenamePiconFiles("")
                        TB_Reference.Text = NewReference
                        SortChannel.RemoveFilter()
                        ' The service filter is rebuilt with the new id for the same reason,
                        ' because the provider step below still writes through SortChannel(0).
                        SortChannel.Filter = "key LIKE '" & TB_Name.Text.Replace("'", "''") & "' AND service_id LIKE '" & NewServiceID & "' AND namespace LIKE '" & Fields(1) & "' AND transponder_id LIKE '" & Fields(2) & "' AND network_id LIKE '" & Fields(3) & "'"
                    End If
                    ' With an empty showtype, a provider change moves the selection to a
                    ' neighbouring item and marks this one for removal.
                    If OldProvider <> NewProvider Then
                        SortChannel(0).Row(7) = NewProvider
                        If My.Settings.showtype = "" Then
                            If LV_Channel.Items.Count <> 1 Then
                                ' The last item hands the selection to the one above it, and any
                                ' other item to the one below. With a single item no neighbour is
                                ' selected.
                                If LV_Channel.Items.Count - 1 = ItemIndex Then
                                    LV_Channel.Items(ItemIndex - 1).Selected = True
                                Else
                                    LV_Channel.Items(ItemIndex + 1).Selected = True
                                End If
                            End If
                            remove = True
                            Dim ServiceTypes() As String
                            ServiceTypes = My.Settings.servicetypes.Split(",")
                            Dim ok As Boolean = False
                            For t As Integer = 0 To ServiceTypes.Length - 1

                                If ServiceTypes(t) = EditedType Then
                                    ok = True
                                    Exit For
                                End If
                            Next
                            ' The new provider is added to CB_Provider only when the edited type
                            ' is one of the listed service types and the provider is not already
                            ' there.
                            If ok = True Then
                                If CB_Provider.Items.Contains(NewProvider) = False Then
                                    CB_Provider.Items.Add(NewProvider)

                                End If
                            End If
                        End If

                    End If

                    Dim NewTag As String
                    NewTag = ""
                    ' The parts are rejoined with dashes and no trailing separator, so
                    ' {"100","a","b"} becomes "100-a-b".
                    For i As Integer = 0 To TagParts.Length - 1
                        NewTag = NewTag & TagParts(i) & If(i < TagParts.Length - 1, "-", "")
                    Next

                    LV_Channel.Items(ItemIndex).Tag = NewTag
                    If remove = True Then
                        LV_Channel.Items(ItemIndex).Remove()
                    End If
                    ' When the edit emptied the list, the old provider's entry is dropped, the
                    ' first remaining provider is selected, and the list is rebuilt from a fresh
                    ' copy of ChannelData.
                    If LV_Channel.Items.Count = 0 Then
                        CB_Provider.Items.RemoveAt(CB_Provider.FindString(OldProvider))

                        CB_Provider.SelectedIndex = 0
                        ServiceData = ChannelData.Copy
                        ServiceData.CaseSensitive = True
                        RefreshChannels(CB_Provider.SelectedItem)
                    End If

                    ' FileMode.Create replaces the saved XML files. AcceptChanges runs only after
                    ' both writes, and ServiceData is then recopied from the saved state.
                    Dim ServiceStream As IO.FileStream = New IO.FileStream(My.Settings.lastservicefile, IO.FileMode.Create)
                    ChannelData.WriteXml(ServiceStream)
                    ServiceStream.Close()
                    Dim BouquetStream As IO.FileStream = New IO.FileStream(My.Settings.lastbonquetfile, IO.FileMode.Create)
                    BouquetData.WriteXml(BouquetStream)
                    BouquetStream.Close()
                    ChannelData.AcceptChanges()
                    BouquetData.AcceptChanges()
                    ServiceData = ChannelData.Copy
                    ServiceData.CaseSensitive = True
                End If
            Else

                ' In this branch the service key comes from Fields(5) rather than oldName, because
                ' a rename here changes the bouquet row, not the service key.
                SortChannel.RemoveFilter()
                SortChannel.Filter = "key LIKE '" & Fields(5).Replace("&", "%&").Replace("'", "''") & "' AND service_id LIKE '" & Fields(0) & "' AND namespace LIKE '" & Fields(1) & "' AND transponder_id LIKE '" & Fields(2) & "' AND network_id LIKE '" & Fields(3) & "'"
                BouquetSort.RemoveFilter()
                BouquetSort.Filter = "sid LIKE '" & Fields(0) & "' AND namespace LIKE '" & Fields(1) & "' AND tsid LIKE '" & Fields(2) & "' AND onid LIKE '" & Fields(3) & "'"

                Dim ItemIndex As Integer = -1
                If LV_Channel.SelectedIndices.Count > 0 Then
                    ItemIndex = LV_Channel.SelectedIndices(0)
                End If
                Dim TagParts() As String
                ' Unlike the first branch, the item and its tag are read before the row-count
                ' check.
                TagParts = LV_Channel.Items(ItemIndex).Tag.Split("-")
                If SortChannel.Count > 0 Then


                    If oldName <> TB_Name.Text Then
                        LV_Channel.Items(ItemIndex).Text = TB_Name.Text
                        ' Bouquet column 8 holds the display name. In this branch tag slot 7 is
                        ' the name and slot 6 the hex service type.
                        BouquetSort(0).Row(8) = TB_Name.Text
                        TagParts(7) = TB_Name.Text
                        RenamePiconFiles("Service Renamed")
                    End If

                    If S_ServiceType <> TB_ServiceType.Text Then
                        BouquetSort(0).Row(3) = LongToHex(CLng(TB_ServiceType.Text))

                        S_ServiceType = TB_ServiceType.Text
                        TagParts(6) = LongToHex(CLng(TB_ServiceType.Text))
                        Dim ServiceTypeList() As String
                        ServiceTypeList = My.Settings.servicetypes.Split(",")
                        Dim match As Boolean = False
                        For s As Integer = 0 To ServiceTypeList.Length - 1
                            If ServiceTypeList(s) = TB_ServiceType.Text Then
                                match = True
                                Exit For
                            End If
                        Next

                        If match = False Then remove = True
                        RenamePiconFiles("")
                    End If
                    If S_ServiceIndex <> TB_ServiceIndex.Text Then
                        BouquetSort(0).Row(1) = TB_ServiceIndex.Text
                        SortChannel(0).Row(6) = TB_ServiceIndex.Text
                    End If

                    If CB_Keep.Checked = True Then
                        F_Keep = "0"
                    Else
                        F_Keep = "1"
                    End If

                    If CB_Hide.Checked = True Then
                        F_Hide = "0"
                    Else
                        F_Hide = "1"
                    End If

                    If PmtCheckBox.Checked = True Then
                        F_PMT = "0"
                    Else
                        F_PMT = "1"
                    End If

                    SortChannel(0).Row(8) = F_Keep
                    SortChannel(0).Row(9) = F_Hide
                    SortChannel(0).Row(10) = F_PMT
                    SortChannel(0).Row(11) = TB_VideoPid.Text
                    SortChannel(0).Row(12) = TB_AudioPid.Text
                    SortChannel(0).Row(13) = TB_TeletextPid.Text
                    SortChannel(0).Row(14) = TB_PCRPid.Text
                    SortChannel(0).Row(15) = TB_AC3Pid.Text
                    SortChannel(0).Row(16) = TB_BitstreamDelay.Text
                    SortChannel(0).Row(17) = TB_PCMDelay.Text
                    Dim NewServiceID As Integer
                    NewServiceID = CInt(TB_ServiceID.Text)
                    If OldServiceID <> TB_ServiceID.Text Then
                        If BouquetSort.Count > 0 Then
                            BouquetSort(0).Row(4) = NewServiceID
                            BouquetSort.RemoveFilter()
                            BouquetSort.Filter = "sid LIKE '" & NewServiceID & "' AND namespace LIKE '" & Fields(1) & "' AND tsid LIKE '" & Fields(2) & "' AND onid LIKE '" & Fields(3) & "'"
                        End If
                        SortChannel(0).Row(1) = NewServiceID
                        TagParts(0) = NewServiceID
                        RenamePiconFiles("")
                        TB_Reference.Text = NewReference
                        SortChannel.RemoveFilter()
                        ' The key stays Fields(5) because this branch never rewrites the service
                        ' key.
                        SortChannel.Filter = "key LIKE '" & Fields(5).Replace("'", "''") & "' AND service_id LIKE '" & NewServiceID & "' AND namespace LIKE '" & Fields(1) & "' AND transponder_id LIKE '" & Fields(2) & "' AND network_id LIKE '" & Fields(3) & "'"

                    End If
                    If OldProvider <> NewProvider Then
                        SortChannel(0).Row(7) = NewProvider
                        If My.Settings.showtype = "" Then
                            If LV_Channel.Items.Count <> 1 Then
                                If LV_Channel.Items.Count - 1 = ItemIndex Then
                                    LV_Channel.Items(ItemIndex - 1).Selected = True
                                Else
                                    LV_Channel.Items(ItemIndex + 1).Selected = True
                                End If
                            End If
                            remove = True
                            Dim ServiceTypes() As String
                            ServiceTypes = My.Settings.servicetypes.Split(",")
                            Dim ok As Boolean = False
                            For t As Integer = 0 To ServiceTypes.Length - 1

                                If ServiceTypes(t) = EditedType Then
                                    ok = True
                                    Exit For
                                End If
                            Next
                            If ok = True Then
                                If CB_Provider.Items.Contains(NewProvider) = False Then
                                    CB_Provider.Items.Add(NewProvider)

                                End If
                            End If
                        End If


                    End If

                    ' Here the empty-list check runs before the tag is rewritten.
                    If LV_Channel.Items.Count = 0 Then
                        CB_Provider.Items.RemoveAt(CB_Provider.FindString(OldProvider))

                        CB_Provider.SelectedIndex = 0
                        ServiceData = ChannelData.Copy
                        ServiceData.CaseSensitive = True
                        RefreshChannels(CB_Provider.SelectedItem)
                    End If
                    Dim NewTag As String
                    NewTag = ""
                    For i As Integer = 0 To TagParts.Length - 1
                        NewTag = NewTag & TagParts(i) & If(i < TagParts.Length - 1, "-", "")
                    Next

                    LV_Channel.Items(ItemIndex).Tag = NewTag


                    Dim ServiceStream As IO.FileStream = New IO.FileStream(My.Settings.lastservicefile, IO.FileMode.Create)
                    ChannelData.WriteXml(ServiceStream)
                    ServiceStream.Close()
                    Dim BouquetStream As IO.FileStream = New IO.FileStream(My.Settings.lastbonquetfile, IO.FileMode.Create)
                    BouquetData.WriteXml(BouquetStream)
                    BouquetStream.Close()
                    ChannelData.AcceptChanges()
                    BouquetData.AcceptChanges()
                    ServiceData = ChannelData.Copy
                    ServiceData.CaseSensitive = True

                End If

                ' Deselecting and then reselecting the item raises the ListView selection events
                ' again, so selection handlers rerun for the edited item.
                LV_Channel.Items(ItemIndex).Selected = False
                LV_Channel.Items(ItemIndex).Selected = True
            End If
        Catch ex As Exception
            ' WriteErrorLog receives the full exception text; the user sees only the localized
            ' "Edit Service Failed" caption.
            WriteErrorLog("", ex.ToString)
            MsgBox(Language.GetString(""), MsgBoxStyle.Critical, Language.GetString("Edit Service Failed"))
        End Try


    End Sub

End Class
