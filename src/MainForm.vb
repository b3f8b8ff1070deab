' Declares part of a Windows Forms form class. It has a constructor that builds the controls
' through InitializeComponent and a Dispose override that releases the component container. It
' also holds Friend WithEvents fields for labels, picture boxes, menu items, a date picker and a
' tray notification icon, plus fields for SQL Server data-access objects and loose state values.
' Because the class is Partial, these fields belong to the whole class, and the WithEvents
' declarations let Handles clauses anywhere in it attach event handlers.
Imports System.Data.SqlClient
Imports BL = ALLABEX.BeginLayer
Imports SM = ALLABEX.SMS_Module
Imports DBTable = ALLABEX.DBTABLE_MASTER
Imports Microsoft.SqlServer.Management.Smo 'added smo
Imports Microsoft.SqlServer.Management.Common 'added smo

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' In VB one As clause covers every name before it, so rep and sktran are both Short. Being
    ''' Public, all four can be set from outside the form, and they start at 0 or Nothing.
    ''' </summary>
    Public rep, sktran As Short, skcus As String, skcuscode As Double
    ''' <summary>
    ''' Dim at class level makes these Private, and drib and dric share the Integer type.
    ''' </summary>
    Dim dria As String, drib, dric As Integer
    Public addr As Short
    ''' <summary>
    ''' This component container may stay Nothing, which is why Dispose checks it before use.
    ''' </summary>
    Private Components As System.ComponentModel.IContainer

#Region " Windows Form Designer generated code "
    Private t As Integer

    ''' <summary>
    ''' Field initializers such as those for Cmd1, Ada1 and rs run right after MyBase.New, so those
    ''' objects already exist when InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form release its own resources even when disposing the
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, where other managed
            ' objects may already be gone, so only the base cleanup runs.
            If disposing AndAlso Components IsNot Nothing Then
                Components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' WithEvents lets methods of this class bind to these controls' events with Handles, and
    ''' Friend exposes them to the rest of the assembly.
    ''' </summary>
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents imgFish As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents DtpFinancialYearToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents MnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MnuRelease As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem152 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSMS As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem162 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAreaMaster As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem220 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAuthentication As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem223 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuHelpFile As System.Windows.Forms.MenuItem
    Friend WithEvents M41 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuStaff As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem230 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDesignation As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem225 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuShift As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem232 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAttendanceTransactions As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem271 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCarToken As System.Windows.Forms.MenuItem
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents SRRMessages As System.Windows.Forms.NotifyIcon
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAdvance As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFine As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuStaffDetails As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem84 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuTravelsOutStanding As System.Windows.Forms.MenuItem
    Friend WithEvents MnuTravelsOutStandGeneral As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAdd As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuStaffShifts As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuPermissionLeave As System.Windows.Forms.MenuItem
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LblProcess As System.Windows.Forms.Label
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAcBankDetails As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuHolidays As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuIncentive As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSalarys As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDeletedReportS As System.Windows.Forms.MenuItem

#End Region
#Region "CLASS VARIABLE"
    ''' <summary>
    ''' Each of these is created with New when the form is constructed, so none starts as Nothing,
    ''' and the same instances serve every use unless reassigned.
    ''' </summary>
    Public Cmd1 As New SqlCommandBuilder, Ada1 As New SqlDataAdapter, rs As New DataTable
    ''' <summary>
    ''' StrSql and StrSqlT are SqlCommand objects, not strings. Row, both commands and the reader
    ''' start as Nothing until assigned.
    ''' </summary>
    Public Row As DataRow, StrSql, StrSqlT As SqlCommand, RSS As SqlDataReader
    Private pass As String, StrMnuNameO As String
    Private MenuShow As Boolean
#End Region
End Class
