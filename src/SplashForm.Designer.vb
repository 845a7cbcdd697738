<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplashForm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.P_Splash = New System.Windows.Forms.PictureBox
        Me.TI_FadeIn = New System.Windows.Forms.Timer(Me.components)
        Me.TI_FadeOut = New System.Windows.Forms.Timer(Me.components)
        CType(Me.P_Splash, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'P_Splash
        '
        Me.P_Splash.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.P_Splash.Dock = System.Windows.Forms.DockStyle.Fill
        Me.P_Splash.Image = Global.App.My.Resources.Splash
        Me.P_Splash.Location = New System.Drawing.Point(0, 0)
        Me.P_Splash.Name = "P_Splash"
        Me.P_Splash.Size = New System.Drawing.Size(250, 100)
        Me.P_Splash.TabIndex = 0
        Me.P_Splash.TabStop = False
        '
        'TI_FadeIn
        '
        Me.TI_FadeIn.Interval = 1
        '
        'TI_FadeOut
        '
        Me.TI_FadeOut.Interval = 1
        '
        'SplashForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(250, 100)
        Me.Controls.Add(Me.P_Splash)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "aa"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        CType(Me.P_Splash, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents P_Splash As System.Windows.Forms.PictureBox
    Friend WithEvents TI_FadeIn As System.Windows.Forms.Timer
    Friend WithEvents TI_FadeOut As System.Windows.Forms.Timer
End Class
