' A Windows Forms dialog class whose designer side declares its controls, the fields its other
' members share, and its construction and disposal. Construction builds the controls through
' InitializeComponent, and disposal releases the designer's component container before the base
' form. Field values belong to one form instance, except one Shared counter.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Threading


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSalaryReports
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets members of this partial class handle these controls' events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents MsfBata As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfBetaAbstruct As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents comboPaperSource As System.Windows.Forms.ComboBox
    Friend WithEvents comboPrintResolution As System.Windows.Forms.ComboBox
    Friend WithEvents comboPaperSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmdPrintSettings As System.Windows.Forms.Button
    Friend WithEvents ChkBlackPrint As System.Windows.Forms.CheckBox
    Friend WithEvents PhotoPictureJewels As SKPictureBox

    ''' <summary>
    ''' Dim at class level makes these fields Private. They start at zero, False or Nothing and keep
    ''' their values between method calls on the same form.
    ''' </summary>
    Dim TotLeaveDays As Double
    Dim TotDays As Double
    Dim currow, curprint As Long
    Dim startodd As Boolean
    Dim pageno, linespace, Flinespace As Long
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
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim StrTotWt As Double
    Dim HomePassBook As Boolean
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno, cuscode, Ecuscode, tcuscode As Double
    Dim StrPass As Boolean
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim SchemeMetal As String
    ''' <summary>
    ''' Each form instance creates its own connection, adapter, builder and table. Nothing here
    ''' links them, and the connection has no connection string yet.
    ''' </summary>
    Public Con As New OleDbConnection
    Public Ada1 As New OleDbDataAdapter
    Public cmd1 As New OleDbCommandBuilder
    Public Dt1 As New DataTable
    Public Row As DataRow
    Dim cond As Integer
    ''' <summary>
    ''' Because it is Shared, one value is seen by every FrmSalaryReports instance, unlike the
    ''' instance field R.
    ''' </summary>
    Private Shared R1 As Integer
    Dim b As String

    ''' <summary>
    ''' Controls stay Nothing until InitializeComponent runs, so it must come first.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is disposed even if disposing the container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
