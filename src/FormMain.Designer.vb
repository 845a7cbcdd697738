<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.IL_MiniPicons = New System.Windows.Forms.ImageList(Me.components)
        Me.LV_Channel = New System.Windows.Forms.ListView
        Me.LB_PiconName = New System.Windows.Forms.Label
        Me.LB_PiconReference = New System.Windows.Forms.Label
        Me.CB_Provider = New System.Windows.Forms.ComboBox
        Me.TT_Details = New System.Windows.Forms.ToolTip(Me.components)
        Me.P_ToName = New System.Windows.Forms.PictureBox
        Me.P_ToReference = New System.Windows.Forms.PictureBox
        Me.GB_BlackLine = New System.Windows.Forms.GroupBox
        Me.B_Save = New System.Windows.Forms.Button
        Me.CM_Tray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CM_Show = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_Options = New System.Windows.Forms.ToolStripMenuItem
        Me.CM_Seperator = New System.Windows.Forms.ToolStripSeparator
        Me.CM_Close = New System.Windows.Forms.ToolStripMenuItem
        Me.NI_Tray = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TP_Transponder = New System.Windows.Forms.TabPage
        Me.C_Type = New System.Windows.Forms.ComboBox
        Me.LB_Type = New System.Windows.Forms.Label
        Me.LB_TransponderID = New System.Windows.Forms.Label
        Me.TB_Other = New System.Windows.Forms.TextBox
        Me.TB_Frequency = New System.Windows.Forms.TextBox
        Me.TB_Namespace = New System.Windows.Forms.TextBox
        Me.TB_NetworkID = New System.Windows.Forms.TextBox
        Me.TB_TransponderID = New System.Windows.Forms.TextBox
        Me.LB_NetworkID = New System.Windows.Forms.Label
        Me.LB_Namespace = New System.Windows.Forms.Label
        Me.LB_Frequency = New System.Windows.Forms.Label
        Me.LB_Other = New System.Windows.Forms.Label
        Me.TP_Service = New System.Windows.Forms.TabPage
        Me.P_SubChannel = New System.Windows.Forms.PictureBox
        Me.TB_Reference = New System.Windows.Forms.TextBox
        Me.LB_Reference = New System.Windows.Forms.Label
        Me.LB_ServiceTypeReference = New System.Windows.Forms.Label
        Me.PmtCheckBox = New System.Windows.Forms.CheckBox
        Me.CB_Hide = New System.Windows.Forms.CheckBox
        Me.LB_Name = New System.Windows.Forms.Label
        Me.TB_ServiceIndex = New System.Windows.Forms.TextBox
        Me.TB_ServiceID = New System.Windows.Forms.TextBox
        Me.TB_ServiceType = New System.Windows.Forms.TextBox
        Me.TB_Provider = New System.Windows.Forms.TextBox
        Me.TB_Name = New System.Windows.Forms.TextBox
        Me.LB_Provider = New System.Windows.Forms.Label
        Me.LB_ServiceType = New System.Windows.Forms.Label
        Me.LB_ServiceID = New System.Windows.Forms.Label
        Me.LB_ServiceIndex = New System.Windows.Forms.Label
        Me.CB_Keep = New System.Windows.Forms.CheckBox
        Me.TP_Details = New System.Windows.Forms.TabControl
        Me.PidsTab = New System.Windows.Forms.TabPage
        Me.TB_PCMDelay = New System.Windows.Forms.TextBox
        Me.TB_BitstreamDelay = New System.Windows.Forms.TextBox
        Me.LB_BitstreamDelay = New System.Windows.Forms.Label
        Me.LB_PCMDelay = New System.Windows.Forms.Label
        Me.LB_Video = New System.Windows.Forms.Label
        Me.TB_AC3Pid = New System.Windows.Forms.TextBox
        Me.TB_PCRPid = New System.Windows.Forms.TextBox
        Me.TB_TeletextPid = New System.Windows.Forms.TextBox
        Me.TB_AudioPid = New System.Windows.Forms.TextBox
        Me.TB_VideoPid = New System.Windows.Forms.TextBox
        Me.LB_Audio = New System.Windows.Forms.Label
        Me.LB_Teletext = New System.Windows.Forms.Label
        Me.LB_PCR = New System.Windows.Forms.Label
        Me.Ac3Label = New System.Windows.Forms.Label
        Me.ST_Menu = New System.Windows.Forms.StatusStrip
        Me.ST_ProgressBar = New System.Windows.Forms.ToolStripProgressBar
        Me.ST_Status = New System.Windows.Forms.ToolStripStatusLabel
        Me.MI_Menu = New System.Windows.Forms.MenuStrip
        Me.MI_File = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_Open = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_OpenLocal = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_Save = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_SaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_SaveAsLocal = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_Options = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_SettingEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_SettingImport = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_SettingExport = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_SettingDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_Seperator = New System.Windows.Forms.ToolStripSeparator
        Me.MI_Close = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_Functions = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_Symlinks = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_CheckSymlinks = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_Picons = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_CheckPicons = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_CreatePicons = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_ConvertPicons = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_ClearPicons = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_CheckUnusedPicons = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_RestoreUnusedPicons = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_DeleteUnusedPicons = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_ImportPicons = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_ImportLocal = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_ExportPicons = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_ExportLocal = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_ServiceBouquet = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_BouquetSort = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_FormatChange = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_Help = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_About = New System.Windows.Forms.ToolStripMenuItem
        Me.F_Open = New System.Windows.Forms.OpenFileDialog
        Me.TI_Open = New System.Windows.Forms.Timer(Me.components)
        Me.TI_FadeIn = New System.Windows.Forms.Timer(Me.components)
        Me.TI_FadeOut = New System.Windows.Forms.Timer(Me.components)
        Me.F_Save = New System.Windows.Forms.SaveFileDialog
        Me.TI_Close = New System.Windows.Forms.Timer(Me.components)
        Me.P_3DNameSelect = New System.Windows.Forms.PictureBox
        Me.P_SDNameSelect = New System.Windows.Forms.PictureBox
        Me.P_HDNameSelect = New System.Windows.Forms.PictureBox
        Me.P_3DReferenceSelect = New System.Windows.Forms.PictureBox
        Me.P_SDReferenceSelect = New System.Windows.Forms.PictureBox
        Me.P_HDReferenceSelect = New System.Windows.Forms.PictureBox
        Me.P_3DReferenceCheck = New System.Windows.Forms.PictureBox
        Me.P_SDReferenceCheck = New System.Windows.Forms.PictureBox
        Me.P_HDReferenceCheck = New System.Windows.Forms.PictureBox
        Me.P_3DNameCheck = New System.Windows.Forms.PictureBox
        Me.P_SDNameCheck = New System.Windows.Forms.PictureBox
        Me.P_HDNameCheck = New System.Windows.Forms.PictureBox
        Me.P_PiconReference = New System.Windows.Forms.PictureBox
        Me.P_PiconName = New System.Windows.Forms.PictureBox
        Me.CM_Picons = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MI_Add = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_AddLink = New System.Windows.Forms.ToolStripMenuItem
        Me.MI_Delete = New System.Windows.Forms.ToolStripMenuItem
        Me.F_Import = New System.Windows.Forms.FolderBrowserDialog
        Me.P_LinkName = New System.Windows.Forms.PictureBox
        Me.P_LinkReference = New System.Windows.Forms.PictureBox
        Me.S_Open = New System.Windows.Forms.OpenFileDialog
        Me.S_Save = New System.Windows.Forms.SaveFileDialog
        CType(Me.P_ToName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_ToReference, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CM_Tray.SuspendLayout()
        Me.TP_Transponder.SuspendLayout()
        Me.TP_Service.SuspendLayout()
        CType(Me.P_SubChannel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_Details.SuspendLayout()
        Me.PidsTab.SuspendLayout()
        Me.ST_Menu.SuspendLayout()
        Me.MI_Menu.SuspendLayout()
        CType(Me.P_3DNameSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_SDNameSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_HDNameSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_3DReferenceSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_SDReferenceSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_HDReferenceSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_3DReferenceCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_SDReferenceCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_HDReferenceCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_3DNameCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_SDNameCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_HDNameCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_PiconReference, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_PiconName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CM_Picons.SuspendLayout()
        CType(Me.P_LinkName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_LinkReference, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'IL_MiniPicons
        Me.IL_MiniPicons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.IL_MiniPicons.ImageSize = New System.Drawing.Size(70, 52)
        Me.IL_MiniPicons.TransparentColor = System.Drawing.Color.Transparent
        'LV_Channel
        Me.LV_Channel.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LV_Channel.LargeImageList = Me.IL_MiniPicons
        Me.LV_Channel.Location = New System.Drawing.Point(-1, 54)
        Me.LV_Channel.MultiSelect = False
        Me.LV_Channel.Name = "LV_Channel"
        Me.LV_Channel.Size = New System.Drawing.Size(177, 372)
        Me.LV_Channel.SmallImageList = Me.IL_MiniPicons
        Me.LV_Channel.TabIndex = 0
        Me.LV_Channel.UseCompatibleStateImageBehavior = False
        'LB_PiconName
        Me.LB_PiconName.AutoSize = True
        Me.LB_PiconName.Location = New System.Drawing.Point(251, 38)
        Me.LB_PiconName.Name = "LB_PiconName"
        Me.LB_PiconName.Size = New System.Drawing.Size(35, 13)
        Me.LB_PiconName.TabIndex = 3
        Me.LB_PiconName.Text = "Name"
        'LB_PiconReference
        Me.LB_PiconReference.AutoSize = True
        Me.LB_PiconReference.Location = New System.Drawing.Point(378, 38)
        Me.LB_PiconReference.Name = "LB_PiconReference"
        Me.LB_PiconReference.Size = New System.Drawing.Size(57, 13)
        Me.LB_PiconReference.TabIndex = 4
        Me.LB_PiconReference.Text = "Reference"
        'CB_Provider
        Me.CB_Provider.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Provider.FormattingEnabled = True
        Me.CB_Provider.Items.AddRange(New Object() {"All"})
        Me.CB_Provider.Location = New System.Drawing.Point(-1, 27)
        Me.CB_Provider.MaxDropDownItems = 25
        Me.CB_Provider.Name = "CB_Provider"
        Me.CB_Provider.Size = New System.Drawing.Size(177, 21)
        Me.CB_Provider.Sorted = True
        Me.CB_Provider.TabIndex = 8
        'TT_Details
        Me.TT_Details.AutomaticDelay = 0
        'P_ToName
        Me.P_ToName.BackColor = System.Drawing.Color.Transparent
        Me.P_ToName.Image = CType(resources.GetObject("P_ToName.Image"), System.Drawing.Image)
        Me.P_ToName.Location = New System.Drawing.Point(321, 68)
        Me.P_ToName.Name = "P_ToName"
        Me.P_ToName.Size = New System.Drawing.Size(16, 16)
        Me.P_ToName.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.P_ToName.TabIndex = 36
        Me.P_ToName.TabStop = False
        Me.TT_Details.SetToolTip(Me.P_ToName, "Copy this name to the reference below")
        'P_ToReference
        Me.P_ToReference.BackColor = System.Drawing.Color.Transparent
        Me.P_ToReference.Image = CType(resources.GetObject("P_ToReference.Image"), System.Drawing.Image)
        Me.P_ToReference.Location = New System.Drawing.Point(337, 84)
        Me.P_ToReference.Name = "P_ToReference"
        Me.P_ToReference.Size = New System.Drawing.Size(16, 16)
        Me.P_ToReference.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.P_ToReference.TabIndex = 15
        Me.P_ToReference.TabStop = False
        Me.TT_Details.SetToolTip(Me.P_ToReference, "Copy this reference to the name below")
        'GB_BlackLine
        Me.GB_BlackLine.BackColor = System.Drawing.Color.Black
        Me.GB_BlackLine.Location = New System.Drawing.Point(187, 124)
        Me.GB_BlackLine.Name = "GB_BlackLine"
        Me.GB_BlackLine.Size = New System.Drawing.Size(298, 2)
        Me.GB_BlackLine.TabIndex = 17
        Me.GB_BlackLine.TabStop = False
        'B_Save
        Me.B_Save.Location = New System.Drawing.Point(277, 394)
        Me.B_Save.Name = "B_Save"
        Me.B_Save.Size = New System.Drawing.Size(127, 23)
        Me.B_Save.TabIndex = 18
        Me.B_Save.Text = "Save Service Changes"
        Me.B_Save.UseVisualStyleBackColor = True
        'CM_Tray
        Me.CM_Tray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CM_Show, Me.CM_Options, Me.CM_Seperator, Me.CM_Close})
        Me.CM_Tray.Name = "CM_Tray"
        Me.CM_Tray.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.CM_Tray.Size = New System.Drawing.Size(146, 76)
        'CM_Show
        Me.CM_Show.Image = Global.App.My.Resources.Hide
        Me.CM_Show.Name = "CM_Show"
        Me.CM_Show.Size = New System.Drawing.Size(145, 22)
        Me.CM_Show.Text = "Show Manager"
        'CM_Options
        Me.CM_Options.Image = CType(resources.GetObject("CM_Options.Image"), System.Drawing.Image)
        Me.CM_Options.Name = "CM_Options"
        Me.CM_Options.Size = New System.Drawing.Size(145, 22)
        Me.CM_Options.Text = "Options"
        'CM_Seperator
        Me.CM_Seperator.Name = "CM_Seperator"
        Me.CM_Seperator.Size = New System.Drawing.Size(142, 6)
        'CM_Close
        Me.CM_Close.Image = Global.App.My.Resources.Close
        Me.CM_Close.Name = "CM_Close"
        Me.CM_Close.Size = New System.Drawing.Size(145, 22)
        Me.CM_Close.Text = "Close Manager"
        'NI_Tray
        Me.NI_Tray.ContextMenuStrip = Me.CM_Tray
        Me.NI_Tray.Icon = CType(resources.GetObject("NI_Tray.Icon"), System.Drawing.Icon)
        Me.NI_Tray.Text = "Picon Manager"
        Me.NI_Tray.Visible = True
        'TP_Transponder
        Me.TP_Transponder.Controls.Add(Me.C_Type)
        Me.TP_Transponder.Controls.Add(Me.LB_Type)
        Me.TP_Transponder.Controls.Add(Me.LB_TransponderID)
        Me.TP_Transponder.Controls.Add(Me.TB_Other)
        Me.TP_Transponder.Controls.Add(Me.TB_Frequency)
        Me.TP_Transponder.Controls.Add(Me.TB_Namespace)
        Me.TP_Transponder.Controls.Add(Me.TB_NetworkID)
        Me.TP_Transponder.Controls.Add(Me.TB_TransponderID)
        Me.TP_Transponder.Controls.Add(Me.LB_NetworkID)
        Me.TP_Transponder.Controls.Add(Me.LB_Namespace)
        Me.TP_Transponder.Controls.Add(Me.LB_Frequency)
        Me.TP_Transponder.Controls.Add(Me.LB_Other)
        Me.TP_Transponder.Location = New System.Drawing.Point(4, 22)
        Me.TP_Transponder.Name = "TP_Transponder"
        Me.TP_Transponder.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_Transponder.Size = New System.Drawing.Size(289, 231)
        Me.TP_Transponder.TabIndex = 1
        Me.TP_Transponder.Text = "Transponder"
        Me.TP_Transponder.UseVisualStyleBackColor = True
        'C_Type
        Me.C_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_Type.Enabled = False
        Me.C_Type.FormattingEnabled = True
        Me.C_Type.Location = New System.Drawing.Point(106, 20)
        Me.C_Type.Name = "C_Type"
        Me.C_Type.Size = New System.Drawing.Size(77, 21)
        Me.C_Type.TabIndex = 43
        'LB_Type
        Me.LB_Type.AutoSize = True
        Me.LB_Type.Location = New System.Drawing.Point(22, 23)
        Me.LB_Type.Name = "LB_Type"
        Me.LB_Type.Size = New System.Drawing.Size(25, 13)
        Me.LB_Type.TabIndex = 42
        Me.LB_Type.Text = "Type"
        'LB_TransponderID
        Me.LB_TransponderID.AutoSize = True
        Me.LB_TransponderID.Location = New System.Drawing.Point(22, 48)
        Me.LB_TransponderID.Name = "LB_TransponderID"
        Me.LB_TransponderID.Size = New System.Drawing.Size(78, 13)
        Me.LB_TransponderID.TabIndex = 32
        Me.LB_TransponderID.Text = "Transponder ID"
        'TB_Other
        Me.TB_Other.Enabled = False
        Me.TB_Other.Location = New System.Drawing.Point(106, 148)
        Me.TB_Other.Name = "TB_Other"
        Me.TB_Other.Size = New System.Drawing.Size(164, 20)
        Me.TB_Other.TabIndex = 41
        'TB_Frequency
        Me.TB_Frequency.Enabled = False
        Me.TB_Frequency.Location = New System.Drawing.Point(106, 122)
        Me.TB_Frequency.Name = "TB_Frequency"
        Me.TB_Frequency.Size = New System.Drawing.Size(69, 20)
        Me.TB_Frequency.TabIndex = 40
        'TB_Namespace
        Me.TB_Namespace.Enabled = False
        Me.TB_Namespace.Location = New System.Drawing.Point(106, 96)
        Me.TB_Namespace.Name = "TB_Namespace"
        Me.TB_Namespace.Size = New System.Drawing.Size(69, 20)
        Me.TB_Namespace.TabIndex = 39
        'TB_NetworkID
        Me.TB_NetworkID.Enabled = False
        Me.TB_NetworkID.Location = New System.Drawing.Point(106, 70)
        Me.TB_NetworkID.Name = "TB_NetworkID"
        Me.TB_NetworkID.Size = New System.Drawing.Size(119, 20)
        Me.TB_NetworkID.TabIndex = 38
        'TB_TransponderID
        Me.TB_TransponderID.Enabled = False
        Me.TB_TransponderID.Location = New System.Drawing.Point(106, 45)
        Me.TB_TransponderID.Name = "TB_TransponderID"
        Me.TB_TransponderID.Size = New System.Drawing.Size(119, 20)
        Me.TB_TransponderID.TabIndex = 37
        'LB_NetworkID
        Me.LB_NetworkID.AutoSize = True
        Me.LB_NetworkID.Location = New System.Drawing.Point(22, 73)
        Me.LB_NetworkID.Name = "LB_NetworkID"
        Me.LB_NetworkID.Size = New System.Drawing.Size(58, 13)
        Me.LB_NetworkID.TabIndex = 33
        Me.LB_NetworkID.Text = "Network ID"
        'LB_Namespace
        Me.LB_Namespace.AutoSize = True
        Me.LB_Namespace.Location = New System.Drawing.Point(22, 99)
        Me.LB_Namespace.Name = "LB_Namespace"
        Me.LB_Namespace.Size = New System.Drawing.Size(64, 13)
        Me.LB_Namespace.TabIndex = 34
        Me.LB_Namespace.Text = "Namespace"
        'LB_Frequency
        Me.LB_Frequency.AutoSize = True
        Me.LB_Frequency.Location = New System.Drawing.Point(22, 125)
        Me.LB_Frequency.Name = "LB_Frequency"
        Me.LB_Frequency.Size = New System.Drawing.Size(57, 13)
        Me.LB_Frequency.TabIndex = 35
        Me.LB_Frequency.Text = "Frequency"
        'LB_Other
        Me.LB_Other.AutoSize = True
        Me.LB_Other.Location = New System.Drawing.Point(22, 151)
        Me.LB_Other.Name = "LB_Other"
        Me.LB_Other.Size = New System.Drawing.Size(31, 13)
        Me.LB_Other.TabIndex = 36
        Me.LB_Other.Text = "Other"
        'TP_Service
        Me.TP_Service.Controls.Add(Me.P_SubChannel)
        Me.TP_Service.Controls.Add(Me.TB_Reference)
        Me.TP_Service.Controls.Add(Me.LB_Reference)
        Me.TP_Service.Controls.Add(Me.LB_ServiceTypeReference)
        Me.TP_Service.Controls.Add(Me.PmtCheckBox)
        Me.TP_Service.Controls.Add(Me.CB_Hide)
        Me.TP_Service.Controls.Add(Me.LB_Name)
        Me.TP_Service.Controls.Add(Me.TB_ServiceIndex)
        Me.TP_Service.Controls.Add(Me.TB_ServiceID)
        Me.TP_Service.Controls.Add(Me.TB_ServiceType)
        Me.TP_Service.Controls.Add(Me.TB_Provider)
        Me.TP_Service.Controls.Add(Me.TB_Name)
        Me.TP_Service.Controls.Add(Me.LB_Provider)
        Me.TP_Service.Controls.Add(Me.LB_ServiceType)
        Me.TP_Service.Controls.Add(Me.LB_ServiceID)
        Me.TP_Service.Controls.Add(Me.LB_ServiceIndex)
        Me.TP_Service.Controls.Add(Me.CB_Keep)
        Me.TP_Service.Location = New System.Drawing.Point(4, 22)
        Me.TP_Service.Name = "TP_Service"
        Me.TP_Service.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_Service.Size = New System.Drawing.Size(289, 231)
        Me.TP_Service.TabIndex = 0
        Me.TP_Service.Text = "Service"
        Me.TP_Service.UseVisualStyleBackColor = True
        'P_SubChannel
        Me.P_SubChannel.BackColor = System.Drawing.Color.Transparent
        Me.P_SubChannel.Image = Global.App.My.Resources.SubBitmap
        Me.P_SubChannel.Location = New System.Drawing.Point(143, 96)
        Me.P_SubChannel.Name = "P_SubChannel"
        Me.P_SubChannel.Size = New System.Drawing.Size(16, 16)
        Me.P_SubChannel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.P_SubChannel.TabIndex = 47
        Me.P_SubChannel.TabStop = False
        Me.P_SubChannel.Visible = False
        'TB_Reference
        Me.TB_Reference.BackColor = System.Drawing.Color.White
        Me.TB_Reference.Location = New System.Drawing.Point(99, 69)
        Me.TB_Reference.Name = "TB_Reference"
        Me.TB_Reference.ReadOnly = True
        Me.TB_Reference.Size = New System.Drawing.Size(167, 20)
        Me.TB_Reference.TabIndex = 34
        'LB_Reference
        Me.LB_Reference.AutoSize = True
        Me.LB_Reference.Location = New System.Drawing.Point(17, 72)
        Me.LB_Reference.Name = "LB_Reference"
        Me.LB_Reference.Size = New System.Drawing.Size(57, 13)
        Me.LB_Reference.TabIndex = 33
        Me.LB_Reference.Text = "Reference"
        'LB_ServiceTypeReference
        Me.LB_ServiceTypeReference.AutoSize = True
        Me.LB_ServiceTypeReference.Location = New System.Drawing.Point(162, 98)
        Me.LB_ServiceTypeReference.Name = "LB_ServiceTypeReference"
        Me.LB_ServiceTypeReference.Size = New System.Drawing.Size(116, 13)
        Me.LB_ServiceTypeReference.TabIndex = 32
        Me.LB_ServiceTypeReference.Text = "Service type Reference"
        'PmtCheckBox
        Me.PmtCheckBox.AutoSize = True
        Me.PmtCheckBox.Location = New System.Drawing.Point(25, 206)
        Me.PmtCheckBox.Name = "CB_PMT"
        Me.PmtCheckBox.Size = New System.Drawing.Size(195, 17)
        Me.PmtCheckBox.TabIndex = 26
        Me.PmtCheckBox.Text = "Generate #SERVICE 1:64:0 line"
        Me.PmtCheckBox.UseVisualStyleBackColor = True
        'CB_Hide
        Me.CB_Hide.AutoSize = True
        Me.CB_Hide.Location = New System.Drawing.Point(25, 192)
        Me.CB_Hide.Name = "CB_Hide"
        Me.CB_Hide.Size = New System.Drawing.Size(208, 17)
        Me.CB_Hide.TabIndex = 25
        Me.CB_Hide.Text = "Generate #SERVICE 1:320:0 line"
        Me.CB_Hide.UseVisualStyleBackColor = True
        'LB_Name
        Me.LB_Name.AutoSize = True
        Me.LB_Name.Location = New System.Drawing.Point(17, 21)
        Me.LB_Name.Name = "LB_Name"
        Me.LB_Name.Size = New System.Drawing.Size(35, 13)
        Me.LB_Name.TabIndex = 19
        Me.LB_Name.Text = "Name"
        'TB_ServiceIndex
        Me.TB_ServiceIndex.Location = New System.Drawing.Point(99, 147)
        Me.TB_ServiceIndex.Name = "TB_ServiceIndex"
        Me.TB_ServiceIndex.Size = New System.Drawing.Size(69, 20)
        Me.TB_ServiceIndex.TabIndex = 31
        'TB_ServiceID
        Me.TB_ServiceID.Location = New System.Drawing.Point(99, 121)
        Me.TB_ServiceID.Name = "TB_ServiceID"
        Me.TB_ServiceID.Size = New System.Drawing.Size(69, 20)
        Me.TB_ServiceID.TabIndex = 30
        'TB_ServiceType
        Me.TB_ServiceType.Location = New System.Drawing.Point(99, 95)
        Me.TB_ServiceType.Name = "TB_ServiceType"
        Me.TB_ServiceType.Size = New System.Drawing.Size(41, 20)
        Me.TB_ServiceType.TabIndex = 29
        'TB_Provider
        Me.TB_Provider.Location = New System.Drawing.Point(99, 43)
        Me.TB_Provider.Name = "TB_Provider"
        Me.TB_Provider.Size = New System.Drawing.Size(167, 20)
        Me.TB_Provider.TabIndex = 28
        'TB_Name
        Me.TB_Name.Location = New System.Drawing.Point(99, 18)
        Me.TB_Name.Name = "TB_Name"
        Me.TB_Name.Size = New System.Drawing.Size(167, 20)
        Me.TB_Name.TabIndex = 27
        'LB_Provider
        Me.LB_Provider.AutoSize = True
        Me.LB_Provider.Location = New System.Drawing.Point(17, 46)
        Me.LB_Provider.Name = "LB_Provider"
        Me.LB_Provider.Size = New System.Drawing.Size(46, 13)
        Me.LB_Provider.TabIndex = 20
        Me.LB_Provider.Text = "Provider"
        'LB_ServiceType
        Me.LB_ServiceType.AutoSize = True
        Me.LB_ServiceType.Location = New System.Drawing.Point(17, 98)
        Me.LB_ServiceType.Name = "LB_ServiceType"
        Me.LB_ServiceType.Size = New System.Drawing.Size(48, 13)
        Me.LB_ServiceType.TabIndex = 21
        Me.LB_ServiceType.Text = "Service"
        'LB_ServiceID
        Me.LB_ServiceID.AutoSize = True
        Me.LB_ServiceID.Location = New System.Drawing.Point(17, 124)
        Me.LB_ServiceID.Name = "LB_ServiceID"
        Me.LB_ServiceID.Size = New System.Drawing.Size(54, 13)
        Me.LB_ServiceID.TabIndex = 22
        Me.LB_ServiceID.Text = "Service ID"
        'LB_ServiceIndex
        Me.LB_ServiceIndex.AutoSize = True
        Me.LB_ServiceIndex.Location = New System.Drawing.Point(17, 150)
        Me.LB_ServiceIndex.Name = "LB_ServiceIndex"
        Me.LB_ServiceIndex.Size = New System.Drawing.Size(71, 13)
        Me.LB_ServiceIndex.TabIndex = 23
        Me.LB_ServiceIndex.Text = "Service Index"
        'CB_Keep
        Me.CB_Keep.AutoSize = True
        Me.CB_Keep.Location = New System.Drawing.Point(25, 178)
        Me.CB_Keep.Name = "CB_Keep"
        Me.CB_Keep.Size = New System.Drawing.Size(227, 17)
        Me.CB_Keep.TabIndex = 24
        Me.CB_Keep.Text = "Keep Subservices* (like Hilight Tribunal)"
        Me.CB_Keep.UseVisualStyleBackColor = True
        'TP_Details
        Me.TP_Details.Controls.Add(Me.TP_Service)
        Me.TP_Details.Controls.Add(Me.TP_Transponder)
        Me.TP_Details.Controls.Add(Me.PidsTab)
        Me.TP_Details.Location = New System.Drawing.Point(188, 132)
        Me.TP_Details.Name = "TP_Details"
        Me.TP_Details.SelectedIndex = 0
        Me.TP_Details.Size = New System.Drawing.Size(297, 257)
        Me.TP_Details.TabIndex = 34
        'PidsTab
        Me.PidsTab.Controls.Add(Me.TB_PCMDelay)
        Me.PidsTab.Controls.Add(Me.TB_BitstreamDelay)
        Me.PidsTab.Controls.Add(Me.LB_BitstreamDelay)
        Me.PidsTab.Controls.Add(Me.LB_PCMDelay)
        Me.PidsTab.Controls.Add(Me.LB_Video)
        Me.PidsTab.Controls.Add(Me.TB_AC3Pid)
        Me.PidsTab.Controls.Add(Me.TB_PCRPid)
        Me.PidsTab.Controls.Add(Me.TB_TeletextPid)
        Me.PidsTab.Controls.Add(Me.TB_AudioPid)
        Me.PidsTab.Controls.Add(Me.TB_VideoPid)
        Me.PidsTab.Controls.Add(Me.LB_Audio)
        Me.PidsTab.Controls.Add(Me.LB_Teletext)
        Me.PidsTab.Controls.Add(Me.LB_PCR)
        Me.PidsTab.Controls.Add(Me.Ac3Label)
        Me.PidsTab.Location = New System.Drawing.Point(4, 22)
        Me.PidsTab.Name = "TP_PIDs"
        Me.PidsTab.Size = New System.Drawing.Size(289, 231)
        Me.PidsTab.TabIndex = 2
        Me.PidsTab.Text = "Stream IDs"
        Me.PidsTab.UseVisualStyleBackColor = True
        'TB_PCMDelay
        Me.TB_PCMDelay.Location = New System.Drawing.Point(144, 196)
        Me.TB_PCMDelay.Name = "TB_PCMDelay"
        Me.TB_PCMDelay.Size = New System.Drawing.Size(69, 20)
        Me.TB_PCMDelay.TabIndex = 56
        'TB_BitstreamDelay
        Me.TB_BitstreamDelay.Location = New System.Drawing.Point(144, 170)
        Me.TB_BitstreamDelay.Name = "TB_BitstreamDelay"
        Me.TB_BitstreamDelay.Size = New System.Drawing.Size(69, 20)
        Me.TB_BitstreamDelay.TabIndex = 55
        'LB_BitstreamDelay
        Me.LB_BitstreamDelay.AutoSize = True
        Me.LB_BitstreamDelay.Location = New System.Drawing.Point(67, 173)
        Me.LB_BitstreamDelay.Name = "LB_BitstreamDelay"
        Me.LB_BitstreamDelay.Size = New System.Drawing.Size(50, 13)
        Me.LB_BitstreamDelay.TabIndex = 52
        Me.LB_BitstreamDelay.Text = "Dol.Delay"
        'LB_PCMDelay
        Me.LB_PCMDelay.AutoSize = True
        Me.LB_PCMDelay.Location = New System.Drawing.Point(67, 199)
        Me.LB_PCMDelay.Name = "LB_PCMDelay"
        Me.LB_PCMDelay.Size = New System.Drawing.Size(30, 13)
        Me.LB_PCMDelay.TabIndex = 53
        Me.LB_PCMDelay.Text = "PCM"
        'LB_Video
        Me.LB_Video.AutoSize = True
        Me.LB_Video.Location = New System.Drawing.Point(67, 23)
        Me.LB_Video.Name = "LB_Video"
        Me.LB_Video.Size = New System.Drawing.Size(34, 13)
        Me.LB_Video.TabIndex = 42
        Me.LB_Video.Text = "Video"
        'TB_AC3Pid
        Me.TB_AC3Pid.Location = New System.Drawing.Point(144, 123)
        Me.TB_AC3Pid.Name = "TB_AC3Pid"
        Me.TB_AC3Pid.Size = New System.Drawing.Size(69, 20)
        Me.TB_AC3Pid.TabIndex = 51
        'TB_PCRPid
        Me.TB_PCRPid.Location = New System.Drawing.Point(144, 97)
        Me.TB_PCRPid.Name = "TB_PCRPid"
        Me.TB_PCRPid.Size = New System.Drawing.Size(69, 20)
        Me.TB_PCRPid.TabIndex = 50
        'TB_TeletextPid
        Me.TB_TeletextPid.Location = New System.Drawing.Point(144, 71)
        Me.TB_TeletextPid.Name = "TB_TeletextPid"
        Me.TB_TeletextPid.Size = New System.Drawing.Size(69, 20)
        Me.TB_TeletextPid.TabIndex = 49
        'TB_AudioPid
        Me.TB_AudioPid.Location = New System.Drawing.Point(144, 45)
        Me.TB_AudioPid.Name = "TB_AudioPid"
        Me.TB_AudioPid.Size = New System.Drawing.Size(69, 20)
        Me.TB_AudioPid.TabIndex = 48
        'TB_VideoPid
        Me.TB_VideoPid.Location = New System.Drawing.Point(144, 20)
        Me.TB_VideoPid.Name = "TB_VideoPid"
        Me.TB_VideoPid.Size = New System.Drawing.Size(69, 20)
        Me.TB_VideoPid.TabIndex = 47
        'LB_Audio
        Me.LB_Audio.AutoSize = True
        Me.LB_Audio.Location = New System.Drawing.Point(67, 48)
        Me.LB_Audio.Name = "LB_Audio"
        Me.LB_Audio.Size = New System.Drawing.Size(34, 13)
        Me.LB_Audio.TabIndex = 43
        Me.LB_Audio.Text = "Audio"
        'LB_Teletext
        Me.LB_Teletext.AutoSize = True
        Me.LB_Teletext.Location = New System.Drawing.Point(67, 74)
        Me.LB_Teletext.Name = "LB_Teletext"
        Me.LB_Teletext.Size = New System.Drawing.Size(45, 13)
        Me.LB_Teletext.TabIndex = 44
        Me.LB_Teletext.Text = "Teletext"
        'LB_PCR
        Me.LB_PCR.AutoSize = True
        Me.LB_PCR.Location = New System.Drawing.Point(67, 100)
        Me.LB_PCR.Name = "LB_PCR"
        Me.LB_PCR.Size = New System.Drawing.Size(29, 13)
        Me.LB_PCR.TabIndex = 45
        Me.LB_PCR.Text = "PCR"
        'Ac3Label
        Me.Ac3Label.AutoSize = True
        Me.Ac3Label.Location = New System.Drawing.Point(67, 126)
        Me.Ac3Label.Name = "LB_AC3"
        Me.Ac3Label.Size = New System.Drawing.Size(27, 13)
        Me.Ac3Label.TabIndex = 46
        Me.Ac3Label.Text = "AC3"
        'ST_Menu
        Me.ST_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ST_ProgressBar, Me.ST_Status})
        Me.ST_Menu.Location = New System.Drawing.Point(0, 425)
        Me.ST_Menu.Name = "ST_Menu"
        Me.ST_Menu.Size = New System.Drawing.Size(494, 22)
        Me.ST_Menu.SizingGrip = False
        Me.ST_Menu.TabIndex = 37
        Me.ST_Menu.Text = "StatusStrip1"
        'ST_ProgressBar
        Me.ST_ProgressBar.Name = "ST_ProgressBar"
        Me.ST_ProgressBar.Size = New System.Drawing.Size(175, 16)
        Me.ST_ProgressBar.Step = 1
        Me.ST_ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        'ST_Status
        Me.ST_Status.AutoSize = False
        Me.ST_Status.Name = "ST_Status"
        Me.ST_Status.Overflow = System.Windows.Forms.ToolStripItemOverflow.Always
        Me.ST_Status.Size = New System.Drawing.Size(312, 17)
        Me.ST_Status.Text = "Welcome, click the Open button from the menu to start opening transponder lists."
        Me.ST_Status.ToolTipText = "Drop down box opens a list of the most recently opened files."
        'MI_Menu
        Me.MI_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_File, Me.MI_Functions, Me.MI_Help})
        Me.MI_Menu.Location = New System.Drawing.Point(0, 0)
        Me.MI_Menu.Name = "MI_Menu"
        Me.MI_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MI_Menu.Size = New System.Drawing.Size(494, 24)
        Me.MI_Menu.TabIndex = 38
        Me.MI_Menu.Text = "MenuStrip1"
        'MI_File
        Me.MI_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_Open, Me.MI_Save, Me.MI_SaveAs, Me.MI_Options, Me.MI_Seperator, Me.MI_Close})
        Me.MI_File.Name = "MI_File"
        Me.MI_File.Size = New System.Drawing.Size(46, 20)
        Me.MI_File.Text = "File"
        'MI_Open
        Me.MI_Open.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_OpenLocal})
        Me.MI_Open.Image = Global.App.My.Resources.Open
        Me.MI_Open.Name = "MI_Open"
        Me.MI_Open.Size = New System.Drawing.Size(166, 22)
        Me.MI_Open.Text = "Open List"
        'MI_OpenLocal
        Me.MI_OpenLocal.Image = Global.App.My.Resources.Local
        Me.MI_OpenLocal.Name = "MI_OpenLocal"
        Me.MI_OpenLocal.Size = New System.Drawing.Size(102, 22)
        Me.MI_OpenLocal.Text = "Local"
        'MI_Save
        Me.MI_Save.Enabled = False
        Me.MI_Save.Image = Global.App.My.Resources.Save
        Me.MI_Save.Name = "MI_Save"
        Me.MI_Save.Size = New System.Drawing.Size(166, 22)
        Me.MI_Save.Text = "Save List"
        'MI_SaveAs
        Me.MI_SaveAs.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_SaveAsLocal})
        Me.MI_SaveAs.Enabled = False
        Me.MI_SaveAs.Image = Global.App.My.Resources.SaveAs
        Me.MI_SaveAs.Name = "MI_SaveAs"
        Me.MI_SaveAs.Size = New System.Drawing.Size(166, 22)
        Me.MI_SaveAs.Text = "Save Copy As..."
        'MI_SaveAsLocal
        Me.MI_SaveAsLocal.Image = Global.App.My.Resources.Local
        Me.MI_SaveAsLocal.Name = "MI_SaveAsLocal"
        Me.MI_SaveAsLocal.Size = New System.Drawing.Size(102, 22)
        Me.MI_SaveAsLocal.Text = "Local"
        'MI_Options
        Me.MI_Options.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_SettingEdit, Me.MI_SettingImport, Me.MI_SettingExport, Me.MI_SettingDelete})
        Me.MI_Options.Image = CType(resources.GetObject("MI_Options.Image"), System.Drawing.Image)
        Me.MI_Options.Name = "MI_Options"
        Me.MI_Options.Size = New System.Drawing.Size(166, 22)
        Me.MI_Options.Text = "Options"
        'MI_SettingEdit
        Me.MI_SettingEdit.Image = Global.App.My.Resources.OptionsEdit
        Me.MI_SettingEdit.Name = "MI_SettingEdit"
        Me.MI_SettingEdit.Size = New System.Drawing.Size(136, 22)
        Me.MI_SettingEdit.Text = "Settings"
        'MI_SettingImport
        Me.MI_SettingImport.Image = Global.App.My.Resources.OptionsImport
        Me.MI_SettingImport.Name = "MI_SettingImport"
        Me.MI_SettingImport.Size = New System.Drawing.Size(136, 22)
        Me.MI_SettingImport.Text = "Import"
        'MI_SettingExport
        Me.MI_SettingExport.Image = Global.App.My.Resources.OptionsExport
        Me.MI_SettingExport.Name = "MI_SettingExport"
        Me.MI_SettingExport.Size = New System.Drawing.Size(136, 22)
        Me.MI_SettingExport.Text = "Export"
        'MI_SettingDelete
        Me.MI_SettingDelete.Image = Global.App.My.Resources.OptionsDelete
        Me.MI_SettingDelete.Name = "MI_SettingDelete"
        Me.MI_SettingDelete.Size = New System.Drawing.Size(136, 22)
        Me.MI_SettingDelete.Text = "Delete"
        'MI_Seperator
        Me.MI_Seperator.Name = "MI_Seperator"
        Me.MI_Seperator.Size = New System.Drawing.Size(163, 6)
        'MI_Close
        Me.MI_Close.Image = Global.App.My.Resources.Close
        Me.MI_Close.Name = "MI_Close"
        Me.MI_Close.Size = New System.Drawing.Size(166, 22)
        Me.MI_Close.Text = "Close"
        'MI_Functions
        Me.MI_Functions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_Symlinks, Me.MI_Picons, Me.MI_ServiceBouquet})
        Me.MI_Functions.Enabled = False
        Me.MI_Functions.Name = "MI_Functions"
        Me.MI_Functions.Size = New System.Drawing.Size(79, 20)
        Me.MI_Functions.Text = "Functions"
        'MI_Symlinks
        Me.MI_Symlinks.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_CheckSymlinks})
        Me.MI_Symlinks.Image = Global.App.My.Resources.Symlink
        Me.MI_Symlinks.Name = "MI_Symlinks"
        Me.MI_Symlinks.Size = New System.Drawing.Size(161, 22)
        Me.MI_Symlinks.Text = "Symlinks"
        'MI_CheckSymlinks
        Me.MI_CheckSymlinks.Image = Global.App.My.Resources.Check
        Me.MI_CheckSymlinks.Name = "MI_CheckSymlinks"
        Me.MI_CheckSymlinks.Size = New System.Drawing.Size(183, 22)
        Me.MI_CheckSymlinks.Text = "Check existing symlinks"
        'MI_Picons
        Me.MI_Picons.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_CheckPicons, Me.MI_CreatePicons, Me.MI_ConvertPicons, Me.MI_ClearPicons, Me.MI_ImportPicons, Me.MI_ExportPicons})
        Me.MI_Picons.Image = Global.App.My.Resources.Images
        Me.MI_Picons.Name = "MI_Picons"
        Me.MI_Picons.Size = New System.Drawing.Size(161, 22)
        Me.MI_Picons.Text = "Picons"
        'MI_CheckPicons
        Me.MI_CheckPicons.Image = Global.App.My.Resources.Check
        Me.MI_CheckPicons.Name = "MI_CheckPicons"
        Me.MI_CheckPicons.Size = New System.Drawing.Size(178, 22)
        Me.MI_CheckPicons.Text = "Check available picons"
        'MI_CreatePicons
        Me.MI_CreatePicons.Image = Global.App.My.Resources.Create
        Me.MI_CreatePicons.Name = "MI_CreatePicons"
        Me.MI_CreatePicons.Size = New System.Drawing.Size(178, 22)
        Me.MI_CreatePicons.Text = "Create missing picons"
        'MI_ConvertPicons
        Me.MI_ConvertPicons.Image = Global.App.My.Resources.Convert
        Me.MI_ConvertPicons.Name = "MI_ConvertPicons"
        Me.MI_ConvertPicons.Size = New System.Drawing.Size(178, 22)
        Me.MI_ConvertPicons.Text = "Convert"
        'MI_ClearPicons
        Me.MI_ClearPicons.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_CheckUnusedPicons, Me.MI_RestoreUnusedPicons, Me.MI_DeleteUnusedPicons})
        Me.MI_ClearPicons.Image = Global.App.My.Resources.Check2
        Me.MI_ClearPicons.Name = "MI_ClearPicons"
        Me.MI_ClearPicons.Size = New System.Drawing.Size(178, 22)
        Me.MI_ClearPicons.Text = "Clear unused picons"
        'MI_CheckUnusedPicons
        Me.MI_CheckUnusedPicons.Image = Global.App.My.Resources.PiconExport
        Me.MI_CheckUnusedPicons.Name = "MI_CheckUnusedPicons"
        Me.MI_CheckUnusedPicons.Size = New System.Drawing.Size(162, 22)
        Me.MI_CheckUnusedPicons.Text = "Check unused picons"
        'MI_RestoreUnusedPicons
        Me.MI_RestoreUnusedPicons.Image = Global.App.My.Resources.PiconImport
        Me.MI_RestoreUnusedPicons.Name = "MI_RestoreUnusedPicons"
        Me.MI_RestoreUnusedPicons.Size = New System.Drawing.Size(162, 22)
        Me.MI_RestoreUnusedPicons.Text = "Restore used picons"
        'MI_DeleteUnusedPicons
        Me.MI_DeleteUnusedPicons.Image = Global.App.My.Resources.Image_Delete
        Me.MI_DeleteUnusedPicons.Name = "MI_DeleteUnusedPicons"
        Me.MI_DeleteUnusedPicons.Size = New System.Drawing.Size(162, 22)
        Me.MI_DeleteUnusedPicons.Text = "Delete unused picons"
        'MI_ImportPicons
        Me.MI_ImportPicons.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_ImportLocal})
        Me.MI_ImportPicons.Image = Global.App.My.Resources.Export
        Me.MI_ImportPicons.Name = "MI_ImportPicons"
        Me.MI_ImportPicons.Size = New System.Drawing.Size(178, 22)
        Me.MI_ImportPicons.Text = "Import from"
        'MI_ImportLocal
        Me.MI_ImportLocal.Image = Global.App.My.Resources.Local
        Me.MI_ImportLocal.Name = "MI_ImportLocal"
        Me.MI_ImportLocal.Size = New System.Drawing.Size(102, 22)
        Me.MI_ImportLocal.Text = "Local"
        'MI_ExportPicons
        Me.MI_ExportPicons.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_ExportLocal})
        Me.MI_ExportPicons.Image = Global.App.My.Resources.Import
        Me.MI_ExportPicons.Name = "MI_ExportPicons"
        Me.MI_ExportPicons.Size = New System.Drawing.Size(178, 22)
        Me.MI_ExportPicons.Text = "Export to"
        'MI_ExportLocal
        Me.MI_ExportLocal.Image = Global.App.My.Resources.Local
        Me.MI_ExportLocal.Name = "MI_ExportLocal"
        Me.MI_ExportLocal.Size = New System.Drawing.Size(102, 22)
        Me.MI_ExportLocal.Text = "Local"
        'MI_ServiceBouquet
        Me.MI_ServiceBouquet.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_BouquetSort, Me.MI_FormatChange})
        Me.MI_ServiceBouquet.Image = Global.App.My.Resources.Service
        Me.MI_ServiceBouquet.Name = "MI_ServiceBouquet"
        Me.MI_ServiceBouquet.Size = New System.Drawing.Size(161, 22)
        Me.MI_ServiceBouquet.Text = "Service and Bouquet"
        'MI_BouquetSort
        Me.MI_BouquetSort.Image = Global.App.My.Resources.Sort
        Me.MI_BouquetSort.Name = "MI_BouquetSort"
        Me.MI_BouquetSort.Size = New System.Drawing.Size(169, 22)
        Me.MI_BouquetSort.Text = "Bouquet sort"
        'MI_FormatChange
        Me.MI_FormatChange.Image = Global.App.My.Resources.Format
        Me.MI_FormatChange.Name = "MI_FormatChange"
        Me.MI_FormatChange.Size = New System.Drawing.Size(169, 22)
        Me.MI_FormatChange.Text = "Service format change"
        'MI_Help
        Me.MI_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_About})
        Me.MI_Help.Name = "MI_Help"
        Me.MI_Help.Size = New System.Drawing.Size(44, 20)
        Me.MI_Help.Text = "Help"
        'MI_About
        Me.MI_About.Image = Global.App.My.Resources.Information
        Me.MI_About.Name = "MI_About"
        Me.MI_About.Size = New System.Drawing.Size(95, 22)
        Me.MI_About.Text = "About"
        'F_Open
        Me.F_Open.FileName = "datei"
        'TI_Open
        Me.TI_Open.Interval = 1
        'TI_FadeIn
        Me.TI_FadeIn.Interval = 1
        'TI_FadeOut
        Me.TI_FadeOut.Interval = 1
        'TI_Close
        Me.TI_Close.Interval = 1
        'P_3DNameSelect
        Me.P_3DNameSelect.BackColor = System.Drawing.Color.Transparent
        Me.P_3DNameSelect.Location = New System.Drawing.Point(186, 98)
        Me.P_3DNameSelect.Name = "P_3DNameSelect"
        Me.P_3DNameSelect.Size = New System.Drawing.Size(10, 10)
        Me.P_3DNameSelect.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.P_3DNameSelect.TabIndex = 44
        Me.P_3DNameSelect.TabStop = False
        'P_SDNameSelect
        Me.P_SDNameSelect.BackColor = System.Drawing.Color.Transparent
        Me.P_SDNameSelect.Location = New System.Drawing.Point(186, 79)
        Me.P_SDNameSelect.Name = "P_SDNameSelect"
        Me.P_SDNameSelect.Size = New System.Drawing.Size(10, 10)
        Me.P_SDNameSelect.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.P_SDNameSelect.TabIndex = 43
        Me.P_SDNameSelect.TabStop = False
        'P_HDNameSelect
        Me.P_HDNameSelect.BackColor = System.Drawing.Color.Transparent
        Me.P_HDNameSelect.Location = New System.Drawing.Point(186, 61)
        Me.P_HDNameSelect.Name = "P_HDNameSelect"
        Me.P_HDNameSelect.Size = New System.Drawing.Size(10, 10)
        Me.P_HDNameSelect.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.P_HDNameSelect.TabIndex = 42
        Me.P_HDNameSelect.TabStop = False
        'P_3DReferenceSelect
        Me.P_3DReferenceSelect.BackColor = System.Drawing.Color.Transparent
        Me.P_3DReferenceSelect.Location = New System.Drawing.Point(475, 98)
        Me.P_3DReferenceSelect.Name = "P_3DReferenceSelect"
        Me.P_3DReferenceSelect.Size = New System.Drawing.Size(10, 10)
        Me.P_3DReferenceSelect.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.P_3DReferenceSelect.TabIndex = 41
        Me.P_3DReferenceSelect.TabStop = False
        'P_SDReferenceSelect
        Me.P_SDReferenceSelect.BackColor = System.Drawing.Color.Transparent
        Me.P_SDReferenceSelect.Location = New System.Drawing.Point(475, 79)
        Me.P_SDReferenceSelect.Name = "P_SDReferenceSelect"
        Me.P_SDReferenceSelect.Size = New System.Drawing.Size(10, 10)
        Me.P_SDReferenceSelect.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.P_SDReferenceSelect.TabIndex = 40
        Me.P_SDReferenceSelect.TabStop = False
        'P_HDReferenceSelect
        Me.P_HDReferenceSelect.BackColor = System.Drawing.Color.Transparent
        Me.P_HDReferenceSelect.Location = New System.Drawing.Point(475, 61)
        Me.P_HDReferenceSelect.Name = "P_HDReferenceSelect"
        Me.P_HDReferenceSelect.Size = New System.Drawing.Size(10, 10)
        Me.P_HDReferenceSelect.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.P_HDReferenceSelect.TabIndex = 39
        Me.P_HDReferenceSelect.TabStop = False
        'P_3DReferenceCheck
        Me.P_3DReferenceCheck.BackColor = System.Drawing.Color.Transparent
        Me.P_3DReferenceCheck.Image = CType(resources.GetObject("P_3DReferenceCheck.Image"), System.Drawing.Image)
        Me.P_3DReferenceCheck.Location = New System.Drawing.Point(460, 94)
        Me.P_3DReferenceCheck.Name = "P_3DReferenceCheck"
        Me.P_3DReferenceCheck.Size = New System.Drawing.Size(16, 16)
        Me.P_3DReferenceCheck.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.P_3DReferenceCheck.TabIndex = 14
        Me.P_3DReferenceCheck.TabStop = False
        'P_SDReferenceCheck
        Me.P_SDReferenceCheck.BackColor = System.Drawing.Color.Transparent
        Me.P_SDReferenceCheck.Image = CType(resources.GetObject("P_SDReferenceCheck.Image"), System.Drawing.Image)
        Me.P_SDReferenceCheck.Location = New System.Drawing.Point(460, 76)
        Me.P_SDReferenceCheck.Name = "P_SDReferenceCheck"
        Me.P_SDReferenceCheck.Size = New System.Drawing.Size(16, 16)
        Me.P_SDReferenceCheck.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.P_SDReferenceCheck.TabIndex = 13
        Me.P_SDReferenceCheck.TabStop = False
        'P_HDReferenceCheck
        Me.P_HDReferenceCheck.BackColor = System.Drawing.Color.Transparent
        Me.P_HDReferenceCheck.Image = CType(resources.GetObject("P_HDReferenceCheck.Image"), System.Drawing.Image)
        Me.P_HDReferenceCheck.Location = New System.Drawing.Point(460, 58)
        Me.P_HDReferenceCheck.Name = "P_HDReferenceCheck"
        Me.P_HDReferenceCheck.Size = New System.Drawing.Size(16, 16)
        Me.P_HDReferenceCheck.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.P_HDReferenceCheck.TabIndex = 12
        Me.P_HDReferenceCheck.TabStop = False
        'P_3DNameCheck
        Me.P_3DNameCheck.BackColor = System.Drawing.Color.Transparent
        Me.P_3DNameCheck.Image = CType(resources.GetObject("P_3DNameCheck.Image"), System.Drawing.Image)
        Me.P_3DNameCheck.Location = New System.Drawing.Point(195, 94)
        Me.P_3DNameCheck.Name = "P_3DNameCheck"
        Me.P_3DNameCheck.Size = New System.Drawing.Size(16, 16)
        Me.P_3DNameCheck.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.P_3DNameCheck.TabIndex = 11
        Me.P_3DNameCheck.TabStop = False
        'P_SDNameCheck
        Me.P_SDNameCheck.BackColor = System.Drawing.Color.Transparent
        Me.P_SDNameCheck.Image = CType(resources.GetObject("P_SDNameCheck.Image"), System.Drawing.Image)
        Me.P_SDNameCheck.Location = New System.Drawing.Point(195, 76)
        Me.P_SDNameCheck.Name = "P_SDNameCheck"
        Me.P_SDNameCheck.Size = New System.Drawing.Size(16, 16)
        Me.P_SDNameCheck.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.P_SDNameCheck.TabIndex = 10
        Me.P_SDNameCheck.TabStop = False
        'P_HDNameCheck
        Me.P_HDNameCheck.BackColor = System.Drawing.Color.Transparent
        Me.P_HDNameCheck.Image = CType(resources.GetObject("P_HDNameCheck.Image"), System.Drawing.Image)
        Me.P_HDNameCheck.Location = New System.Drawing.Point(195, 58)
        Me.P_HDNameCheck.Name = "P_HDNameCheck"
        Me.P_HDNameCheck.Size = New System.Drawing.Size(16, 16)
        Me.P_HDNameCheck.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.P_HDNameCheck.TabIndex = 9
        Me.P_HDNameCheck.TabStop = False
        'P_PiconReference
        Me.P_PiconReference.Location = New System.Drawing.Point(357, 54)
        Me.P_PiconReference.Name = "P_PiconReference"
        Me.P_PiconReference.Size = New System.Drawing.Size(100, 60)
        Me.P_PiconReference.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.P_PiconReference.TabIndex = 2
        Me.P_PiconReference.TabStop = False
        'P_PiconName
        Me.P_PiconName.BackColor = System.Drawing.Color.Transparent
        Me.P_PiconName.Location = New System.Drawing.Point(217, 54)
        Me.P_PiconName.Name = "P_PiconName"
        Me.P_PiconName.Size = New System.Drawing.Size(100, 60)
        Me.P_PiconName.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.P_PiconName.TabIndex = 1
        Me.P_PiconName.TabStop = False
        'CM_Picons
        Me.CM_Picons.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MI_Add, Me.MI_AddLink, Me.MI_Delete})
        Me.CM_Picons.Name = "CM_Picons"
        Me.CM_Picons.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.CM_Picons.Size = New System.Drawing.Size(168, 70)
        'MI_Add
        Me.MI_Add.Image = Global.App.My.Resources.Add
        Me.MI_Add.Name = "MI_Add"
        Me.MI_Add.Size = New System.Drawing.Size(167, 22)
        Me.MI_Add.Text = "Add picon source"
        'MI_AddLink
        Me.MI_AddLink.Image = Global.App.My.Resources.Add
        Me.MI_AddLink.Name = "MI_AddLink"
        Me.MI_AddLink.Size = New System.Drawing.Size(167, 22)
        Me.MI_AddLink.Text = "Add link"
        'MI_Delete
        Me.MI_Delete.Image = Global.App.My.Resources._Error
        Me.MI_Delete.Name = "MI_Delete"
        Me.MI_Delete.Size = New System.Drawing.Size(167, 22)
        Me.MI_Delete.Text = "Delete picon"
        'F_Import
        Me.F_Import.ShowNewFolderButton = False
        'P_LinkName
        Me.P_LinkName.BackColor = System.Drawing.Color.Transparent
        Me.P_LinkName.Image = Global.App.My.Resources.Link
        Me.P_LinkName.Location = New System.Drawing.Point(217, 98)
        Me.P_LinkName.Name = "P_LinkName"
        Me.P_LinkName.Size = New System.Drawing.Size(16, 16)
        Me.P_LinkName.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.P_LinkName.TabIndex = 45
        Me.P_LinkName.TabStop = False
        'P_LinkReference
        Me.P_LinkReference.BackColor = System.Drawing.Color.Transparent
        Me.P_LinkReference.Image = Global.App.My.Resources.Link
        Me.P_LinkReference.Location = New System.Drawing.Point(357, 98)
        Me.P_LinkReference.Name = "P_LinkReference"
        Me.P_LinkReference.Size = New System.Drawing.Size(16, 16)
        Me.P_LinkReference.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.P_LinkReference.TabIndex = 46
        Me.P_LinkReference.TabStop = False
        'S_Open
        Me.S_Open.AddExtension = False
        Me.S_Open.FileName = "blacklist"
        Me.S_Open.SupportMultiDottedExtensions = True
        'S_Save
        Me.S_Save.AddExtension = False
        Me.S_Save.SupportMultiDottedExtensions = True
        'MainForm
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6, 13)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 447)
        Me.Controls.Add(Me.P_LinkReference)
        Me.Controls.Add(Me.P_LinkName)
        Me.Controls.Add(Me.ST_Menu)
        Me.Controls.Add(Me.MI_Menu)
        Me.Controls.Add(Me.P_ToName)
        Me.Controls.Add(Me.B_Save)
        Me.Controls.Add(Me.GB_BlackLine)
        Me.Controls.Add(Me.TP_Details)
        Me.Controls.Add(Me.P_ToReference)
        Me.Controls.Add(Me.P_3DReferenceCheck)
        Me.Controls.Add(Me.P_SDReferenceCheck)
        Me.Controls.Add(Me.P_HDReferenceCheck)
        Me.Controls.Add(Me.P_3DNameCheck)
        Me.Controls.Add(Me.P_SDNameCheck)
        Me.Controls.Add(Me.P_HDNameCheck)
        Me.Controls.Add(Me.CB_Provider)
        Me.Controls.Add(Me.LB_PiconReference)
        Me.Controls.Add(Me.LB_PiconName)
        Me.Controls.Add(Me.LV_Channel)
        Me.Controls.Add(Me.P_3DReferenceSelect)
        Me.Controls.Add(Me.P_3DNameSelect)
        Me.Controls.Add(Me.P_SDNameSelect)
        Me.Controls.Add(Me.P_HDNameSelect)
        Me.Controls.Add(Me.P_SDReferenceSelect)
        Me.Controls.Add(Me.P_HDReferenceSelect)
        Me.Controls.Add(Me.P_PiconName)
        Me.Controls.Add(Me.P_PiconReference)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MI_Menu
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Main"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dreambox Picon Manager"
        CType(Me.P_ToName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_ToReference, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CM_Tray.ResumeLayout(False)
        Me.TP_Transponder.ResumeLayout(False)
        Me.TP_Transponder.PerformLayout()
        Me.TP_Service.ResumeLayout(False)
        Me.TP_Service.PerformLayout()
        CType(Me.P_SubChannel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_Details.ResumeLayout(False)
        Me.PidsTab.ResumeLayout(False)
        Me.PidsTab.PerformLayout()
        Me.ST_Menu.ResumeLayout(False)
        Me.ST_Menu.PerformLayout()
        Me.MI_Menu.ResumeLayout(False)
        Me.MI_Menu.PerformLayout()
        CType(Me.P_3DNameSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_SDNameSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_HDNameSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_3DReferenceSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_SDReferenceSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_HDReferenceSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_3DReferenceCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_SDReferenceCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_HDReferenceCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_3DNameCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_SDNameCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_HDNameCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_PiconReference, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_PiconName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CM_Picons.ResumeLayout(False)
        CType(Me.P_LinkName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_LinkReference, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
