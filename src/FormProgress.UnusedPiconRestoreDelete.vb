Imports System.IO

Partial Public Class FormProgress
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves every file from the aside folder back into the picon folder under the same relative
    ''' path. This happens only for the two Type values in the Select. Any other Type only steps the
    ''' progress. Each restored file is logged, and the run ends with a count summary or a "nothing"
    ''' message.
    ''' </summary>
    Public Sub RestoreUnusedPicons(ByVal Style As String, ByVal Type As String)
        Try
            ' Declared as String but used as a number. VB's "+" with a numeric operand adds
            ' numerically, so the value goes "0", "1", "2", and so on. The "> 0" test below also
            ' converts it.
            Dim RestoredCount As String = 0
            _processedCount = 0
            LanguageString = Language.GetString("700_PROG4")
            LanguageString = LanguageString.Replace("33TICKET33", Style)
            My.Forms.FormLog.TB_Log.Text += "" + vbCrLf
            My.Forms.FormLog.TB_Log.Text += LanguageString + "103_LOG" + Type + "104_LOG" + vbCrLf
            My.Forms.FormLog.TB_Log.Text += "" + vbCrLf

            P_Status.Value = 0

            ' Both paths use "]" as the joining text. The aside path puts nothing between Style
            ' and Type. For example, piconpath "P", Style "A" and Type "T" give "P]A]T]" and
            ' "P]AT]".
            Dim PiconFolder = My.Settings.piconpath + "]" + Style + "]" + Type + "]"
            Dim AsideFolder = My.Settings.piconpath + "]" + Style + "" + Type + "]"

            ' Created when missing so that GetFiles does not throw. An empty folder yields zero
            ' files and the "nothing" message.
            If Not Directory.Exists(AsideFolder) Then Directory.CreateDirectory(AsideFolder)

            ' Takes every file ("*.*") in all subfolders, not only PNGs, for both the progress
            ' maximum and the loop.
            P_Status.Maximum = Directory.GetFiles(AsideFolder, "*.*", SearchOption.AllDirectories).Length
            For Each sourceFile As String In Directory.GetFiles(AsideFolder, "*.*", SearchOption.AllDirectories)
                LanguageString = Language.GetString("700_PROG4")
                LanguageString = LanguageString.Replace("33TICKET33", Style)
                Me.Text = LanguageString + "103_LOG" + Type + "702_LOG" & Math.Round(_processedCount / P_Status.Maximum * 100, 0) & "%"
                Select Case Type
                    Case "31GUI_TAG"
                        Dim fileName As String = sourceFile
                        fileName = fileName.Replace(PiconFolder, "")
                        fileName = fileName.Replace("72PATH_IMAGE", "")
                        fileName = fileName.Replace("]", ".")
                        fileName = fileName.Replace("&", "%26")
                        Dim RelativeName As String = sourceFile
                        ' Stripping the AsideFolder prefix leaves the path relative to the aside
                        ' root. The restore target is PiconFolder plus that relative path.
                        RelativeName = RelativeName.Replace(AsideFolder, "")
                        LB_Details.Text = Language.GetString("703_PROG") + " " + RelativeName
                        LB_Status.Text = _processedCount + 1 & " ITEMS_OF " & P_Status.Maximum
                        ' Creates any missing target subfolders so the copy keeps the original
                        ' nesting.
                        If Not Directory.Exists(IO.Path.GetDirectoryName(PiconFolder + RelativeName)) Then
                            Directory.CreateDirectory(IO.Path.GetDirectoryName(PiconFolder + RelativeName))
                        End If
                        ' Overwrites any file already at the target, then deletes the aside copy.
                        ' A failed copy throws before the delete runs.
                        File.Copy(sourceFile, PiconFolder + RelativeName, True)
                        File.Delete(sourceFile)
                        ' Removes the file's folder once it is empty, unless it is the aside root.
                        ' "]" is appended so the comparison matches AsideFolder's ending.
                        If Directory.GetFileSystemEntries(IO.Path.GetDirectoryName(sourceFile)).Length = 0 Then
                            If IO.Path.GetDirectoryName(sourceFile) + "]" = AsideFolder Then
                            Else
                                Directory.Delete(IO.Path.GetDirectoryName(sourceFile))
                            End If
                        End If


                        LanguageString = Language.GetString("910_LOG_73")
                        LanguageString = LanguageString.Replace("44PARAMETER44", RelativeName)

                        My.Forms.FormLog.TB_Log.Text += LanguageString + "" + vbCrLf
                        RestoredCount = RestoredCount + 1
                    ' Same move back and folder cleanup as the first case.
                    Case "32CAT_TAG"
                        Dim RelativeName As String = sourceFile
                        RelativeName = RelativeName.Replace(AsideFolder, "")

                        LB_Details.Text = Language.GetString("703_PROG") + " " + RelativeName
                        LB_Status.Text = _processedCount + 1 & " ITEMS_OF " & P_Status.Maximum

                        If Not Directory.Exists(IO.Path.GetDirectoryName(PiconFolder + RelativeName)) Then
                            Directory.CreateDirectory(IO.Path.GetDirectoryName(PiconFolder + RelativeName))
                        End If
                        File.Copy(sourceFile, PiconFolder + RelativeName, True)
                        File.Delete(sourceFile)
                        If Directory.GetFileSystemEntries(IO.Path.GetDirectoryName(sourceFile)).Length = 0 Then
                            If IO.Path.GetDirectoryName(sourceFile) + "]" = AsideFolder Then
                            Else
                                Directory.Delete(IO.Path.GetDirectoryName(sourceFile))
                            End If
                        End If

                        LanguageString = Language.GetString("910_LOG_73")
                        LanguageString = LanguageString.Replace("44PARAMETER44", RelativeName)

                        My.Forms.FormLog.TB_Log.Text += LanguageString + "" + vbCrLf
                        RestoredCount = RestoredCount + 1
                End Select
                P_Status.PerformStep()
                Application.DoEvents()

                _processedCount = _processedCount + 1
            Next
            ' The count replaces the ticket placeholder in the summary. Zero restored files gives
            ' the "nothing" message instead.
            If RestoredCount > 0 Then
                My.Forms.FormLog.TB_Log.Text += "" + vbCrLf
                LanguageString = Language.GetString("905_LOG_69")
                LanguageString = LanguageString.Replace("33TICKET33", RestoredCount)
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

    ''' <summary>
    ''' Permanently deletes every file under the aside folder, whatever the Type, with no copy back
    ''' to the picon folder. Each file is logged, and the run ends with a count summary.
    ''' </summary>
    Public Sub DeleteUnusedPicons(ByVal Style As String, ByVal Type As String)
        Try
            Dim DeletedCount As String = 0
            _processedCount = 0
            LanguageString = Language.GetString("700_PROG4")
            LanguageString = LanguageString.Replace("33TICKET33", Style)
            My.Forms.FormLog.TB_Log.Text += "" + vbCrLf
            My.Forms.FormLog.TB_Log.Text += LanguageString + "103_LOG" + Type + "104_LOG" + vbCrLf
            My.Forms.FormLog.TB_Log.Text += "" + vbCrLf

            P_Status.Value = 0

            Dim PiconFolder = My.Settings.piconpath + "]" + Style + "]" + Type + "]"
            Dim AsideFolder = My.Settings.piconpath + "]" + Style + "" + Type + "]"

            ' Creating a missing aside folder means a fresh style/type pair yields zero files
            ' instead of an exception.
            If Not Directory.Exists(AsideFolder) Then
                Directory.CreateDirectory(AsideFolder)
            End If

            P_Status.Maximum = Directory.GetFiles(AsideFolder, "*.*", SearchOption.AllDirectories).Length
            For Each sourceFile As String In Directory.GetFiles(AsideFolder, "*.*", SearchOption.AllDirectories)
                LanguageString = Language.GetString("700_PROG4")
                LanguageString = LanguageString.Replace("33TICKET33", Style)
                Me.Text = LanguageString + "103_LOG" + Type + "702_LOG" & Math.Round(_processedCount / P_Status.Maximum * 100, 0) & "%"
                Dim RelativeName As String = sourceFile
                RelativeName = RelativeName.Replace(AsideFolder, "")
                LB_Details.Text = Language.GetString("703_PROG") + " " + RelativeName
                LB_Status.Text = _processedCount + 1 & " ITEMS_OF " & P_Status.Maximum
                ' Deletes only the file. Subfolders emptied by this loop are left in place, unlike
                ' in the restore.
                File.Delete(sourceFile)
                LanguageString = Language.GetString("910_LOG_73")
                LanguageString = LanguageString.Replace("44PARAMETER44", RelativeName)

                My.Forms.FormLog.TB_Log.Text += LanguageString + "" + vbCrLf
                ' Same string-held counter as in the restore. Each deletion adds one.
                DeletedCount = DeletedCount + 1
                P_Status.PerformStep()
                Application.DoEvents()
                _processedCount = _processedCount + 1
            Next
            If DeletedCount > 0 Then
                My.Forms.FormLog.TB_Log.Text += "" + vbCrLf
                LanguageString = Language.GetString("905_LOG_69")
                LanguageString = LanguageString.Replace("33TICKET33", DeletedCount)
                My.Forms.FormLog.TB_Log.Text += LanguageString + "" + vbCrLf
                My.Forms.FormLog.TB_Log.Text += "" + vbCrLf
            Else
                LanguageString = Language.GetString("91_LOG_74")
                My.Forms.FormLog.TB_Log.Text += LanguageString + "" + vbCrLf
                My.Forms.FormLog.TB_Log.Text += "" + vbCrLf
            End If
        Catch ex As Exception
            ' Any exception ends the loop at the failing file. Files deleted before it stay
            ' deleted.
            My.Forms.FormMain.WriteErrorLog("Error", ex.ToString)
            MsgBox(Language.GetString("740_MSG2"), MsgBoxStyle.Critical, Language.GetString("5ERROR_NAME"))
        End Try
    End Sub


End Class
