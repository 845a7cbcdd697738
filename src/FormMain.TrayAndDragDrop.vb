Imports System.Resources
Imports System.Runtime.InteropServices


Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>A list containing the forms shown by the user</summary>
    Public FormList As New List(Of Form)
    ''' <summary>The form the user which clicked the show button</summary>
    Private ShowForm As String

    ''' <summary>
    ''' Tick handler of TI_FadeOut. It first relabels the tray menu's show item and gives it the
    ''' show image, so the menu offers to bring the window back. With formeffect on, each tick
    ''' lowers opacity by 0.1, so a fully visible window needs about ten ticks. With formeffect off,
    ''' opacity drops to 0 on the first tick.
    ''' </summary>
    Private Sub FadeOutWindow(i As Object, e As EventArgs) Handles TI_FadeOut.Tick
        CM_Show.Text = Language.GetString("formsshow")
        CM_Show.Image = My.Resources.Show
        If My.Settings.formeffect Then
            Me.Opacity -= 0.1
        Else
            Me.Opacity = 0
        End If
        ' The timer stops, and any dialog opens, only once Opacity reads exactly 0. The main
        ' window is therefore fully hidden before FormOptions or FormAbout appears.
        If Me.Opacity = 0 Then
            TI_FadeOut.Enabled = False
            ' ShowForm selects the dialog. Any other value, such as the empty string set by a tray
            ' double-click, opens nothing and just leaves the window hidden.
            Select Case ShowForm
                Case "FormOptions"
                    ' The form is added to FormList before ShowDialog because ShowDialog blocks
                    ' until the dialog closes.
                    FormList.Add(My.Forms.FormOptions)
                    My.Forms.FormOptions.ShowDialog()
                Case "FormAbout"
                    FormList.Add(My.Forms.FormAbout)
                    My.Forms.FormAbout.ShowDialog()
            End Select
        End If
    End Sub
    Private Sub ActivateOnLeftClick(ByVal i As Object, ByVal e As MouseEventArgs) Handles NI_Tray.MouseClick
        ' Only a left single click brings the window to the front. Other buttons fall through
        ' unchanged.
        If e.Button = MouseButtons.Left Then
            Me.Activate()
        End If
    End Sub
    ''' <summary>
    ''' A left double-click toggles visibility, but only from the two end states. At opacity 1 it
    ''' fades out with no dialog, and at opacity 0 it fades in. During a fade (opacity between 0 and
    ''' 1) the double-click is ignored.
    ''' </summary>
    Private Sub ToggleFadeOnDoubleClick(ByVal i As Object, ByVal e As MouseEventArgs) Handles NI_Tray.MouseDoubleClick
        If e.Button = MouseButtons.Left Then
            If Me.Opacity = 1 Then
                ' Clearing ShowForm makes FadeOutWindow stop after hiding instead of opening a
                ' dialog.
                ShowForm = ""
                TI_FadeOut.Enabled = True
            End If
            If Me.Opacity = 0 Then
                ' FadeOutWindow has no case for this value, so it cannot open a dialog if the
                ' fade-out timer fires afterwards.
                ShowForm = "formsshow"
                TI_FadeIn.Enabled = True
            End If
        End If
    End Sub
#Region "DragDrop"
    ''' <summary>Called when something enters the area with the parmeter DragDrop</summary>
    ''' <param name="e">Events</param>
    Private Sub HandleFileDragEnter(ByVal i As Object, ByVal e As DragEventArgs) Handles P_PiconName.DragEnter, P_PiconReference.DragEnter
        ' Only file-list payloads get the Copy effect. Everything else gets None, so the DragDrop
        ' event does not fire for it.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    ''' <summary>Called when something gets droped in the area with the parmeter Dragdrop</summary>
    ''' <param name="e">Events</param>
    Private Sub HandleFileDrop(ByVal i As Object, ByVal e As DragEventArgs) Handles P_PiconName.DragDrop, P_PiconReference.DragDrop
        ' Only the first dropped file is used. Dropping three files imports files(0) and ignores
        ' the other two.
        Dim files() As String = e.Data.GetData(DataFormats.FileDrop)
        If files.Length > 0 Then
            Dim Image As Image = LoadImageFromFile(files(0))
            ' The file is opened as an image so its real encoding can be checked. A PNG renamed
            ' from another extension passes, and a JPEG renamed to .png is rejected.
            If Image.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Png) Then
                ' The import target comes from the control that received the drop: its Name when
                ' iconnamereference is set, otherwise its Tag. This lets P_PiconName and
                ' P_PiconReference share one handler.
                If My.Settings.iconnamereference Then
                    ImportPicture(files(0), i.name, My.Settings.path_icon, False)
                Else
                    ImportPicture(files(0), CStr(i.Tag), My.Settings.path_icon, False)
                End If
            Else
                MsgBox(Language.GetString("pngformaterror"), MsgBoxStyle.Critical, Language.GetString("error"))
            End If
        End If
    End Sub
#End Region
#Region "Checklists"
    ''' <summary>
    ''' Each checklist handler forwards the click, with the EventArgs cast to MouseEventArgs. Mouse
    ''' clicks on a control arrive as MouseEventArgs. A Click raised any other way would make CType
    ''' throw InvalidCastException.
    ''' </summary>
    Private Sub NameCheckHDClick(i As Object, e As EventArgs) Handles P_HDNameCheck.Click
        ClickNamePiconHD(i, CType(e, MouseEventArgs))
    End Sub
    Private Sub NameCheckSDClick(i As Object, e As EventArgs) Handles P_SDNameCheck.Click
        ClickNamePiconSD(i, CType(e, MouseEventArgs))
    End Sub
    Private Sub NameCheck3DClick(i As Object, e As EventArgs) Handles P_3DNameCheck.Click
        ClickNamePicon3D(i, CType(e, MouseEventArgs))
    End Sub
    Private Sub ReferenceCheck3DClick(i As Object, e As EventArgs) Handles P_3DReferenceCheck.Click
        ClickReferencePicon3D(i, CType(e, MouseEventArgs))
    End Sub
    Private Sub ReferenceCheckSDClick(i As Object, e As EventArgs) Handles P_SDReferenceCheck.Click
        ClickReferencePiconSD(i, CType(e, MouseEventArgs))
    End Sub
    Private Sub ReferenceCheckHDClick(i As Object, e As EventArgs) Handles P_HDReferenceCheck.Click
        ClickReferencePiconHD(i, CType(e, MouseEventArgs))
    End Sub
#End Region
End Class
