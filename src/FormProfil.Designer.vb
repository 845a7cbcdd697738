Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormProfil
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormProfil))
        Me.B_AddProfil = New System.Windows.Forms.Button()
        Me.TB_AddProfil = New System.Windows.Forms.TextBox()
        Me.LB_AddProfil = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'B_AddProfil
        '
        Me.B_AddProfil.Location = New System.Drawing.Point(60, 35)
        Me.B_AddProfil.Name = ""
        Me.B_AddProfil.Size = New System.Drawing.Size(75, 23)
        Me.B_AddProfil.TabIndex = 4
        Me.B_AddProfil.Text = ""
        Me.B_AddProfil.UseVisualStyleBackColor = True
        '
        'TB_AddProfil
        '
        Me.TB_AddProfil.Location = New System.Drawing.Point(86, 9)
        Me.TB_AddProfil.Name = ""
        Me.TB_AddProfil.Size = New System.Drawing.Size(95, 20)
        Me.TB_AddProfil.TabIndex = 0
        '
        'LB_AddProfil
        '
        Me.LB_AddProfil.Location = New System.Drawing.Point(5, 12)
        Me.LB_AddProfil.Name = ""
        Me.LB_AddProfil.Size = New System.Drawing.Size(75, 13)
        Me.LB_AddProfil.TabIndex = 9
        Me.LB_AddProfil.Text = ""
        Me.LB_AddProfil.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FormProfil
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(191, 63)
        Me.Controls.Add(Me.LB_AddProfil)
        Me.Controls.Add(Me.TB_AddProfil)
        Me.Controls.Add(Me.B_AddProfil)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject(""), System.Drawing.Icon)
        Me.Name = ""
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ""
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents B_AddProfil As System.Windows.Forms.Button
    Friend WithEvents TB_AddProfil As System.Windows.Forms.TextBox
    Friend WithEvents LB_AddProfil As System.Windows.Forms.Label
End Class
