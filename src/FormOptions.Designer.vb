Partial Class FormOptions
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormOptions))
        Me.GB_ServiceTypes = New System.Windows.Forms.GroupBox()
        Me.LB_ServiceTypes = New System.Windows.Forms.Label()
        Me.TB_ServiceTypes = New System.Windows.Forms.TextBox()
        Me.CB_ServiceFilter = New System.Windows.Forms.CheckBox()
        Me.C_PiconType = New System.Windows.Forms.ComboBox()
        Me.C_PiconStyle = New System.Windows.Forms.ComboBox()
        Me.LB_PiconType = New System.Windows.Forms.Label()
        Me.LB_PiconStyle = New System.Windows.Forms.Label()
        Me.LB_MainService = New System.Windows.Forms.Label()
        Me.C_MainService = New System.Windows.Forms.ComboBox()
        Me.LB_Language = New System.Windows.Forms.Label()
        Me.CB_FormEffects = New System.Windows.Forms.CheckBox()
        Me.TB_PiconPath = New System.Windows.Forms.TextBox()
        Me.B_PiconPath = New System.Windows.Forms.Button()
        Me.LB_PiconPath = New System.Windows.Forms.Label()
        Me.CB_AutoLoad = New System.Windows.Forms.CheckBox()
        Me.B_Save = New System.Windows.Forms.Button()
        Me.LB_ThumbnailStyle = New System.Windows.Forms.Label()
        Me.C_ThumbnailStyle = New System.Windows.Forms.ComboBox()
        Me.GB_General = New System.Windows.Forms.GroupBox()
        Me.C_Language = New ImageComboBox()
        Me.LB_MoreListDelete = New System.Windows.Forms.Label()
        Me.LB_ListDelete = New System.Windows.Forms.Label()
        Me.TB_ListDelete = New System.Windows.Forms.TextBox()
        Me.GB_Picons = New System.Windows.Forms.GroupBox()
        Me.LB_SpecialCharDesc = New System.Windows.Forms.Label()
        Me.TB_SpecialChar = New System.Windows.Forms.TextBox()
        Me.LB_SpecialChar = New System.Windows.Forms.Label()
        Me.LB_TemplatePath = New System.Windows.Forms.Label()
        Me.B_TemplatePath = New System.Windows.Forms.Button()
        Me.TB_TemplatePath = New System.Windows.Forms.TextBox()
        Me.CB_SymlinksType = New System.Windows.Forms.CheckBox()
        Me.CB_Symlinks = New System.Windows.Forms.CheckBox()
        Me.GB_PiconSize = New System.Windows.Forms.GroupBox()
        Me.LB_3DPiconSize = New System.Windows.Forms.Label()
        Me.TB_3DPiconSize = New System.Windows.Forms.TextBox()
        Me.LB_SDPiconSize = New System.Windows.Forms.Label()
        Me.LB_HDPiconSize = New System.Windows.Forms.Label()
        Me.TB_SDPiconSize = New System.Windows.Forms.TextBox()
        Me.TB_HDPiconSize = New System.Windows.Forms.TextBox()
        Me.LB_ExportPath = New System.Windows.Forms.Label()
        Me.B_ExportPath = New System.Windows.Forms.Button()
        Me.TB_ExportPath = New System.Windows.Forms.TextBox()
        Me.LB_ThumbnailSize = New System.Windows.Forms.Label()
        Me.LB_PiconSize = New System.Windows.Forms.Label()
        Me.TB_ThumbnailSize = New System.Windows.Forms.TextBox()
        Me.TB_PiconSize = New System.Windows.Forms.TextBox()
        Me.GB_Services = New System.Windows.Forms.GroupBox()
        Me.CB_AutoReload = New System.Windows.Forms.CheckBox()
        Me.LB_Sorting = New System.Windows.Forms.Label()
        Me.C_Sorting = New System.Windows.Forms.ComboBox()
        Me.LB_ShowType = New System.Windows.Forms.Label()
        Me.C_ShowType = New System.Windows.Forms.ComboBox()
        Me.LB_ServicePath = New System.Windows.Forms.Label()
        Me.B_ServicePath = New System.Windows.Forms.Button()
        Me.TB_ServicePath = New System.Windows.Forms.TextBox()
        Me.F_Folder = New System.Windows.Forms.FolderBrowserDialog()
        Me.IL_TabImages = New System.Windows.Forms.ImageList(Me.components)
        Me.TAB_Options = New System.Windows.Forms.TabControl()
        Me.TAB_General = New System.Windows.Forms.TabPage()
        Me.GB_Telnet = New System.Windows.Forms.GroupBox()
        Me.CB_TelnetPassword = New System.Windows.Forms.CheckBox()
        Me.TB_TelnetPassword = New System.Windows.Forms.TextBox()
        Me.LB_TelnetPassword = New System.Windows.Forms.Label()
        Me.CB_TelnetUser = New System.Windows.Forms.CheckBox()
        Me.TB_TelnetUser = New System.Windows.Forms.TextBox()
        Me.LB_TelnetUser = New System.Windows.Forms.Label()
        Me.LB_TelnetDefaultPort = New System.Windows.Forms.Label()
        Me.TB_TelnetPort = New System.Windows.Forms.TextBox()
        Me.LB_TelnetPort = New System.Windows.Forms.Label()
        Me.LB_CommandMS = New System.Windows.Forms.Label()
        Me.LB_LoginMS = New System.Windows.Forms.Label()
        Me.TB_CommandDelay = New System.Windows.Forms.TextBox()
        Me.TB_LoginDelay = New System.Windows.Forms.TextBox()
        Me.LB_CommandDelay = New System.Windows.Forms.Label()
        Me.LB_LoginDelay = New System.Windows.Forms.Label()
        Me.TAB_Profil = New System.Windows.Forms.TabPage()
        Me.GB_BlackLine = New System.Windows.Forms.GroupBox()
        Me.GB_NetworkPicons = New System.Windows.Forms.GroupBox()
        Me.C_PiconsType = New System.Windows.Forms.ComboBox()
        Me.TB_PiconsPath = New System.Windows.Forms.TextBox()
        Me.LB_PiconsType = New System.Windows.Forms.Label()
        Me.LB_PiconsPath = New System.Windows.Forms.Label()
        Me.P_RemoveProfil = New System.Windows.Forms.PictureBox()
        Me.P_AddProfil = New System.Windows.Forms.PictureBox()
        Me.C_Profil = New System.Windows.Forms.ComboBox()
        Me.LB_Profile = New System.Windows.Forms.Label()
        Me.GB_NetworkDetails = New System.Windows.Forms.GroupBox()
        Me.C_BoxTypeSoftware = New System.Windows.Forms.ComboBox()
        Me.C_BoxType = New System.Windows.Forms.ComboBox()
        Me.LB_BoxType = New System.Windows.Forms.Label()
        Me.LB_ServicesPath = New System.Windows.Forms.Label()
        Me.TB_ServicesPath = New System.Windows.Forms.TextBox()
        Me.LB_BonquetPath = New System.Windows.Forms.Label()
        Me.TB_BonquetPath = New System.Windows.Forms.TextBox()
        Me.GB_Network = New System.Windows.Forms.GroupBox()
        Me.GB_NetworkType = New System.Windows.Forms.GroupBox()
        Me.RB_Active = New System.Windows.Forms.RadioButton()
        Me.RB_Passive = New System.Windows.Forms.RadioButton()
        Me.IpTextBox = New System.Windows.Forms.TextBox()
        Me.IpLabel = New System.Windows.Forms.Label()
        Me.LB_UserName = New System.Windows.Forms.Label()
        Me.TB_UserName = New System.Windows.Forms.TextBox()
        Me.LB_Password = New System.Windows.Forms.Label()
        Me.TB_Password = New System.Windows.Forms.TextBox()
        Me.LB_Port = New System.Windows.Forms.Label()
        Me.TB_Port = New System.Windows.Forms.TextBox()
        Me.B_FTPCheck = New System.Windows.Forms.Button()
        Me.TAB_Services = New System.Windows.Forms.TabPage()
        Me.TAB_Picons = New System.Windows.Forms.TabPage()
        Me.GB_ServiceTypes.SuspendLayout()
        Me.GB_General.SuspendLayout()
        Me.GB_Picons.SuspendLayout()
        Me.GB_PiconSize.SuspendLayout()
        Me.GB_Services.SuspendLayout()
        Me.TAB_Options.SuspendLayout()
        Me.TAB_General.SuspendLayout()
        Me.GB_Telnet.SuspendLayout()
        Me.TAB_Profil.SuspendLayout()
        Me.GB_NetworkPicons.SuspendLayout()
        CType(Me.P_RemoveProfil, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_AddProfil, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_NetworkDetails.SuspendLayout()
        Me.GB_Network.SuspendLayout()
        Me.GB_NetworkType.SuspendLayout()
        Me.TAB_Services.SuspendLayout()
        Me.TAB_Picons.SuspendLayout()
        Me.SuspendLayout()
        '
        'GB_ServiceTypes
        '
        Me.GB_ServiceTypes.Controls.Add(Me.LB_ServiceTypes)
        Me.GB_ServiceTypes.Controls.Add(Me.TB_ServiceTypes)
        Me.GB_ServiceTypes.Location = New System.Drawing.Point(46, 197)
        Me.GB_ServiceTypes.Name = StringDecoder.Decode("")
        Me.GB_ServiceTypes.Size = New System.Drawing.Size(204, 53)
        Me.GB_ServiceTypes.TabIndex = 0
        Me.GB_ServiceTypes.TabStop = False
        '
        'LB_ServiceTypes
        '
        Me.LB_ServiceTypes.Location = New System.Drawing.Point(6, 24)
        Me.LB_ServiceTypes.Name = StringDecoder.Decode("")
        Me.LB_ServiceTypes.Size = New System.Drawing.Size(68, 13)
        Me.LB_ServiceTypes.TabIndex = 1
        Me.LB_ServiceTypes.Text = StringDecoder.Decode("")
        Me.LB_ServiceTypes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_ServiceTypes
        '
        Me.TB_ServiceTypes.Location = New System.Drawing.Point(78, 21)
        Me.TB_ServiceTypes.Name = StringDecoder.Decode("")
        Me.TB_ServiceTypes.Size = New System.Drawing.Size(116, 20)
        Me.TB_ServiceTypes.TabIndex = 1
        Me.TB_ServiceTypes.Text = StringDecoder.Decode("")
        '
        'CB_ServiceFilter
        '
        Me.CB_ServiceFilter.AutoSize = True
        Me.CB_ServiceFilter.Location = New System.Drawing.Point(55, 196)
        Me.CB_ServiceFilter.Name = StringDecoder.Decode("")
        Me.CB_ServiceFilter.Size = New System.Drawing.Size(128, 17)
        Me.CB_ServiceFilter.TabIndex = 1
        Me.CB_ServiceFilter.Text = StringDecoder.Decode("")
        Me.CB_ServiceFilter.UseVisualStyleBackColor = True
        '
        'C_PiconType
        '
        Me.C_PiconType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_PiconType.FormattingEnabled = True
        Me.C_PiconType.Location = New System.Drawing.Point(116, 16)
        Me.C_PiconType.Name = StringDecoder.Decode("")
        Me.C_PiconType.Size = New System.Drawing.Size(88, 21)
        Me.C_PiconType.TabIndex = 1
        '
        'C_PiconStyle
        '
        Me.C_PiconStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_PiconStyle.FormattingEnabled = True
        Me.C_PiconStyle.Location = New System.Drawing.Point(116, 43)
        Me.C_PiconStyle.Name = StringDecoder.Decode("")
        Me.C_PiconStyle.Size = New System.Drawing.Size(56, 21)
        Me.C_PiconStyle.TabIndex = 2
        '
        'LB_PiconType
        '
        Me.LB_PiconType.Location = New System.Drawing.Point(20, 19)
        Me.LB_PiconType.Name = StringDecoder.Decode("")
        Me.LB_PiconType.Size = New System.Drawing.Size(93, 13)
        Me.LB_PiconType.TabIndex = 3
        Me.LB_PiconType.Text = StringDecoder.Decode("")
        Me.LB_PiconType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_PiconStyle
        '
        Me.LB_PiconStyle.Location = New System.Drawing.Point(20, 47)
        Me.LB_PiconStyle.Name = StringDecoder.Decode("")
        Me.LB_PiconStyle.Size = New System.Drawing.Size(93, 13)
        Me.LB_PiconStyle.TabIndex = 4
        Me.LB_PiconStyle.Text = StringDecoder.Decode("")
        Me.LB_PiconStyle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_MainService
        '
        Me.LB_MainService.Location = New System.Drawing.Point(39, 24)
        Me.LB_MainService.Name = StringDecoder.Decode("")
        Me.LB_MainService.Size = New System.Drawing.Size(67, 13)
        Me.LB_MainService.TabIndex = 5
        Me.LB_MainService.Text = StringDecoder.Decode("")
        Me.LB_MainService.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'C_MainService
        '
        Me.C_MainService.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_MainService.FormattingEnabled = True
        Me.C_MainService.Location = New System.Drawing.Point(118, 21)
        Me.C_MainService.Name = StringDecoder.Decode("")
        Me.C_MainService.Size = New System.Drawing.Size(98, 21)
        Me.C_MainService.TabIndex = 6
        '
        'LB_Language
        '
        Me.LB_Language.Location = New System.Drawing.Point(20, 22)
        Me.LB_Language.Name = StringDecoder.Decode("")
        Me.LB_Language.Size = New System.Drawing.Size(85, 13)
        Me.LB_Language.TabIndex = 7
        Me.LB_Language.Text = StringDecoder.Decode("")
        Me.LB_Language.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CB_FormEffects
        '
        Me.CB_FormEffects.AutoSize = True
        Me.CB_FormEffects.Location = New System.Drawing.Point(40, 94)
        Me.CB_FormEffects.Name = StringDecoder.Decode("")
        Me.CB_FormEffects.Size = New System.Drawing.Size(82, 17)
        Me.CB_FormEffects.TabIndex = 9
        Me.CB_FormEffects.Text = StringDecoder.Decode("")
        Me.CB_FormEffects.UseVisualStyleBackColor = True
        '
        'TB_PiconPath
        '
        Me.TB_PiconPath.Location = New System.Drawing.Point(24, 139)
        Me.TB_PiconPath.Name = StringDecoder.Decode("")
        Me.TB_PiconPath.ReadOnly = True
        Me.TB_PiconPath.Size = New System.Drawing.Size(169, 20)
        Me.TB_PiconPath.TabIndex = 10
        '
        'B_PiconPath
        '
        Me.B_PiconPath.Location = New System.Drawing.Point(199, 137)
        Me.B_PiconPath.Name = StringDecoder.Decode("")
        Me.B_PiconPath.Size = New System.Drawing.Size(92, 23)
        Me.B_PiconPath.TabIndex = 11
        Me.B_PiconPath.Text = StringDecoder.Decode("")
        Me.B_PiconPath.UseVisualStyleBackColor = True
        '
        'LB_PiconPath
        '
        Me.LB_PiconPath.AutoSize = True
        Me.LB_PiconPath.Location = New System.Drawing.Point(21, 126)
        Me.LB_PiconPath.Name = StringDecoder.Decode("")
        Me.LB_PiconPath.Size = New System.Drawing.Size(55, 13)
        Me.LB_PiconPath.TabIndex = 12
        Me.LB_PiconPath.Text = StringDecoder.Decode("")
        '
        'CB_AutoLoad
        '
        Me.CB_AutoLoad.AutoSize = True
        Me.CB_AutoLoad.Location = New System.Drawing.Point(40, 76)
        Me.CB_AutoLoad.Name = StringDecoder.Decode("")
        Me.CB_AutoLoad.Size = New System.Drawing.Size(212, 17)
        Me.CB_AutoLoad.TabIndex = 13
        Me.CB_AutoLoad.Text = StringDecoder.Decode("")
        Me.CB_AutoLoad.UseVisualStyleBackColor = True
        '
        'B_Save
        '
        Me.B_Save.Location = New System.Drawing.Point(139, 463)
        Me.B_Save.Name = StringDecoder.Decode("")
        Me.B_Save.Size = New System.Drawing.Size(75, 23)
        Me.B_Save.TabIndex = 14
        Me.B_Save.Text = StringDecoder.Decode("")
        Me.B_Save.UseVisualStyleBackColor = True
        '
        'LB_ThumbnailStyle
        '
        Me.LB_ThumbnailStyle.Location = New System.Drawing.Point(20, 73)
        Me.LB_ThumbnailStyle.Name = StringDecoder.Decode("")
        Me.LB_ThumbnailStyle.Size = New System.Drawing.Size(93, 13)
        Me.LB_ThumbnailStyle.TabIndex = 17
        Me.LB_ThumbnailStyle.Text = StringDecoder.Decode("")
        Me.LB_ThumbnailStyle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'C_ThumbnailStyle
        '
        Me.C_ThumbnailStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_ThumbnailStyle.FormattingEnabled = True
        Me.C_ThumbnailStyle.Location = New System.Drawing.Point(116, 70)
        Me.C_ThumbnailStyle.Name = StringDecoder.Decode("")
        Me.C_ThumbnailStyle.Size = New System.Drawing.Size(56, 21)
        Me.C_ThumbnailStyle.TabIndex = 16
        '
        'GB_General
        '
        Me.GB_General.Controls.Add(Me.C_Language)
        Me.GB_General.Controls.Add(Me.LB_Language)
        Me.GB_General.Controls.Add(Me.CB_FormEffects)
        Me.GB_General.Controls.Add(Me.LB_MoreListDelete)
        Me.GB_General.Controls.Add(Me.LB_ListDelete)
        Me.GB_General.Controls.Add(Me.CB_AutoLoad)
        Me.GB_General.Controls.Add(Me.TB_ListDelete)
        Me.GB_General.Location = New System.Drawing.Point(36, 20)
        Me.GB_General.Name = StringDecoder.Decode("")
        Me.GB_General.Size = New System.Drawing.Size(274, 126)
        Me.GB_General.TabIndex = 18
        Me.GB_General.TabStop = False
        Me.GB_General.Text = StringDecoder.Decode("")
        '
        'C_Language
        '
        Me.C_Language.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.C_Language.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_Language.FormattingEnabled = True
        Me.C_Language.Location = New System.Drawing.Point(107, 19)
        Me.C_Language.Name = StringDecoder.Decode("")
        Me.C_Language.Size = New System.Drawing.Size(121, 21)
        Me.C_Language.TabIndex = 18
        '
        'LB_MoreListDelete
        '
        Me.LB_MoreListDelete.Location = New System.Drawing.Point(148, 51)
        Me.LB_MoreListDelete.Name = StringDecoder.Decode("")
        Me.LB_MoreListDelete.Size = New System.Drawing.Size(97, 13)
        Me.LB_MoreListDelete.TabIndex = 17
        Me.LB_MoreListDelete.Text = StringDecoder.Decode("")
        '
        'LB_ListDelete
        '
        Me.LB_ListDelete.Location = New System.Drawing.Point(17, 51)
        Me.LB_ListDelete.Name = StringDecoder.Decode("")
        Me.LB_ListDelete.Size = New System.Drawing.Size(99, 13)
        Me.LB_ListDelete.TabIndex = 16
        Me.LB_ListDelete.Text = StringDecoder.Decode("")
        Me.LB_ListDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB_ListDelete
        '
        Me.TB_ListDelete.Location = New System.Drawing.Point(117, 48)
        Me.TB_ListDelete.Name = StringDecoder.Decode("")
        Me.TB_ListDelete.Size = New System.Drawing.Size(30, 20)
        Me.TB_ListDelete.TabIndex = 7
        Me.TB_ListDelete.Text = StringDecoder.Decode("")
        Me.TB_ListDelete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GB_Picons
        '
        Me.GB_Picons.Controls.Add(Me.LB_SpecialCharDesc)
        Me.GB_Picons.Controls.Add(Me.TB_SpecialChar)
        Me.GB_Picons.Controls.Add(Me.LB_SpecialChar)
        Me.GB_Picons.Controls.Add(Me.LB_TemplatePath)
        Me.GB_Picons.Controls.Add(Me.B_TemplatePath)
        Me.GB_Picons.Controls.Add(Me.TB_TemplatePath)
        Me.GB_Picons.Controls.Add(Me.CB_SymlinksType)
        Me.GB_Picons.Controls.Add(Me.CB_Symlinks)
        Me.GB_Picons.Controls.Add(Me.GB_PiconSize)
        Me.GB_Picons.Controls.Add(Me.LB_ExportPath)
        Me.GB_Picons.Controls.Add(Me.B_ExportPath)
        Me.GB_Picons.Controls.Add(Me.TB_ExportPath)
        Me.GB_Picons.Controls.Add(Me.LB_ThumbnailSize)
        Me.GB_Picons.Controls.Add(Me.LB_PiconSize)
        Me.GB_Picons.Controls.Add(Me.TB_ThumbnailSize)
        Me.GB_Picons.Controls.Add(Me.TB_PiconSize)
        Me.GB_Picons.Controls.Add(Me.C_PiconType)
        Me.GB_Picons.Controls.Add(Me.LB_ThumbnailStyle)
        Me.GB_Picons.Controls.Add(Me.C_PiconStyle)
        Me.GB_Picons.Controls.Add(Me.C_ThumbnailStyle)
        Me.GB_Picons.Controls.Add(Me.LB_PiconType)
        Me.GB_Picons.Controls.Add(Me.LB_PiconStyle)
        Me.GB_Picons.Controls.Add(Me.LB_PiconPath)
        Me.GB_Picons.Controls.Add(Me.B_PiconPath)
        Me.GB_Picons.Controls.Add(Me.TB_PiconPath)
        Me.GB_Picons.Location = New System.Drawing.Point(17, 20)
        Me.GB_Picons.Name = StringDecoder.Decode("")
        Me.GB_Picons.Size = New System.Drawing.Size(311, 400)
        Me.GB_Picons.TabIndex = 19
        Me.GB_Picons.TabStop = False
        Me.GB_Picons.Text = StringDecoder.Decode("")
        '
        'LB_SpecialCharDesc
        '
        Me.LB_SpecialCharDesc.AutoSize = True
        Me.LB_SpecialCharDesc.Location = New System.Drawing.Point(187, 100)
        Me.LB_SpecialCharDesc.Name = StringDecoder.Decode("")
        Me.LB_SpecialCharDesc.Size = New System.Drawing.Size(82, 13)
        Me.LB_SpecialCharDesc.TabIndex = 34
        Me.LB_SpecialCharDesc.Text = StringDecoder.Decode("")
        '
        'TB_SpecialChar
        '
        Me.TB_SpecialChar.Location = New System.Drawing.Point(116, 97)
        Me.TB_SpecialChar.Name = StringDecoder.Decode("")
        Me.TB_SpecialChar.Size = New System.Drawing.Size(56, 20)
        Me.TB_SpecialChar.TabIndex = 32
        '
        'LB_SpecialChar
        '
        Me.LB_SpecialChar.Location = New System.Drawing.Point(20, 100)
        Me.LB_SpecialChar.Name = StringDecoder.Decode("")
        Me.LB_SpecialChar.Size = New System.Drawing.Size(93, 13)
        Me.LB_SpecialChar.TabIndex = 31
        Me.LB_SpecialChar.Text = StringDecoder.Decode("")
        Me.LB_SpecialChar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_TemplatePath
        '
        Me.LB_TemplatePath.AutoSize = True
        Me.LB_TemplatePath.Location = New System.Drawing.Point(21, 201)
        Me.LB_TemplatePath.Name = StringDecoder.Decode("")
        Me.LB_TemplatePath.Size = New System.Drawing.Size(72, 13)
        Me.LB_TemplatePath.TabIndex = 30
        Me.LB_TemplatePath.Text = StringDecoder.Decode("")
        '
        'B_TemplatePath
        '
        Me.B_TemplatePath.Location = New System.Drawing.Point(199, 215)
        Me.B_TemplatePath.Name = StringDecoder.Decode("")
        Me.B_TemplatePath.Size = New System.Drawing.Size(92, 23)
        Me.B_TemplatePath.TabIndex = 29
        Me.B_TemplatePath.Text = StringDecoder.Decode("")
        Me.B_TemplatePath.UseVisualStyleBackColor = True
        '
        'TB_TemplatePath
        '
        Me.TB_TemplatePath.Location = New System.Drawing.Point(24, 217)
        Me.TB_TemplatePath.Name = StringDecoder.Decode("")
        Me.TB_TemplatePath.ReadOnly = True
        Me.TB_TemplatePath.Size = New System.Drawing.Size(169, 20)
        Me.TB_TemplatePath.TabIndex = 28
        '
        'CB_SymlinksType
        '
        Me.CB_SymlinksType.AutoSize = True
        Me.CB_SymlinksType.Location = New System.Drawing.Point(37, 267)
        Me.CB_SymlinksType.Name = StringDecoder.Decode("")
        Me.CB_SymlinksType.Size = New System.Drawing.Size(216, 17)
        Me.CB_SymlinksType.TabIndex = 27
        Me.CB_SymlinksType.Text = StringDecoder.Decode("")
        Me.CB_SymlinksType.UseVisualStyleBackColor = True
        '
        'CB_Symlinks
        '
        Me.CB_Symlinks.AutoSize = True
        Me.CB_Symlinks.Enabled = False
        Me.CB_Symlinks.Location = New System.Drawing.Point(37, 249)
        Me.CB_Symlinks.Name = StringDecoder.Decode("")
        Me.CB_Symlinks.Size = New System.Drawing.Size(217, 17)
        Me.CB_Symlinks.TabIndex = 26
        Me.CB_Symlinks.Text = StringDecoder.Decode("")
        Me.CB_Symlinks.UseVisualStyleBackColor = True
        '
        'GB_PiconSize
        '
        Me.GB_PiconSize.Controls.Add(Me.LB_3DPiconSize)
        Me.GB_PiconSize.Controls.Add(Me.TB_3DPiconSize)
        Me.GB_PiconSize.Controls.Add(Me.LB_SDPiconSize)
        Me.GB_PiconSize.Controls.Add(Me.LB_HDPiconSize)
        Me.GB_PiconSize.Controls.Add(Me.TB_SDPiconSize)
        Me.GB_PiconSize.Controls.Add(Me.TB_HDPiconSize)
        Me.GB_PiconSize.Location = New System.Drawing.Point(71, 292)
        Me.GB_PiconSize.Name = StringDecoder.Decode("")
        Me.GB_PiconSize.Size = New System.Drawing.Size(159, 100)
        Me.GB_PiconSize.TabIndex = 20
        Me.GB_PiconSize.TabStop = False
        Me.GB_PiconSize.Text = StringDecoder.Decode("")
        '
        'LB_3DPiconSize
        '
        Me.LB_3DPiconSize.Location = New System.Drawing.Point(13, 72)
        Me.LB_3DPiconSize.Name = StringDecoder.Decode("")
        Me.LB_3DPiconSize.Size = New System.Drawing.Size(71, 13)
        Me.LB_3DPiconSize.TabIndex = 28
        Me.LB_3DPiconSize.Text = StringDecoder.Decode("")
        Me.LB_3DPiconSize.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_3DPiconSize
        '
        Me.TB_3DPiconSize.Location = New System.Drawing.Point(91, 69)
        Me.TB_3DPiconSize.Name = StringDecoder.Decode("")
        Me.TB_3DPiconSize.Size = New System.Drawing.Size(49, 20)
        Me.TB_3DPiconSize.TabIndex = 27
        Me.TB_3DPiconSize.Text = StringDecoder.Decode("")
        '
        'LB_SDPiconSize
        '
        Me.LB_SDPiconSize.Location = New System.Drawing.Point(13, 47)
        Me.LB_SDPiconSize.Name = StringDecoder.Decode("")
        Me.LB_SDPiconSize.Size = New System.Drawing.Size(71, 13)
        Me.LB_SDPiconSize.TabIndex = 26
        Me.LB_SDPiconSize.Text = StringDecoder.Decode("")
        Me.LB_SDPiconSize.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_HDPiconSize
        '
        Me.LB_HDPiconSize.Location = New System.Drawing.Point(13, 22)
        Me.LB_HDPiconSize.Name = StringDecoder.Decode("")
        Me.LB_HDPiconSize.Size = New System.Drawing.Size(71, 13)
        Me.LB_HDPiconSize.TabIndex = 25
        Me.LB_HDPiconSize.Text = StringDecoder.Decode("")
        Me.LB_HDPiconSize.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_SDPiconSize
        '
        Me.TB_SDPiconSize.Location = New System.Drawing.Point(91, 44)
        Me.TB_SDPiconSize.Name = StringDecoder.Decode("")
        Me.TB_SDPiconSize.Size = New System.Drawing.Size(49, 20)
        Me.TB_SDPiconSize.TabIndex = 24
        Me.TB_SDPiconSize.Text = StringDecoder.Decode("")
        '
        'TB_HDPiconSize
        '
        Me.TB_HDPiconSize.Location = New System.Drawing.Point(91, 19)
        Me.TB_HDPiconSize.Name = StringDecoder.Decode("")
        Me.TB_HDPiconSize.Size = New System.Drawing.Size(49, 20)
        Me.TB_HDPiconSize.TabIndex = 23
        Me.TB_HDPiconSize.Text = StringDecoder.Decode("")
        '
        'LB_ExportPath
        '
        Me.LB_ExportPath.AutoSize = True
        Me.LB_ExportPath.Location = New System.Drawing.Point(21, 162)
        Me.LB_ExportPath.Name = StringDecoder.Decode("")
        Me.LB_ExportPath.Size = New System.Drawing.Size(58, 13)
        Me.LB_ExportPath.TabIndex = 25
        Me.LB_ExportPath.Text = StringDecoder.Decode("")
        '
        'B_ExportPath
        '
        Me.B_ExportPath.Location = New System.Drawing.Point(199, 176)
        Me.B_ExportPath.Name = StringDecoder.Decode("")
        Me.B_ExportPath.Size = New System.Drawing.Size(92, 23)
        Me.B_ExportPath.TabIndex = 24
        Me.B_ExportPath.Text = StringDecoder.Decode("")
        Me.B_ExportPath.UseVisualStyleBackColor = True
        '
        'TB_ExportPath
        '
        Me.TB_ExportPath.Location = New System.Drawing.Point(24, 178)
        Me.TB_ExportPath.Name = StringDecoder.Decode("")
        Me.TB_ExportPath.ReadOnly = True
        Me.TB_ExportPath.Size = New System.Drawing.Size(169, 20)
        Me.TB_ExportPath.TabIndex = 23
        '
        'LB_ThumbnailSize
        '
        Me.LB_ThumbnailSize.Location = New System.Drawing.Point(174, 73)
        Me.LB_ThumbnailSize.Name = StringDecoder.Decode("")
        Me.LB_ThumbnailSize.Size = New System.Drawing.Size(48, 13)
        Me.LB_ThumbnailSize.TabIndex = 22
        Me.LB_ThumbnailSize.Text = StringDecoder.Decode("")
        Me.LB_ThumbnailSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LB_PiconSize
        '
        Me.LB_PiconSize.Location = New System.Drawing.Point(173, 47)
        Me.LB_PiconSize.Name = StringDecoder.Decode("")
        Me.LB_PiconSize.Size = New System.Drawing.Size(49, 13)
        Me.LB_PiconSize.TabIndex = 21
        Me.LB_PiconSize.Text = StringDecoder.Decode("")
        Me.LB_PiconSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB_ThumbnailSize
        '
        Me.TB_ThumbnailSize.Location = New System.Drawing.Point(224, 70)
        Me.TB_ThumbnailSize.Name = StringDecoder.Decode("")
        Me.TB_ThumbnailSize.Size = New System.Drawing.Size(49, 20)
        Me.TB_ThumbnailSize.TabIndex = 19
        Me.TB_ThumbnailSize.Text = StringDecoder.Decode("")
        '
        'TB_PiconSize
        '
        Me.TB_PiconSize.Location = New System.Drawing.Point(224, 44)
        Me.TB_PiconSize.Name = StringDecoder.Decode("")
        Me.TB_PiconSize.Size = New System.Drawing.Size(49, 20)
        Me.TB_PiconSize.TabIndex = 18
        Me.TB_PiconSize.Text = StringDecoder.Decode("")
        '
        'GB_Services
        '
        Me.GB_Services.Controls.Add(Me.CB_AutoReload)
        Me.GB_Services.Controls.Add(Me.LB_Sorting)
        Me.GB_Services.Controls.Add(Me.C_Sorting)
        Me.GB_Services.Controls.Add(Me.CB_ServiceFilter)
        Me.GB_Services.Controls.Add(Me.LB_ShowType)
        Me.GB_Services.Controls.Add(Me.C_ShowType)
        Me.GB_Services.Controls.Add(Me.GB_ServiceTypes)
        Me.GB_Services.Controls.Add(Me.LB_ServicePath)
        Me.GB_Services.Controls.Add(Me.B_ServicePath)
        Me.GB_Services.Controls.Add(Me.TB_ServicePath)
        Me.GB_Services.Controls.Add(Me.LB_MainService)
        Me.GB_Services.Controls.Add(Me.C_MainService)
        Me.GB_Services.Location = New System.Drawing.Point(17, 20)
        Me.GB_Services.Name = StringDecoder.Decode("")
        Me.GB_Services.Size = New System.Drawing.Size(309, 274)
        Me.GB_Services.TabIndex = 20
        Me.GB_Services.TabStop = False
        Me.GB_Services.Text = StringDecoder.Decode("")
        '
        'CB_AutoReload
        '
        Me.CB_AutoReload.AutoSize = True
        Me.CB_AutoReload.Location = New System.Drawing.Point(55, 106)
        Me.CB_AutoReload.Name = StringDecoder.Decode("")
        Me.CB_AutoReload.Size = New System.Drawing.Size(194, 17)
        Me.CB_AutoReload.TabIndex = 25
        Me.CB_AutoReload.Text = StringDecoder.Decode("")
        Me.CB_AutoReload.UseVisualStyleBackColor = True
        '
        'LB_Sorting
        '
        Me.LB_Sorting.Location = New System.Drawing.Point(39, 77)
        Me.LB_Sorting.Name = StringDecoder.Decode("")
        Me.LB_Sorting.Size = New System.Drawing.Size(67, 13)
        Me.LB_Sorting.TabIndex = 23
        Me.LB_Sorting.Text = StringDecoder.Decode("")
        Me.LB_Sorting.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'C_Sorting
        '
        Me.C_Sorting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_Sorting.FormattingEnabled = True
        Me.C_Sorting.Location = New System.Drawing.Point(118, 74)
        Me.C_Sorting.Name = StringDecoder.Decode("")
        Me.C_Sorting.Size = New System.Drawing.Size(98, 21)
        Me.C_Sorting.TabIndex = 24
        '
        'LB_ShowType
        '
        Me.LB_ShowType.Location = New System.Drawing.Point(39, 50)
        Me.LB_ShowType.Name = StringDecoder.Decode("")
        Me.LB_ShowType.Size = New System.Drawing.Size(67, 13)
        Me.LB_ShowType.TabIndex = 21
        Me.LB_ShowType.Text = StringDecoder.Decode("")
        Me.LB_ShowType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'C_ShowType
        '
        Me.C_ShowType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_ShowType.FormattingEnabled = True
        Me.C_ShowType.Location = New System.Drawing.Point(118, 47)
        Me.C_ShowType.Name = StringDecoder.Decode("")
        Me.C_ShowType.Size = New System.Drawing.Size(98, 21)
        Me.C_ShowType.TabIndex = 22
        '
        'LB_ServicePath
        '
        Me.LB_ServicePath.AutoSize = True
        Me.LB_ServicePath.Location = New System.Drawing.Point(22, 139)
        Me.LB_ServicePath.Name = StringDecoder.Decode("")
        Me.LB_ServicePath.Size = New System.Drawing.Size(64, 13)
        Me.LB_ServicePath.TabIndex = 20
        Me.LB_ServicePath.Text = StringDecoder.Decode("")
        '
        'B_ServicePath
        '
        Me.B_ServicePath.Location = New System.Drawing.Point(201, 153)
        Me.B_ServicePath.Name = StringDecoder.Decode("")
        Me.B_ServicePath.Size = New System.Drawing.Size(92, 23)
        Me.B_ServicePath.TabIndex = 19
        Me.B_ServicePath.Text = StringDecoder.Decode("")
        Me.B_ServicePath.UseVisualStyleBackColor = True
        '
        'TB_ServicePath
        '
        Me.TB_ServicePath.Location = New System.Drawing.Point(25, 155)
        Me.TB_ServicePath.Name = StringDecoder.Decode("")
        Me.TB_ServicePath.ReadOnly = True
        Me.TB_ServicePath.Size = New System.Drawing.Size(170, 20)
        Me.TB_ServicePath.TabIndex = 18
        '
        'IL_TabImages
        '
        Me.IL_TabImages.ImageStream = CType(resources.GetObject(StringDecoder.Decode("")), System.Windows.Forms.ImageListStreamer)
        Me.IL_TabImages.TransparentColor = System.Drawing.Color.Transparent
        Me.IL_TabImages.Images.SetKeyName(0, StringDecoder.Decode(""))
        Me.IL_TabImages.Images.SetKeyName(1, StringDecoder.Decode(""))
        Me.IL_TabImages.Images.SetKeyName(2, StringDecoder.Decode(""))
        Me.IL_TabImages.Images.SetKeyName(3, StringDecoder.Decode(""))
        '
        'TAB_Options
        '
        Me.TAB_Options.Controls.Add(Me.TAB_General)
        Me.TAB_Options.Controls.Add(Me.TAB_Profil)
        Me.TAB_Options.Controls.Add(Me.TAB_Services)
        Me.TAB_Options.Controls.Add(Me.TAB_Picons)
        Me.TAB_Options.ImageList = Me.IL_TabImages
        Me.TAB_Options.Location = New System.Drawing.Point(2, 3)
        Me.TAB_Options.Name = StringDecoder.Decode("")
        Me.TAB_Options.SelectedIndex = 0
        Me.TAB_Options.Size = New System.Drawing.Size(352, 455)
        Me.TAB_Options.TabIndex = 22
        '
        'TAB_General
        '
        Me.TAB_General.Controls.Add(Me.GB_Telnet)
        Me.TAB_General.Controls.Add(Me.GB_General)
        Me.TAB_General.ImageIndex = 0
        Me.TAB_General.Location = New System.Drawing.Point(4, 23)
        Me.TAB_General.Name = StringDecoder.Decode("")
        Me.TAB_General.Padding = New System.Windows.Forms.Padding(3)
        Me.TAB_General.Size = New System.Drawing.Size(344, 428)
        Me.TAB_General.TabIndex = 0
        Me.TAB_General.Text = StringDecoder.Decode("")
        Me.TAB_General.UseVisualStyleBackColor = True
        '
        'GB_Telnet
        '
        Me.GB_Telnet.Controls.Add(Me.CB_TelnetPassword)
        Me.GB_Telnet.Controls.Add(Me.TB_TelnetPassword)
        Me.GB_Telnet.Controls.Add(Me.LB_TelnetPassword)
        Me.GB_Telnet.Controls.Add(Me.CB_TelnetUser)
        Me.GB_Telnet.Controls.Add(Me.TB_TelnetUser)
        Me.GB_Telnet.Controls.Add(Me.LB_TelnetUser)
        Me.GB_Telnet.Controls.Add(Me.LB_TelnetDefaultPort)
        Me.GB_Telnet.Controls.Add(Me.TB_TelnetPort)
        Me.GB_Telnet.Controls.Add(Me.LB_TelnetPort)
        Me.GB_Telnet.Controls.Add(Me.LB_CommandMS)
        Me.GB_Telnet.Controls.Add(Me.LB_LoginMS)
        Me.GB_Telnet.Controls.Add(Me.TB_CommandDelay)
        Me.GB_Telnet.Controls.Add(Me.TB_LoginDelay)
        Me.GB_Telnet.Controls.Add(Me.LB_CommandDelay)
        Me.GB_Telnet.Controls.Add(Me.LB_LoginDelay)
        Me.GB_Telnet.Location = New System.Drawing.Point(36, 156)
        Me.GB_Telnet.Name = StringDecoder.Decode("")
        Me.GB_Telnet.Size = New System.Drawing.Size(274, 148)
        Me.GB_Telnet.TabIndex = 19
        Me.GB_Telnet.TabStop = False
        Me.GB_Telnet.Text = StringDecoder.Decode("")
        '
        'CB_TelnetPassword
        '
        Me.CB_TelnetPassword.AutoSize = True
        Me.CB_TelnetPassword.Location = New System.Drawing.Point(213, 50)
        Me.CB_TelnetPassword.Name = StringDecoder.Decode("")
        Me.CB_TelnetPassword.Size = New System.Drawing.Size(15, 14)
        Me.CB_TelnetPassword.TabIndex = 14
        Me.CB_TelnetPassword.UseVisualStyleBackColor = True
        '
        'TB_TelnetPassword
        '
        Me.TB_TelnetPassword.Location = New System.Drawing.Point(128, 47)
        Me.TB_TelnetPassword.Name = StringDecoder.Decode("")
        Me.TB_TelnetPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TB_TelnetPassword.Size = New System.Drawing.Size(79, 20)
        Me.TB_TelnetPassword.TabIndex = 13
        '
        'LB_TelnetPassword
        '
        Me.LB_TelnetPassword.Location = New System.Drawing.Point(14, 48)
        Me.LB_TelnetPassword.Name = StringDecoder.Decode("")
        Me.LB_TelnetPassword.Size = New System.Drawing.Size(102, 17)
        Me.LB_TelnetPassword.TabIndex = 12
        Me.LB_TelnetPassword.Text = StringDecoder.Decode("")
        Me.LB_TelnetPassword.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CB_TelnetUser
        '
        Me.CB_TelnetUser.AutoSize = True
        Me.CB_TelnetUser.Location = New System.Drawing.Point(213, 24)
        Me.CB_TelnetUser.Name = StringDecoder.Decode("")
        Me.CB_TelnetUser.Size = New System.Drawing.Size(15, 14)
        Me.CB_TelnetUser.TabIndex = 11
        Me.CB_TelnetUser.UseVisualStyleBackColor = True
        '
        'TB_TelnetUser
        '
        Me.TB_TelnetUser.Location = New System.Drawing.Point(128, 21)
        Me.TB_TelnetUser.Name = StringDecoder.Decode("")
        Me.TB_TelnetUser.Size = New System.Drawing.Size(79, 20)
        Me.TB_TelnetUser.TabIndex = 10
        '
        'LB_TelnetUser
        '
        Me.LB_TelnetUser.Location = New System.Drawing.Point(14, 22)
        Me.LB_TelnetUser.Name = StringDecoder.Decode("")
        Me.LB_TelnetUser.Size = New System.Drawing.Size(102, 17)
        Me.LB_TelnetUser.TabIndex = 9
        Me.LB_TelnetUser.Text = StringDecoder.Decode("")
        Me.LB_TelnetUser.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_TelnetDefaultPort
        '
        Me.LB_TelnetDefaultPort.Location = New System.Drawing.Point(155, 73)
        Me.LB_TelnetDefaultPort.Name = StringDecoder.Decode("")
        Me.LB_TelnetDefaultPort.Size = New System.Drawing.Size(85, 17)
        Me.LB_TelnetDefaultPort.TabIndex = 8
        Me.LB_TelnetDefaultPort.Text = StringDecoder.Decode("")
        Me.LB_TelnetDefaultPort.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_TelnetPort
        '
        Me.TB_TelnetPort.Location = New System.Drawing.Point(128, 73)
        Me.TB_TelnetPort.Name = StringDecoder.Decode("")
        Me.TB_TelnetPort.Size = New System.Drawing.Size(26, 20)
        Me.TB_TelnetPort.TabIndex = 7
        '
        'LB_TelnetPort
        '
        Me.LB_TelnetPort.Location = New System.Drawing.Point(14, 74)
        Me.LB_TelnetPort.Name = StringDecoder.Decode("")
        Me.LB_TelnetPort.Size = New System.Drawing.Size(102, 17)
        Me.LB_TelnetPort.TabIndex = 6
        Me.LB_TelnetPort.Text = StringDecoder.Decode("")
        Me.LB_TelnetPort.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_CommandMS
        '
        Me.LB_CommandMS.AutoSize = True
        Me.LB_CommandMS.Location = New System.Drawing.Point(178, 122)
        Me.LB_CommandMS.Name = StringDecoder.Decode("")
        Me.LB_CommandMS.Size = New System.Drawing.Size(20, 13)
        Me.LB_CommandMS.TabIndex = 5
        Me.LB_CommandMS.Text = StringDecoder.Decode("")
        '
        'LB_LoginMS
        '
        Me.LB_LoginMS.AutoSize = True
        Me.LB_LoginMS.Location = New System.Drawing.Point(178, 99)
        Me.LB_LoginMS.Name = StringDecoder.Decode("")
        Me.LB_LoginMS.Size = New System.Drawing.Size(20, 13)
        Me.LB_LoginMS.TabIndex = 4
        Me.LB_LoginMS.Text = StringDecoder.Decode("")
        '
        'TB_CommandDelay
        '
        Me.TB_CommandDelay.Location = New System.Drawing.Point(128, 119)
        Me.TB_CommandDelay.Name = StringDecoder.Decode("")
        Me.TB_CommandDelay.Size = New System.Drawing.Size(44, 20)
        Me.TB_CommandDelay.TabIndex = 3
        '
        'TB_LoginDelay
        '
        Me.TB_LoginDelay.Location = New System.Drawing.Point(128, 96)
        Me.TB_LoginDelay.Name = StringDecoder.Decode("")
        Me.TB_LoginDelay.Size = New System.Drawing.Size(44, 20)
        Me.TB_LoginDelay.TabIndex = 2
        '
        'LB_CommandDelay
        '
        Me.LB_CommandDelay.Location = New System.Drawing.Point(14, 122)
        Me.LB_CommandDelay.Name = StringDecoder.Decode("")
        Me.LB_CommandDelay.Size = New System.Drawing.Size(102, 13)
        Me.LB_CommandDelay.TabIndex = 1
        Me.LB_CommandDelay.Text = StringDecoder.Decode("")
        Me.LB_CommandDelay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_LoginDelay
        '
        Me.LB_LoginDelay.Location = New System.Drawing.Point(14, 99)
        Me.LB_LoginDelay.Name = StringDecoder.Decode("")
        Me.LB_LoginDelay.Size = New System.Drawing.Size(108, 13)
        Me.LB_LoginDelay.TabIndex = 0
        Me.LB_LoginDelay.Text = StringDecoder.Decode("")
        Me.LB_LoginDelay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TAB_Profil
        '
        Me.TAB_Profil.Controls.Add(Me.GB_BlackLine)
        Me.TAB_Profil.Controls.Add(Me.GB_NetworkPicons)
        Me.TAB_Profil.Controls.Add(Me.P_RemoveProfil)
        Me.TAB_Profil.Controls.Add(Me.P_AddProfil)
        Me.TAB_Profil.Controls.Add(Me.C_Profil)
        Me.TAB_Profil.Controls.Add(Me.LB_Profile)
        Me.TAB_Profil.Controls.Add(Me.GB_NetworkDetails)
        Me.TAB_Profil.Controls.Add(Me.GB_Network)
        Me.TAB_Profil.ImageIndex = 1
        Me.TAB_Profil.Location = New System.Drawing.Point(4, 23)
        Me.TAB_Profil.Name = StringDecoder.Decode("")
        Me.TAB_Profil.Padding = New System.Windows.Forms.Padding(3)
        Me.TAB_Profil.Size = New System.Drawing.Size(344, 428)
        Me.TAB_Profil.TabIndex = 1
        Me.TAB_Profil.Text = StringDecoder.Decode("")
        Me.TAB_Profil.UseVisualStyleBackColor = True
        '
        'GB_BlackLine
        '
        Me.GB_BlackLine.BackColor = System.Drawing.Color.Black
        Me.GB_BlackLine.Location = New System.Drawing.Point(5, 44)
        Me.GB_BlackLine.Name = StringDecoder.Decode("")
        Me.GB_BlackLine.Size = New System.Drawing.Size(332, 2)
        Me.GB_BlackLine.TabIndex = 36
        Me.GB_BlackLine.TabStop = False
        '
        'GB_NetworkPicons
        '
        Me.GB_NetworkPicons.Controls.Add(Me.C_PiconsType)
        Me.GB_NetworkPicons.Controls.Add(Me.TB_PiconsPath)
        Me.GB_NetworkPicons.Controls.Add(Me.LB_PiconsType)
        Me.GB_NetworkPicons.Controls.Add(Me.LB_PiconsPath)
        Me.GB_NetworkPicons.Location = New System.Drawing.Point(19, 327)
        Me.GB_NetworkPicons.Name = StringDecoder.Decode("")
        Me.GB_NetworkPicons.Size = New System.Drawing.Size(305, 76)
        Me.GB_NetworkPicons.TabIndex = 35
        Me.GB_NetworkPicons.TabStop = False
        Me.GB_NetworkPicons.Text = StringDecoder.Decode("")
        '
        'C_PiconsType
        '
        Me.C_PiconsType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_PiconsType.FormattingEnabled = True
        Me.C_PiconsType.Location = New System.Drawing.Point(113, 19)
        Me.C_PiconsType.Name = StringDecoder.Decode("")
        Me.C_PiconsType.Size = New System.Drawing.Size(97, 21)
        Me.C_PiconsType.TabIndex = 27
        '
        'TB_PiconsPath
        '
        Me.TB_PiconsPath.Location = New System.Drawing.Point(113, 46)
        Me.TB_PiconsPath.Name = StringDecoder.Decode("")
        Me.TB_PiconsPath.ReadOnly = True
        Me.TB_PiconsPath.Size = New System.Drawing.Size(180, 20)
        Me.TB_PiconsPath.TabIndex = 23
        '
        'LB_PiconsType
        '
        Me.LB_PiconsType.Location = New System.Drawing.Point(10, 22)
        Me.LB_PiconsType.Name = StringDecoder.Decode("")
        Me.LB_PiconsType.Size = New System.Drawing.Size(92, 13)
        Me.LB_PiconsType.TabIndex = 26
        Me.LB_PiconsType.Text = StringDecoder.Decode("")
        Me.LB_PiconsType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_PiconsPath
        '
        Me.LB_PiconsPath.Location = New System.Drawing.Point(9, 49)
        Me.LB_PiconsPath.Name = StringDecoder.Decode("")
        Me.LB_PiconsPath.Size = New System.Drawing.Size(98, 13)
        Me.LB_PiconsPath.TabIndex = 22
        Me.LB_PiconsPath.Text = StringDecoder.Decode("")
        Me.LB_PiconsPath.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'P_RemoveProfil
        '
        Me.P_RemoveProfil.Image = Global.App.My.Resources._Error
        Me.P_RemoveProfil.Location = New System.Drawing.Point(299, 18)
        Me.P_RemoveProfil.Name = StringDecoder.Decode("")
        Me.P_RemoveProfil.Size = New System.Drawing.Size(16, 16)
        Me.P_RemoveProfil.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.P_RemoveProfil.TabIndex = 34
        Me.P_RemoveProfil.TabStop = False
        '
        'P_AddProfil
        '
        Me.P_AddProfil.Image = Global.App.My.Resources.Add
        Me.P_AddProfil.Location = New System.Drawing.Point(277, 18)
        Me.P_AddProfil.Name = StringDecoder.Decode("")
        Me.P_AddProfil.Size = New System.Drawing.Size(16, 16)
        Me.P_AddProfil.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.P_AddProfil.TabIndex = 33
        Me.P_AddProfil.TabStop = False
        '
        'C_Profil
        '
        Me.C_Profil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_Profil.FormattingEnabled = True
        Me.C_Profil.Location = New System.Drawing.Point(85, 15)
        Me.C_Profil.Name = StringDecoder.Decode("")
        Me.C_Profil.Size = New System.Drawing.Size(121, 21)
        Me.C_Profil.TabIndex = 30
        '
        'LB_Profile
        '
        Me.LB_Profile.AutoSize = True
        Me.LB_Profile.Location = New System.Drawing.Point(29, 18)
        Me.LB_Profile.Name = StringDecoder.Decode("")
        Me.LB_Profile.Size = New System.Drawing.Size(30, 13)
        Me.LB_Profile.TabIndex = 29
        Me.LB_Profile.Text = StringDecoder.Decode("")
        '
        'GB_NetworkDetails
        '
        Me.GB_NetworkDetails.Controls.Add(Me.C_BoxTypeSoftware)
        Me.GB_NetworkDetails.Controls.Add(Me.C_BoxType)
        Me.GB_NetworkDetails.Controls.Add(Me.LB_BoxType)
        Me.GB_NetworkDetails.Controls.Add(Me.LB_ServicesPath)
        Me.GB_NetworkDetails.Controls.Add(Me.TB_ServicesPath)
        Me.GB_NetworkDetails.Controls.Add(Me.LB_BonquetPath)
        Me.GB_NetworkDetails.Controls.Add(Me.TB_BonquetPath)
        Me.GB_NetworkDetails.Location = New System.Drawing.Point(19, 208)
        Me.GB_NetworkDetails.Name = StringDecoder.Decode("")
        Me.GB_NetworkDetails.Size = New System.Drawing.Size(305, 109)
        Me.GB_NetworkDetails.TabIndex = 28
        Me.GB_NetworkDetails.TabStop = False
        Me.GB_NetworkDetails.Text = StringDecoder.Decode("")
        '
        'C_BoxTypeSoftware
        '
        Me.C_BoxTypeSoftware.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_BoxTypeSoftware.FormattingEnabled = True
        Me.C_BoxTypeSoftware.Location = New System.Drawing.Point(229, 19)
        Me.C_BoxTypeSoftware.Name = StringDecoder.Decode("")
        Me.C_BoxTypeSoftware.Size = New System.Drawing.Size(59, 21)
        Me.C_BoxTypeSoftware.TabIndex = 26
        Me.C_BoxTypeSoftware.Visible = False
        '
        'C_BoxType
        '
        Me.C_BoxType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_BoxType.FormattingEnabled = True
        Me.C_BoxType.Items.AddRange(New Object() {StringDecoder.Decode(""), StringDecoder.Decode(""), StringDecoder.Decode("")})
        Me.C_BoxType.Location = New System.Drawing.Point(113, 19)
        Me.C_BoxType.Name = StringDecoder.Decode("")
        Me.C_BoxType.Size = New System.Drawing.Size(97, 21)
        Me.C_BoxType.TabIndex = 25
        '
        'LB_BoxType
        '
        Me.LB_BoxType.Location = New System.Drawing.Point(5, 23)
        Me.LB_BoxType.Name = StringDecoder.Decode("")
        Me.LB_BoxType.Size = New System.Drawing.Size(102, 13)
        Me.LB_BoxType.TabIndex = 24
        Me.LB_BoxType.Text = StringDecoder.Decode("")
        Me.LB_BoxType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_ServicesPath
        '
        Me.LB_ServicesPath.Location = New System.Drawing.Point(5, 53)
        Me.LB_ServicesPath.Name = StringDecoder.Decode("")
        Me.LB_ServicesPath.Size = New System.Drawing.Size(102, 13)
        Me.LB_ServicesPath.TabIndex = 15
        Me.LB_ServicesPath.Text = StringDecoder.Decode("")
        Me.LB_ServicesPath.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_ServicesPath
        '
        Me.TB_ServicesPath.Location = New System.Drawing.Point(113, 49)
        Me.TB_ServicesPath.Name = StringDecoder.Decode("")
        Me.TB_ServicesPath.ReadOnly = True
        Me.TB_ServicesPath.Size = New System.Drawing.Size(181, 20)
        Me.TB_ServicesPath.TabIndex = 16
        '
        'LB_BonquetPath
        '
        Me.LB_BonquetPath.Location = New System.Drawing.Point(5, 80)
        Me.LB_BonquetPath.Name = StringDecoder.Decode("")
        Me.LB_BonquetPath.Size = New System.Drawing.Size(102, 13)
        Me.LB_BonquetPath.TabIndex = 18
        Me.LB_BonquetPath.Text = StringDecoder.Decode("")
        Me.LB_BonquetPath.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_BonquetPath
        '
        Me.TB_BonquetPath.Location = New System.Drawing.Point(113, 77)
        Me.TB_BonquetPath.Name = StringDecoder.Decode("")
        Me.TB_BonquetPath.ReadOnly = True
        Me.TB_BonquetPath.Size = New System.Drawing.Size(181, 20)
        Me.TB_BonquetPath.TabIndex = 19
        '
        'GB_Network
        '
        Me.GB_Network.Controls.Add(Me.GB_NetworkType)
        Me.GB_Network.Controls.Add(Me.IpTextBox)
        Me.GB_Network.Controls.Add(Me.IpLabel)
        Me.GB_Network.Controls.Add(Me.LB_UserName)
        Me.GB_Network.Controls.Add(Me.TB_UserName)
        Me.GB_Network.Controls.Add(Me.LB_Password)
        Me.GB_Network.Controls.Add(Me.TB_Password)
        Me.GB_Network.Controls.Add(Me.LB_Port)
        Me.GB_Network.Controls.Add(Me.TB_Port)
        Me.GB_Network.Controls.Add(Me.B_FTPCheck)
        Me.GB_Network.Location = New System.Drawing.Point(19, 57)
        Me.GB_Network.Name = StringDecoder.Decode("")
        Me.GB_Network.Size = New System.Drawing.Size(305, 141)
        Me.GB_Network.TabIndex = 27
        Me.GB_Network.TabStop = False
        Me.GB_Network.Text = StringDecoder.Decode("")
        '
        'GB_NetworkType
        '
        Me.GB_NetworkType.Controls.Add(Me.RB_Active)
        Me.GB_NetworkType.Controls.Add(Me.RB_Passive)
        Me.GB_NetworkType.Location = New System.Drawing.Point(225, 47)
        Me.GB_NetworkType.Name = StringDecoder.Decode("")
        Me.GB_NetworkType.Size = New System.Drawing.Size(71, 48)
        Me.GB_NetworkType.TabIndex = 26
        Me.GB_NetworkType.TabStop = False
        Me.GB_NetworkType.Text = StringDecoder.Decode("")
        '
        'RB_Active
        '
        Me.RB_Active.AutoSize = True
        Me.RB_Active.Checked = True
        Me.RB_Active.Location = New System.Drawing.Point(8, 12)
        Me.RB_Active.Name = StringDecoder.Decode("")
        Me.RB_Active.Size = New System.Drawing.Size(49, 17)
        Me.RB_Active.TabIndex = 13
        Me.RB_Active.TabStop = True
        Me.RB_Active.Text = StringDecoder.Decode("")
        Me.RB_Active.UseVisualStyleBackColor = True
        '
        'RB_Passive
        '
        Me.RB_Passive.AutoSize = True
        Me.RB_Passive.Location = New System.Drawing.Point(8, 27)
        Me.RB_Passive.Name = StringDecoder.Decode("")
        Me.RB_Passive.Size = New System.Drawing.Size(62, 17)
        Me.RB_Passive.TabIndex = 14
        Me.RB_Passive.Text = StringDecoder.Decode("")
        Me.RB_Passive.UseVisualStyleBackColor = True
        '
        'IpTextBox
        '
        Me.IpTextBox.Location = New System.Drawing.Point(113, 22)
        Me.IpTextBox.Name = StringDecoder.Decode("")
        Me.IpTextBox.Size = New System.Drawing.Size(112, 20)
        Me.IpTextBox.TabIndex = 6
        Me.IpTextBox.Text = StringDecoder.Decode("")
        '
        'IpLabel
        '
        Me.IpLabel.Location = New System.Drawing.Point(10, 25)
        Me.IpLabel.Name = StringDecoder.Decode("")
        Me.IpLabel.Size = New System.Drawing.Size(97, 13)
        Me.IpLabel.TabIndex = 5
        Me.IpLabel.Text = StringDecoder.Decode("")
        Me.IpLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_UserName
        '
        Me.LB_UserName.Location = New System.Drawing.Point(9, 51)
        Me.LB_UserName.Name = StringDecoder.Decode("")
        Me.LB_UserName.Size = New System.Drawing.Size(98, 13)
        Me.LB_UserName.TabIndex = 7
        Me.LB_UserName.Text = StringDecoder.Decode("")
        Me.LB_UserName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_UserName
        '
        Me.TB_UserName.Location = New System.Drawing.Point(113, 48)
        Me.TB_UserName.Name = StringDecoder.Decode("")
        Me.TB_UserName.Size = New System.Drawing.Size(87, 20)
        Me.TB_UserName.TabIndex = 8
        Me.TB_UserName.Text = StringDecoder.Decode("")
        '
        'LB_Password
        '
        Me.LB_Password.Location = New System.Drawing.Point(9, 77)
        Me.LB_Password.Name = StringDecoder.Decode("")
        Me.LB_Password.Size = New System.Drawing.Size(98, 13)
        Me.LB_Password.TabIndex = 9
        Me.LB_Password.Text = StringDecoder.Decode("")
        Me.LB_Password.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_Password
        '
        Me.TB_Password.Location = New System.Drawing.Point(113, 74)
        Me.TB_Password.Name = StringDecoder.Decode("")
        Me.TB_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TB_Password.Size = New System.Drawing.Size(87, 20)
        Me.TB_Password.TabIndex = 10
        Me.TB_Password.Text = StringDecoder.Decode("")
        '
        'LB_Port
        '
        Me.LB_Port.AutoSize = True
        Me.LB_Port.Location = New System.Drawing.Point(232, 25)
        Me.LB_Port.Name = StringDecoder.Decode("")
        Me.LB_Port.Size = New System.Drawing.Size(26, 13)
        Me.LB_Port.TabIndex = 11
        Me.LB_Port.Text = StringDecoder.Decode("")
        '
        'TB_Port
        '
        Me.TB_Port.Location = New System.Drawing.Point(264, 22)
        Me.TB_Port.Name = StringDecoder.Decode("")
        Me.TB_Port.Size = New System.Drawing.Size(28, 20)
        Me.TB_Port.TabIndex = 12
        Me.TB_Port.Text = StringDecoder.Decode("")
        '
        'B_FTPCheck
        '
        Me.B_FTPCheck.Location = New System.Drawing.Point(72, 106)
        Me.B_FTPCheck.Name = StringDecoder.Decode("")
        Me.B_FTPCheck.Size = New System.Drawing.Size(148, 23)
        Me.B_FTPCheck.TabIndex = 17
        Me.B_FTPCheck.Text = StringDecoder.Decode("")
        Me.B_FTPCheck.UseVisualStyleBackColor = True
        '
        'TAB_Services
        '
        Me.TAB_Services.Controls.Add(Me.GB_Services)
        Me.TAB_Services.ImageIndex = 2
        Me.TAB_Services.Location = New System.Drawing.Point(4, 23)
        Me.TAB_Services.Name = StringDecoder.Decode("")
        Me.TAB_Services.Size = New System.Drawing.Size(344, 428)
        Me.TAB_Services.TabIndex = 2
        Me.TAB_Services.Text = StringDecoder.Decode("")
        Me.TAB_Services.UseVisualStyleBackColor = True
        '
        'TAB_Picons
        '
        Me.TAB_Picons.Controls.Add(Me.GB_Picons)
        Me.TAB_Picons.ImageIndex = 3
        Me.TAB_Picons.Location = New System.Drawing.Point(4, 23)
        Me.TAB_Picons.Name = StringDecoder.Decode("")
        Me.TAB_Picons.Size = New System.Drawing.Size(344, 428)
        Me.TAB_Picons.TabIndex = 3
        Me.TAB_Picons.Text = StringDecoder.Decode("")
        Me.TAB_Picons.UseVisualStyleBackColor = True
        '
        'FormOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(354, 493)
        Me.Controls.Add(Me.B_Save)
        Me.Controls.Add(Me.TAB_Options)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = StringDecoder.Decode("")
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringDecoder.Decode("")
        Me.GB_ServiceTypes.ResumeLayout(False)
        Me.GB_ServiceTypes.PerformLayout()
        Me.GB_General.ResumeLayout(False)
        Me.GB_General.PerformLayout()
        Me.GB_Picons.ResumeLayout(False)
        Me.GB_Picons.PerformLayout()
        Me.GB_PiconSize.ResumeLayout(False)
        Me.GB_PiconSize.PerformLayout()
        Me.GB_Services.ResumeLayout(False)
        Me.GB_Services.PerformLayout()
        Me.TAB_Options.ResumeLayout(False)
        Me.TAB_General.ResumeLayout(False)
        Me.GB_Telnet.ResumeLayout(False)
        Me.GB_Telnet.PerformLayout()
        Me.TAB_Profil.ResumeLayout(False)
        Me.TAB_Profil.PerformLayout()
        Me.GB_NetworkPicons.ResumeLayout(False)
        Me.GB_NetworkPicons.PerformLayout()
        CType(Me.P_RemoveProfil, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_AddProfil, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_NetworkDetails.ResumeLayout(False)
        Me.GB_NetworkDetails.PerformLayout()
        Me.GB_Network.ResumeLayout(False)
        Me.GB_Network.PerformLayout()
        Me.GB_NetworkType.ResumeLayout(False)
        Me.GB_NetworkType.PerformLayout()
        Me.TAB_Services.ResumeLayout(False)
        Me.TAB_Picons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
