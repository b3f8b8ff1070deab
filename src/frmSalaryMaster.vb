' Declares the designer-side part of a Windows form: its Dispose override, the grid, combo box,
' text box and label controls wired for events, and a set of form-level variables. Dispose
' releases the designer's component container only when disposing is true and the container
' exists, then always calls the base form's Dispose. The remaining fields hold form-wide state,
' including two SQL transaction references and one Shared counter.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSalaryMaster
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if components.Dispose throws.
        Try
            ' components is Nothing when the designer created no components, and disposing is
            ' False on the finalizer path, where managed objects are left alone.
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
    ''' WithEvents lets these controls be handled with Handles clauses.
    ''' </summary>
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkCashBank As System.Windows.Forms.CheckBox
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents CboShift As System.Windows.Forms.ComboBox
    Friend WithEvents CboFixed As System.Windows.Forms.ComboBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents MsfSalView As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtBank As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label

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
    ''' One As clause here types both TRANS and MAINS as SqlTransaction.
    ''' </summary>
    Dim TRANS, MAINS As SqlTransaction
    Dim StrTotWt As Double
    Dim HomePassBook As Boolean
    Public g As Short
    Dim CUSNO As Short
    ''' <summary>
    ''' The single As clause makes all three names String.
    ''' </summary>
    Dim SkCon, PStrInsert, PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim tcuscode As Double
    Dim StrPass As Boolean
    Dim PassStr As String
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim SchemeMetal As String
    Dim cond As Integer
    Dim b As String
    Public Row As DataRow
    ''' <summary>
    ''' Shared, so one R1 value is common to every instance of the form, unlike the per-instance
    ''' fields above.
    ''' </summary>
    Shared R1 As Integer
End Class
