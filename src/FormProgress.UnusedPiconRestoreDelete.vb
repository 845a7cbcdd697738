Imports System.IO

Partial Public Class FormProgress
    Inherits System.Windows.Forms.Form

    Public Sub RestoreUnusedPicons(ByVal ticket As String, ByVal category As String)
        Try
            Dim dif As String = 0
            _processedCount = 0
            LanguageString = Language.GetString("700_PROG4")
            LanguageString = LanguageString.Replace("33TICKET33", ticket)
            My.Forms.FormLog.TB_Log.Text += "" + vbCrLf
            My.Forms.FormLog.TB_Log.Text += LanguageString + "103_LOG" + category + "104_LOG" + vbCrLf
            My.Forms.FormLog.TB_Log.Text += "" + vbCrLf

            P_Status.Value = 0

            Dim Path1 = My.Settings.piconpath + "]" + ticket + "]" + category + "]"
            Dim Path2 = My.Settings.piconpath + "]" + ticket + "" + category + "]"

            If Not Directory.Exists(Path2) Then Directory.CreateDirectory(Path2)

            P_Status.Maximum = Directory.GetFiles(Path2, "*.*", SearchOption.AllDirectories).Length
            For Each sourceFile As String In Directory.GetFiles(Path2, "*.*", SearchOption.AllDirectories)
                LanguageString = Language.GetString("700_PROG4")
                LanguageString = LanguageString.Replace("33TICKET33", ticket)
                Me.Text = LanguageString + "103_LOG" + category + "702_LOG" & Math.Round(_processedCount / P_Status.Maximum * 100, 0) & "%"
                Select Case category
                    Case "31GUI_TAG"
                        Dim fileName As String = sourceFile
                        fileName = fileName.Replace(Path1, "")
                        fileName = fileName.Replace("72PATH_IMAGE", "")
                        fileName = fileName.Replace("]", ".")
                        fileName = fileName.Replace("&", "%26")
                        Dim dln As String = sourceFile
                        dln = dln.Replace(Path2, "")
                        LB_Details.Text = Language.GetString("703_PROG") + " " + dln
                        LB_Status.Text = _processedCount + 1 & " ITEMS_OF " & P_Status.Maximum
                        If Not Directory.Exists(IO.Path.GetDirectoryName(Path1 + dln)) Then
                            Directory.CreateDirectory(IO.Path.GetDirectoryName(Path1 + dln))
                        End If
                        File.Copy(sourceFile, Path1 + dln, True)
                        File.Delete(sourceFile)
                        If Directory.GetFileSystemEntries(IO.Path.GetDirectoryName(sourceFile)).Length = 0 Then
                            If IO.Path.GetDirectoryName(sourceFile) + "]" = Path2 Then
                            Else
                                Directory.Delete(IO.Path.GetDirectoryName(sourceFile))
                            End If
                        End If


                        LanguageString = Language.GetString("910_LOG_73")
                        LanguageString = LanguageString.Replace("44PARAMETER44", dln)

                        My.Forms.FormLog.TB_Log.Text += LanguageString + "" + vbCrLf
                        dif = dif + 1
                    Case "32CAT_TAG"
                        Dim tmp As String = sourceFile
                        Dim config = sourceFile
                        Dim split As String() = config.Split("_")

                        Dim dln As String = sourceFile
                        dln = dln.Replace(Path2, "")

                        LB_Details.Text = Language.GetString("703_PROG") + " " + dln
                        LB_Status.Text = _processedCount + 1 & " ITEMS_OF " & P_Status.Maximum

                        If Not Directory.Exists(IO.Path.GetDirectoryName(Path1 + dln)) Then
                            Directory.CreateDirectory(IO.Path.GetDirectoryName(Path1 + dln))
                        End If
                        File.Copy(sourceFile, Path1 + dln, True)
                        File.Delete(sourceFile)
                        If Directory.GetFileSystemEntries(IO.Path.GetDirectoryName(sourceFile)).Length = 0 Then
                            If IO.Path.GetDirectoryName(sourceFile) + "]" = Path2 Then
                            Else
                                Directory.Delete(IO.Path.GetDirectoryName(sourceFile))
                            End If
                        End If

                        LanguageString = Language.GetString("910_LOG_73")
                        LanguageString = LanguageString.Replace("44PARAMETER44", dln)

                        My.Forms.FormLog.TB_Log.Text += LanguageString + "" + vbCrLf
                        dif = dif + 1
                End Select
                P_Status.PerformStep()
                Application.DoEvents()

                _processedCount = _processedCount + 1
            Next
            If dif > 0 Then
                My.Forms.FormLog.TB_Log.Text += "" + vbCrLf
                LanguageString = Language.GetString("905_LOG_69")
                LanguageString = LanguageString.Replace("33TICKET33", dif)
                My.Forms.FormLog.TB_Log.Text += LanguageString + "" + vbCrLf
                My.Forms.FormLog.TB_Log.Text += "" + vbCrLf
            Else
                LanguageString = Language.GetString("91_LOG_74")
                My.Forms.FormLog.TB_Log.Text += LanguageString + "" + vbCrLf
                My.Forms.FormLog.TB_Log.Text += "" + vbCrLf
            End If
        Catch ex As Exception
            My.Forms.FormMain.WriteErrorLog("Error", ex.ToString)
            MsgBox(Language.GetString("740_MSG2"), MsgBoxStyle.Critical, Language.GetString("5ERROR_NAME"))
        End Try
    End Sub

    Public Sub DeleteUnusedPicons(ByVal ticket As String, ByVal category As String)
        Try
            Dim dif As String = 0
            _processedCount = 0
            LanguageString = Language.GetString("700_PROG4")
            LanguageString = LanguageString.Replace("33TICKET33", ticket)
            My.Forms.FormLog.TB_Log.Text += "" + vbCrLf
            My.Forms.FormLog.TB_Log.Text += LanguageString + "103_LOG" + category + "104_LOG" + vbCrLf
            My.Forms.FormLog.TB_Log.Text += "" + vbCrLf

            P_Status.Value = 0

            Dim Path1 = My.Settings.piconpath + "]" + ticket + "]" + category + "]"
            Dim Path2 = My.Settings.piconpath + "]" + ticket + "" + category + "]"

            If Not Directory.Exists(Path2) Then
                Directory.CreateDirectory(Path2)
            End If

            P_Status.Maximum = Directory.GetFiles(Path2, "*.*", SearchOption.AllDirectories).Length
            For Each sourceFile As String In Directory.GetFiles(Path2, "*.*", SearchOption.AllDirectories)
                LanguageString = Language.GetString("700_PROG4")
                LanguageString = LanguageString.Replace("33TICKET33", ticket)
                Me.Text = LanguageString + "103_LOG" + category + "702_LOG" & Math.Round(_processedCount / P_Status.Maximum * 100, 0) & "%"
                Dim dln As String = sourceFile
                dln = dln.Replace(Path2, "")
                LB_Details.Text = Language.GetString("703_PROG") + " " + dln
                LB_Status.Text = _processedCount + 1 & " ITEMS_OF " & P_Status.Maximum
                File.Delete(sourceFile)
                LanguageString = Language.GetString("910_LOG_73")
                LanguageString = LanguageString.Replace("44PARAMETER44", dln)

                My.Forms.FormLog.TB_Log.Text += LanguageString + "" + vbCrLf
                dif = dif + 1
                P_Status.PerformStep()
                Application.DoEvents()
                _processedCount = _processedCount + 1
            Next
            If dif > 0 Then
                My.Forms.FormLog.TB_Log.Text += "" + vbCrLf
                LanguageString = Language.GetString("905_LOG_69")
                LanguageString = LanguageString.Replace("33TICKET33", dif)
                My.Forms.FormLog.TB_Log.Text += LanguageString + "" + vbCrLf
                My.Forms.FormLog.TB_Log.Text += "" + vbCrLf
            Else
                LanguageString = Language.GetString("91_LOG_74")
                My.Forms.FormLog.TB_Log.Text += LanguageString + "" + vbCrLf
                My.Forms.FormLog.TB_Log.Text += "" + vbCrLf
            End If
        Catch ex As Exception
            My.Forms.FormMain.WriteErrorLog("Error", ex.ToString)
            MsgBox(Language.GetString("740_MSG2"), MsgBoxStyle.Critical, Language.GetString("5ERROR_NAME"))
        End Try
    End Sub


End Class
