' Declares the designer-generated half of a staff shift form: its on-screen controls, a timer,
' file-open and print components, and the form-level state shared by the form's other methods. The
' overridden Dispose releases the designer's component container before handing off to the base
' form. Controls are declared WithEvents so that event handlers elsewhere in the partial class can
' bind to them with Handles clauses. The plain fields keep values between event handlers, so one
' handler can read what an earlier one stored.
Imports System.Data.OleDb
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmStaffShifts
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base disposal run even when disposing the component container
        ' throws.
        Try
            ' Managed components are released only on an explicit Dispose call (disposing True);
            ' during finalization they are left to their own finalizers, and components stays
            ' Nothing when no component needed a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form releases its window handle and child controls here, so this call must
            ' come last and must not be skipped.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CboInOut As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranch1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdBack As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents PhotoPictureEmp As SKPictureBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cboStaff As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboPost As System.Windows.Forms.ComboBox
    Friend WithEvents LblProcess As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DtpOutTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpOut As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpInTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpIn As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' The two FlexGrid fields are grids from the C1 library rather than standard WinForms
    ''' controls.
    ''' </summary>
    Friend WithEvents MsfBulk As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents DtpRecDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboDepartment As System.Windows.Forms.ComboBox
    Friend WithEvents DataGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DtpCapFile As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboStaff1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents DtpDate1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpChkDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' A WinForms Timer raises Tick on the UI thread, so its handler can touch controls directly.
    ''' </summary>
    Friend WithEvents SKTimer As System.Windows.Forms.Timer
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents PhotoPicture As SKPictureBox
    Friend WithEvents dtpprintdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtOper_Pass As System.Windows.Forms.TextBox
    Friend WithEvents PanelSavMast As System.Windows.Forms.Panel
    Friend WithEvents PhotoPicture1 As System.Windows.Forms.PictureBox
    Friend WithEvents PanelColMode As System.Windows.Forms.Panel
    Friend WithEvents CboShift As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboDepart As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents lblUserCode As System.Windows.Forms.Label
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents LblHelp As System.Windows.Forms.Label
    Friend WithEvents MsfStaff As C1.Win.C1FlexGrid.C1FlexGrid

    Dim SavCode As Double
    ''' <summary>
    ''' In VB.NET a single As clause applies to every name in the list, so all eight of these are
    ''' String.
    ''' </summary>
    Dim SmsDatabase, SmsTable, SmsMobileNo, SmsInsertDate, SmsCuscode, SmsMessages, SmsSend, SmsPortNoS As String
    Dim SmsInsertTime As String

    Dim STRUPDATE As String
    Dim savPath As String
    Dim hCap As Integer
    Dim startodd As Boolean
    Dim WeekOff As Boolean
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
    ''' These transactions are kept at form level, so one can be started in one method and committed
    ''' or rolled back in another.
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
    ''' <summary>
    ''' All four names here are Double because of the shared As clause.
    ''' </summary>
    Dim edno, cuscode, Ecuscode, tcuscode As Double
    Dim StrPass As Boolean
    Dim StrPassword As String
    Dim SchemeYear As String
    ''' <summary>
    ''' Both names are String.
    ''' </summary>
    Dim SchemeWC, SchemeMetal As String
    ''' <summary>
    ''' Both names are String.
    ''' </summary>
    Dim PictSavname, PictPath As String
    Dim cond As Integer

    Dim b As String
    ''' <summary>
    ''' Row is Public, so code outside the form can read or replace it.
    ''' </summary>
    Public Row As DataRow
    ''' <summary>
    ''' Because R1 is Shared, one value is kept for every instance of the form and persists after a
    ''' form is closed and another is opened.
    ''' </summary>
    Private Shared R1 As Integer

End Class
