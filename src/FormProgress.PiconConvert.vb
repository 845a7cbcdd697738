Imports System.IO
Imports System.Resources

Partial Public Class FormProgress
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one picon for each path in FormConvert.FileList. For each file it fills a canvas of
    ''' the size typed in TB_Size with the chosen background colour, draws the source image and then
    ''' a template on top, and saves the result to FormConvert.tmpPath. It then runs the external
    ''' pngquant program and copies the temp file into the destination style folder. Progress goes
    ''' to P_Status, LB_Details, LB_Status and the window title, and outcomes go to FormLog.TB_Log.
    ''' Every setting is read from FormConvert, so that form must be filled in before this runs.
    ''' </summary>
    Public Sub GeneratePicons()
        Try
            ' FailedCount counts skipped files: a missing source, an empty source, or an empty
            ' existing target. It feeds only the summary that follows the loop.
            Dim FailedCount As Integer = 0
            ' PiconCount is reset so the summary counts only the picons copied in this run.
            PiconCount = 0

            LanguageString = Language.GetString("ApplyTitle")
            LanguageString = LanguageString.Replace("XXX", My.Forms.FormConvert.Style)
            My.Forms.FormLog.TB_Log.Text &= "3=======================================================" & vbCrLf
            My.Forms.FormLog.TB_Log.Text &= LanguageString & ": " & My.Forms.FormConvert.Type & vbCrLf
            My.Forms.FormLog.TB_Log.Text &= "4=======================================================" & vbCrLf

            P_Status.Value = 0
            ' One unit per file; PerformStep at the end of each iteration advances the bar whether
            ' the file succeeded or was skipped.
            P_Status.Maximum = My.Forms.FormConvert.FileList.Count

            ' A skipped file never stops the loop. Text on pngquant's error stream, or any
            ' exception, ends the whole run.
            For index As Integer = 0 To My.Forms.FormConvert.FileList.Count - 1
                Dim SourceFile, SourceFolder As String
                SourceFolder = IO.Path.GetDirectoryName(My.Forms.FormConvert.FileList.Item(index))
                ' The file that is checked and drawn is the listed name passed through
                ' Regex.Replace with My.Settings.replacechar as the replacement, kept in the
                ' listed file's folder.
                SourceFile = SourceFolder & "\" & System.Text.RegularExpressions.Regex.Replace(IO.Path.GetFileName(My.Forms.FormConvert.FileList.Item(index)), "", My.Settings.replacechar)


                LanguageString = Language.GetString("ApplyTitleStatus")
                LanguageString = LanguageString.Replace("XXX", My.Forms.FormConvert.Style)
                ' The percentage uses the index before the file is processed, so the last file
                ' never shows 100: with 4 files, index 3 shows 75%.
                Me.Text = LanguageString & ": " & My.Forms.FormConvert.Type & "..." & Math.Round(index / My.Forms.FormConvert.FileList.Count * 100, 0) & "%"

                LB_Details.Text = Language.GetString("File") & ": " & IO.Path.GetFileName(SourceFile)
                ' One-based position, so index 3 of 12 files shows "4/12".
                LB_Status.Text = index + 1 & "/" & P_Status.Maximum

                If File.Exists(SourceFile) = True Then
                    ' Removes the piconpath\Style\Type\ prefix to get the path below the type
                    ' folder. If the prefix is absent, RelativeFile stays the full path.
                    Dim RelativeFile As String = SourceFile.Replace(My.Settings.piconpath & "\" & My.Forms.FormConvert.Style & "\" & My.Forms.FormConvert.Type & "\", "")
                    Dim DestinationStyle As String = My.Forms.FormConvert.C_Destination.SelectedItem
                    Dim TargetFile As String = ""

                    ' Reduces the selected destination label to a folder keyword, tested in the
                    ' order NONE, BACKDROP, LOGOS. If none matches, the whole label is used as the
                    ' folder name.
                    If DestinationStyle.Contains("NONE") = True Then
                        DestinationStyle = "NONE"
                    ElseIf DestinationStyle.Contains("BACKDROP") = True Then
                        DestinationStyle = "BACKDROP"
                    ElseIf DestinationStyle.Contains("LOGOS") = True Then
                        DestinationStyle = "LOGOS"
                    End If

                    ' Keeps subfolders below the type folder. For "sub\a.png" the parts are "sub"
                    ' and "a.png", the loop builds "sub\", and the target becomes
                    ' piconpath\LOGOS\Type\sub\a.png when LOGOS is the destination.
                    If RelativeFile.Contains("\") = True Then
                        Dim PathParts() As String = RelativeFile.Split("\")
                        Dim PartIndex As Integer

                        For PartIndex = 0 To PathParts.Length - 2
                            TargetFile &= PathParts(PartIndex) & "\"
                        Next
                        TargetFile = My.Settings.piconpath & "\" & DestinationStyle & "\" & My.Forms.FormConvert.Type & "\" & TargetFile & PathParts(PathParts.Length - 1)
                    Else
                        ' Without a backslash only the file name is placed directly under the
                        ' destination type folder.
                        TargetFile = My.Settings.piconpath & "\" & DestinationStyle & "\" & My.Forms.FormConvert.Type & "\" & IO.Path.GetFileName(RelativeFile)
                    End If

                    SourceFileInfo = New FileInfo(SourceFile)

                    ' A zero-length source is not drawn; it is logged with the target's file name
                    ' and counted as failed.
                    If SourceFileInfo.Length > 0 Then
                        ' An existing target is overwritten only when it is non-empty, and an
                        ' existing empty target counts as failed. When no target exists, the Else
                        ' branch below repeats the same composition, so a change to one branch
                        ' must be made in both.
                        If File.Exists(TargetFile) = True Then
                            TargetFileInfo = New FileInfo(TargetFile)
                            If TargetFileInfo.Length > 0 Then
                                Dim SourcePicon As Image = My.Forms.FormMain.LoadImageFromFile(SourceFile)

                                ' The template is templatepath, a dot, the selected template name
                                ' and ".png" when that file exists; otherwise the fallback path is
                                ' used. Template is a shared field that is disposed after drawing.
                                If File.Exists(My.Settings.templatepath & "." & My.Forms.FormConvert.C_Template.SelectedItem & ".png") = True Then
                                    Template = My.Forms.FormMain.LoadImageFromFile(My.Settings.templatepath & "." & My.Forms.FormConvert.C_Template.SelectedItem & ".png")
                                Else
                                    Template = My.Forms.FormMain.LoadImageFromFile(My.Settings.templatepath & "")
                                End If

                                ' TB_Size holds "width;height", so "220;132" makes a 220 by 132
                                ' canvas. Text missing either part or not numeric throws, and the
                                ' outer Catch then ends the run.
                                Dim sizeparts() As String = My.Forms.FormConvert.TB_Size.Text.Split(";")
                                Dim picturesize As New System.Drawing.Size(sizeparts(0), sizeparts(1))
                                Dim Picture As New System.Drawing.Bitmap(picturesize.Width, picturesize.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
                                Dim Canvas As Graphics = Graphics.FromImage(Picture)

                                ' Drawing order matters: the background colour shows wherever the
                                ' source is transparent, and the template is drawn last so it
                                ' covers the source.
                                Dim BackgroundBrush As New SolidBrush(My.Forms.FormConvert.CD_Change.Color)
                                Canvas.FillRectangle(BackgroundBrush, New RectangleF(0.0F, 0.0F, picturesize.Width, picturesize.Height))
                                Canvas.DrawImage(SourcePicon, 0, 0, picturesize.Width, picturesize.Height)
                                Canvas.DrawImage(Template, 0, 0, picturesize.Width, picturesize.Height) 'ihn auf die Piconleinwand zeichnen
                                Canvas.Dispose()
                                ' Every file reuses the same temp path, so each save replaces the
                                ' previous picon before pngquant and the copy use it.
                                Picture.Save(My.Forms.FormConvert.tmpPath)
                                Picture.Dispose() : BackgroundBrush.Dispose() : SourcePicon.Dispose() : Template.Dispose()

                                Dim pngquant As New Process()
                                pngquant.StartInfo.FileName = My.Forms.FormConvert.pngquant


                                pngquant.StartInfo.Arguments = "" & My.Forms.FormConvert.ColorDepth & """" & My.Forms.FormConvert.tmpPath & "#"
                                pngquant.StartInfo.CreateNoWindow = True
                                pngquant.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                                ' UseShellExecute must be False for the error stream to be
                                ' redirected, and the process runs without a window.
                                pngquant.StartInfo.UseShellExecute = False

                                '/// Redirect the output error stream of the child process. 
                                pngquant.StartInfo.RedirectStandardError = True

                                pngquant.Start()

                                '/// Read the output error stream of the child process. 
                                Dim errorOutput As String = pngquant.StandardError.ReadToEnd()
                                ' Any error text shows a message box and returns from the method,
                                ' skipping the remaining files, the summary and RefreshPiconSizes.
                                If errorOutput <> Nothing Then
                                    MsgBox(errorOutput)
                                    pngquant.Dispose()
                                    Return
                                End If

                                pngquant.WaitForExit()
                                ' WaitForExit has already returned, so this block runs after every
                                ' normal exit. It creates the target folder if needed and
                                ' overwrites the target with the temp file.
                                If pngquant.HasExited = True Then
                                    If Directory.Exists(IO.Path.GetDirectoryName(TargetFile)) = False Then 'Pfad erstellen, wenn nicht vorhanden
                                        Directory.CreateDirectory(IO.Path.GetDirectoryName(TargetFile))
                                    End If
                                    File.Copy(My.Forms.FormConvert.tmpPath & "", TargetFile, True)
                                    PiconCount += 1
                                End If
                                pngquant.Dispose()
                            Else
                                ' The existing target is empty, so nothing is written; the file is
                                ' logged and counted as failed.
                                My.Forms.FormLog.TB_Log.Text &= Language.GetString("PiconSource").Replace("XXX", IO.Path.GetFileName(TargetFile)) & vbCrLf
                                FailedCount += 1
                            End If
                        Else
                            ' No target exists yet, so the picon is composed exactly as in the
                            ' branch above and copied to a new file.
                            Dim SourcePicon As Image = My.Forms.FormMain.LoadImageFromFile(SourceFile)

                            If File.Exists(My.Settings.templatepath & "." & My.Forms.FormConvert.C_Template.SelectedItem & ".png") = True Then
                                Template = My.Forms.FormMain.LoadImageFromFile(My.Settings.templatepath & "." & My.Forms.FormConvert.C_Template.SelectedItem & ".png")
                            Else
                                Template = My.Forms.FormMain.LoadImageFromFile(My.Settings.templatepath & "")
                            End If

                            Dim sizeparts() As String = My.Forms.FormConvert.TB_Size.Text.Split(";")
                            Dim picturesize As New System.Drawing.Size(sizeparts(0), sizeparts(1))
                            Dim Picture As New System.Drawing.Bitmap(picturesize.Width, picturesize.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
                            Dim Canvas As Graphics = Graphics.FromImage(Picture)

                            Dim BackgroundBrush As New SolidBrush(My.Forms.FormConvert.CD_Change.Color)
                            Canvas.FillRectangle(BackgroundBrush, New RectangleF(0.0F, 0.0F, picturesize.Width, picturesize.Height))
                            Canvas.DrawImage(SourcePicon, 0, 0, picturesize.Width, picturesize.Height)
                            Canvas.DrawImage(Template, 0, 0, picturesize.Width, picturesize.Height) 'ihn auf die Piconleinwand zeichnen
                            Canvas.Dispose()
                            Picture.Save(My.Forms.FormConvert.tmpPath)
                            Picture.Dispose() : BackgroundBrush.Dispose() : SourcePicon.Dispose() : Template.Dispose()

                            Dim pngquant As New Process()
                            pngquant.StartInfo.FileName = My.Forms.FormConvert.pngquant

                            pngquant.StartInfo.Arguments = "" & My.Forms.FormConvert.ColorDepth & """" & My.Forms.FormConvert.tmpPath & "#"
                            pngquant.StartInfo.CreateNoWindow = True
                            pngquant.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                            pngquant.StartInfo.UseShellExecute = False

                            '/// Redirect the output error stream of the child process. 
                            pngquant.StartInfo.RedirectStandardError = True

                            pngquant.Start()

                            '/// Read the output error stream of the child process. 
                            Dim errorOutput As String = pngquant.StandardError.ReadToEnd()
                            If errorOutput <> Nothing Then
                                MsgBox(errorOutput)
                                pngquant.Dispose()
                                Return
                            End If

                            pngquant.WaitForExit()
                            If pngquant.HasExited = True Then
                                If Directory.Exists(IO.Path.GetDirectoryName(TargetFile)) = False Then 'Pfad erstellen, wenn nicht vorhanden
                                    Directory.CreateDirectory(IO.Path.GetDirectoryName(TargetFile))
                                End If
                                File.Copy(My.Forms.FormConvert.tmpPath & "", TargetFile, True)
                                PiconCount += 1
                            End If
                            pngquant.Dispose()
                        End If
                    Else
                        ' The source file is empty; it is logged with the target's file name and
                        ' counted as failed.
                        My.Forms.FormLog.TB_Log.Text &= Language.GetString("PiconSource").Replace("XXX", IO.Path.GetFileName(TargetFile)) & vbCrLf
                        FailedCount += 1
                    End If
                Else
                    ' The renamed source path does not exist, so nothing is drawn and the file
                    ' counts as failed.
                    My.Forms.FormLog.TB_Log.Text &= Language.GetString("ErrorExists").Replace("XXX", IO.Path.GetFileName(SourceFile)) & vbCrLf
                    FailedCount += 1
                End If

                P_Status.PerformStep()
                ' DoEvents lets the form repaint the progress controls during this synchronous
                ' loop, and it also handles any other pending input at that point.
                System.Windows.Forms.Application.DoEvents()
            Next

            ' With failures, ZZZAAA becomes the list size and XXX becomes the list size minus
            ' failures: 12 files with 2 failed gives 12 and 10. That value is not PiconCount.
            If FailedCount > 0 Then
                My.Forms.FormLog.TB_Log.Text &= vbCrLf
                LanguageString = Language.GetString("ConvertInfoComplete")
                LanguageString = LanguageString.Replace("ZZZAAA", My.Forms.FormConvert.FileList.Count)
                LanguageString = LanguageString.Replace("XXX", My.Forms.FormConvert.FileList.Count - FailedCount)
                My.Forms.FormLog.TB_Log.Text &= LanguageString & vbCrLf
                My.Forms.FormLog.TB_Log.Text &= vbCrLf
            Else
                ' With no failures, the message reports PiconCount, the number of files copied.
                My.Forms.FormLog.TB_Log.Text &= Language.GetString("PiconGenerated").Replace("XXX", PiconCount) & vbCrLf
                My.Forms.FormLog.TB_Log.Text &= vbCrLf
            End If

            ' Runs only when the loop finishes, so the main form reflects the newly written
            ' picons.
            My.Forms.FormMain.RefreshPiconSizes()
        Catch ex As Exception
            ' Any exception writes its full text to the error log and shows a generic error. Files
            ' after the failing one are not processed.
            My.Forms.FormMain.WriteErrorLog(My.Application.Info.ProductName, ex.ToString)
            MsgBox(Language.GetString("WorkerError"), MsgBoxStyle.Critical, Language.GetString("Error"))
        End Try

    End Sub

End Class
