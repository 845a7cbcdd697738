Imports System.IO
Imports System.Resources
Imports App.Configuration

Partial Public Class FormProgress
    Inherits System.Windows.Forms.Form

    Public Sub GeneratePicons()
        Try
            Dim count As Integer = 0
            PiconCount = 0

            LanguageString = Language.GetString("ApplyTitle")
            LanguageString = LanguageString.Replace("XXX", AppServices.Forms.FormConvert.Style)
            AppServices.Forms.FormLog.TB_Log.Text &= "3=======================================================" & vbCrLf
            AppServices.Forms.FormLog.TB_Log.Text &= LanguageString & ": " & AppServices.Forms.FormConvert.Type & vbCrLf
            AppServices.Forms.FormLog.TB_Log.Text &= "4=======================================================" & vbCrLf

            P_Status.Value = 0
            P_Status.Maximum = AppServices.Forms.FormConvert.FileList.Count

            For index As Integer = 0 To AppServices.Forms.FormConvert.FileList.Count - 1
                Dim newfile, filedir As String
                filedir = IO.Path.GetDirectoryName(AppServices.Forms.FormConvert.FileList.Item(index))
                newfile = filedir & "\" & System.Text.RegularExpressions.Regex.Replace(IO.Path.GetFileName(AppServices.Forms.FormConvert.FileList.Item(index)), "", SettingsAccess.Settings.replacechar)


                LanguageString = Language.GetString("ApplyTitleStatus")
                LanguageString = LanguageString.Replace("XXX", AppServices.Forms.FormConvert.Style)
                Me.Text = LanguageString & ": " & AppServices.Forms.FormConvert.Type & "..." & Math.Round(index / AppServices.Forms.FormConvert.FileList.Count * 100, 0) & "%"

                LB_Details.Text = Language.GetString("File") & ": " & IO.Path.GetFileName(newfile)
                LB_Status.Text = index + 1 & "/" & P_Status.Maximum

                If File.Exists(newfile) = True Then
                    Dim checkfile As String = newfile.Replace(SettingsAccess.Settings.piconpath & "\" & AppServices.Forms.FormConvert.Style & "\" & AppServices.Forms.FormConvert.Type & "\", "")
                    Dim checkpath As String = AppServices.Forms.FormConvert.C_Destination.SelectedItem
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
                        newpath = SettingsAccess.Settings.piconpath & "\" & checkpath & "\" & AppServices.Forms.FormConvert.Type & "\" & newpath & tmpdir(tmpdir.Length - 1)
                    Else
                        newpath = SettingsAccess.Settings.piconpath & "\" & checkpath & "\" & AppServices.Forms.FormConvert.Type & "\" & IO.Path.GetFileName(checkfile)
                    End If

                    Dim tmpnewfile As String = newpath

                    finfo = New FileInfo(newfile)

                    If finfo.Length > 0 Then
                        If File.Exists(tmpnewfile) = True Then
                            newfinfo = New FileInfo(tmpnewfile)
                            If newfinfo.Length > 0 Then
                                Dim tmppicon As Image = AppServices.Forms.FormMain.LoadImageFromFile(newfile)

                                If File.Exists(SettingsAccess.Settings.templatepath & "." & AppServices.Forms.FormConvert.C_Template.SelectedItem & ".png") = True Then
                                    Template = AppServices.Forms.FormMain.LoadImageFromFile(SettingsAccess.Settings.templatepath & "." & AppServices.Forms.FormConvert.C_Template.SelectedItem & ".png")
                                Else
                                    Template = AppServices.Forms.FormMain.LoadImageFromFile(SettingsAccess.Settings.templatepath & "")
                                End If

                                Dim sizeparts() As String = AppServices.Forms.FormConvert.TB_Size.Text.Split(";")
                                Dim picturesize As New System.Drawing.Size(sizeparts(0), sizeparts(1))
                                Dim Picture As New System.Drawing.Bitmap(picturesize.Width, picturesize.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
                                Dim canvas_Picture As Graphics = Graphics.FromImage(Picture)

                                Dim canvas_Brush As New SolidBrush(AppServices.Forms.FormConvert.CD_Change.Color)
                                canvas_Picture.FillRectangle(canvas_Brush, New RectangleF(0.0F, 0.0F, picturesize.Width, picturesize.Height))
                                canvas_Picture.DrawImage(tmppicon, 0, 0, picturesize.Width, picturesize.Height)
                                canvas_Picture.DrawImage(Template, 0, 0, picturesize.Width, picturesize.Height) 'ihn auf die Piconleinwand zeichnen
                                canvas_Picture.Dispose()
                                Picture.Save(AppServices.Forms.FormConvert.tmpPath)
                                Picture.Dispose() : canvas_Brush.Dispose() : tmppicon.Dispose() : Template.Dispose()

                                Dim pngquant As New Process()
                                pngquant.StartInfo.FileName = AppServices.Forms.FormConvert.pngquant


                                pngquant.StartInfo.Arguments = "" & AppServices.Forms.FormConvert.ColorDepth & """" & AppServices.Forms.FormConvert.tmpPath & "#"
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
                                    File.Copy(AppServices.Forms.FormConvert.tmpPath & "", tmpnewfile, True)
                                    PiconCount += 1
                                End If
                                pngquant.Dispose()
                            Else
                                AppServices.Forms.FormLog.TB_Log.Text &= Language.GetString("PiconSource").Replace("XXX", IO.Path.GetFileName(tmpnewfile)) & vbCrLf
                                count += 1
                            End If
                        Else
                            Dim tmppicon As Image = AppServices.Forms.FormMain.LoadImageFromFile(newfile)

                            If File.Exists(SettingsAccess.Settings.templatepath & "." & AppServices.Forms.FormConvert.C_Template.SelectedItem & ".png") = True Then
                                Template = AppServices.Forms.FormMain.LoadImageFromFile(SettingsAccess.Settings.templatepath & "." & AppServices.Forms.FormConvert.C_Template.SelectedItem & ".png")
                            Else
                                Template = AppServices.Forms.FormMain.LoadImageFromFile(SettingsAccess.Settings.templatepath & "")
                            End If

                            Dim sizeparts() As String = AppServices.Forms.FormConvert.TB_Size.Text.Split(";")
                            Dim picturesize As New System.Drawing.Size(sizeparts(0), sizeparts(1))
                            Dim Picture As New System.Drawing.Bitmap(picturesize.Width, picturesize.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
                            Dim canvas_Picture As Graphics = Graphics.FromImage(Picture)

                            Dim canvas_Brush As New SolidBrush(AppServices.Forms.FormConvert.CD_Change.Color)
                            canvas_Picture.FillRectangle(canvas_Brush, New RectangleF(0.0F, 0.0F, picturesize.Width, picturesize.Height))
                            canvas_Picture.DrawImage(tmppicon, 0, 0, picturesize.Width, picturesize.Height)
                            canvas_Picture.DrawImage(Template, 0, 0, picturesize.Width, picturesize.Height) 'ihn auf die Piconleinwand zeichnen
                            canvas_Picture.Dispose()
                            Picture.Save(AppServices.Forms.FormConvert.tmpPath)
                            Picture.Dispose() : canvas_Brush.Dispose() : tmppicon.Dispose() : Template.Dispose()

                            Dim pngquant As New Process()
                            pngquant.StartInfo.FileName = AppServices.Forms.FormConvert.pngquant

                            pngquant.StartInfo.Arguments = "" & AppServices.Forms.FormConvert.ColorDepth & """" & AppServices.Forms.FormConvert.tmpPath & "#"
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
                                File.Copy(AppServices.Forms.FormConvert.tmpPath & "", tmpnewfile, True)
                                PiconCount += 1
                            End If
                            pngquant.Dispose()
                        End If
                    Else
                        AppServices.Forms.FormLog.TB_Log.Text &= Language.GetString("PiconSource").Replace("XXX", IO.Path.GetFileName(tmpnewfile)) & vbCrLf
                        count += 1
                    End If
                Else
                    AppServices.Forms.FormLog.TB_Log.Text &= Language.GetString("ErrorExists").Replace("XXX", IO.Path.GetFileName(newfile)) & vbCrLf
                    count += 1
                End If

                P_Status.PerformStep()
                System.Windows.Forms.Application.DoEvents()
            Next

            If count > 0 Then
                AppServices.Forms.FormLog.TB_Log.Text &= vbCrLf
                LanguageString = Language.GetString("ConvertInfoComplete")
                LanguageString = LanguageString.Replace("ZZZAAA", AppServices.Forms.FormConvert.FileList.Count)
                LanguageString = LanguageString.Replace("XXX", AppServices.Forms.FormConvert.FileList.Count - count)
                AppServices.Forms.FormLog.TB_Log.Text &= LanguageString & vbCrLf
                AppServices.Forms.FormLog.TB_Log.Text &= vbCrLf
            Else
                AppServices.Forms.FormLog.TB_Log.Text &= Language.GetString("PiconGenerated").Replace("XXX", PiconCount) & vbCrLf
                AppServices.Forms.FormLog.TB_Log.Text &= vbCrLf
            End If

            AppServices.Forms.FormMain.RefreshPiconSizes()
        Catch ex As Exception
            AppServices.Forms.FormMain.WriteErrorLog(My.Application.Info.ProductName, ex.ToString)
            MsgBox(Language.GetString("WorkerError"), MsgBoxStyle.Critical, Language.GetString("Error"))
        End Try

    End Sub

End Class
