' Holds the designer-managed declarations for a staff advance report form: filter inputs (branch,
' party, user, node, date range, bill number range, amount range), view-choice radio buttons, a
' C1FlexGrid and two DataGridViews for results, and a timer. The constructor builds these controls
' through InitializeComponent, and Dispose releases the shared components container before the
' base form cleans up. The form-level fields keep running totals, flags, entry identifiers and two
' SQL transactions alive between event handlers.
Imports System.Data.SqlClient
Imports System.Math
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmStaffAdvanceReport
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Container for designer-created components, such as the timer; it stays Nothing if none were
    ''' added.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents LblHelp As System.Windows.Forms.Label
    Friend WithEvents FrameView As System.Windows.Forms.Panel
    Friend WithEvents PanelFind As System.Windows.Forms.Panel
    Friend WithEvents CboFind As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents CboBranchV As System.Windows.Forms.ComboBox
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CmbParty1 As System.Windows.Forms.ComboBox
    Friend WithEvents TxtSearchBillNoTo As System.Windows.Forms.TextBox
    Friend WithEvents DtpViewTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtToAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtFrAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtSearchBillNo As System.Windows.Forms.TextBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents cbouser As System.Windows.Forms.ComboBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents CboNode As System.Windows.Forms.ComboBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents DtpView As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents ChkSummary As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents RadioJewelView As System.Windows.Forms.RadioButton
    Friend WithEvents RadioPBView As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAllView As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Declared WithEvents, so its Tick handler is bound through a Handles clause and fires only
    ''' while the timer is enabled.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataBal As System.Windows.Forms.DataGridView
    Friend WithEvents DataAll As System.Windows.Forms.DataGridView
    Friend WithEvents LstName As System.Windows.Forms.ListView
    Friend WithEvents ChkNil As System.Windows.Forms.CheckBox
    Dim RecTotal As Double
    Dim R As Integer
    Dim SkChk As Boolean
    Dim LoadForms As Boolean
    Dim DefaultWt As Double
    Dim StrColumn, StrInsert As String
    ''' <summary>
    ''' Kept at form level so one transaction can span several method calls, which must share the
    ''' same open connection.
    ''' </summary>
    Dim TRANS, MAINS As SqlTransaction
    Dim EntMode As Integer
    Dim EReceiptNo As Long
    Dim EYearNo As String
    Dim ERefNo As Double

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form is disposed even if releasing the components
        ' container throws.
        Try
            ' When disposing is False the call comes from the finalizer, so managed components are
            ' left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
