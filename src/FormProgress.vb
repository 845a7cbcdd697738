<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormProgress
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form dispose run even when disposing the designer
        ' components throws.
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
        Me.P_Status = New System.Windows.Forms.ProgressBar
        Me.LB_Details = New System.Windows.Forms.Label
        Me.LB_Status = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'P_Status
        '
        Me.P_Status.Location = New System.Drawing.Point(12, 33)
        Me.P_Status.Name = "P_Status"
        Me.P_Status.Size = New System.Drawing.Size(296, 17)
        Me.P_Status.Step = 1
        Me.P_Status.TabIndex = 0
        '
        'LB_Details
        '
        Me.LB_Details.AutoSize = True
        Me.LB_Details.Location = New System.Drawing.Point(12, 9)
        Me.LB_Details.Name = "LB_Details"
        Me.LB_Details.Size = New System.Drawing.Size(39, 13)
        Me.LB_Details.TabIndex = 2
        Me.LB_Details.Text = "Deatails"
        '
        'LB_Status
        '
        Me.LB_Status.Location = New System.Drawing.Point(235, 9)
        Me.LB_Status.Name = "LB_Status"
        Me.LB_Status.Size = New System.Drawing.Size(72, 13)
        Me.LB_Status.TabIndex = 3
        Me.LB_Status.Text = "Status"
        Me.LB_Status.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FormConfirm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(319, 62)
        Me.ControlBox = False
        Me.Controls.Add(Me.LB_Status)
        Me.Controls.Add(Me.LB_Details)
        Me.Controls.Add(Me.P_Status)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormConfirm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents P_Status As System.Windows.Forms.ProgressBar
    Friend WithEvents LB_Details As System.Windows.Forms.Label
    Friend WithEvents LB_Status As System.Windows.Forms.Label

    ''' <summary>
    ''' LoadLanguage fills this from FormMain.Language when the form loads, so it holds the main
    ''' form's resource manager and not one of its own.
    ''' </summary>
    Dim Language As System.Resources.ResourceManager
    Dim LanguageString As String

    '####################################################################################################################################################
#Region " - Check Stuff - "
    ' Declare Variable für Check Data
    Dim CheckData As New DataSet
    Dim CheckBindData As New BindingSource
    Dim CheckBouquetData As New DataSet
    Dim BouquetCheckBindData As New BindingSource
#End Region
    '####################################################################################################################################################
#Region " - Symlink Data - "
    ''' <summary>
    ''' This is reassigned from FormMain.SymlinkData each time the form becomes visible, and
    ''' SymlinkBindData is then pointed at its first table.
    ''' </summary>
    Dim SymlinkData As New DataSet
    Dim SymlinkBindData As New BindingSource
