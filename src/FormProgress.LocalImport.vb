Imports System.Data
Imports System.Text
Imports System.Windows.Forms
Imports System.Resources
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class FormProgress
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies picon image files from a folder the user picked, searched with all subfolders, into
    ''' the picon folder under Style and Type, keeping each file's subpath relative to the picked
    ''' folder. A first pass counts the files that match Type to size the progress bar. A second
    ''' pass copies them, overwriting existing targets, while updating the labels, the window title
    ''' and the log. Files whose names start with a fixed prefix are taken for one Type and left out
    ''' for the other. Any exception stops the import, which is then logged and reported in a
    ''' message box.
    ''' </summary>
    Sub ImportLocalPicons(ByVal Style As String, ByVal Type As String)
        Try
            ' Both counters start at zero so that the title percentage and the final log count
            ' describe this import only.
            _processedCount = 0 : PiconCount = 0
            LanguageString = Language.GetString("TheFound")
            LanguageString = LanguageString.Replace(StringDecoder.agl("'ő"), Style)

            My.Forms.FormLog.TB_Log.Text &= vbNewLine
            My.Forms.FormLog.TB_Log.Text &= LanguageString & StringDecoder.agl("""ĩ") & Type & StringDecoder.agl("-ģȯ̡") & Language.GetString(StringDecoder.agl("Iūɠͣѭ")) & vbNewLine
            My.Forms.FormLog.TB_Log.Text &= vbNewLine

            P_Status.Value = 0
            ' This pass must apply the same name tests as the copy pass below; otherwise the bar's
            ' Maximum would differ from the number of steps actually taken.
            For Each SourceFile In Directory.GetFiles(My.Forms.FormMain.F_Import.SelectedPath, StringDecoder.agl("/ĪɳͬѦ"), SearchOption.AllDirectories)
                If Type = StringDecoder.agl("JŢɯͤ") Then
                    If IO.Path.GetFileName(SourceFile).StartsWith(StringDecoder.agl("5ŜȲ͞")) = False Then
                        PiconCount += 1
                    End If
                ElseIf Type = "" Then
                    If IO.Path.GetFileName(SourceFile).StartsWith(StringDecoder.agl("5ŜȲ͞")) Then
                        PiconCount += 1
                    End If
                End If
            Next

            ' With no matching files Maximum is 0, and the copy pass below skips every file.
            P_Status.Maximum = PiconCount

            For Each SourceFile In Directory.GetFiles(My.Forms.FormMain.F_Import.SelectedPath, StringDecoder.agl("/ĪɳͬѦ"), SearchOption.AllDirectories)
                Dim TargetFile As String
                LanguageString = Language.GetString("TheFound")
                LanguageString = LanguageString.Replace(StringDecoder.agl("'ő"), Style)
                ' The target keeps the source's path relative to the picked folder: source
                ' "<picked>\a\b.x" becomes the picon folder, Style and Type joined by a fixed
                ' separator, followed by "\a\b.x".
                TargetFile = My.Settings.piconpath & StringDecoder.agl("]") & Style & StringDecoder.agl("]") & Type & SourceFile.Replace(My.Forms.FormMain.F_Import.SelectedPath, "")

                ' When importing from inside the target tree, a file would otherwise be copied
                ' onto itself.
                If SourceFile = TargetFile Then Continue For

                ' A file removed after the listing was taken is skipped.
                If File.Exists(SourceFile) Then

                    If Type = StringDecoder.agl("JŢɯͤ") Then
                        If IO.Path.GetFileName(SourceFile).StartsWith(StringDecoder.agl("5ŜȲ͞")) Then Continue For

                        If Directory.Exists(IO.Path.GetDirectoryName(TargetFile)) = False Then
                            Directory.CreateDirectory(IO.Path.GetDirectoryName(TargetFile))
                        End If

                        LB_Details.Text = Language.GetString("RestoringCover") & StringDecoder.agl("!") & IO.Path.GetFileName(SourceFile)
                        LB_Status.Text = (_processedCount + 1) & StringDecoder.agl("#ĭȡ") & (P_Status.Maximum)
                        ' The percentage uses the count before this file, so with 4 files the
                        ' first shows 0 and the last shows 75.
                        Text = LanguageString & StringDecoder.agl("""ĩ") & Type & StringDecoder.agl("-ģȯ̡") & CStr(Math.Round((_processedCount / P_Status.Maximum) * 100, 0)) & StringDecoder.agl("$")
                        P_Status.PerformStep()
                        Application.DoEvents()
                        ' File.Copy overwrites any existing target, so importing again replaces
                        ' earlier picons.
                        File.Copy(SourceFile, TargetFile, True)
                        _processedCount += 1
                    ElseIf Type = "" Then
                        If IO.Path.GetFileName(SourceFile).StartsWith(StringDecoder.agl("5ŜȲ͞")) = False Then Continue For

                        If Directory.Exists(IO.Path.GetDirectoryName(TargetFile)) = False Then
                            Directory.CreateDirectory(IO.Path.GetDirectoryName(TargetFile))
                        End If

                        LB_Details.Text = Language.GetString("RestoringCover") & StringDecoder.agl("!") & IO.Path.GetFileName(SourceFile)
                        LB_Status.Text = (_processedCount + 1) & StringDecoder.agl("#ĭȡ") & (P_Status.Maximum)
                        Text = LanguageString & StringDecoder.agl("""ĩ") & Type & StringDecoder.agl("-ģȯ̡") & CStr(Math.Round((_processedCount / P_Status.Maximum) * 100, 0)) & StringDecoder.agl("$")
                        P_Status.PerformStep()
                        Application.DoEvents()
                        File.Copy(SourceFile, TargetFile, True)
                        _processedCount += 1
                    End If
                End If
            Next

            ' The number of copied files, not the number counted in the first pass, fills the
            ' placeholder in the summary line.
            My.Forms.FormLog.TB_Log.Text &= (Language.GetString("CoversRestore").Replace(StringDecoder.agl("'ő"), CStr(_processedCount)))
            My.Forms.FormLog.TB_Log.Text &= vbNewLine

        Catch ex As Exception
            My.Forms.FormMain.WriteErrorLog(vbNewLine & "Error while restoring Cover(s):" & vbNewLine, ex.ToString)
            MsgBox(Language.GetString("En"), MsgBoxStyle.Critical, Language.GetString(StringDecoder.agl("@Ŷɱͭѳ")))
        End Try

    End Sub

End Class
