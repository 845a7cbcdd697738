<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAbout
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAbout))
        Me.B_Close = New System.Windows.Forms.Button()
        Me.RTB_Credits = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'B_Close
        '
        Me.B_Close.Location = New System.Drawing.Point(180, 403)
        Me.B_Close.Name = "B_Close"
        Me.B_Close.Size = New System.Drawing.Size(87, 23)
        Me.B_Close.TabIndex = 0
        Me.B_Close.Text = "Close"
        Me.B_Close.UseVisualStyleBackColor = True
        '
        'RTB_Credits
        '
        Me.RTB_Credits.BackColor = System.Drawing.Color.LightGray
        Me.RTB_Credits.Location = New System.Drawing.Point(12, 12)
        Me.RTB_Credits.Name = "RTB_Credits"
        Me.RTB_Credits.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RTB_Credits.Size = New System.Drawing.Size(424, 385)
        Me.RTB_Credits.TabIndex = 2
        Me.RTB_Credits.Text = ""
        '
        'FormAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(448, 433)
        Me.Controls.Add(Me.RTB_Credits)
        Me.Controls.Add(Me.B_Close)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Credit(s)"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents B_Close As System.Windows.Forms.Button
    Friend WithEvents RTB_Credits As System.Windows.Forms.RichTextBox
End Class
