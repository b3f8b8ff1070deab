' Declares a Windows Forms form's controls, holds its form-level state and releases its designer
' components when the form is disposed. The controls are a combo box, labels, check boxes, a date
' picker, a radio button and four C1FlexGrid grids. The fields below hold strings, counters,
' flags, numeric codes and SQL Server transaction and reader handles that any instance method of
' the form can reach.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Data.OleDb
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets code in the same assembly reach these controls and lets Handles
    ''' clauses bind to their events; each stays Nothing until assigned.
    ''' </summary>
    Friend WithEvents CboDepartment As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LblHelp As System.Windows.Forms.Label
    Friend WithEvents LblResult As System.Windows.Forms.Label
    Friend WithEvents ChkExDaysAllStaff As System.Windows.Forms.CheckBox
    Friend WithEvents DtpExDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents ChkGrace As System.Windows.Forms.CheckBox
    Friend WithEvents MsfLateCommers As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfPresentWeekOff As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfAbsentList As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfWorking As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents RadioWeekOff As System.Windows.Forms.RadioButton

    Dim strmcode As String
    Dim PrintName As String
    Dim TimeSoftServer As String
    Dim PagNo As Long
    Dim LineCount As Integer
    Dim StrStr As String
    Dim Spl As String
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
    Dim agcode As Double
    Dim AgName As String
    Dim ModePay As String
    Dim HandChequeNo As String
    Dim HandChequeDate As String
    Dim startodd As Boolean
    Dim ViewShow As Boolean
    Dim AllStaff As Boolean
    Dim CashCode As Double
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
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim StrTotWt As Double
    Dim HomePassBook As Boolean
    ''' <summary>
    ''' Public, unlike the other fields, so code outside the form can read or set it.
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
    Dim Row As DataRow
    Dim RsCus As SqlClient.SqlDataReader
    ''' <summary>
    ''' Shared, so a single value belongs to the class and is seen by every instance of the form,
    ''' unlike the per-instance fields above.
    ''' </summary>
    Shared R1 As Integer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' disposing is False when the finalizer calls this, and managed objects must not be
            ' touched then; components is Nothing if no designer component was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form still releases its handle and controls even if
            ' disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
