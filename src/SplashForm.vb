''' <summary>
''' Shows a fading splash screen, then opens FormMain as a modal dialog, or opens FormMain at once
''' when the restart setting is on. The fade-in timer raises Opacity, waits three seconds and
''' enables the fade-out timer, whose last tick opens the main form. The formeffect setting picks
''' 0.03 steps per tick or an instant jump.
''' </summary>
Public Class SplashForm

    Private Sub SplashForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' ShowDialog blocks until FormMain closes, and only then does the splash close.
            If My.Settings.restart Then
                My.Forms.FormMain.ShowDialog()
                Me.Close()
            Else
                Me.Opacity = 0
                TI_FadeIn.Enabled = True
            End If
        Catch ex As Exception
            MsgBox("", MsgBoxStyle.Critical)
            Environment.Exit(0)
        End Try
    End Sub

#Region "Splash-FadeIn"

    Private Sub TI_FadeIn_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TI_FadeIn.Tick
        If My.Settings.formeffect = True Then
            Me.Opacity += 0.03
        Else
            Me.Opacity = 1
        End If
        If Me.Opacity = 1 Then
            TI_FadeIn.Enabled = False
            ' Lets the form repaint at full opacity before Sleep blocks the UI thread.
            Application.DoEvents()
            System.Threading.Thread.Sleep(3000)
            Me.TI_FadeOut.Enabled = True
        End If
    End Sub

#End Region

#Region "Splash-FadeOut"

    Private Sub TI_FadeOut_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TI_FadeOut.Tick
        If My.Settings.formeffect = True Then
            Me.Opacity -= 0.03
        Else
            Me.Opacity = 0
        End If
        If Me.Opacity = 0 Then
            TI_FadeOut.Enabled = False
            ' The tray icon is made visible before the blocking ShowDialog call.
            My.Forms.FormMain.NI_Tray.Visible = True
            My.Forms.FormMain.ShowDialog()
            Me.Close()
        End If
    End Sub

#End Region

End Class
