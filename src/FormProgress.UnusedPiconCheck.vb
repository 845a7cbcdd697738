Partial Public Class FormProgress
    Inherits System.Windows.Forms.Form

#Region "Deklarationen"
#End Region
#Region "Functions"
    Private _processedCount As Integer
    Sub MoveUnusedPiconsAside(ByVal Data_Type As String, ByVal Data_Provider As String)
        Try
            Dim Doublecount As Integer = 0
            _processedCount = 0
            If My.Settings.showtype = "" Then
                Dim count As Integer
                For count = 0 To CheckData.Tables.Count - 1
                    If CheckData.Tables(count).TableName = "" Then
                        CheckBindData.DataSource = CheckData.Tables(count)
                    End If
                Next
                LanguageString = Language.GetString("Copy_Picon")
                LanguageString = LanguageString.Replace("'1'", Data_Type)
                FormLog.TB_Log.Text &= vbCrLf
                FormLog.TB_Log.Text &= LanguageString & " From: " & Data_Provider & " to Folder Conrifm ..."
                FormLog.TB_Log.Text &= vbCrLf
                P_Status.Value = 0
                Dim reply2 As String = My.Settings.piconpath & "\" & Data_Type & "\" & Data_Provider & "\"
                Dim Comfirmpath As String = My.Settings.piconpath & "\" & Data_Type & "" & Data_Provider & "\"
                If Not System.IO.Directory.Exists(Comfirmpath) Then
                    System.IO.Directory.CreateDirectory(Comfirmpath)
                End If
                P_Status.Maximum = System.IO.Directory.GetFiles(reply2, "*.png", System.IO.SearchOption.AllDirectories).Length
                For Each taskFilename As String In System.IO.Directory.GetFiles(reply2, "*.png", System.IO.SearchOption.AllDirectories)
                    LanguageString = Language.GetString("Copy_Picon")
                    LanguageString = LanguageString.Replace("'1'", Data_Type)
                    Text = LanguageString + " for : " & Data_Provider & " - Status: " & Math.Round((_processedCount / P_Status.Maximum * 100), 0) & " %"
                    If Data_Provider = "LCN" Then
                        Dim BackFilename As String = taskFilename
                        BackFilename = BackFilename.Replace(reply2, "")
                        BackFilename = BackFilename.Replace("\Conrifm\", "")
                        BackFilename = BackFilename.Replace("]", ".")
                        BackFilename = BackFilename.Replace("&", "%26").Replace("'", "''")
                        Dim task As String = taskFilename
                        task = task.Replace(reply2, "")
                        LB_Details.Text = Language.GetString("Copytask") & "!" & task
                        LB_Status.Text = _processedCount + 1 & "/" & P_Status.Maximum
                        CheckBindData.Filter = "0 LIKE '%" & BackFilename & "%'"
                        Select Case CheckBindData.Count
                            Case 0
                                If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(Comfirmpath & task)) Then
                                Else
                                    System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(Comfirmpath & task))
                                End If
                                System.IO.File.Copy(taskFilename, Comfirmpath & task, True)
                                System.IO.File.Delete(taskFilename)
                                If System.IO.Directory.GetFileSystemEntries(System.IO.Path.GetDirectoryName(taskFilename)).Length = 0 Then
                                    If System.IO.Path.GetDirectoryName(taskFilename) & "\" <> reply2 Then
                                        System.IO.Directory.Delete(System.IO.Path.GetDirectoryName(taskFilename))
                                    End If
                                End If
                                LanguageString = Language.GetString("Copy_Picon_Result")
                                LanguageString = LanguageString.Replace("'2'", task)
                                FormLog.TB_Log.Text &= LanguageString & vbCrLf
                                Doublecount += 1
                            Case Else

                        End Select
                    ElseIf Data_Provider = "Comfirm" Then
                        Dim BackFilename As String = taskFilename
                        Dim BackFilename2() As String = System.IO.Path.GetFileName(taskFilename).Split("_")
                        Dim task As String = taskFilename
                        task = task.Replace(reply2, "")
                        LB_Details.Text = Language.GetString("Copytask") & "!" & task
                        LB_Status.Text = _processedCount + 1 & "/" & P_Status.Maximum
                        Select Case BackFilename2.Length
                            Case "10"
                                CheckBindData.Filter = "" & ParseHexString(BackFilename2(3)) & "" & ParseHexString(BackFilename2(4)) & "" & ParseHexString(BackFilename2(5)) & "" & ParseHexString(BackFilename2(6)) & "" & ParseHexString(BackFilename2(2)) & "&"
                                Select Case CheckBindData.Count
                                    Case 0
                                        If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(Comfirmpath & task)) Then
                                        Else
                                            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(Comfirmpath & task))
                                        End If
                                        System.IO.File.Copy(taskFilename, Comfirmpath & task, True)
                                        System.IO.File.Delete(taskFilename)
                                        If System.IO.Directory.GetFileSystemEntries(System.IO.Path.GetDirectoryName(taskFilename)).Length = 0 Then
                                            If System.IO.Path.GetDirectoryName(taskFilename) & "\" <> reply2 Then
                                                System.IO.Directory.Delete(System.IO.Path.GetDirectoryName(taskFilename))
                                            End If
                                        End If
                                        LanguageString = Language.GetString("Copy_Picon_Result")
                                        LanguageString = LanguageString.Replace("'2'", task)
                                        FormLog.TB_Log.Text &= LanguageString & vbCrLf
                                        Doublecount += 1
                                    Case Else

                                End Select
                            Case Else
                                System.IO.File.Delete(taskFilename)
                                If System.IO.Directory.GetFileSystemEntries(System.IO.Path.GetDirectoryName(taskFilename)).Length = 0 Then
                                    If System.IO.Path.GetDirectoryName(taskFilename) & "\" <> reply2 Then
                                        System.IO.Directory.Delete(System.IO.Path.GetDirectoryName(taskFilename))
                                    End If
                                End If
                                LanguageString = Language.GetString("Delete_Double_Result")
                                LanguageString = LanguageString.Replace("'2'", task)
                                FormLog.TB_Log.Text &= LanguageString & vbCrLf
                                Doublecount += 1
                        End Select
                    End If
                    P_Status.PerformStep()
                    System.Windows.Forms.Application.DoEvents()
                    _processedCount = _processedCount + 1
                Next
            ElseIf My.Settings.showtype = "" Then
                Dim count As Integer
                For count = 0 To CheckData.Tables.Count - 1
                    If CheckData.Tables(count).TableName = "" Then
                        CheckBindData.DataSource = CheckData.Tables(count)
                    End If
                Next
                For count = 0 To CheckBouquetData.Tables.Count - 1
                    If CheckBouquetData.Tables(count).TableName = "" Then
                        BouquetCheckBindData.DataSource = CheckBouquetData.Tables(count)
                    End If
                Next
                LanguageString = Language.GetString("Copy_Picon")
                LanguageString = LanguageString.Replace("'1'", Data_Type)
                FormLog.TB_Log.Text &= vbCrLf
                FormLog.TB_Log.Text &= LanguageString & " From: " & Data_Provider & " to Folder Conrifm ..."
                FormLog.TB_Log.Text &= vbCrLf
                P_Status.Value = 0
                Dim reply As String = My.Settings.piconpath & "\" & Data_Type & "\" & Data_Provider & "\"
                Dim reply2 As String = My.Settings.piconpath & "\" & Data_Type & "" & Data_Provider & "\"
                'Function druchsuchen
                P_Status.Maximum = System.IO.Directory.GetFiles(reply, "*.png", System.IO.SearchOption.AllDirectories).Length
                For Each taskFilename As String In System.IO.Directory.GetFiles(reply, "*.png", System.IO.SearchOption.AllDirectories)
                    LanguageString = Language.GetString("Copy_Picon")
                    LanguageString = LanguageString.Replace("'1'", Data_Type)
                    Text = LanguageString + " for : " & Data_Provider & " - Status: " & Math.Round((_processedCount / P_Status.Maximum * 100), 0) & " %"
                    If Data_Provider = "LCN" Then
                        Dim BackFilename As String = taskFilename
                        BackFilename = BackFilename.Replace(reply, "")
                        BackFilename = BackFilename.Replace("\Conrifm\", "")
                        BackFilename = BackFilename.Replace("]", ".")
                        BackFilename = BackFilename.Replace("&", "%26").Replace("'", "''")
                        Dim task As String = taskFilename
                        task = task.Replace(reply, "")
                        LB_Details.Text = Language.GetString("Copytask") & "!" & task
                        LB_Status.Text = _processedCount + 1 & "/" & P_Status.Maximum
                        BouquetCheckBindData.Filter = "" & BackFilename & "&"
                        Select Case BouquetCheckBindData.Count
                            Case 0
                                CheckBindData.Filter = "0 LIKE '%" & BackFilename & "%'"
                                If CheckBindData.Count > 0 Then
                                    BouquetCheckBindData.Filter = "" & CheckBindData.Item(0).item(1) & "" & CheckBindData.Item(0).item(3) & "" & CheckBindData.Item(0).item(4) & "&"
                                    If BouquetCheckBindData.Count = 0 Then
                                        If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(reply2 & task)) Then
                                        Else
                                            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(reply2 & task))
                                        End If
                                        System.IO.File.Copy(taskFilename, reply2 & task, True)
                                        System.IO.File.Delete(taskFilename)
                                        If System.IO.Directory.GetFileSystemEntries(System.IO.Path.GetDirectoryName(taskFilename)).Length = 0 Then
                                            If System.IO.Path.GetDirectoryName(taskFilename) & "\" <> reply Then
                                                System.IO.Directory.Delete(System.IO.Path.GetDirectoryName(taskFilename))
                                            End If
                                        End If
                                        LanguageString = Language.GetString("Copy_Picon_Result")
                                        LanguageString = LanguageString.Replace("'2'", task)
                                        FormLog.TB_Log.Text &= LanguageString & vbCrLf
                                        Doublecount += 1
                                    End If
                                Else
                                    If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(reply2 & task)) Then
                                    Else
                                        System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(reply2 & task))
                                    End If
                                    System.IO.File.Copy(taskFilename, reply2 & task, True)
                                    System.IO.File.Delete(taskFilename)
                                    If System.IO.Directory.GetFileSystemEntries(System.IO.Path.GetDirectoryName(taskFilename)).Length = 0 Then
                                        If System.IO.Path.GetDirectoryName(taskFilename) & "\" <> reply Then
                                            System.IO.Directory.Delete(System.IO.Path.GetDirectoryName(taskFilename))
                                        End If
                                    End If
                                    LanguageString = Language.GetString("Copy_Picon_Result")
                                    LanguageString = LanguageString.Replace("'2'", task)
                                    FormLog.TB_Log.Text &= LanguageString & vbCrLf
                                    Doublecount += 1
                                End If
                            Case Else

                        End Select
                    ElseIf Data_Provider = "Comfirm" Then
                        Dim BackFilename As String = taskFilename
                        Dim BackFilename2() As String = System.IO.Path.GetFileName(taskFilename).Split("_")
                        Dim task As String = taskFilename
                        task = task.Replace(reply, "")
                        LB_Details.Text = Language.GetString("Copytask") & "!" & task
                        LB_Status.Text = _processedCount + 1 & "/" & P_Status.Maximum
                        Select Case BackFilename2.Length
                            Case "10"
                                BouquetCheckBindData.Filter = "" & ParseHexString(BackFilename2(3)) & "" & ParseHexString(BackFilename2(4)) & "" & ParseHexString(BackFilename2(5)) & "" & ParseHexString(BackFilename2(6)) & "" & BackFilename2(2) & "&"
                                Select Case BouquetCheckBindData.Count
                                    Case 0
                                        If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(reply2 & task)) Then
                                        Else
                                            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(reply2 & task))
                                        End If
                                        System.IO.File.Copy(taskFilename, reply2 & task, True)
                                        System.IO.File.Delete(taskFilename)
                                        If System.IO.Directory.GetFileSystemEntries(System.IO.Path.GetDirectoryName(taskFilename)).Length = 0 Then
                                            If System.IO.Path.GetDirectoryName(taskFilename) & "\" <> reply Then
                                                System.IO.Directory.Delete(System.IO.Path.GetDirectoryName(taskFilename))
                                            End If
                                        End If
                                        LanguageString = Language.GetString("Copy_Picon_Result")
                                        LanguageString = LanguageString.Replace("'2'", task)
                                        FormLog.TB_Log.Text &= LanguageString & vbCrLf
                                        Doublecount += 1
                                    Case Else

                                End Select
                            Case Else
                                System.IO.File.Delete(taskFilename)
                                If System.IO.Directory.GetFileSystemEntries(System.IO.Path.GetDirectoryName(taskFilename)).Length = 0 Then
                                    If System.IO.Path.GetDirectoryName(taskFilename) & "\" <> reply Then
                                        System.IO.Directory.Delete(System.IO.Path.GetDirectoryName(taskFilename))
                                    End If
                                End If
                                LanguageString = Language.GetString("Delete_Double_Result")
                                LanguageString = LanguageString.Replace("'2'", task)
                                FormLog.TB_Log.Text &= LanguageString & vbCrLf
                                Doublecount += 1
                        End Select
                    End If
                    P_Status.PerformStep()
                    System.Windows.Forms.Application.DoEvents()
                    _processedCount = _processedCount + 1
                Next
            End If
            If Doublecount > 0 Then
                FormLog.TB_Log.Text &= vbCrLf
                LanguageString = Language.GetString("Status_Bouquet_Ok")
                LanguageString = LanguageString.Replace("'1'", Doublecount)
                FormLog.TB_Log.Text &= LanguageString & vbCrLf
                FormLog.TB_Log.Text &= vbCrLf
            Else
                LanguageString = Language.GetString("Status_Bouquet_Nothing")
                FormLog.TB_Log.Text &= LanguageString & vbCrLf
                FormLog.TB_Log.Text &= vbCrLf
            End If
        Catch ex As Exception
            FormMain.WriteErrorLog("Sub SlimCopy", ex.ToString)
            MsgBox(Language.GetString("Copy_Error"), MsgBoxStyle.Critical, Language.GetString("Warning_Error"))
        End Try
    End Sub

#End Region
End Class
