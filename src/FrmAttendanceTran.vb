' Holds the designer-managed part of an attendance form: a Dispose override that releases the
' designer's component container, the checkbox, combo box, label, grid and text box controls, and
' a set of form-level fields for state.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmAttendanceTran
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base class dispose still run even if disposing the component
        ' container throws.
        Try
            ' The container is disposed only on an explicit Dispose call, and the null check skips
            ' it when no container was assigned.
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
    ''' WithEvents lets methods declared with a Handles clause attach to these controls' events.
    ''' </summary>
    Friend WithEvents ChkWeekOff As CheckBox
    Friend WithEvents CboDepart As ComboBox
    Friend WithEvents Label16 As Label
    Friend WithEvents CboDepartOn As ComboBox
    Friend WithEvents Label18 As Label
    Friend WithEvents ChkExcel As CheckBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents TxtBetweenDates As TextBox
    Friend WithEvents CboEqual As ComboBox

    Dim SavCode As Double
    Private SmsDatabase As String
    Private SmsTable As String
    Private SmsMobileNo As String
    Private SmsInsertDate As String
    Private SmsCuscode, SmsMessages As String
    Private SmsSend As String
    Private SmsPortNoS As String
    Private SmsInsertTime As String
    Dim STRUPDATE, savPath As String
    Dim hCap As Integer
    Dim startodd As Boolean
    Dim WeekOff As Boolean
    Dim cashcode As Double
    Dim R, CurPrint, Currow As Integer
    Dim cuspurity As Double
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim MobileNo, CustomerName As String
    Private StrInsert As String
    Private TRANS As SqlClient.SqlTransaction
    Private MAINS As SqlClient.SqlTransaction
    Private StrTotWt As Double
    Dim HomePassBook As Boolean
    Public g As Short
    Private CUSNO As Short
    Private SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    ''' <summary>
    ''' A comma list before one As clause gives every name that type, so all four of these are
    ''' Double.
    ''' </summary>
    Dim edno, cuscode, Ecuscode, tcuscode As Double
    Dim StrPass As Boolean
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim SchemeMetal As String
    Dim cond As Int32
    Dim b As String
    Public Row As DataRow
    ''' <summary>
    ''' Shared means this one value is common to every instance of the form.
    ''' </summary>
    Private Shared R1 As Integer
End Class
