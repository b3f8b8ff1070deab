' Declares the designer-held controls of a Windows Forms form and the instance fields it keeps,
' including OleDb data objects, SqlClient transaction slots and strings grouped under an SMS
' heading. Dispose releases the designer's component container before handing off to the base
' form, and holds no other logic.
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmHolidays
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form's Dispose still runs when disposing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components must
            ' not be touched; components is Nothing when the designer never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls with Handles clauses, and rebinds them
    ''' if a field is reassigned.
    ''' </summary>
    Friend WithEvents CboBranch1 As System.Windows.Forms.ComboBox
    Friend WithEvents DtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lblUserCode As System.Windows.Forms.Label
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents dtpprintdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents PhotoPicture As SKPictureBox
    Friend WithEvents PhotoPictureEmp As SKPictureBox
    Friend WithEvents cboStaff As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboPost As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboDepart As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents DtpIn As System.Windows.Forms.DateTimePicker
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents MsfBulk As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKTimer As System.Windows.Forms.Timer
    Friend WithEvents LblProcess As System.Windows.Forms.Label
    Friend WithEvents DtpOut As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpOutTime As System.Windows.Forms.DateTimePicker

    ''' <summary>
    ''' Dim at class level declares a Private field, so these fields are as hidden as the Private
    ''' ones around them.
    ''' </summary>
    Dim SavCode As Double
    'For Sms
    Private SmsDatabase As String
    Private SmsTable As String
    Private SmsMobileNo As String
    Private SmsInsertDate As String
    Private SmsCuscode As String
    Private SmsMessages As String
    Private SmsSend As String
    Private SmsPortNoS As String
    Private SmsInsertTime As String
    Private STRUPDATE As String

    Private savPath As String

    Private hCap As Integer

    Private startodd As Boolean
    Private WeekOff As Boolean
    Dim cashcode As Double
    Dim R As Integer
    Dim CurPrint As Integer
    Dim Currow As Integer
    Dim cuspurity As Double
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim MobileNo As String
    Dim CustomerName As String
    Dim StrInsert As String
    ''' <summary>
    ''' These transaction fields use SqlClient types, while the connection and adapter fields
    ''' further down use OleDb types.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim StrTotWt As Double
    Dim HomePassBook As Boolean
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Private cuscode As Double
    Private Ecuscode As Double
    Private tcuscode As Double
    Dim StrPass As Boolean
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim SchemeMetal As String
    Dim PictSavname As String
    Dim PictPath As String
    Dim cond As Integer
    Dim b As String
    ''' <summary>
    ''' An OleDbCommandBuilder tied to an adapter builds that adapter's insert, update and delete
    ''' commands from its select command.
    ''' </summary>
    Public Con As OleDbConnection
    Public Ada1 As OleDbDataAdapter
    Public cmd1 As OleDbCommandBuilder
    Public Dt1 As DataTable
    Public Row As DataRow
    ''' <summary>
    ''' Shared gives one value for every instance of the form, unlike the other fields.
    ''' </summary>
    Private Shared R1 As Integer

End Class
