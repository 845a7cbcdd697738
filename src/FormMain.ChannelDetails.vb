Imports System.Text
Imports System.Drawing.Drawing2D
Partial Public Class FormMain
    Inherits Form

    ''' <summary>
    ''' Finds the channel row for a list entry and copies its columns into the form's S_, F_ and P_
    ''' fields, then finds its transponder row and copies those columns into the T_ fields. itemTag
    ''' is split on commas, and Parts(0) to Parts(4) always enter the channel filter. The showtype
    ''' setting decides whether the name comes from itemName or from Parts(5), with Parts(6) and
    ''' Parts(7) also read. The transponder search stops at the first listed table with a matching
    ''' row, so earlier names take priority.
    ''' </summary>
    Public Sub LoadChannel(ByVal itemName As String, ByVal itemTag As String)
        Try
            ' Parts needs at least five elements for the first branch and eight for the second; a
            ' shorter tag throws IndexOutOfRangeException, which the Catch logs and reports.
            Dim Parts() As String = itemTag.Split(",")

            ' With no table of the decoded name, SortChannel keeps whatever source it had before.
            For Tab As Integer = 0 To ChannelData.Tables.Count - 1
                If ChannelData.Tables.Item(Tab).TableName = StringDecoder.Decode("") Then

                    SortChannel.DataSource = ChannelData.Tables.Item(Tab)

                End If
            Next

            For Ta As Integer = 0 To BouquetData.Tables.Count - 1
                ' BouquetSort is pointed at its table here but is not filtered or read later in
                ' this method.
                If BouquetData.Tables.Item(Ta).TableName = StringDecoder.Decode("") Then

                    BouquetSort.DataSource = BouquetData.Tables.Item(Ta)

                End If
            Next
            ' The setting chooses how the channel row is found. The first branch matches on
            ' itemName and reads the name from the row; the second matches on Parts(5) and takes
            ' the name and service type from the tag.
            If My.Settings.showtype = StringDecoder.Decode("") Then
                ' Single quotes in itemName are doubled so the value stays inside its quoted
                ' filter literal, so O'Brien becomes O''Brien; Parts(0) to Parts(4) are inserted
                ' unchanged.
                SortChannel.Filter = StringDecoder.Decode("hŤɩͦпԦ") & itemName.Replace("'", "''") & StringDecoder.Decode("") & Parts(0) & StringDecoder.Decode("") & Parts(1) & StringDecoder.Decode("") & Parts(2) & StringDecoder.Decode("") & Parts(3) & StringDecoder.Decode("") & Parts(4) & StringDecoder.Decode("&")
                ' Only the first matching row is read; with no match, every S_, F_ and P_ field
                ' keeps its value from the previous call.
                If SortChannel.Count > 0 Then

                    ' CallByName reads, late bound, the row member named by the decoded string,
                    ' passing the column number as its argument; this branch uses numbers 0 to 17,
                    ' one per field.
                    S_Provider = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 7)
                    S_Name = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 0)
                    S_ServiceID = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 1)
                    S_Namespace = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 2)
                    S_TransponderID = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 3)
                    S_NetworkID = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 4)
                    S_ServiceType = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 5)
                    S_ServiceIndex = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 6)
                    S_Provider = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 7)

                    ' The five service values are joined with the decoded separator, with the
                    ' namespace first passed through CLng and LongToHex. The result is split on
                    ' ":" and BuildReferenceKey receives the array. A namespace that CLng cannot
                    ' convert throws into the Catch.
                    S_Reference = BuildReferenceKey((S_ServiceType & StringDecoder.Decode(";") & S_ServiceID & StringDecoder.Decode(";") & S_TransponderID & StringDecoder.Decode(";") & S_NetworkID & StringDecoder.Decode(";") & LongToHex(CLng(S_Namespace))).Split(":"))
                    ' In both branches the F_ fields take columns 8 to 10 and the P_ fields take
                    ' columns 11 to 17.
                    F_Keep = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 8)
                    F_Hide = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 9)
                    F_PMT = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 10)
                    P_Video = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 11)
                    P_Audio = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 12)
                    P_Teletext = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 13)
                    P_PCR = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 14)
                    P_AC3 = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 15)
                    P_Bitstream = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 16)
                    P_PCMDelay = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 17)
                End If
            Else
                ' The decoded substitution runs before quote doubling, so the doubling also covers
                ' any text the substitution produced.
                SortChannel.Filter = StringDecoder.Decode("hŤɩͦпԦ") & Parts(5).Replace(StringDecoder.Decode("&"), StringDecoder.Decode("%Ħ")).Replace("'", "''") & StringDecoder.Decode("") & Parts(0) & StringDecoder.Decode("") & Parts(1) & StringDecoder.Decode("") & Parts(2) & StringDecoder.Decode("") & Parts(3) & StringDecoder.Decode("") & Parts(4) & StringDecoder.Decode("&")
                If SortChannel.Count > 0 Then

                    S_Provider = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 7)
                    ' A non-empty Parts(7) overrides the shown name; otherwise itemName is used,
                    ' and column 0 of the row is not read in this branch.
                    If Parts(7) <> StringDecoder.Decode("") Then
                        S_Name = Parts(7)
                    Else
                        S_Name = itemName
                    End If

                    ' Columns 1 to 4, 6 and 7 are read as in the first branch; columns 0 and 5
                    ' come from the tag instead.
                    S_ServiceID = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 1)
                    S_Namespace = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 2)
                    S_TransponderID = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 3)
                    S_NetworkID = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 4)
                    S_ServiceIndex = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 6)
                    S_Provider = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 7)

                    ' P_SubChannel is hidden only when Parts(4) equals what HexToLong returns for
                    ' Parts(6). The same value becomes S_ServiceType just below, replacing column
                    ' 5 of the row, which this branch never reads.
                    If Parts(4) = HexToLong(Parts(6)) Then
                        P_SubChannel.Visible = False
                    Else
                        P_SubChannel.Visible = True
                    End If

                    ' CStr turns the HexToLong result into text so S_ServiceType joins the
                    ' reference string below like the other fields.
                    S_ServiceType = CStr(HexToLong(Parts(6)))
                    S_Reference = BuildReferenceKey((S_ServiceType & StringDecoder.Decode(";") & S_ServiceID & StringDecoder.Decode(";") & S_TransponderID & StringDecoder.Decode(";") & S_NetworkID & StringDecoder.Decode(";") & LongToHex(CLng(S_Namespace))).Split(":"))
                    F_Keep = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 8)
                    F_Hide = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 9)
                    F_PMT = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 10)
                    P_Video = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 11)
                    P_Audio = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 12)
                    P_Teletext = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 13)
                    P_PCR = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 14)
                    P_AC3 = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 15)
                    P_Bitstream = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 16)
                    P_PCMDelay = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 17)
                End If
            End If

            ' The decoded string is a comma-separated list of table names; the outer loop follows
            ' its order, so the first name with a matching transponder row wins.
            Dim TableNames() As String = StringDecoder.Decode("").Split(",")

            For Ti As Integer = 0 To TableNames.Length - 1
                ' The inner loop scans every table for each listed name, so a name absent from
                ' ChannelData is simply passed over.
                For Tab As Integer = 0 To ChannelData.Tables.Count - 1
                    If ChannelData.Tables.Item(Tab).TableName = TableNames(Ti) Then
                        SortChannel.RemoveFilter()
                        ' When no listed table yields a match, SortChannel ends on the last listed
                        ' table found, still filtered.
                        SortChannel.DataSource = ChannelData.Tables.Item(Tab)

                        ' The filter uses S_TransponderID and S_Namespace from the channel lookup;
                        ' if that lookup matched nothing, they still hold the previous call's
                        ' values.
                        SortChannel.Filter = StringDecoder.Decode("") & S_TransponderID & StringDecoder.Decode("") & S_Namespace & StringDecoder.Decode("&")
                        If SortChannel.Count > 0 Then

                            ' Columns 0 to 4 are read the same way for every transponder type; the
                            ' remaining columns depend on the type and on FileType.
                            T_TransponderType = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 0)
                            T_Namespace = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 1)
                            T_TransponderID = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 2)
                            T_NetworkID = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 3)
                            T_Frequency = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 4)

                            ' Each of the three type branches selects the matching localized
                            ' C_Type entry, then builds T_Other by joining columns from 5 upward
                            ' with the decoded separator, and FileType decides how many columns. A
                            ' FileType that meets none of the conditions leaves T_Other as it was.
                            If T_TransponderType = StringDecoder.Decode("r") Then
                                ' FindString returns -1 when no entry starts with the localized
                                ' text, and that clears C_Type's selection.
                                C_Type.SelectedIndex = C_Type.FindString(Language.GetString(StringDecoder.Decode("Pţɵ")))
                                ' FileType is compared in order with three decoded literals, and
                                ' the first match decides the column count.
                                If FileType = StringDecoder.Decode("") Then

                                    T_Other = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 5) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 6) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 7) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 8) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 9) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 10)

                                    ' Columns 12 to 15 are appended only when column 11, as text,
                                    ' equals the decoded literal; otherwise T_Other ends after
                                    ' column 10.
                                    If CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 11).ToString() = StringDecoder.Decode("0") Then

                                        T_Other = T_Other & (StringDecoder.Decode(";") &
                                            CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 12) & StringDecoder.Decode(";") &
                                            CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 13) & StringDecoder.Decode(";") &
                                            CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 14) & StringDecoder.Decode(";") &
                                            CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 15))

                                    End If
                                ElseIf FileType = StringDecoder.Decode("") Then

                                    ' Like the branch above but ending at column 9, followed by
                                    ' the same optional columns 12 to 15.
                                    T_Other = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 5) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 6) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 7) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 8) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 9)

                                    If CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 11).ToString() = StringDecoder.Decode("0") Then

                                        T_Other = T_Other & (StringDecoder.Decode(";") &
                                            CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 12) & StringDecoder.Decode(";") &
                                            CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 13) & StringDecoder.Decode(";") &
                                            CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 14) & StringDecoder.Decode(";") &
                                            CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 15))

                                    End If
                                ElseIf FileType = StringDecoder.Decode("") Then

                                    ' Columns 5 to 9 only, with no optional part.
                                    T_Other = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 5) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 6) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 7) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 8) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 9)

                                End If
                            ElseIf T_TransponderType = StringDecoder.Decode("b") Then
                                ' This type uses columns 5 to 9 for the first FileType and columns
                                ' 5 to 8 for the other two.
                                C_Type.SelectedIndex = C_Type.FindString(Language.GetString(StringDecoder.Decode("FťɡͮѤ")))
                                If FileType = StringDecoder.Decode("") Then

                                    T_Other = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 5) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 6) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 7) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 8) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 9)

                                ElseIf FileType = StringDecoder.Decode("") Then

                                    T_Other = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 5) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 6) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 7) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 8)

                                ElseIf FileType = StringDecoder.Decode("") Then

                                    T_Other = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 5) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 6) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 7) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 8)

                                End If
                            ElseIf T_TransponderType = StringDecoder.Decode("u") Then
                                C_Type.SelectedIndex = C_Type.FindString(Language.GetString(StringDecoder.Decode("")))
                                ' This type uses columns 5 to 9, 5 to 13 or 5 to 12, depending on
                                ' FileType.
                                If FileType = StringDecoder.Decode("") Then

                                    T_Other = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 5) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 6) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 7) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 8) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 9)

                                ElseIf FileType = StringDecoder.Decode("") Then

                                    T_Other = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 5) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 6) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 7) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 8) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 9) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 10) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 11) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 12) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 13)

                                ElseIf FileType = StringDecoder.Decode("") Then

                                    T_Other = CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 5) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 6) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 7) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 8) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 9) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 10) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 11) & StringDecoder.Decode(";") &
                                        CallByName(SortChannel.Item(0), StringDecoder.Decode("qŭɶ"), CallType.Get, 12)

                                End If
                            End If
                            ' Returns at the first matching transponder row, so later tables are
                            ' not searched and SortChannel stays filtered on this table.
                            Exit Sub

                        End If
                    End If
                Next

            Next

        Catch ex As Exception
            ' Any failure above, including a short tag or a missing column, is logged and reported
            ' here; fields set before the failure keep their new values.
            WriteErrorLog(StringDecoder.Decode(""), ex.ToString())
            MsgBox(Language.GetString(StringDecoder.Decode("")), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Language.GetString(StringDecoder.Decode("@Ŷɱͭѳ")))
        End Try

    End Sub


End Class
