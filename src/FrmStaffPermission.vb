' Partial Windows Forms class that declares the screen's controls (a back button, labels, a panel,
' a group box, a department combo box, three date pickers, a C1FlexGrid and a picture box) along
' with a broad set of per-instance fields for strings, numbers, flags and two SQL transactions,
' plus the disposal override that frees the form's component container.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmStaffPermission
    Inherits System.Windows.Forms.Form
#Region "Dec"

    ''' <summary>
    ''' Holds designer-created components; it stays Nothing when none were added, which is why
    ''' disposal checks it first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets handler methods in this partial class attach to these controls through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents CmdBack As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PanelSavMast As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboDepartment As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DtpCapFile As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DataGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents PhotoPictureEmp As SKPictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DtpRecDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents LblHelp As System.Windows.Forms.Label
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
    ''' Both transaction fields start as Nothing and stay that way until code assigns them.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim StrTotWt As Double
    Dim HomePassBook As Boolean
    Public g As Short
    Private CUSNO As Int16
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim tcuscode As Double
    Dim StrPass As Boolean
    Dim SchemeYear, SchemeWC, SchemeMetal As String
    Dim PictSavname As String, PictPath As String
    Dim cond As Integer
    Dim b As String

    Public Row As DataRow
    ''' <summary>
    ''' Shared, so one R1 value is common to every open instance of this form, unlike the
    ''' per-instance R.
    ''' </summary>
    Private Shared R1 As Integer
#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose call; when disposing is
            ' False this step is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Running in Finally means the base Form still cleans up even if releasing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
