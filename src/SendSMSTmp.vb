' Declares a Windows Forms dialog as one part of a partial class: its controls as WithEvents
' fields, plus form-level state kept between handlers, namely SQL Server connections, data
' adapters, datasets, a reader and many string, integer and boolean working values. Each field
' here starts as Nothing, as its type's default value, or as a freshly constructed but
' unconfigured connection or command, so code that uses one must assign or configure it first. The
' constructor builds the controls through InitializeComponent. Dispose releases the designer's
' component container and then hands off to the base Form.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Windows.Forms
Imports SendSMS_Transactional
Imports SendWhatsAppDLL
Imports InstantSendSMSC
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Security
Imports System.Web
Imports System.Web.Mail
Imports System.Web.HttpUtility
Imports InstantSendEmail


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SendSMSTmp

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control reachable from anywhere in the same assembly, and WithEvents lets
    ''' handler methods attach through Handles clauses; assigning a different control to one of
    ''' these fields moves those handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents GB2 As System.Windows.Forms.GroupBox
    Friend WithEvents optTemp As System.Windows.Forms.RadioButton
    Friend WithEvents optText As System.Windows.Forms.RadioButton
    Friend WithEvents optExcel As System.Windows.Forms.RadioButton
    Friend WithEvents GB3 As System.Windows.Forms.GroupBox
    Friend WithEvents optMob As System.Windows.Forms.RadioButton
    Friend WithEvents optENo As System.Windows.Forms.RadioButton
    Friend WithEvents optRNo As System.Windows.Forms.RadioButton
    Friend WithEvents optENoS As System.Windows.Forms.RadioButton
    Friend WithEvents optRNoS As System.Windows.Forms.RadioButton
    Friend WithEvents cmbTemp As System.Windows.Forms.ComboBox
    Friend WithEvents lblTemp As System.Windows.Forms.Label
    Friend WithEvents GB4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents lblCnt As System.Windows.Forms.Label
    Friend WithEvents txtMsg As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdSendSMS As System.Windows.Forms.Button
    Friend WithEvents GB6 As System.Windows.Forms.GroupBox
    Friend WithEvents chkMM As System.Windows.Forms.CheckBox
    Friend WithEvents chkFM As System.Windows.Forms.CheckBox
    Friend WithEvents chkCM As System.Windows.Forms.CheckBox
    Friend WithEvents GB8 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbSC As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' A CheckedListBox keeps a check state per item, so the checked entries are read through
    ''' CheckedItems or GetItemChecked rather than through SelectedItem.
    ''' </summary>
    Friend WithEvents lstBC As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmdSubmit As System.Windows.Forms.Button
    Friend WithEvents lblSC As System.Windows.Forms.Label
    Friend WithEvents lblCP As System.Windows.Forms.Label
    Friend WithEvents lblYr As System.Windows.Forms.Label
    Friend WithEvents cmbStCen As System.Windows.Forms.ComboBox
    Friend WithEvents GB7 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbCPgm As System.Windows.Forms.ComboBox
    Friend WithEvents cmdSubmitYrs As System.Windows.Forms.Button
    Friend WithEvents lblOR As System.Windows.Forms.Label
    Friend WithEvents txtYrs As System.Windows.Forms.TextBox
    Friend WithEvents GB9 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdProceed As System.Windows.Forms.Button
    Friend WithEvents chkTD As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblTD As System.Windows.Forms.Label
    Friend WithEvents chkPC As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkTC As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblTC As System.Windows.Forms.Label
    Friend WithEvents lblPC As System.Windows.Forms.Label
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A ProgressBar's Value must stay between its Minimum and Maximum, or setting it throws
    ''' ArgumentOutOfRangeException, so any progress figure has to be clamped or scaled into that
    ''' range before it is assigned.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblSheet As System.Windows.Forms.Label
    Friend WithEvents lblPercent As System.Windows.Forms.Label
    Friend WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents lblP As System.Windows.Forms.Label
    Friend WithEvents GB5 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdProceedToTC As System.Windows.Forms.Button
    Friend WithEvents cmdProceedPC As System.Windows.Forms.Button
    Friend WithEvents chkPCAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkTCAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkTDAll As System.Windows.Forms.CheckBox
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblTempMsg As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblImport As System.Windows.Forms.Label
    Friend WithEvents lblImportCnt As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tcr As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tuser As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tcentre As System.Windows.Forms.TextBox
    Friend WithEvents GB1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkBCAll As System.Windows.Forms.CheckBox
    Friend WithEvents lblPreTemp As System.Windows.Forms.Label
    Friend WithEvents optTempConst As System.Windows.Forms.RadioButton
    Friend WithEvents GB10 As System.Windows.Forms.GroupBox
    Friend WithEvents lblC1 As System.Windows.Forms.Label
    Friend WithEvents cmbC2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblC2 As System.Windows.Forms.Label
    Friend WithEvents cmbC1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbC4 As System.Windows.Forms.ComboBox
    Friend WithEvents lblC4 As System.Windows.Forms.Label
    Friend WithEvents cmbC3 As System.Windows.Forms.ComboBox
    Friend WithEvents lblC3 As System.Windows.Forms.Label
    Friend WithEvents cmbC6 As System.Windows.Forms.ComboBox
    Friend WithEvents lblC6 As System.Windows.Forms.Label
    Friend WithEvents cmbC5 As System.Windows.Forms.ComboBox
    Friend WithEvents lblC5 As System.Windows.Forms.Label
    Friend WithEvents cmbC8 As System.Windows.Forms.ComboBox
    Friend WithEvents lblC8 As System.Windows.Forms.Label
    Friend WithEvents cmbC7 As System.Windows.Forms.ComboBox
    Friend WithEvents lblC7 As System.Windows.Forms.Label
    Friend WithEvents cmbC10 As System.Windows.Forms.ComboBox
    Friend WithEvents lblC10 As System.Windows.Forms.Label
    Friend WithEvents cmbC9 As System.Windows.Forms.ComboBox
    Friend WithEvents lblC9 As System.Windows.Forms.Label
    Friend WithEvents txtCC As System.Windows.Forms.TextBox
    Friend WithEvents lblCC As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox

    ''' <summary>
    ''' These three connections are created with no connection string, so calling Open on one throws
    ''' InvalidOperationException until its ConnectionString is set.
    ''' </summary>
    Dim sqlCon1 As New System.Data.SqlClient.SqlConnection
    Dim sqlCon2 As New System.Data.SqlClient.SqlConnection
    Dim sqlCon3 As New System.Data.SqlClient.SqlConnection
    ''' <summary>
    ''' The adapters, datasets and reader below are only declared, so each is Nothing until
    ''' assigned, and touching a member of one before that raises NullReferenceException.
    ''' </summary>
    Dim da3 As SqlDataAdapter
    Dim ds3 As DataSet
    Dim da As SqlDataAdapter
    Dim ds As DataSet
    Dim dr As SqlDataReader
    Dim daa As SqlDataAdapter
    Dim dss As DataSet
    Dim daa1 As SqlDataAdapter
    Dim dss1 As DataSet
    Dim da1 As SqlDataAdapter
    ''' <summary>
    ''' A single As clause types every name in the list, so ds1 and dds are both DataSet.
    ''' </summary>
    Dim ds1, dds As DataSet
    Dim dda As SqlDataAdapter
    Dim daBC As SqlDataAdapter
    Dim dsBC As DataSet
    ''' <summary>
    ''' Starts False, as Boolean fields do until assigned.
    ''' </summary>
    Dim BCSearch As Boolean

    Dim cmd As SqlCommand
    Dim Sqlstr As String
    Dim strFileName As String
    Dim stt As String
    Dim stt1 As String
    Dim StudentName As String
    Dim BatCode As String
    Dim stBC As String

    '************************************************
    Dim Dat, msg, MsgType As String
    ''' <summary>
    ''' All eight names share the one As String clause and each starts as Nothing, not as an empty
    ''' string.
    ''' </summary>
    Dim BC, Items, RNo, ENo, Mob, CMob, FMob, MMob As String
    Dim st As String
    ''' <summary>
    ''' Integer fields start at 0, so a counter such as SMSCnt reads 0 until code assigns or
    ''' increments it.
    ''' </summary>
    Dim chkVar As Integer
    Dim x As Integer
    Dim i As Integer
    Dim SMSCnt As Integer
    Dim ConstCnt As Integer
    Dim MsgCNT As Integer
    Dim TDat, TCent, TPc As String
    ''' <summary>
    ''' Starts False until assigned.
    ''' </summary>
    Dim IsConstNull As Boolean
    Dim StudID As String

    ''' <summary>
    ''' Ten string fields in each of these two lines, the same count as the cmbC1 to cmbC10 combo
    ''' boxes declared above; all begin as Nothing.
    ''' </summary>
    Dim v1, v2, v3, v4, v5, v6, v7, v8, v9, v10 As String
    Dim c1, c2, c3, c4, c5, c6, c7, c8, c9, c10 As String
    Dim ConstMsg, ConstMsgP As String
    ''' <summary>
    ''' The ten cst flags all start False.
    ''' </summary>
    Dim cst1, cst2, cst3, cst4, cst5, cst6, cst7, cst8, cst9, cst10 As Boolean


    ''' <summary>
    ''' Field initializers run when an instance is constructed, before the constructor body, so this
    ''' string is read from application settings before InitializeComponent builds any control.
    ''' </summary>
    Private Conn1 As String = My.Settings.erp_azure
    ''' <summary>
    ''' Constructed with no connection string; like sqlCon1 to sqlCon3 it cannot be opened until
    ''' ConnectionString is set.
    ''' </summary>
    Dim myConnect As New SqlConnection
    ''' <summary>
    ''' Holds no command text and no connection yet, so both must be set before the command is
    ''' executed.
    ''' </summary>
    Dim com1 As SqlCommand = New SqlCommand()
    Dim MachineType As String
    Dim TemplateID As String

    ''' <summary>
    ''' InitializeComponent has to run here before any code touches a control field, since until
    ''' then every one of those fields is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is True only on an explicit Dispose call, not during finalization,
        ' and components stays Nothing when the designer created no components, so both checks
        ' guard the call.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Called on every path so the base Form still frees its own resources even when components
        ' is Nothing.
        MyBase.Dispose(disposing)
    End Sub

End Class
