' Designer-generated half of a partial Windows Forms class: it declares the form's controls as
' Friend WithEvents fields, holds private state fields for the rest of the class, and overrides
' Dispose. Dispose frees the designer's component container first and then always hands off to the
' base Form cleanup.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmWorkScheduleTran
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the container throws, so the
        ' form's own handle and resources are still released.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone; components stays Nothing if the designer never created a container.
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
    ''' WithEvents lets Handles clauses elsewhere in the partial class bind to these controls'
    ''' events, and Friend makes them reachable from the whole assembly.
    ''' </summary>
    Friend WithEvents TxtRemarksE As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents DtpTranDateE As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CboPersonR As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranchR As System.Windows.Forms.ComboBox
    Friend WithEvents CboDepartmentR As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridDetails As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridTran As System.Windows.Forms.DataGridView
    Friend WithEvents TxtDepartmentMailID2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtDepartmentMailId1 As System.Windows.Forms.TextBox
    Friend WithEvents C1FlexGrid1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TxtBranchMailID2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtBranchMailID1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtDepartmentMailID As System.Windows.Forms.TextBox
    Friend WithEvents TxtBranchMailID As System.Windows.Forms.TextBox
    Friend WithEvents TxtPersonMailID As System.Windows.Forms.TextBox
    Friend WithEvents TxtBranchSMS As System.Windows.Forms.TextBox
    Friend WithEvents TxtDepartmentSMS As System.Windows.Forms.TextBox
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents TxtPersonSMS As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' Dim at class level makes these Private instance fields, shared across every method of the
    ''' partial class and kept for the form's lifetime.
    ''' </summary>
    Dim R As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Both transaction fields stay Nothing until some code assigns them.
    ''' </summary>
    Dim TRANS, MAINS As SqlClient.SqlTransaction
    Dim EntMode As Integer
    Dim EReceiptNo As Long
    Dim EYearNo As String
    Dim EBranch As Integer
    Dim ERefNo As Double

End Class
