Imports System.IO
Imports System.Resources

Partial Public Class FormProgress
    Inherits System.Windows.Forms.Form

    Public Sub GeneratePicons()
        Try
            Dim count As Integer = 0
            PiconCount = 0

            LanguageString = Language.GetString("ApplyTitle")
            LanguageString = LanguageString.Replace("XXX", My.Forms.FormConvert.Style)
            My.Forms.FormLog.TB_Log.Text &= "3=======================================================" & vbCrLf
            My.Forms.FormLog.TB_Log.Text &= LanguageString & ": " & My.Forms.FormConvert.Type & vbCrLf
            My.Forms.FormLog.TB_Log.Text &= "4=======================================================" & vbCrLf

            P_Status.Value = 0
            P_Status.Maximum = My.Forms.FormConvert.FileList.Count

            For index As Integer = 0 To My.Forms.FormConvert.FileList.Count - 1
                Dim newfile, filedir As String
                filedir = IO.Path.GetDirectoryName(My.Forms.FormConvert.FileList.Item(index))
                newfile = filedir & "\" & System.Text.RegularExpressions.Regex.Replace(IO.Path.GetFileName(My.Forms.FormConvert.FileList.Item(index)), "", My.Settings.replacechar)


                LanguageString = Language.GetString("ApplyTitleStatus")
                LanguageString = LanguageString.Replace("XXX", My.Forms.FormConvert.Style)
                Me.Text = LanguageString & ": " & My.Forms.FormConvert.Type & "..." & Math.Round(index / My.Forms.FormConvert.FileList.Count * 100, 0) & "%"

                LB_Details.Text = Language.GetString("File") & ": " & IO.Path.GetFileName(newfile)
                LB_Status.Text = index + 1 & "/" & P_Status.Maximum

                If File.Exists(newfile) = True Then
                    Dim checkfile As String = newfile.Replace(My.Settings.piconpath & "\" & My.Forms.FormConvert.Style & "\" & My.Forms.FormConvert.Type & "\", "")
                    Dim checkpath As String = My.Forms.FormConvert.C_Destination.SelectedItem
                    Dim newpath As String = ""

                    If checkpath.Contains("NONE") = True Then
                        checkpath = "NONE"
                    ElseIf checkpath.Contains("BACKDROP") = True Then
                        checkpath = "BACKDROP"
                    ElseIf checkpath.Contains("LOGOS") = True Then
                        checkpath = "LOGOS"
                    End If

                    If checkfile.Contains("\") = True Then
                        Dim tmpdir() As String = checkfile.Split("\")
                        Dim tmpzaehler As Integer

                        For tmpzaehler = 0 To tmpdir.Length - 2
                            newpath &= tmpdir(tmpzaehler) & "\"
                        Next
                        newpath = My.Settings.piconpath & "\" & checkpath & "\" & My.Forms.FormConvert.Type & "\" & newpath & tmpdir(tmpdir.Length - 1)
                    Else
                        newpath = My.Settings.piconpath & "\" & checkpath & "\" & My.Forms.FormConvert.Type & "\" & IO.Path.GetFileName(checkfile)
                    End If

                    Dim tmpnewfile As String = newpath

                    SourceFileInfo = New FileInfo(newfile)

                    If SourceFileInfo.Length > 0 Then
                        If File.Exists(tmpnewfile) = True Then
                            TargetFileInfo = New FileInfo(tmpnewfile)
                            If TargetFileInfo.Length > 0 Then
                                Dim tmppicon As Image = My.Forms.FormMain.LoadImageFromFile(newfile)

                                If File.Exists(My.Settings.templatepath & "." & My.Forms.FormConvert.C_Template.SelectedItem & ".png") = True Then
                                    Template = My.Forms.FormMain.LoadImageFromFile(My.Settings.templatepath & "." & My.Forms.FormConvert.C_Template.SelectedItem & ".png")
                                Else
                                    Template = My.Forms.FormMain.LoadImageFromFile(My.Settings.templatepath & "")
                                End If

                                Dim sizeparts() As String = My.Forms.FormConvert.TB_Size.Text.Split(";")
                                Dim picturesize As New System.Drawing.Size(sizeparts(0), sizeparts(1))
                                Dim Picture As New System.Drawing.Bitmap(picturesize.Width, picturesize.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
                                Dim canvas_Picture As Graphics = Graphics.FromImage(Picture)

                                Dim canvas_Brush As New SolidBrush(My.Forms.FormConvert.CD_Change.Color)
                                canvas_Picture.FillRectangle(canvas_Brush, New RectangleF(0.0F, 0.0F, picturesize.Width, picturesize.Height))
                                canvas_Picture.DrawImage(tmppicon, 0, 0, picturesize.Width, picturesize.Height)
                                canvas_Picture.DrawImage(Template, 0, 0, picturesize.Width, picturesize.Height) 'ihn auf die Piconleinwand zeichnen
                                canvas_Picture.Dispose()
                                Picture.Save(My.Forms.FormConvert.tmpPath)
                                Picture.Dispose() : canvas_Brush.Dispose() : tmppicon.Dispose() : Template.Dispose()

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
                                    If Directory.Exists(IO.Path.GetDirectoryName(tmpnewfile)) = False Then 'Pfad erstellen, wenn nicht vorhanden
                                        Directory.CreateDirectory(IO.Path.GetDirectoryName(tmpnewfile))
                                    End If
                                    File.Copy(My.Forms.FormConvert.tmpPath & "", tmpnewfile, True)
                                    PiconCount += 1
                                End If
                                pngquant.Dispose()
                            Else
                                My.Forms.FormLog.TB_Log.Text &= Language.GetString("PiconSource").Replace("XXX", IO.Path.GetFileName(tmpnewfile)) & vbCrLf
                                count += 1
                            End If
                        Else
                            Dim tmppicon As Image = My.Forms.FormMain.LoadImageFromFile(newfile)

                            If File.Exists(My.Settings.templatepath & "." & My.Forms.FormConvert.C_Template.SelectedItem & ".png") = True Then
                                Template = My.Forms.FormMain.LoadImageFromFile(My.Settings.templatepath & "." & My.Forms.FormConvert.C_Template.SelectedItem & ".png")
                            Else
                                Template = My.Forms.FormMain.LoadImageFromFile(My.Settings.templatepath & "")
                            End If

                            Dim sizeparts() As String = My.Forms.FormConvert.TB_Size.Text.Split(";")
                            Dim picturesize As New System.Drawing.Size(sizeparts(0), sizeparts(1))
                            Dim Picture As New System.Drawing.Bitmap(picturesize.Width, picturesize.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
                            Dim canvas_Picture As Graphics = Graphics.FromImage(Picture)

                            Dim canvas_Brush As New SolidBrush(My.Forms.FormConvert.CD_Change.Color)
                            canvas_Picture.FillRectangle(canvas_Brush, New RectangleF(0.0F, 0.0F, picturesize.Width, picturesize.Height))
                            canvas_Picture.DrawImage(tmppicon, 0, 0, picturesize.Width, picturesize.Height)
                            canvas_Picture.DrawImage(Template, 0, 0, picturesize.Width, picturesize.Height) 'ihn auf die Piconleinwand zeichnen
                            canvas_Picture.Dispose()
                            Picture.Save(My.Forms.FormConvert.tmpPath)
                            Picture.Dispose() : canvas_Brush.Dispose() : tmppicon.Dispose() : Template.Dispose()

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
                                If Directory.Exists(IO.Path.GetDirectoryName(tmpnewfile)) = False Then 'Pfad erstellen, wenn nicht vorhanden
                                    Directory.CreateDirectory(IO.Path.GetDirectoryName(tmpnewfile))
                                End If
                                File.Copy(My.Forms.FormConvert.tmpPath & "", tmpnewfile, True)
                                PiconCount += 1
                            End If
                            pngquant.Dispose()
                        End If
                    Else
                        My.Forms.FormLog.TB_Log.Text &= Language.GetString("PiconSource").Replace("XXX", IO.Path.GetFileName(tmpnewfile)) & vbCrLf
                        count += 1
                    End If
                Else
                    My.Forms.FormLog.TB_Log.Text &= Language.GetString("ErrorExists").Replace("XXX", IO.Path.GetFileName(newfile)) & vbCrLf
                    count += 1
                End If

                P_Status.PerformStep()
                System.Windows.Forms.Application.DoEvents()
            Next

            If count > 0 Then
                My.Forms.FormLog.TB_Log.Text &= vbCrLf
                LanguageString = Language.GetString("ConvertInfoComplete")
                LanguageString = LanguageString.Replace("ZZZAAA", My.Forms.FormConvert.FileList.Count)
                LanguageString = LanguageString.Replace("XXX", My.Forms.FormConvert.FileList.Count - count)
                My.Forms.FormLog.TB_Log.Text &= LanguageString & vbCrLf
                My.Forms.FormLog.TB_Log.Text &= vbCrLf
            Else
                My.Forms.FormLog.TB_Log.Text &= Language.GetString("PiconGenerated").Replace("XXX", PiconCount) & vbCrLf
                My.Forms.FormLog.TB_Log.Text &= vbCrLf
            End If

            My.Forms.FormMain.RefreshPiconSizes()
        Catch ex As Exception
            My.Forms.FormMain.WriteErrorLog(My.Application.Info.ProductName, ex.ToString)
            MsgBox(Language.GetString("WorkerError"), MsgBoxStyle.Critical, Language.GetString("Error"))
        End Try

    End Sub

End Class
