' Declares the designer half of an options form, with text boxes, labels and check boxes for
' command and login delays, telnet port, user, password and a special character. It also holds
' fields for language resources and for connection and path settings. The constructor builds the
' controls through InitializeComponent, and Dispose frees the component container before base
' disposal.
Imports System.ComponentModel
Imports System.Resources

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormOptions
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers for these controls be bound with Handles clauses.
    ''' </summary>
    Friend WithEvents TB_CommandDelay As System.Windows.Forms.TextBox
    Friend WithEvents TB_LoginDelay As System.Windows.Forms.TextBox
    Friend WithEvents LB_CommandDelay As System.Windows.Forms.Label
    Friend WithEvents LB_LoginDelay As System.Windows.Forms.Label
    Friend WithEvents LB_CommandMS As System.Windows.Forms.Label
    Friend WithEvents LB_LoginMS As System.Windows.Forms.Label
    Friend WithEvents TB_TelnetPort As System.Windows.Forms.TextBox
    Friend WithEvents LB_TelnetPort As System.Windows.Forms.Label
    Friend WithEvents LB_TelnetDefaultPort As System.Windows.Forms.Label
    Friend WithEvents TB_TelnetUser As System.Windows.Forms.TextBox
    Friend WithEvents LB_TelnetUser As System.Windows.Forms.Label
    Friend WithEvents CB_TelnetUser As System.Windows.Forms.CheckBox
    Friend WithEvents CB_TelnetPassword As System.Windows.Forms.CheckBox
    Friend WithEvents TB_TelnetPassword As System.Windows.Forms.TextBox
    Friend WithEvents LB_TelnetPassword As System.Windows.Forms.Label
    Friend WithEvents TB_SpecialChar As System.Windows.Forms.TextBox
    Friend WithEvents LB_SpecialChar As System.Windows.Forms.Label
    Friend WithEvents LB_SpecialCharDesc As System.Windows.Forms.Label

    Private Language As ResourceManager
    Private tmpLanguage As ResourceManager
    Private Languages As New List(Of String)
    Private LanguageString As String

    ''' <summary>
    ''' Public fields, so callers read or set these settings directly on the form instance.
    ''' </summary>
    Public IpAddress, Port, UserName, Password As String
    Public Mode As Boolean
    Public BoxTypeSoftware, BoxType, SaveType As String
    Public PiconPath As String
    Public BouquetPath As String
    Public ServicePath As String
    ''' <summary>
    ''' Restart keeps a Boolean as text; CStr(False) makes it start as "False".
    ''' </summary>
    Private Restart As String = CStr(False)
    Private TBError As Boolean = False
    ''' <summary>
    ''' Stays Nothing until assigned.
    ''' </summary>
    Private TBErrorName As String

    ''' <summary>
    ''' InitializeComponent must run first, or the control fields above stay Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal i As Boolean)
        ' The Finally block makes base disposal run even if disposing the components throws.
        Try
            ' Components are released only when i is True, and only if a container was ever
            ' created.
            If i AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(i)
        End Try
    End Sub

End Class
