<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFormat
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
        Me.B_Save = New System.Windows.Forms.Button
        Me.C_Format = New System.Windows.Forms.ComboBox
        Me.LB_Format = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'B_Save
        '
        Me.B_Save.Location = New System.Drawing.Point(61, 40)
        Me.B_Save.Name = "B_Save"
        Me.B_Save.Size = New System.Drawing.Size(75, 23)
        Me.B_Save.TabIndex = 0
        Me.B_Save.Text = "Speichern"
        Me.B_Save.UseVisualStyleBackColor = True
        '
        'C_Format
        '
        Me.C_Format.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_Format.FormattingEnabled = True
        Me.C_Format.Location = New System.Drawing.Point(57, 11)
        Me.C_Format.Name = "C_Format"
        Me.C_Format.Size = New System.Drawing.Size(121, 21)
        Me.C_Format.TabIndex = 1
        '
        'LB_Format
        '
        Me.LB_Format.AutoSize = True
        Me.LB_Format.Location = New System.Drawing.Point(12, 14)
        Me.LB_Format.Name = "LB_Format"
        Me.LB_Format.Size = New System.Drawing.Size(39, 13)
        Me.LB_Format.TabIndex = 2
        Me.LB_Format.Text = "Format"
        '
        'FormFormat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(192, 71)
        Me.Controls.Add(Me.LB_Format)
        Me.Controls.Add(Me.C_Format)
        Me.Controls.Add(Me.B_Save)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_SaveServiceAs"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Servicedatei speichern als"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents B_Save As System.Windows.Forms.Button
    Friend WithEvents C_Format As System.Windows.Forms.ComboBox
    Friend WithEvents LB_Format As System.Windows.Forms.Label
End Class
