' Windows form class with designer-style control fields, per-instance working state and an OleDb
' connection, adapter, command builder and table. The constructor builds the controls, and Dispose
' releases the component container before the base form. Each Friend WithEvents field holds
' Nothing until it is assigned, so no control member may be touched before the constructor has run
' InitializeComponent.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Security.AccessControl
Imports System.Data.Common
Imports System.Management

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSalaryMasters

    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new object to one of
    ''' these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKTimer As System.Windows.Forms.Timer
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtPictPath As System.Windows.Forms.TextBox
    Friend WithEvents CmdBack As System.Windows.Forms.Button
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboStaff As System.Windows.Forms.ComboBox
    Friend WithEvents cboPost As System.Windows.Forms.ComboBox
    Friend WithEvents TxtOper_Pass As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents cboProject As System.Windows.Forms.ComboBox
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CboDepartment As System.Windows.Forms.ComboBox
    Friend WithEvents LblHelp As System.Windows.Forms.Label
    Friend WithEvents MsfReport1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents DtpTmpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtAmount1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAmount2 As System.Windows.Forms.TextBox
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents TxtRed8 As System.Windows.Forms.TextBox
    Friend WithEvents TxtRed8U As System.Windows.Forms.TextBox
    Friend WithEvents TxtBlue As System.Windows.Forms.TextBox
    Friend WithEvents ChkLadiesBata As System.Windows.Forms.CheckBox
    Friend WithEvents ChkGentsBata As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Plain Dim at class level makes these fields Private, and each form instance gets its own
    ''' copy.
    ''' </summary>
    Dim TotLeaveDays, TotDays As Double
    Dim ESIAMTALLOWVALUE As Double
    Dim currow As Long
    Dim curprint As Long
    Dim startodd As Boolean
    Dim pageno As Long
    Dim linespace As Long
    Dim Flinespace As Long
    Dim TotalRecord As Long
    Dim StrAgainstCode As Double
    Dim StrProjectCode As Integer
    Dim ViewState As Boolean
    Dim SavCode As Double
    Dim SmsDatabase, SmsTable, SmsMobileNo, SmsInsertDate, SmsCuscode As String
    Dim SmsMessages, SmsSend, SmsPortNoS, SmsInsertTime As String
    Dim STRUPDATE, savPath, StrType, StrPType As String
    Dim hCap As Integer
    Dim cashcode As Double
    Dim R As Integer
    Dim cuspurity As Double
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim BasicSalDefault As Double
    Dim StrColumn, MobileNo, CustomerName As String
    Dim StrInsert As String
    ''' <summary>
    ''' These transactions are SqlClient types, while Con below is an OleDb connection, so they
    ''' cannot be attached to commands created on Con.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim StrTotWt As Double
    Dim HomePassBook As Boolean
    ''' <summary>
    ''' Public, so other code can read or change this value on any form instance.
    ''' </summary>
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert, PStrColumn As String
    Dim edno, cuscode, Ecuscode, tcuscode As Double
    Dim StrPass As Boolean
    Dim SchemeYear, SchemeWC, SchemeMetal As String

    Dim cond As Integer
    Dim b As String


    ''' <summary>
    ''' These objects are created per instance before the constructor body runs. Con is not opened
    ''' here, and Ada1, cmd1 and Dt1 start unlinked to each other or to Con.
    ''' </summary>
    Public Con As New OleDb.OleDbConnection
    Public Ada1 As New OleDb.OleDbDataAdapter
    ''' <summary>
    ''' A command builder produces insert, update and delete commands only after its DataAdapter is
    ''' set to an adapter that has a select command.
    ''' </summary>
    Public cmd1 As New OleDb.OleDbCommandBuilder
    Public Dt1 As New DataTable
    Public Row As DataRow
    ''' <summary>
    ''' Shared means one value is common to every instance of this form, unlike the per-instance R
    ''' above.
    ''' </summary>
    Private Shared R1 As Integer

    ''' <summary>
    ''' InitializeComponent must run first so the control fields are no longer Nothing when any
    ''' other code uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if releasing the components
        ' throws.
        Try
            ' When disposing is False (finalizer path), managed components are left alone. The
            ' Nothing check covers a form that never created a component container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
