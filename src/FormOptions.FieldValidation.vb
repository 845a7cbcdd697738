
Partial Public Class FormOptions
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Textboxes Validations"
    ''' <summary>
    ''' All the text-box validators follow one pattern. An invalid value turns the box red, sets
    ''' TBError and records the box name in TBErrorName. A message is shown only if the box's tab is
    ''' already current. The validator then switches to that tab and puts focus back in the box, so
    ''' the user is returned to it each time it loses focus while still invalid.
    ''' </summary>
    Private Sub ValidateCommandDelay(ByVal sender As Object, ByVal e As EventArgs) Handles TB_CommandDelay.LostFocus
        Dim isError As Boolean = Not IsValidNumber(DirectCast(sender, TextBox).Text)
        If isError Then
            DirectCast(sender, TextBox).BackColor = Color.Red
            TBError = True
            TBErrorName = DirectCast(sender, TextBox).Name
            ' If the user has moved to another tab, the tab switch alone draws attention back
            ' without a message box. If they are still on tab 0, the message is shown.
            If TAB_Options.SelectedIndex = 0 Then
                MsgBox(Language.GetString(""), MsgBoxStyle.Information,
                       Language.GetString(""))
            End If

            TAB_Options.SelectedIndex = 0
            DirectCast(sender, TextBox).Focus()
        Else
            DirectCast(sender, TextBox).BackColor = Color.White
            ' The error is cleared only if this box is the one recorded. A valid box therefore
            ' never hides an error still pending on another box.
            If TBErrorName = DirectCast(sender, TextBox).Name Then
                TBError = False
                TBErrorName = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both login boxes. TBErrorName records which of the two failed.
    ''' </summary>
    Private Sub ValidateLogin(ByVal sender As Object, ByVal e As EventArgs) Handles TB_UserName.LostFocus, TB_Password.LostFocus
        Dim isError As Boolean = Not IsValidLoginText(DirectCast(sender, TextBox).Text)
        If isError Then
            DirectCast(sender, TextBox).BackColor = Color.Red
            TBError = True
            TBErrorName = DirectCast(sender, TextBox).Name
            If TAB_Options.SelectedIndex = 1 Then
                MsgBox(Language.GetString(""), MsgBoxStyle.Information,
                       Language.GetString(""))
            End If

            TAB_Options.SelectedIndex = 1
            DirectCast(sender, TextBox).Focus()
        Else
            DirectCast(sender, TextBox).BackColor = Color.White
            If TBErrorName = DirectCast(sender, TextBox).Name Then
                TBError = False
                TBErrorName = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the replacement-character box on tab 3, the same tab used for the picon sizes.
    ''' </summary>
    Private Sub ValidateSpecialChars(ByVal sender As Object, ByVal e As EventArgs) Handles TB_SpecialChar.LostFocus
        Dim isError As Boolean = Not HasNoInvalidChars(DirectCast(sender, TextBox).Text)
        If isError Then
            DirectCast(sender, TextBox).BackColor = Color.Red
            TBError = True
            TBErrorName = DirectCast(sender, TextBox).Name
            If TAB_Options.SelectedIndex = 3 Then
                MsgBox(Language.GetString(""), MsgBoxStyle.Information,
                       Language.GetString(""))
            End If

            TAB_Options.SelectedIndex = 3
            DirectCast(sender, TextBox).Focus()
        Else
            DirectCast(sender, TextBox).BackColor = Color.White
            If TBErrorName = DirectCast(sender, TextBox).Name Then
                TBError = False
                TBErrorName = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates TB_Port on tab 1. The telnet port box on tab 0 has no validator here.
    ''' </summary>
    Private Sub ValidatePort(ByVal sender As Object, ByVal e As EventArgs) Handles TB_Port.LostFocus
        Dim isError As Boolean = Not IsValidNumber(DirectCast(sender, TextBox).Text)
        If isError Then
            DirectCast(sender, TextBox).BackColor = Color.Red
            TBError = True
            TBErrorName = DirectCast(sender, TextBox).Name
            If TAB_Options.SelectedIndex = 1 Then
                MsgBox(Language.GetString(""), MsgBoxStyle.Information,
                       Language.GetString(""))
            End If

            TAB_Options.SelectedIndex = 1
            DirectCast(sender, TextBox).Focus()
        Else
            DirectCast(sender, TextBox).BackColor = Color.White
            If TBErrorName = DirectCast(sender, TextBox).Name Then
                TBError = False
                TBErrorName = ""
            End If
        End If
    End Sub

    Private Sub ValidateListDelete(ByVal sender As Object, ByVal e As EventArgs) Handles TB_ListDelete.LostFocus
        Dim isError As Boolean = Not IsValidNumber(DirectCast(sender, TextBox).Text)
        If isError Then
            DirectCast(sender, TextBox).BackColor = Color.Red
            TBError = True
            TBErrorName = DirectCast(sender, TextBox).Name
            If TAB_Options.SelectedIndex = 0 Then
                MsgBox(Language.GetString(""), MsgBoxStyle.Information,
                       Language.GetString(""))
            End If

            TAB_Options.SelectedIndex = 0
            DirectCast(sender, TextBox).Focus()
        Else
            DirectCast(sender, TextBox).BackColor = Color.White
            If TBErrorName = DirectCast(sender, TextBox).Name Then
                TBError = False
                TBErrorName = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only for controls attached to it with AddHandler. Its
    ''' errors send the user to tab 2.
    ''' </summary>
    Private Sub ValidateDigitsOnly(ByVal sender As Object, ByVal e As EventArgs)
        Dim isError As Boolean = Not IsDigitsOnly(DirectCast(sender, TextBox).Text)
        If isError Then
            DirectCast(sender, TextBox).BackColor = Color.Red
            TBError = True
            TBErrorName = DirectCast(sender, TextBox).Name
            If TAB_Options.SelectedIndex = 2 Then
                MsgBox(Language.GetString(""), MsgBoxStyle.Information,
                       Language.GetString(""))
            End If

            TAB_Options.SelectedIndex = 2
            DirectCast(sender, TextBox).Focus()
        Else
            DirectCast(sender, TextBox).BackColor = Color.White
            If TBErrorName = DirectCast(sender, TextBox).Name Then
                TBError = False
                TBErrorName = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' On a valid "W:H" entry, the parsed size is compared with the stored setting for this box,
    ''' and Restart is set if they differ. For "220:132" against a stored 220x132, no restart is
    ''' requested.
    ''' </summary>
    Private Sub ValidateSizeFields(ByVal sender As Object, ByVal e As EventArgs) Handles TB_3DPiconSize.LostFocus, TB_SDPiconSize.LostFocus, TB_HDPiconSize.LostFocus
        ' Nothing for a Size is the empty 0x0 size. If no Name branch below matches, any non-zero
        ' entry counts as changed.
        Dim oldSize As Size = Nothing
        Dim isError As Boolean = Not IsValidSize(DirectCast(sender, TextBox).Text)
        If isError Then
            DirectCast(sender, TextBox).BackColor = Color.Red
            TBError = True
            TBErrorName = DirectCast(sender, TextBox).Name
            If TAB_Options.SelectedIndex = 3 Then
                MsgBox(Language.GetString("NumericSize"), MsgBoxStyle.Information,
                       Language.GetString("Caption_Error"))
            End If

            TAB_Options.SelectedIndex = 3
            DirectCast(sender, TextBox).Focus()
        Else
            DirectCast(sender, TextBox).BackColor = Color.White
            Dim parts As String() = DirectCast(sender, TextBox).Text.Split(":"c)
            ' IsValidSize has already accepted the text, so both parts are expected to convert
            ' with CInt.
            Dim newSize As New Size(CInt(parts(0)), CInt(parts(1)))
            If DirectCast(sender, TextBox).Name = "" Then
                oldSize = My.Settings.piconsize
            ElseIf DirectCast(sender, TextBox).Name = "" Then
                oldSize = My.Settings.thumbnailsize
            ElseIf DirectCast(sender, TextBox).Name = "" Then
                oldSize = My.Settings.hdpiconsize
            ElseIf DirectCast(sender, TextBox).Name = "" Then
                oldSize = My.Settings.sdpiconsize
            ElseIf DirectCast(sender, TextBox).Name = "" Then
                oldSize = My.Settings.d3piconsize
            End If

            ' This handler only ever sets Restart to True. The change handlers below assign
            ' Restart outright, so whichever of them fires last can reset it to False even if an
            ' earlier change needed a restart.
            If newSize <> oldSize Then
                Restart = True
            End If
            If TBErrorName = DirectCast(sender, TextBox).Name Then
                TBError = False
                TBErrorName = ""
            End If
        End If
    End Sub

    Private Sub TelnetUserChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TB_TelnetUser.TextChanged
        ' True when the typed user differs from the saved one. Typing it back to the saved value
        ' sets Restart to False.
        Restart = If(TB_TelnetUser.Text = My.Settings.telnetuser, False, True)
    End Sub

    Private Sub TelnetPasswordChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles TB_TelnetPassword.TextChanged
        Restart = If(TB_TelnetPassword.Text = My.Settings.telnetpassword, False, True)
    End Sub
