<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBouquet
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
        Me.B_Save = New System.Windows.Forms.Button
        Me.LB_Bouquet = New System.Windows.Forms.ListBox
        Me.C_Type = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'B_Save
        '
        Me.B_Save.Location = New System.Drawing.Point(52, 230)
        Me.B_Save.Name = ""
        Me.B_Save.Size = New System.Drawing.Size(75, 23)
        Me.B_Save.TabIndex = 0
        Me.B_Save.Text = ""
        Me.B_Save.UseVisualStyleBackColor = True
        '
        'LB_Bouquet
        '
        Me.LB_Bouquet.AllowDrop = True
        Me.LB_Bouquet.FormattingEnabled = True
        Me.LB_Bouquet.Location = New System.Drawing.Point(12, 38)
        Me.LB_Bouquet.Name = ""
        Me.LB_Bouquet.Size = New System.Drawing.Size(155, 186)
        Me.LB_Bouquet.TabIndex = 1
        '
        'C_Type
        '
        Me.C_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_Type.FormattingEnabled = True
        Me.C_Type.Location = New System.Drawing.Point(42, 9)
        Me.C_Type.Name = ""
        Me.C_Type.Size = New System.Drawing.Size(94, 21)
        Me.C_Type.TabIndex = 2
        '
        'FormBouquet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(178, 258)
        Me.Controls.Add(Me.C_Type)
        Me.Controls.Add(Me.LB_Bouquet)
        Me.Controls.Add(Me.B_Save)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = ""
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ""
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents B_Save As System.Windows.Forms.Button
    Friend WithEvents LB_Bouquet As System.Windows.Forms.ListBox
    Friend WithEvents C_Type As System.Windows.Forms.ComboBox
End Class
