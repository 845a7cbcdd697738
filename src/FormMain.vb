Imports System.IO
Imports System.Text
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents MI_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_ImportPicons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_ImportLocal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F_Import As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents P_LinkName As System.Windows.Forms.PictureBox
    Friend WithEvents MI_AddLink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_LinkReference As System.Windows.Forms.PictureBox
    Friend WithEvents MI_Symlinks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_CheckSymlinks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_ServiceBouquet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_BouquetSort As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_FormatChange As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_ConvertPicons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_SettingImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_SettingExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_SettingDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_SettingEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents S_Open As System.Windows.Forms.OpenFileDialog
    Friend WithEvents S_Save As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MI_ClearPicons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_CheckUnusedPicons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_RestoreUnusedPicons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_DeleteUnusedPicons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P_SubChannel As System.Windows.Forms.PictureBox

#Region " Variables "
    ''' <summary>
    ''' Holds the line ParseServiceFile is currently processing. Each section block below may
    ''' reassign it, so later tests in the same loop pass see the rewritten text.
    ''' </summary>
    Dim Line As String

    ''' <summary>
    ''' Section flags, switched on by a start-marker line and off by the shared end-marker line.
    ''' They are not reset when a parse starts.
    ''' </summary>
    Dim AddTransponder As Boolean
    Dim AddService As Boolean
    Dim AddSubService As Boolean

    ''' <summary>
    ''' Receives each line that starts with the source prefix, so the last such line in the file
    ''' wins. It is not cleared between parses.
    ''' </summary>
    Dim SourceType As String

    ''' <summary>
    ''' Output of ParseServiceFile. All three lists are cleared at the start of every parse and
    ''' refilled in file order.
    ''' </summary>
    Dim TransponderLines As New List(Of String)
    Dim ServiceLines As New List(Of String)
    Dim SubServiceLines As New List(Of String)
    Public Language As System.Resources.ResourceManager
#End Region

#Region "Read Lamedb"

    ' Read the settings from the channel database
    Public Sub ParseServiceFile(ByVal serviceFile As String)
        ' The file is read line by line as UTF-8. Each line passes through three independent
        ' section blocks, each with its own flag, so one line can be stored in more than one list.
        ' Both failure paths end the process, so callers never see an exception.
        Try
            TransponderLines.Clear()
            ServiceLines.Clear()
            SubServiceLines.Clear()

            Dim LameDB As New StreamReader(serviceFile, System.Text.Encoding.UTF8)

            ' Peek returns -1 at end of stream, which ends the loop after the last line.
            Do While LameDB.Peek <> -1
                Line = LameDB.ReadLine
                If Line.StartsWith(StringDecoder.Decode("?")) Then SourceType = Line

                ' The start marker sets the flag before the check below, but the inner test skips
                ' marker lines themselves, so they are never stored.
                If (Line = StringDecoder.Decode("G")) Then AddTransponder = True
                If (AddTransponder = True) Then
                    ' Lines matching the skip tests (the prefixed line and the two marker lines)
                    ' are excluded. All other lines inside the section are normalised and kept.
                    If (Line.StartsWith(StringDecoder.Decode(".")) OrElse Line = StringDecoder.Decode("H") OrElse Line = StringDecoder.Decode("fŬɥ")) Then
                    Else
                        ' The replacements rewrite Line itself, not a copy. The service and
                        ' sub-service tests further down this pass therefore compare against the
                        ' normalised text.
                        Line = Line.Replace(StringDecoder.Decode("aġ"), StringDecoder.Decode("aĻ"))
                        Line = Line.Replace(StringDecoder.Decode("qġ"), StringDecoder.Decode("qĻ"))
                        Line = Line.Replace(StringDecoder.Decode("vġ"), StringDecoder.Decode("vĻ"))
                        Line = Line.Replace(StringDecoder.Decode("!"), "")
                        Line = Line.Replace(StringDecoder.Decode(Chr(8)), "")
                        TransponderLines.Add(Line)
                    End If
                End If
                ' The end marker is tested after the block, so the line that closes the section is
                ' itself skipped by the inner test rather than stored.
                If (Line = StringDecoder.Decode("fŬɥ")) Then AddTransponder = False

                If (Line = StringDecoder.Decode("G")) Then AddService = True
                If (AddService = True) Then
                    If (Line = StringDecoder.Decode("S") OrElse Line = StringDecoder.Decode("fŬɥ")) Then
                    Else
                        ' Each replacement passes the same decoded string as search and
                        ' replacement text.
                        Line = Line.Replace(StringDecoder.Decode("G"), StringDecoder.Decode("G"))
                        Line = Line.Replace(StringDecoder.Decode("I"), StringDecoder.Decode("I"))
                        ServiceLines.Add(Line)
                    End If
                End If
                If (Line = StringDecoder.Decode("fŬɥ")) Then AddService = False

                ' The sub-service section starts on a different marker than the other two, but
                ' ends on the same end-marker line.
                If (Line = StringDecoder.Decode("I")) Then AddSubService = True
                If (AddSubService = True) Then
                    If (Line = StringDecoder.Decode("G") OrElse Line = StringDecoder.Decode("fŬɥ")) Then
                    Else
                        Line = Line.Replace(StringDecoder.Decode("G"), StringDecoder.Decode("G"))
                        Line = Line.Replace(StringDecoder.Decode("I"), StringDecoder.Decode("I"))
                        SubServiceLines.Add(Line)
                    End If
                End If
                If (Line = StringDecoder.Decode("fŬɥ")) Then AddSubService = False
            Loop
            ' The reader is closed before the format check, because Environment.Exit below would
            ' skip any later cleanup.
            LameDB.Close()
            ' The file is accepted only if the last prefixed line contains the required text. If
            ' no such line was ever seen, SourceType is Nothing, Contains throws, and the Catch
            ' shows the same message and exits.
            If SourceType.Contains(StringDecoder.Decode("pvfc")) = False Then
                MsgBox(Language.GetString("Error_InvalidChannelFormatFound"), MsgBoxStyle.Critical, Language.GetString(StringDecoder.Decode("@Ŷɱͭѳ")))
                ' Environment.Exit(0) ends the whole process at once with exit code 0, without
                ' returning to the caller.
                Environment.Exit(0)
            End If
        Catch ex As Exception
            ' Any read or parse error is written to the error log first, then handled exactly like
            ' an invalid format: a message and immediate exit.
            WriteErrorLog(StringDecoder.Decode("Yvfg"), ex.ToString)
            MsgBox(Language.GetString("Error_InvalidChannelFormatFound"), MsgBoxStyle.Critical, Language.GetString(StringDecoder.Decode("@Ŷɱͭѳ")))
            Environment.Exit(0)
        End Try
    End Sub

#End Region

End Class