#End Region
    '####################################################################################################################################################

    ' Declare Arrays
    Dim ServiceTypes As New List(Of String)
    Dim HexServiceTypes As New List(Of String)

    ' Wichtige Variable
    ' Leeres Prozent System und Counter anlegen für die Importierten Datensätze
    Public SelectType As String
    Dim NamePath, ReferencePath As String
    Dim ExportNamePath, ExportReferencePath As String
    Dim Reference, RefPath As String
    Dim Maximum As String
    Dim Picon As Integer = 0
    Dim Links As Integer = 0
    Dim TypeFilter As String
    Dim HexTypeFilter As String
    Dim FileType As String
    Dim TypeIndex As Integer
    Dim E1Path As String
    Dim ftpConnection As Parsing.FtpClient
    Dim imagepath As String
    Dim subimagepath As String
    Dim PiconSubPath As String
    Dim CheckPath As String
    Dim PiconType As String
    Dim PiconStyle As String
    Dim PiconCount As String
    Dim Template As Image
    Dim Telnet As System.Net.Sockets.Socket

    ' Backup Dummy Declare
    Dim i As Integer
    Dim SourceFileInfo As IO.FileInfo
    Dim TargetFileInfo As IO.FileInfo

    ' Tuxbox Declare
    Dim PiconFiles, ID As String

    ''' <summary>
    ''' Win32 import of the ANSI symbolic-link function in kernel32; Ansi tells the marshaller to
    ''' pass the strings as ANSI text.
    ''' </summary>
    Private Declare Ansi Function CreateSymbolicLinkA Lib "kernel32.dll" (ByRef lpSymlinkFileName As String, ByRef lpTargetFileName As String, ByVal dwFlags As Integer) As Boolean

    ''' <summary>
    ''' The designer controls are built first, so they exist before Load and before any run method
    ''' writes to them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Load comes before the first VisibleChanged, so Language is set before any job starts.
    ''' </summary>
    Private Sub HandleFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadLanguage()
    End Sub

    ''' <summary>
    ''' Runs on every visibility change. Each time the form appears, it takes the current datasets
    ''' from FormMain and then starts the one job named by SelectType, which FormSelect sets just
    ''' before ShowDialog. A SelectType that matches no case starts nothing and leaves the form
    ''' open.
    ''' </summary>
    Private Sub RunSelectTypeOnShow(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Not Visible Then Exit Sub 'Mono raises Shown only once for a form closed inside its Shown handler
        ' Stellt die Check Daten Form zur verfügung
        CheckData = FormMain.ChannelData
        CheckBouquetData = FormMain.BouquetData
        ' Stellt die Symlink Daten Form zur verfügung
        SymlinkData = FormMain.SymlinkData
        ' SymlinkData must hold at least one table, because indexing an empty table collection
        ' throws before any job starts.
        SymlinkBindData.DataSource = SymlinkData.Tables(0)
        ' The strings are compared exactly, so the value FormSelect passes must match a case
        ' character for character.
        Select Case SelectType
            Case "Check" : RunCheckPicons()
            Case "ImportE1" : RunCheckUnusedPicons()
            Case "ImportFTP" : RunRestoreUnusedPicons()
            Case "ImportClean" : RunDeleteUnusedPicons()
            Case "ImportTCL" : RunCheckSymlinks()
            Case "TCLBackup" : RunExportLocal()
            Case "TCLLogos" : RunImportFromProfile()
            Case "TCLIcons" : RunImportLocal()
            Case "TCLBilder" : RunExportToProfile()
            Case "ImportTuxbox" : RunCreatePicons()
            Case "TSBackup" : RunConvertPicons()
            Case "TSRestore" : SaveChannelListToFile()
            Case "SymLink" : SaveChannelListToProfile()
        End Select
    End Sub

    ''' <summary>
    ''' Only the TSBackup job does anything here. It removes the temporary files whose paths
    ''' FormConvert exposes, each after an existence check, so a later run starts without the
    ''' earlier files.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closing
        ' Hier werden die Pfade angegeben und die Files gelöscht um Datendoppelung zu Verhindern.
        If SelectType = "TSBackup" Then
            If IO.File.Exists(FormConvert.tmpPath) Then
                IO.File.Delete(FormConvert.tmpPath)
            End If
            If IO.File.Exists(FormConvert.pngquant) Then
                IO.File.Delete(FormConvert.pngquant)
            End If
            If IO.File.Exists(FormConvert.tmpPath & "") Then
                IO.File.Delete(FormConvert.tmpPath & "")
            End If
        End If
    End Sub

    Public Sub LoadLanguage()
        Language = FormMain.Language
    End Sub

    ''' <summary>
    ''' Calls CheckPicons once for each box ticked in FormSelect, so anywhere from zero to six
    ''' times, in the order SD, HD, 3D by name and then by reference. The name calls and the
    ''' reference calls differ only in the second argument. The log is cleared first so it holds
    ''' only this run's output.
    ''' </summary>
    Public Sub RunCheckPicons()
        FormLog.TB_Log.Clear()
        If FormSelect.CB_SDPiconsName.Checked Then
            CheckPicons("QŅ", "JŢɯͤ")
        End If
        If FormSelect.CB_HDPiconsName.Checked Then
            CheckPicons("JŅ", "JŢɯͤ")
        End If
        If FormSelect.CB_3DPiconsName.Checked Then
            CheckPicons("1Ņ", "JŢɯͤ")
        End If
        If FormSelect.CB_SDPiconsReference.Checked Then
            CheckPicons("QŅ", "")
        End If
        If FormSelect.CB_HDPiconsReference.Checked Then
            CheckPicons("JŅ", "")
        End If
        If FormSelect.CB_3DPiconsReference.Checked Then
            CheckPicons("1Ņ", "")
        End If
        ' The progress form is closed and then the log opens modally, so this handler returns only
        ' after the user dismisses the log.
        Me.Close()
        FormLog.ShowDialog()
    End Sub

    ''' <summary>
    ''' Same pattern as RunCheckPicons, but with MoveUnusedPiconsAside; the name boxes pass "LCN"
    ''' and the reference boxes pass "Comfirm" as the second argument.
    ''' </summary>
    Public Sub RunCheckUnusedPicons()
        FormLog.TB_Log.Clear()
        If FormSelect.CB_SDPiconsName.Checked Then
            MoveUnusedPiconsAside("QŅ", "LCN")
        End If
        If FormSelect.CB_HDPiconsName.Checked Then
            MoveUnusedPiconsAside("JŅ", "LCN")
        End If
        If FormSelect.CB_3DPiconsName.Checked Then
            MoveUnusedPiconsAside("1Ņ", "LCN")
        End If
        If FormSelect.CB_SDPiconsReference.Checked Then
            MoveUnusedPiconsAside("QŅ", "Comfirm")
        End If
        If FormSelect.CB_HDPiconsReference.Checked Then
            MoveUnusedPiconsAside("JŅ", "Comfirm")
        End If
        If FormSelect.CB_3DPiconsReference.Checked Then
            MoveUnusedPiconsAside("1Ņ", "Comfirm")
        End If
        Me.Close()
        FormLog.ShowDialog()
    End Sub

    ''' <summary>
    ''' Same pattern with RestoreUnusedPicons; "31GUI_TAG" goes with the name boxes and "32CAT_TAG"
    ''' with the reference boxes.
    ''' </summary>
    Public Sub RunRestoreUnusedPicons()
        FormLog.TB_Log.Clear()
        If FormSelect.CB_SDPiconsName.Checked Then
            RestoreUnusedPicons("QŅ", "31GUI_TAG")
        End If
        If FormSelect.CB_HDPiconsName.Checked Then
            RestoreUnusedPicons("JŅ", "31GUI_TAG")
        End If
        If FormSelect.CB_3DPiconsName.Checked Then
            RestoreUnusedPicons("1Ņ", "31GUI_TAG")
        End If
        If FormSelect.CB_SDPiconsReference.Checked Then
            RestoreUnusedPicons("QŅ", "32CAT_TAG")
        End If
        If FormSelect.CB_HDPiconsReference.Checked Then
            RestoreUnusedPicons("JŅ", "32CAT_TAG")
        End If
        If FormSelect.CB_3DPiconsReference.Checked Then
            RestoreUnusedPicons("1Ņ", "32CAT_TAG")
        End If
        Me.Close()
        FormLog.ShowDialog()
    End Sub

    ''' <summary>
    ''' Same pattern and the same second arguments as RunRestoreUnusedPicons, but calling
    ''' DeleteUnusedPicons.
    ''' </summary>
    Public Sub RunDeleteUnusedPicons()
        FormLog.TB_Log.Clear()
        If FormSelect.CB_SDPiconsName.Checked Then
            DeleteUnusedPicons("QŅ", "31GUI_TAG")
        End If
        If FormSelect.CB_HDPiconsName.Checked Then
            DeleteUnusedPicons("JŅ", "31GUI_TAG")
        End If
        If FormSelect.CB_3DPiconsName.Checked Then
            DeleteUnusedPicons("1Ņ", "31GUI_TAG")
        End If
        If FormSelect.CB_SDPiconsReference.Checked Then
            DeleteUnusedPicons("QŅ", "32CAT_TAG")
        End If
        If FormSelect.CB_HDPiconsReference.Checked Then
            DeleteUnusedPicons("JŅ", "32CAT_TAG")
        End If
        If FormSelect.CB_3DPiconsReference.Checked Then
            DeleteUnusedPicons("1Ņ", "32CAT_TAG")
        End If
        Me.Close()
        FormLog.ShowDialog()
    End Sub

    ''' <summary>
    ''' Same arguments as RunCheckPicons, passed to CheckSymlinks instead.
    ''' </summary>
    Public Sub RunCheckSymlinks()
        FormLog.TB_Log.Clear()
        If FormSelect.CB_SDPiconsName.Checked Then
            CheckSymlinks("QŅ", "JŢɯͤ")
        End If
        If FormSelect.CB_HDPiconsName.Checked Then
            CheckSymlinks("JŅ", "JŢɯͤ")
        End If
        If FormSelect.CB_3DPiconsName.Checked Then
            CheckSymlinks("1Ņ", "JŢɯͤ")
        End If
        If FormSelect.CB_SDPiconsReference.Checked Then
            CheckSymlinks("QŅ", "")
        End If
        If FormSelect.CB_HDPiconsReference.Checked Then
            CheckSymlinks("JŅ", "")
        End If
        If FormSelect.CB_3DPiconsReference.Checked Then
            CheckSymlinks("1Ņ", "")
        End If
        Me.Close()
        FormLog.ShowDialog()
    End Sub

    ''' <summary>
    ''' ExportPicons receives "Servicename" for each ticked name box and "SNR_NS_ON_ES_TS" for each
    ''' ticked reference box.
    ''' </summary>
    Public Sub RunExportLocal()
        FormLog.TB_Log.Clear()
        If FormSelect.CB_SDPiconsName.Checked Then
            ExportPicons("QŅ", "Servicename")
        End If
        If FormSelect.CB_HDPiconsName.Checked Then
            ExportPicons("JŅ", "Servicename")
        End If
        If FormSelect.CB_3DPiconsName.Checked Then
            ExportPicons("1Ņ", "Servicename")
        End If
        If FormSelect.CB_SDPiconsReference.Checked Then
            ExportPicons("QŅ", "SNR_NS_ON_ES_TS")
        End If
        If FormSelect.CB_HDPiconsReference.Checked Then
            ExportPicons("JŅ", "SNR_NS_ON_ES_TS")
        End If
        If FormSelect.CB_3DPiconsReference.Checked Then
            ExportPicons("1Ņ", "SNR_NS_ON_ES_TS")
        End If
        Me.Close()
        FormLog.ShowDialog()
    End Sub

End Class
