<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSelect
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
        Me.B_Check = New System.Windows.Forms.Button
        Me.CB_SDPiconsName = New System.Windows.Forms.CheckBox
        Me.CB_HDPiconsName = New System.Windows.Forms.CheckBox
        Me.CB_3DPiconsName = New System.Windows.Forms.CheckBox
        Me.GB_Name = New System.Windows.Forms.GroupBox
        Me.GB_Reference = New System.Windows.Forms.GroupBox
        Me.CB_3DPiconsReference = New System.Windows.Forms.CheckBox
        Me.CB_HDPiconsReference = New System.Windows.Forms.CheckBox
        Me.CB_SDPiconsReference = New System.Windows.Forms.CheckBox
        Me.GB_Name.SuspendLayout()
        Me.GB_Reference.SuspendLayout()
        Me.SuspendLayout()
        '
        'B_Check
        '
        Me.B_Check.Location = New System.Drawing.Point(75, 89)
        Me.B_Check.Name = ""
        Me.B_Check.Size = New System.Drawing.Size(103, 23)
        Me.B_Check.TabIndex = 0
        Me.B_Check.Text = ""
        Me.B_Check.UseVisualStyleBackColor = True
        '
        'CB_SDPiconsName
        '
        Me.CB_SDPiconsName.AutoSize = True
        Me.CB_SDPiconsName.Location = New System.Drawing.Point(19, 19)
        Me.CB_SDPiconsName.Name = ""
        Me.CB_SDPiconsName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_SDPiconsName.Size = New System.Drawing.Size(76, 17)
        Me.CB_SDPiconsName.TabIndex = 1
        Me.CB_SDPiconsName.Text = ""
        Me.CB_SDPiconsName.UseVisualStyleBackColor = True
        '
        'CB_HDPiconsName
        '
        Me.CB_HDPiconsName.AutoSize = True
        Me.CB_HDPiconsName.Location = New System.Drawing.Point(19, 33)
        Me.CB_HDPiconsName.Name = ""
        Me.CB_HDPiconsName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_HDPiconsName.Size = New System.Drawing.Size(77, 17)
        Me.CB_HDPiconsName.TabIndex = 2
        Me.CB_HDPiconsName.Text = ""
        Me.CB_HDPiconsName.UseVisualStyleBackColor = True
        '
        'CB_3DPiconsName
        '
        Me.CB_3DPiconsName.AutoSize = True
        Me.CB_3DPiconsName.Location = New System.Drawing.Point(19, 47)
        Me.CB_3DPiconsName.Name = ""
        Me.CB_3DPiconsName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CB_3DPiconsName.Size = New System.Drawing.Size(75, 17)
        Me.CB_3DPiconsName.TabIndex = 3
        Me.CB_3DPiconsName.Text = ""
        Me.CB_3DPiconsName.UseVisualStyleBackColor = True
        '
        'GB_Name
        '
        Me.GB_Name.Controls.Add(Me.CB_3DPiconsName)
        Me.GB_Name.Controls.Add(Me.CB_HDPiconsName)
        Me.GB_Name.Controls.Add(Me.CB_SDPiconsName)
        Me.GB_Name.Location = New System.Drawing.Point(12, 10)
        Me.GB_Name.Name = ""
        Me.GB_Name.Size = New System.Drawing.Size(112, 75)
        Me.GB_Name.TabIndex = 4
        Me.GB_Name.TabStop = False
        Me.GB_Name.Text = "Name"
        '
        'GB_Reference
        '
        Me.GB_Reference.Controls.Add(Me.CB_3DPiconsReference)
        Me.GB_Reference.Controls.Add(Me.CB_HDPiconsReference)
        Me.GB_Reference.Controls.Add(Me.CB_SDPiconsReference)
        Me.GB_Reference.Location = New System.Drawing.Point(130, 10)
        Me.GB_Reference.Name = ""
        Me.GB_Reference.Size = New System.Drawing.Size(112, 75)
        Me.GB_Reference.TabIndex = 5
        Me.GB_Reference.TabStop = False
        Me.GB_Reference.Text = ""
        '
        'CB_3DPiconsReference
        '
        Me.CB_3DPiconsReference.AutoSize = True
        Me.CB_3DPiconsReference.Location = New System.Drawing.Point(19, 47)
        Me.CB_3DPiconsReference.Name = ""
        Me.CB_3DPiconsReference.Size = New System.Drawing.Size(75, 17)
        Me.CB_3DPiconsReference.TabIndex = 3
        Me.CB_3DPiconsReference.Text = ""
        Me.CB_3DPiconsReference.UseVisualStyleBackColor = True
        '
        'CB_HDPiconsReference
        '
        Me.CB_HDPiconsReference.AutoSize = True
        Me.CB_HDPiconsReference.Location = New System.Drawing.Point(19, 33)
        Me.CB_HDPiconsReference.Name = ""
        Me.CB_HDPiconsReference.Size = New System.Drawing.Size(77, 17)
        Me.CB_HDPiconsReference.TabIndex = 2
        Me.CB_HDPiconsReference.Text = ""
        Me.CB_HDPiconsReference.UseVisualStyleBackColor = True
        '
        'CB_SDPiconsReference
        '
        Me.CB_SDPiconsReference.AutoSize = True
        Me.CB_SDPiconsReference.Location = New System.Drawing.Point(19, 19)
        Me.CB_SDPiconsReference.Name = ""
        Me.CB_SDPiconsReference.Size = New System.Drawing.Size(76, 17)
        Me.CB_SDPiconsReference.TabIndex = 1
        Me.CB_SDPiconsReference.Text = ""
        Me.CB_SDPiconsReference.UseVisualStyleBackColor = True
        '
        'FormSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(254, 116)
        Me.Controls.Add(Me.GB_Reference)
        Me.Controls.Add(Me.GB_Name)
        Me.Controls.Add(Me.B_Check)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = ""
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ""
        Me.GB_Name.ResumeLayout(False)
        Me.GB_Name.PerformLayout()
        Me.GB_Reference.ResumeLayout(False)
        Me.GB_Reference.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents B_Check As System.Windows.Forms.Button
    Friend WithEvents CB_SDPiconsName As System.Windows.Forms.CheckBox
    Friend WithEvents CB_HDPiconsName As System.Windows.Forms.CheckBox
    Friend WithEvents CB_3DPiconsName As System.Windows.Forms.CheckBox
    Friend WithEvents GB_Name As System.Windows.Forms.GroupBox
    Friend WithEvents GB_Reference As System.Windows.Forms.GroupBox
    Friend WithEvents CB_SDPiconsReference As System.Windows.Forms.CheckBox
    Friend WithEvents CB_3DPiconsReference As System.Windows.Forms.CheckBox
    Friend WithEvents CB_HDPiconsReference As System.Windows.Forms.CheckBox
End Class
