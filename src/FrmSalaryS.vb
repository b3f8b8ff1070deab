' Declares the designer-side half of a partial Windows Forms class: a date picker, a large block
' of form-level fields (totals, paging counters, SMS details, SQL transactions, OLE DB data
' objects) and the constructor and disposal logic. The constructor builds the controls through
' InitializeComponent, and Dispose releases the designer's component container before the base
' form.
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid
Imports Microsoft.VisualBasic.Compatibility

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSalaryS
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses anywhere in the partial class bind to this picker's events.
    ''' </summary>
    Friend WithEvents DtpTmpDateTo As System.Windows.Forms.DateTimePicker

    Dim TotLeaveDays As Double
    Dim TotDays As Double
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
    Dim BasicSalDefault As Double
    Dim StrColumn As String
    Dim MobileNo As String
    Dim CustomerName As String
    Dim StrInsert As String
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim StrTotWt As Double
    Dim HomePassBook As Boolean
    ''' <summary>
    ''' Public, so other classes can read or set it through a form instance.
    ''' </summary>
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
    ''' These OLE DB objects are created with New when the form instance is constructed, so they
    ''' exist before any method runs and are shared by all of the form's methods.
    ''' </summary>
    Public Con As New OleDbConnection
    Public Ada1 As New OleDbDataAdapter
    Public cmd1 As New OleDbCommandBuilder
    Public Dt1 As New DataTable
    Public Row As DataRow
    ''' <summary>
    ''' Shared, so one value is common to every instance of this form, unlike the other fields.
    ''' </summary>
    Private Shared R1 As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base form is disposed even if disposing the components throws.
        Try
            ' disposing is False when called from the finalizer, where managed objects must not be
            ' touched; components stays Nothing if no component needed the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