#End Region

    Private Sub PiconStyleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles C_PiconStyle.SelectedIndexChanged
        ' The displayed item is compared with the stored setting. Any difference requests a
        ' restart, and reselecting an equal value clears the flag again.
        Restart = If(C_PiconStyle.SelectedItem <> My.Settings.mainpiconstyle, True, False)
    End Sub

    Private Sub ThumbnailStyleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles C_ThumbnailStyle.SelectedIndexChanged
        Restart = If(C_ThumbnailStyle.SelectedItem <> My.Settings.thumbnailstyle, True, False)
    End Sub

    Private Sub PiconTypeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles C_PiconType.SelectedIndexChanged
        Restart = If(C_PiconType.SelectedItem <> My.Settings.mainpicontype, True, False)
    End Sub

    Private Sub OnBoxTypeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles C_BoxType.SelectedIndexChanged
        ' Changing either the box type or the box software refreshes the same dependent controls.
        UpdateBoxTypeControls()
    End Sub

    Private Sub SortingChanged(ByVal sender As Object, ByVal e As EventArgs) Handles C_Sorting.SelectedIndexChanged
        Restart = If(C_Sorting.SelectedItem <> My.Settings.sorting, True, False)
    End Sub

    Private Sub ShowTypeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles C_ShowType.SelectedIndexChanged
        Restart = If(C_ShowType.SelectedItem <> My.Settings.showtype, True, False)
    End Sub

    Private Sub PiconsTypeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles C_PiconsType.SelectedIndexChanged
        ' The picons path is read-only unless FTP is chosen. Every other listed type writes a
        ' fixed value. A selection matching none of the types keeps the current text, but the box
        ' stays read-only.
        TB_PiconsPath.ReadOnly = True
        If (C_PiconsType.SelectedItem = Language.GetString("Type_Local")) Then
            TB_PiconsPath.Text = ""
        ElseIf (C_PiconsType.SelectedItem = Language.GetString("Type_Enigma2")) Then
            TB_PiconsPath.Text = ""
        ElseIf C_PiconsType.SelectedItem = Language.GetString("Type_Neutrino") Then
            TB_PiconsPath.Text = ""
        ElseIf C_PiconsType.SelectedItem = Language.GetString("Type_Neutrino_Classic") Then
            TB_PiconsPath.Text = ""
        ElseIf C_PiconsType.SelectedItem = Language.GetString("Type_Ftp") Then
            TB_PiconsPath.ReadOnly = False
            ' Only for FTP is the box editable, and it is refilled from PiconPath each time FTP is
            ' selected.
            TB_PiconsPath.Text = PiconPath
        End If
    End Sub

    Private Sub OnBoxTypeSoftwareChanged(ByVal sender As Object, ByVal e As EventArgs) Handles C_BoxTypeSoftware.SelectedIndexChanged
        UpdateBoxTypeControls()
    End Sub
End Class
