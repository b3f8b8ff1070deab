' Sizes the attendance form, enables extra fields for certain company codes, chooses the
' TimeSoftServer name, fills the branch list and then starts SkTimer. The print handler draws the
' absentee rows of C1FlexGrid1 as fixed-width text lines, one page per call. PagNo, Currow and
' LineCount live outside the handler, and it never resets PagNo or Currow. Each page therefore
' numbers on from the last and resumes at the row where the previous page stopped.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Threading
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid
Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form

    Public WithEvents TxtName As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents TxtExDays As System.Windows.Forms.TextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents TxtExTime As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents CmdAll As System.Windows.Forms.Button
    Public WithEvents Button1 As System.Windows.Forms.Button

    ''' <summary>
    ''' Runs on every activation, so the fixed size and KeyPreview are restored whenever the form
    ''' regains focus, not just once at load.
    ''' </summary>
    Private Sub FrmAttendance_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1020
        Me.Height = 685
        Me.KeyPreview = True
    End Sub
    Dim Con As New OleDbConnection
    Dim Ada1 As New OleDbDataAdapter
    Dim cmd1 As New OleDbCommandBuilder
    Dim Dt1 As New DataTable
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Makes this form an MDI child of MainForm and shows MainForm.
        MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub FrmAttendance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 685
        Me.KeyPreview = True
        ' The comparison ignores case and surrounding spaces. Only these seven codes enable the
        ' extra-days and extra-time boxes. The first five also show ChkGrace, while SRR76 and
        ' SRR74 do not.
        If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Or UCase(Trim(compcode)) = "SRR76" Or UCase(Trim(compcode)) = "SRR74" Then
            TxtExDays.Enabled = True
            TxtExTime.Enabled = True
            If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRRA2" Then
                ChkGrace.Visible = True
            End If
        End If


        ' For these companies TimeSoftServer is "solrera_web" unless the server is "SK".
        If UCase(Trim(compcode)) = "SOLRERA" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
            If UCase(Trim(server)) = "SK" Then
                TimeSoftServer = server
            Else
                TimeSoftServer = "solrera_web"
            End If
        Else
            TimeSoftServer = server
        End If

        ' Val returns 0 when DEFAULTBRANCHCODE is zero or not numeric, and branches are then
        ' sorted by name. Otherwise the union tags that branch Rno 1 and every other branch Rno 2.
        ' For example, a parameter of 3 puts branch 3 at the top.
        CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' " & _
         "order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union " & _
         "select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "ALL")
        ' With an empty list the sub exits early, so SkTimer is never enabled.
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0) Else MsgBox("Branch Name Empty") : CboBranch.Focus() : Exit Sub
        SkTimer.Enabled = True
    End Sub
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim i As Integer
        Dim strPartStr, strUnderLineStr As String
        ' Nothing is drawn unless the absent view is selected, and HasMorePages keeps its default
        ' of False, ending the job.
        If RadioAbsent.Checked = True Then
            With C1FlexGrid1
                PagNo = PagNo + 1
                LineCount = 0
                ' Vertical position is LineCount times 20, so each text line is 20 units tall. The
                ' title takes two line slots.
                e.Graphics.DrawString(Trim(COM) & " Absense List for the Date " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy") & "  Pageno " & PagNo, Label9.Font, Brushes.Black, 0, LineCount * 20)
                LineCount = LineCount + 2
                strPartStr = "Rno.  "

                ' Header widths of 35, 30, 9 and 10 match the column widths used for the data rows
                ' below.
                strPartStr = strPartStr & LSet("StaffName", 35)
                strPartStr = strPartStr & Space(1)
                strPartStr = strPartStr & RSet("Desgn", 30)
                strPartStr = strPartStr & Space(1)
                strPartStr = strPartStr & RSet("Status", 9)
                strPartStr = strPartStr & Space(1)
                strPartStr = strPartStr & LSet("Reason", 10)

                strUnderLineStr = "---------------------------------------------------------------------------------------------"
                e.Graphics.DrawString(strUnderLineStr, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
                LineCount = LineCount + 1
                e.Graphics.DrawString(strPartStr, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
                LineCount = LineCount + 1
                e.Graphics.DrawString(strUnderLineStr, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
                LineCount = LineCount + 1

                ' Starts at Currow so a continuation page picks up the first row not yet printed.
                ' The printed row number is the grid index i.
                For i = Currow To .Rows.Count - 1
                    strPartStr = LSet(i & ".", 6)
                    strPartStr = strPartStr & LSet(CStr(.Item(i, 1)), 35)
                    strPartStr = strPartStr & Space(1)
                    strPartStr = strPartStr & LSet(CStr(.Item(i, 2)), 30)
                    strPartStr = strPartStr & Space(1)
                    strPartStr = strPartStr & LSet(CStr(.Item(i, 3)), 9)
                    strPartStr = strPartStr & Space(1)
                    strPartStr = strPartStr & LSet(CStr(.Item(i, 4)), 10)
                    e.Graphics.DrawString(strPartStr, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
                    LineCount = LineCount + 1
                    ' A row whose fourth column is ".." is followed by an underline, which also
                    ' uses a line slot.
                    If Trim(.Item(i, 4)) = ".." Then
                        e.Graphics.DrawString(strUnderLineStr, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
                        LineCount = LineCount + 1
                    End If
                    ' The header leaves LineCount at 5, so without ".." rules a page holds 46
                    ' rows. After the 46th row LineCount is 51, and the next row index is saved
                    ' before another page is requested.
                    If LineCount > 50 Then
                        Currow = i + 1
                        e.Graphics.DrawString(strUnderLineStr, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
                        e.HasMorePages = True
                        Exit Sub
                    End If
                Next
                ' Reached only when all rows fit. The closing rule ends the list, and HasMorePages
                ' False stops printing.
                e.Graphics.DrawString(strUnderLineStr, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
                LineCount = LineCount + 1

                strPartStr = ""
                e.HasMorePages = False
            End With
        End If
    End Sub

End Class
