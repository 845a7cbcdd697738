Imports System.Data
Imports System.Text
Imports System.Windows.Forms
Imports System.Resources
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class FormProgress
    Inherits System.Windows.Forms.Form

    Sub ImportLocalPicons(ByVal Folder As String, ByVal art As String)
        Try
            _processedCount = 0 : PiconCount = 0
            LanguageString = Language.GetString("TheFound")
            LanguageString = LanguageString.Replace(StringDecoder.agl("'ő"), Folder)

            My.Forms.FormLog.TB_Log.Text &= vbNewLine
            My.Forms.FormLog.TB_Log.Text &= LanguageString & StringDecoder.agl("""ĩ") & art & StringDecoder.agl("-ģȯ̡") & Language.GetString(StringDecoder.agl("Iūɠͣѭ")) & vbNewLine
            My.Forms.FormLog.TB_Log.Text &= vbNewLine

            P_Status.Value = 0
            For Each FileData In Directory.GetFiles(My.Forms.FormMain.F_Import.SelectedPath, StringDecoder.agl("/ĪɳͬѦ"), SearchOption.AllDirectories)
                If art = StringDecoder.agl("JŢɯͤ") Then
                    If IO.Path.GetFileName(FileData).StartsWith(StringDecoder.agl("5ŜȲ͞")) = False Then
                        PiconCount += 1
                    End If
                ElseIf art = "" Then
                    If IO.Path.GetFileName(FileData).StartsWith(StringDecoder.agl("5ŜȲ͞")) Then
                        PiconCount += 1
                    End If
                End If
            Next

            P_Status.Maximum = PiconCount

            For Each FileData In Directory.GetFiles(My.Forms.FormMain.F_Import.SelectedPath, StringDecoder.agl("/ĪɳͬѦ"), SearchOption.AllDirectories)
                Dim Filename As String
                LanguageString = Language.GetString("TheFound")
                LanguageString = LanguageString.Replace(StringDecoder.agl("'ő"), Folder)
                Filename = My.Settings.piconpath & StringDecoder.agl("]") & Folder & StringDecoder.agl("]") & art & FileData.Replace(My.Forms.FormMain.F_Import.SelectedPath, "")

                If FileData = Filename Then Continue For

                If File.Exists(FileData) Then

                    If art = StringDecoder.agl("JŢɯͤ") Then
                        If IO.Path.GetFileName(FileData).StartsWith(StringDecoder.agl("5ŜȲ͞")) Then Continue For

                        If Directory.Exists(IO.Path.GetDirectoryName(Filename)) = False Then
                            Directory.CreateDirectory(IO.Path.GetDirectoryName(Filename))
                        End If

                        LB_Details.Text = Language.GetString("RestoringCover") & StringDecoder.agl("!") & IO.Path.GetFileName(FileData)
                        LB_Status.Text = (_processedCount + 1) & StringDecoder.agl("#ĭȡ") & (P_Status.Maximum)
                        Text = LanguageString & StringDecoder.agl("""ĩ") & art & StringDecoder.agl("-ģȯ̡") & CStr(Math.Round((_processedCount / P_Status.Maximum) * 100, 0)) & StringDecoder.agl("$")
                        P_Status.PerformStep()
                        Application.DoEvents()
                        File.Copy(FileData, Filename, True)
                        _processedCount += 1
                    ElseIf art = "" Then
                        If IO.Path.GetFileName(FileData).StartsWith(StringDecoder.agl("5ŜȲ͞")) = False Then Continue For

                        If Directory.Exists(IO.Path.GetDirectoryName(Filename)) = False Then
                            Directory.CreateDirectory(IO.Path.GetDirectoryName(Filename))
                        End If

                        LB_Details.Text = Language.GetString("RestoringCover") & StringDecoder.agl("!") & IO.Path.GetFileName(FileData)
                        LB_Status.Text = (_processedCount + 1) & StringDecoder.agl("#ĭȡ") & (P_Status.Maximum)
                        Text = LanguageString & StringDecoder.agl("""ĩ") & art & StringDecoder.agl("-ģȯ̡") & CStr(Math.Round((_processedCount / P_Status.Maximum) * 100, 0)) & StringDecoder.agl("$")
                        P_Status.PerformStep()
                        Application.DoEvents()
                        File.Copy(FileData, Filename, True)
                        _processedCount += 1
                    End If
                End If
            Next

            My.Forms.FormLog.TB_Log.Text &= (Language.GetString("CoversRestore").Replace(StringDecoder.agl("'ő"), CStr(_processedCount)))
            My.Forms.FormLog.TB_Log.Text &= vbNewLine

        Catch ex As Exception
            My.Forms.FormMain.WriteErrorLog(vbNewLine & "Error while restoring Cover(s):" & vbNewLine, ex.ToString)
            MsgBox(Language.GetString("En"), MsgBoxStyle.Critical, Language.GetString(StringDecoder.agl("@Ŷɱͭѳ")))
        End Try

    End Sub

End Class
