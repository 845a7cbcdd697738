Imports System.Resources

Public Class FormSelect

    ''' <summary>
    ''' ApplyLanguage takes this from FormMain.Language, so this form uses the main form's
    ''' resources.
    ''' </summary>
    Private Language As ResourceManager

    ''' <summary>
    ''' The caller sets this before showing the form. It picks the button caption, decides whether
    ''' the boxes act as a single choice, and is handed on to FormProgress.
    ''' </summary>
    Public SelectType As String
    ''' <summary>
    ''' Load fills this with all six boxes, and ClearOtherCheckBoxes walks it to untick the others.
    ''' </summary>
    Public CheckBoxList As New List(Of CheckBox)


    Private Sub FormSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With CheckBoxList
            .Add(CB_3DPiconsName)
            .Add(CB_HDPiconsName)
            .Add(CB_SDPiconsName)

            .Add(CB_3DPiconsReference)
            .Add(CB_HDPiconsReference)
            .Add(CB_SDPiconsReference)
        End With

        ' Every box starts unticked on load. Each change here raises CheckedChanged, but
        ' ClearOtherCheckBoxes ignores an unticked box, so nothing cascades.
        For Each CB As CheckBox In CheckBoxList
            CB.Checked = False
        Next
        Call ApplyLanguage()
    End Sub

    Public Sub ApplyLanguage()

        Language = FormMain.Language
        Me.Text = Language.GetString("Query")

        GB_Name.Text = Language.GetString("Name")
        GB_Reference.Text = Language.GetString("Reference")


        ' Each caption joins two resource strings with "!" between them.
        CB_3DPiconsName.Text = Language.GetString("3D-Piçons") + "!" + Language.GetString("Delete")
        CB_HDPiconsName.Text = Language.GetString("HD-Piçons") + "!" + Language.GetString("Delete")
        CB_SDPiconsName.Text = Language.GetString("SD-Piçons") + "!" + Language.GetString("Delete")

        CB_3DPiconsReference.Text = Language.GetString("3D-Piçons") + "!" + Language.GetString("Delete")
        CB_HDPiconsReference.Text = Language.GetString("HD-Piçons") + "!" + Language.GetString("Delete")
        CB_SDPiconsReference.Text = Language.GetString("SD-Piçons") + "!" + Language.GetString("Delete")

        ' A SelectType with no case keeps the caption the designer gave the button.
        Select Case SelectType
            Case "ImportE1"
                B_Check.Text = Language.GetString("Show")
            Case "ImportClean"
                B_Check.Text = Language.GetString("Delete")
            Case ("TCLBilder")
                B_Check.Text = Language.GetString("Export")
            Case ("TCLLogos")
                B_Check.Text = Language.GetString("Import")
            Case ("Check")
                B_Check.Text = Language.GetString("Check")
            Case ("")
                B_Check.Text = Language.GetString("")
            Case ("")
                B_Check.Text = Language.GetString("")
            Case ("")
                B_Check.Text = Language.GetString("")
            Case ("")
                B_Check.Text = Language.GetString("")
            Case ("")
                B_Check.Text = Language.GetString("")
        End Select


    End Sub

    ''' <summary>
    ''' For ImportE1, ImportClean and TCLBilder only, ticking a box unticks the other five, so at
    ''' most one stays ticked; the other types allow any mix. Example: ticking CB_HDPiconsName while
    ''' another box is ticked unticks that box, and its own CheckedChanged then returns at the
    ''' Checked test.
    ''' </summary>
    Public Sub ClearOtherCheckBoxes(ByVal CB As CheckBox)
        If SelectType = "ImportE1" Or SelectType = "ImportClean" Or SelectType = "TCLBilder" Then
            If CB.Checked = True Then
                For Each CB_List In CheckBoxList
                    ' Boxes are matched by Name, so the sender itself is skipped.
                    If CB.Name <> CB_List.Name Then CB_List.Checked = False
                Next
            End If
        End If
    End Sub


    ''' <summary>
    ''' Opacity 0 hides this form at once. SelectType must reach FormProgress before ShowDialog,
    ''' because FormProgress picks its job when it becomes visible and then reads these boxes'
    ''' states.
    ''' </summary>
    Private Sub B_Check_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Check.Click
        Me.Opacity = 0
        FormProgress.SelectType = SelectType
        Me.Close()
        FormProgress.ShowDialog()

    End Sub


    ''' <summary>
    ''' All six CheckedChanged handlers pass their own box to ClearOtherCheckBoxes.
    ''' </summary>
    Private Sub CB_HDPiconsName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_HDPiconsName.CheckedChanged
        ClearOtherCheckBoxes(CType(sender, CheckBox))
    End Sub

    Private Sub CB_SDPiconsName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_SDPiconsName.CheckedChanged
        ClearOtherCheckBoxes(CType(sender, CheckBox))
    End Sub

    Private Sub CB_3DPiconsName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_3DPiconsName.CheckedChanged
        ClearOtherCheckBoxes(CType(sender, CheckBox))
    End Sub

    Private Sub CB_SDPiconsReference_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_SDPiconsReference.CheckedChanged
        ClearOtherCheckBoxes(CType(sender, CheckBox))
    End Sub

    Private Sub CB_HDPiconsReference_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_HDPiconsReference.CheckedChanged
        ClearOtherCheckBoxes(CType(sender, CheckBox))
    End Sub

    Private Sub CB_3DPiconsReference_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_3DPiconsReference.CheckedChanged
        ClearOtherCheckBoxes(CType(sender, CheckBox))
    End Sub
End Class
