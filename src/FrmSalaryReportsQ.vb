' Declares a Windows Form with date pickers, combo boxes, a password-style text box, labels and a
' C1FlexGrid. The constructor builds the form, and Dispose releases its component container before
' the base form. The many private fields hold per-form state for totals, paging, codes, SMS values
' and SQL transactions, alongside public OleDb objects.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Security.AccessControl
Imports System.IO.File
Imports System.Drawing.Printing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSalaryReportsQ
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even when disposing the component container
        ' throws.
        Try
            ' The container is released only on explicit disposal, when disposing is True, and
            ' only if one was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboProject As System.Windows.Forms.ComboBox
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents cboStaff As System.Windows.Forms.ComboBox
    Friend WithEvents cboPost As System.Windows.Forms.ComboBox
    Friend WithEvents TxtOper_Pass As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label

    Dim TotLeaveDays As Double
    Dim TotDays As Double
    Dim currow As Long
    Dim curprint As Long
    Dim startodd As Boolean
    ''' <summary>
    ''' All three spacing and page fields are Long and start at zero until assigned.
    ''' </summary>
    Dim pageno As Long, linespace As Long, Flinespace As Long
    Dim TotalRecord As Long
    Dim StrAgainstCode As Double
    Dim StrProjectCode As Integer
    Dim ViewState As Boolean
    Dim CoverPrint As Boolean
    Dim SavCode As Double
    Dim SmsDatabase As String
    Dim SmsTable As String
    Dim SmsMobileNo As String
    Dim SmsInsertDate As String
    Dim SmsCuscode As String
    Dim SmsMessages As String
    Dim SmsSend As String
    Dim SmsPortNoS As String
    Dim SmsInsertTime As String
    Dim STRUPDATE As String
    Dim savPath As String
    Dim StrType As String
    Dim StrPType As String
    Dim hCap As Integer
    Dim cashcode As Double
    Dim R As Integer
    Dim cuspurity As Double
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim MobileNo As String
    Dim CustomerName As String
    Dim StrInsert As String
    ''' <summary>
    ''' Both transaction fields stay Nothing until assigned, so code using them must check or set
    ''' them first.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim StrTotWt As Double
    Dim HomePassBook As Boolean
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String

    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim tcuscode As Double
    Dim StrPass As Boolean
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim SchemeMetal As String
    Dim cond As Integer
    Dim b As String
    ''' <summary>
    ''' Every form instance gets its own OleDb connection, adapter, command builder and table,
    ''' created with the form. Row stays Nothing until assigned.
    ''' </summary>
    Public Con As New OleDbConnection
    Public Ada1 As New OleDbDataAdapter
    Public cmd1 As New OleDbCommandBuilder
    Public Dt1 As New DataTable
    Public Row As DataRow
    ''' <summary>
    ''' R1 is Shared, so all instances of this form see one value, unlike the per-instance R.
    ''' </summary>
    Shared R1 As Integer

End Class
