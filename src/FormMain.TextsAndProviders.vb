Imports System.IO

Partial Class FormMain
    Inherits Form

    ''' <summary>
    ''' SortSource is bound to the "service" table, BouquetSort to the named BouquetData table, and
    ''' SortInfo to the "pop" table of ServiceInfo, all in LoadServices.
    ''' </summary>
    Public SortSource As New BindingSource
    Public BouquetSort As New BindingSource
    Public SortInfo As New BindingSource
    Public SortChannel As New BindingSource

    Private MaxChannels As Integer
    Private WorkingUpdate As Boolean
    Private ComboSelect As Integer
    Private NewProvider As String
    Public Profile As String

    ''' <summary>
    ''' Counts distinct providers added to CB_Provider, not channels. It is reset at the start of
    ''' every LoadServices.
    ''' </summary>
    Private ChannelCount As Integer
    ''' <summary>
    ''' Filter clauses are rebuilt on each LoadServices and joined into TypeFilter.
    ''' </summary>
    Private ServiceTypes As New List(Of String)
    Private TypeFilter As String
    Private FileType As String

    ''' <summary>
    ''' Needs a loaded language. Some keys are literal, others come from StringDecoder.agl.
    ''' </summary>
    Public Sub ApplyMenuTexts()
        MI_Open.Text = Language.GetString(StringDecoder.agl("Kųɧͯ"))
        MI_OpenLocal.Text = Language.GetString(StringDecoder.agl("Iūɠͣѭ"))
        MI_File.Text = Language.GetString(StringDecoder.agl("BŪɮͤ"))
        MI_Save.Text = Language.GetString(StringDecoder.agl("WŢɴͤ"))
        MI_SaveAs.Text = Language.GetString("MI_SaveAs")
        MI_Options.Text = Language.GetString("MI_Options")
        MI_SettingEdit.Text = Language.GetString("MI_SettingEdit")
        MI_SettingImport.Text = Language.GetString("MI_SettingImport")
        MI_SettingExport.Text = Language.GetString("MI_SettingExport")
        MI_SettingDelete.Text = Language.GetString("MI_SettingDelete")
        MI_Close.Text = Language.GetString(StringDecoder.agl("AŻɫ͵"))
        MI_Functions.Text = Language.GetString("MI_Functions")
        MI_Symlinks.Text = Language.GetString("MI_Symlinks")
        MI_CheckSymlinks.Text = Language.GetString("MI_CheckSymlinks")
        MI_OpenLocal.Text = Language.GetString(StringDecoder.agl("Iūɠͣѭ"))
        MI_ImportLocal.Text = Language.GetString(StringDecoder.agl("Iūɠͣѭ"))
        MI_ExportLocal.Text = Language.GetString(StringDecoder.agl("Iūɠͣѭ"))
        MI_SaveAsLocal.Text = Language.GetString(StringDecoder.agl("Iūɠͣѭ"))
        MI_CheckPicons.Text = Language.GetString("MI_CheckPicons")
        MI_ClearPicons.Text = Language.GetString("MI_ClearPicons")
        MI_CheckUnusedPicons.Text = Language.GetString("MI_CheckUnusedPicons")
        MI_RestoreUnusedPicons.Text = Language.GetString("MI_RestoreUnusedPicons")
        MI_DeleteUnusedPicons.Text = Language.GetString("MI_DeleteUnusedPicons")
        MI_CreatePicons.Text = Language.GetString("MI_CreatePicons")
        MI_ExportPicons.Text = Language.GetString("MI_ExportPicons")
        MI_ImportPicons.Text = Language.GetString("MI_ImportPicons")
        MI_ConvertPicons.Text = Language.GetString("MI_ConvertPicons")
        MI_BouquetSort.Text = Language.GetString("MI_BouquetSort")
        MI_FormatChange.Text = Language.GetString("MI_FormatChange")
        MI_Add.Text = Language.GetString("MI_Add")
        MI_AddLink.Text = Language.GetString("MI_AddLink")
        MI_Delete.Text = Language.GetString("MI_Delete")
        MI_Help.Text = Language.GetString(StringDecoder.agl("LŦɮͱ"))
        MI_About.Text = Language.GetString("MI_About")

        ' C_Type gets three entries appended in this order, so their indexes are 0, 1 and 2.
        C_Type.Items.Add(Language.GetString(StringDecoder.agl("FťɡͮѤ")))
        C_Type.Items.Add(Language.GetString(StringDecoder.agl("Pţɵ")))
        C_Type.Items.Add(Language.GetString("Preview"))

        CM_Options.Text = Language.GetString("MI_Options")
        CM_Close.Text = Language.GetString(StringDecoder.agl("AŻɫ͵"))

        TP_Service.Text = Language.GetString("TP_Service")
        TP_Transponder.Text = Language.GetString("TP_Transponder")
        PidsTab.Text = Language.GetString(StringDecoder.agl("SŋɅ"))

        LB_PiconName.Text = Language.GetString(StringDecoder.agl("JŢɯͤ"))
        LB_PiconReference.Text = Language.GetString("LB_Reference")
        LB_Name.Text = Language.GetString(StringDecoder.agl("JŢɯͤ"))
        LB_Reference.Text = Language.GetString("LB_Reference")
        LB_Provider.Text = Language.GetString("LB_Provider")
        LB_ServiceType.Text = Language.GetString("LB_ServiceType")
        LB_ServiceID.Text = Language.GetString("LB_ServiceID")
        LB_ServiceIndex.Text = Language.GetString("LB_ServiceIndex")
        LB_ServiceTypeReference.Text = Language.GetString("LB_ServiceTypeReference")
        LB_Type.Text = Language.GetString(StringDecoder.agl("Pźɲͤ"))

        LB_TransponderID.Text = Language.GetString("LB_TransponderID")
        LB_NetworkID.Text = Language.GetString("LB_NetworkID")
        LB_Namespace.Text = Language.GetString("LB_Namespace")
        LB_Frequency.Text = Language.GetString("LB_Frequency")
        LB_Other.Text = Language.GetString(StringDecoder.agl("JŰɫͧѳ"))

        LB_Video.Text = Language.GetString(StringDecoder.agl("SŭɧͧѮ"))
        LB_Audio.Text = Language.GetString(StringDecoder.agl("DűɧͫѮ"))
        LB_Teletext.Text = Language.GetString("LB_Teletext")
        LB_PCR.Text = Language.GetString(StringDecoder.agl("SŁɓ"))
        Ac3Label.Text = Language.GetString(StringDecoder.agl("BŁȲ"))
        LB_BitstreamDelay.Text = Language.GetString("LB_BitstreamDelay")
        LB_PCMDelay.Text = Language.GetString(StringDecoder.agl("SŁɌ"))

        CB_Hide.Text = Language.GetString("CB_Hide")
        CB_Keep.Text = Language.GetString("CB_Keep")
        PmtCheckBox.Text = Language.GetString(StringDecoder.agl("Kūɓ" & ChrW(&H34F) & "ѕ"))
        B_Save.Text = Language.GetString(StringDecoder.agl("WŢɴͤ"))

        ' With items loaded, the placeholder in the status text is replaced by the item count.
        ' Otherwise the ready text is shown.
        If LV_Channel.Items.Count > 0 Then
            ST_Status.Text = Language.GetString("PiconsImported").Replace(StringDecoder.agl("'ł"), LV_Channel.Items.Count)
        Else
            ST_Status.Text = Language.GetString("Ready")
        End If
    End Sub
    ''' <summary>
    ''' Clears the list, thumbnails and provider combo, then fills the combo with the distinct
    ''' providers of either the service table or the bouquet table. Any exception is logged and
    ''' shown.
    ''' </summary>
    Public Sub LoadServices()
        Try
            IL_MiniPicons.Images.Clear()
            LV_Channel.Clear()
            CB_Provider.Items.Clear()
            ChannelCount = 0
            ServiceTypes.Clear()
            For i = 0 To ServiceInfo.Tables.Count - 1
                If ServiceInfo.Tables(i).TableName = "pop" Then SortInfo.DataSource = ServiceInfo.Tables(i)
            Next
            ' Late-bound call on the first "pop" row with argument 2. An empty table makes
            ' SortInfo(0) throw, which ends in the Catch.
            FileType = CStr(CallByName(SortInfo(0), StringDecoder.agl("qŭɶ"), CallType.Get, 2))
            ' An empty showtype reads the service table; any other value reads the bouquet table.
            Select Case My.Settings.showtype
                Case ""
                    For i = 0 To ServiceData.Tables.Count - 1
                        If ServiceData.Tables(i).TableName = "service" Then SortSource.DataSource = ServiceData.Tables(i)
                    Next
                    If My.Settings.channelfilter Then
                        ' Each comma-separated entry becomes one clause, clauses are joined with a
                        ' separator, and the whole is wrapped in parentheses. The last clause gets
                        ' no trailing separator.
                        TypeFilter = "("
                        Dim FilterStrings() As String = My.Settings.servicetypes.Split(","c)
                        For i = 0 To FilterStrings.Length - 1
                            ServiceTypes.Add("service_type='" & FilterStrings(i) & StringDecoder.agl("&"))
                        Next
                        For i = 0 To ServiceTypes.Count - 1
                            If i = ServiceTypes.Count - 1 Then
                                TypeFilter = TypeFilter & ServiceTypes(i)
                            Else
                                TypeFilter = TypeFilter & ServiceTypes(i) & StringDecoder.agl("$Ōɐ̡")
                            End If
                        Next
                        TypeFilter = TypeFilter & ")"
                        ' The old filter is removed before the new one is set, so filters from
                        ' earlier loads never stack.
                        SortSource.RemoveFilter()
                        SortSource.Filter = TypeFilter
                    Else
                        SortSource.RemoveFilter()
                    End If
                    ST_ProgressBar.Value = 0
                    ' The bar starts at 0 and steps once per row, hence Count-1. An empty source
                    ' leaves Maximum as it was.
                    If SortSource.Count > 0 Then ST_ProgressBar.Maximum = SortSource.Count - 1
                    For i = 0 To SortSource.Count - 1
                        ' Reads the provider with argument 7. Only first occurrences are added, so
                        ' the combo lists distinct providers in first-seen order.
                        Dim Provider As String = CStr(CallByName(SortSource(i), StringDecoder.agl("qŭɶ"), CallType.Get, 7))
                        If CB_Provider.Items.Contains(Provider) = False Then
                            ChannelCount += 1
                            CB_Provider.Items.Add(Provider)
                        End If
                        ST_ProgressBar.PerformStep()
                    Next
                Case Else
                    For i = 0 To BouquetData.Tables.Count - 1
                        If BouquetData.Tables(i).TableName = "-SjǮPGp" Then BouquetSort.DataSource = BouquetData.Tables(i)
                    Next
                    If My.Settings.channelfilter Then
                        TypeFilter = "("
                        Dim FilterStrings() As String = My.Settings.servicetypes.Split(","c)
                        For i = 0 To FilterStrings.Length - 1
                            ' Each decimal setting is converted to hex before comparing, for
                            ' example 25 becomes "19". A non-numeric entry makes CLng throw and
                            ' ends in the Catch.
                            ServiceTypes.Add("type='" & LongToHex(CLng(FilterStrings(i))) & StringDecoder.agl("&"))
                        Next
                        For i = 0 To ServiceTypes.Count - 1
                            If i = ServiceTypes.Count - 1 Then
                                TypeFilter = TypeFilter & ServiceTypes(i)
                            Else
                                TypeFilter = TypeFilter & ServiceTypes(i) & StringDecoder.agl("$Ōɐ̡")
                            End If
                        Next
                        TypeFilter = TypeFilter & ")"
                        BouquetSort.RemoveFilter()
                        BouquetSort.Filter = TypeFilter
                    Else
                        BouquetSort.RemoveFilter()
                    End If
                    ST_ProgressBar.Value = 0
                    If BouquetSort.Count > 0 Then ST_ProgressBar.Maximum = BouquetSort.Count - 1
                    For i = 0 To BouquetSort.Count - 1
                        ' In the bouquet table the provider is read with argument 0 instead of 7.
                        Dim Provider As String = CStr(CallByName(BouquetSort(i), StringDecoder.agl("qŭɶ"), CallType.Get, 0))
                        If CB_Provider.Items.Contains(Provider) = False Then
                            ChannelCount += 1
                            CB_Provider.Items.Add(Provider)
                        End If
                        ST_ProgressBar.PerformStep()
                    Next
            End Select
            ' The placeholder is replaced by the number of distinct providers counted above.
            ST_Status.Text = Language.GetString("ServicesLoaded").Replace(StringDecoder.agl("$ł"), ChannelCount)
        Catch ex As Exception
            ' The full exception text is logged before the error box is shown.
            WriteErrorLog("EXCEPTION", ex.ToString)
            MsgBox(Language.GetString("ServiceFileLoadingError"), MsgBoxStyle.Critical, Language.GetString(StringDecoder.agl("@Ŷɱͭѳ")))
        End Try
    End Sub

End Class
