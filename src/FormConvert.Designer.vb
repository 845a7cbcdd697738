<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormConvert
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormConvert))
        Me.P_NextPicon = New System.Windows.Forms.PictureBox
        Me.C_SourceType = New System.Windows.Forms.ComboBox
        Me.GB_BlackLine = New System.Windows.Forms.GroupBox
        Me.LB_Edited = New System.Windows.Forms.Label
        Me.LB_Original = New System.Windows.Forms.Label
        Me.LB_Source = New System.Windows.Forms.Label
        Me.C_Format = New System.Windows.Forms.ComboBox
        Me.LB_Format = New System.Windows.Forms.Label
        Me.C_ColorDepth = New System.Windows.Forms.ComboBox
        Me.LB_ColorDepth = New System.Windows.Forms.Label
        Me.P_Original = New System.Windows.Forms.PictureBox
        Me.LB_Size = New System.Windows.Forms.Label
        Me.LB_Template = New System.Windows.Forms.Label
        Me.C_Template = New System.Windows.Forms.ComboBox
        Me.TB_Size = New System.Windows.Forms.TextBox
        Me.P_Edited = New System.Windows.Forms.PictureBox
        Me.B_Convert = New System.Windows.Forms.Button
        Me.LB_Save = New System.Windows.Forms.Label
        Me.C_Destination = New System.Windows.Forms.ComboBox
        Me.C_Source = New System.Windows.Forms.ComboBox
        Me.TT_Details = New System.Windows.Forms.ToolTip(Me.components)
        Me.LB_Background = New System.Windows.Forms.Label
        Me.P_Color = New System.Windows.Forms.PictureBox
        Me.CD_Change = New System.Windows.Forms.ColorDialog
        CType(Me.P_NextPicon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_Original, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_Edited, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_Color, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'P_NextPicon
        '
        Me.P_NextPicon.Image = CType(resources.GetObject("P_NextPicon.Image"), System.Drawing.Image)
        Me.P_NextPicon.Location = New System.Drawing.Point(113, 51)
        Me.P_NextPicon.Name = "P_NextPicon"
        Me.P_NextPicon.Size = New System.Drawing.Size(16, 16)
        Me.P_NextPicon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.P_NextPicon.TabIndex = 40
        Me.P_NextPicon.TabStop = False
        '
        'C_SourceType
        '
        Me.C_SourceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_SourceType.FormattingEnabled = True
        Me.C_SourceType.Location = New System.Drawing.Point(141, 134)
        Me.C_SourceType.Name = "C_SourceType"
        Me.C_SourceType.Size = New System.Drawing.Size(80, 21)
        Me.C_SourceType.TabIndex = 39
        '
        'GB_BlackLine
        '
        Me.GB_BlackLine.BackColor = System.Drawing.Color.Black
        Me.GB_BlackLine.Location = New System.Drawing.Point(5, 95)
        Me.GB_BlackLine.Name = "GB_BlackLine"
        Me.GB_BlackLine.Size = New System.Drawing.Size(233, 2)
        Me.GB_BlackLine.TabIndex = 38
        Me.GB_BlackLine.TabStop = False
        '
        'LB_Edited
        '
        Me.LB_Edited.Location = New System.Drawing.Point(132, 10)
        Me.LB_Edited.Name = "LB_Edited"
        Me.LB_Edited.Size = New System.Drawing.Size(103, 13)
        Me.LB_Edited.TabIndex = 37
        Me.LB_Edited.Text = "..."
        Me.LB_Edited.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_Original
        '
        Me.LB_Original.Location = New System.Drawing.Point(5, 10)
        Me.LB_Original.Name = "LB_Original"
        Me.LB_Original.Size = New System.Drawing.Size(103, 13)
        Me.LB_Original.TabIndex = 36
        Me.LB_Original.Text = "..."
        Me.LB_Original.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_Source
        '
        Me.LB_Source.Location = New System.Drawing.Point(11, 137)
        Me.LB_Source.Name = "LB_Source"
        Me.LB_Source.Size = New System.Drawing.Size(74, 13)
        Me.LB_Source.TabIndex = 34
        Me.LB_Source.Text = "..."
        Me.LB_Source.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'C_Format
        '
        Me.C_Format.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_Format.FormattingEnabled = True
        Me.C_Format.Location = New System.Drawing.Point(91, 219)
        Me.C_Format.Name = "C_Format"
        Me.C_Format.Size = New System.Drawing.Size(88, 21)
        Me.C_Format.TabIndex = 33
        '
        'LB_Format
        '
        Me.LB_Format.Location = New System.Drawing.Point(11, 222)
        Me.LB_Format.Name = "LB_Format"
        Me.LB_Format.Size = New System.Drawing.Size(74, 13)
        Me.LB_Format.TabIndex = 32
        Me.LB_Format.Text = "..."
        Me.LB_Format.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'C_ColorDepth
        '
        Me.C_ColorDepth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_ColorDepth.FormattingEnabled = True
        Me.C_ColorDepth.Location = New System.Drawing.Point(91, 246)
        Me.C_ColorDepth.Name = "C_ColorDepth"
        Me.C_ColorDepth.Size = New System.Drawing.Size(130, 21)
        Me.C_ColorDepth.TabIndex = 31
        '
        'LB_ColorDepth
        '
        Me.LB_ColorDepth.Location = New System.Drawing.Point(11, 249)
        Me.LB_ColorDepth.Name = "LB_ColorDepth"
        Me.LB_ColorDepth.Size = New System.Drawing.Size(74, 13)
        Me.LB_ColorDepth.TabIndex = 30
        Me.LB_ColorDepth.Text = "..."
        Me.LB_ColorDepth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'P_Original
        '
        Me.P_Original.Location = New System.Drawing.Point(8, 28)
        Me.P_Original.Name = "P_Original"
        Me.P_Original.Size = New System.Drawing.Size(100, 60)
        Me.P_Original.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.P_Original.TabIndex = 29
        Me.P_Original.TabStop = False
        '
        'LB_Size
        '
        Me.LB_Size.Location = New System.Drawing.Point(11, 196)
        Me.LB_Size.Name = "LB_Size"
        Me.LB_Size.Size = New System.Drawing.Size(74, 13)
        Me.LB_Size.TabIndex = 28
        Me.LB_Size.Text = "..."
        Me.LB_Size.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_Template
        '
        Me.LB_Template.Location = New System.Drawing.Point(11, 110)
        Me.LB_Template.Name = "LB_Template"
        Me.LB_Template.Size = New System.Drawing.Size(74, 13)
        Me.LB_Template.TabIndex = 27
        Me.LB_Template.Text = "..."
        Me.LB_Template.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'C_Template
        '
        Me.C_Template.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_Template.FormattingEnabled = True
        Me.C_Template.Location = New System.Drawing.Point(91, 107)
        Me.C_Template.Name = "C_Template"
        Me.C_Template.Size = New System.Drawing.Size(130, 21)
        Me.C_Template.TabIndex = 26
        '
        'TB_Size
        '
        Me.TB_Size.Location = New System.Drawing.Point(91, 193)
        Me.TB_Size.Name = "TB_Size"
        Me.TB_Size.Size = New System.Drawing.Size(60, 20)
        Me.TB_Size.TabIndex = 25
        Me.TB_Size.Text = "..."
        '
        'P_Edited
        '
        Me.P_Edited.Location = New System.Drawing.Point(135, 28)
        Me.P_Edited.Name = "P_Edited"
        Me.P_Edited.Size = New System.Drawing.Size(100, 60)
        Me.P_Edited.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.P_Edited.TabIndex = 24
        Me.P_Edited.TabStop = False
        '
        'B_Convert
        '
        Me.B_Convert.Location = New System.Drawing.Point(72, 305)
        Me.B_Convert.Name = "B_Convert"
        Me.B_Convert.Size = New System.Drawing.Size(109, 23)
        Me.B_Convert.TabIndex = 23
        Me.B_Convert.Text = "..."
        Me.B_Convert.UseVisualStyleBackColor = True
        '
        'LB_Save
        '
        Me.LB_Save.Location = New System.Drawing.Point(11, 276)
        Me.LB_Save.Name = "LB_Save"
        Me.LB_Save.Size = New System.Drawing.Size(74, 13)
        Me.LB_Save.TabIndex = 41
        Me.LB_Save.Text = "..."
        Me.LB_Save.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'C_Destination
        '
        Me.C_Destination.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_Destination.FormattingEnabled = True
        Me.C_Destination.Location = New System.Drawing.Point(91, 273)
        Me.C_Destination.Name = "C_Destination"
        Me.C_Destination.Size = New System.Drawing.Size(88, 21)
        Me.C_Destination.TabIndex = 42
        '
        'C_Source
        '
        Me.C_Source.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_Source.FormattingEnabled = True
        Me.C_Source.Location = New System.Drawing.Point(91, 134)
        Me.C_Source.Name = "C_Source"
        Me.C_Source.Size = New System.Drawing.Size(44, 21)
        Me.C_Source.TabIndex = 35
        '
        'LB_Background
        '
        Me.LB_Background.Location = New System.Drawing.Point(11, 168)
        Me.LB_Background.Name = "LB_Background"
        Me.LB_Background.Size = New System.Drawing.Size(74, 13)
        Me.LB_Background.TabIndex = 43
        Me.LB_Background.Text = "..."
        Me.LB_Background.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'P_Color
        '
        Me.P_Color.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.P_Color.Location = New System.Drawing.Point(91, 163)
        Me.P_Color.Name = "P_Color"
        Me.P_Color.Size = New System.Drawing.Size(26, 24)
        Me.P_Color.TabIndex = 44
        Me.P_Color.TabStop = False
        '
        'CD_Change
        '
        Me.CD_Change.AnyColor = True
        Me.CD_Change.Color = System.Drawing.Color.Transparent
        Me.CD_Change.FullOpen = True
        '
        'FormConvert
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(244, 334)
        Me.Controls.Add(Me.P_Color)
        Me.Controls.Add(Me.LB_Background)
        Me.Controls.Add(Me.C_Destination)
        Me.Controls.Add(Me.LB_Save)
        Me.Controls.Add(Me.P_NextPicon)
        Me.Controls.Add(Me.C_SourceType)
        Me.Controls.Add(Me.GB_BlackLine)
        Me.Controls.Add(Me.LB_Edited)
        Me.Controls.Add(Me.LB_Original)
        Me.Controls.Add(Me.C_Source)
        Me.Controls.Add(Me.LB_Source)
        Me.Controls.Add(Me.C_Format)
        Me.Controls.Add(Me.LB_Format)
        Me.Controls.Add(Me.C_ColorDepth)
        Me.Controls.Add(Me.LB_ColorDepth)
        Me.Controls.Add(Me.P_Original)
        Me.Controls.Add(Me.LB_Size)
        Me.Controls.Add(Me.LB_Template)
        Me.Controls.Add(Me.C_Template)
        Me.Controls.Add(Me.TB_Size)
        Me.Controls.Add(Me.P_Edited)
        Me.Controls.Add(Me.B_Convert)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PiconConvertForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Convert Piconteplate"
        CType(Me.P_NextPicon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_Original, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_Edited, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_Color, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents P_NextPicon As System.Windows.Forms.PictureBox
    Friend WithEvents C_SourceType As System.Windows.Forms.ComboBox
    Friend WithEvents GB_BlackLine As System.Windows.Forms.GroupBox
    Friend WithEvents LB_Edited As System.Windows.Forms.Label
    Friend WithEvents LB_Original As System.Windows.Forms.Label
    Friend WithEvents LB_Source As System.Windows.Forms.Label
    Friend WithEvents C_Format As System.Windows.Forms.ComboBox
    Friend WithEvents LB_Format As System.Windows.Forms.Label
    Friend WithEvents C_ColorDepth As System.Windows.Forms.ComboBox
    Friend WithEvents LB_ColorDepth As System.Windows.Forms.Label
    Friend WithEvents P_Original As System.Windows.Forms.PictureBox
    Friend WithEvents LB_Size As System.Windows.Forms.Label
    Friend WithEvents LB_Template As System.Windows.Forms.Label
    Friend WithEvents C_Template As System.Windows.Forms.ComboBox
    Friend WithEvents TB_Size As System.Windows.Forms.TextBox
    Friend WithEvents P_Edited As System.Windows.Forms.PictureBox
    Friend WithEvents B_Convert As System.Windows.Forms.Button
    Friend WithEvents LB_Save As System.Windows.Forms.Label
    Friend WithEvents C_Destination As System.Windows.Forms.ComboBox
    Friend WithEvents C_Source As System.Windows.Forms.ComboBox
    Friend WithEvents TT_Details As System.Windows.Forms.ToolTip
    Friend WithEvents LB_Background As System.Windows.Forms.Label
    Friend WithEvents P_Color As System.Windows.Forms.PictureBox
    Friend WithEvents CD_Change As System.Windows.Forms.ColorDialog
End Class
