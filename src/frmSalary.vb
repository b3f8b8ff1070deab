Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Partial Public Class frmSalary

#Region "Variable Declartion"

    ''' <summary>
    ''' Public, so code outside this form can read or replace this DataRow directly.
    ''' </summary>
    Public Row As DataRow
    ''' <summary>
    ''' Shared, so every open frmSalary form reads and writes this one value.
    ''' </summary>
    Private Shared R1 As Integer

    ''' <summary>
    ''' Private by default, as with every Dim field here; as a Double this total can hold fractional
    ''' values such as 0.5.
    ''' </summary>
    Dim TotLeaveDays As Double
    Dim TotDays As Double
    Dim StrAgainstCode As Double
    Dim StrProjectCode As Integer
    ''' <summary>
    ''' Just a Boolean field of this form, starting as False until set.
    ''' </summary>
    Dim ViewState As Boolean
    Dim SavCode As Double
    ''' <summary>
    ''' Like the other String fields here, this starts as Nothing until assigned.
    ''' </summary>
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
    ''' A SqlTransaction stays bound to the SqlConnection that began it and ends with Commit or
    ''' Rollback.
    ''' </summary>
    Private TRANS As SqlTransaction
    ''' <summary>
    ''' A second transaction field; a SqlConnection allows one open transaction at a time, so two
    ''' begun on the same connection cannot be open together.
    ''' </summary>
    Private MAINS As SqlTransaction
    Dim StrTotWt As Double
    Dim HomePassBook As Boolean
    Public g As Short
    ''' <summary>
    ''' As a Short this holds at most 32767; assigning a larger number raises an OverflowException.
    ''' </summary>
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
#End Region

End Class
