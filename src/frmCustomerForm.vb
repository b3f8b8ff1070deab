' Designer-managed part of a Windows Forms form: it releases the form's component container on
' disposal and declares a check box, a timer and form-level fields, including a SQL transaction,
' that any method of the class can use.
Imports System
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCustomerForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is still disposed even if disposing the
        ' components throws.
        Try
            ' Components are released only on an explicit dispose, not on a finalizer call.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkSms As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' WithEvents lets methods handle this timer's events through Handles clauses.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer

    Dim adfun As Short
    Dim TRANS As SqlTransaction
    Public g As Short
    Private R As Integer
    Private CUSNO As Short
    Dim ad As Integer
    Dim SkCon As String
    Dim StrInsert, StrColumn As String
    Dim PStrInsert, PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim EdiBranch As Double
End Class
