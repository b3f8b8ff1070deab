' Builds a report of rows flagged de='Y' (plus customer rows with Edi='R') from several tables,
' filtered by date range and checked branches, and shows it in the MsfReport grid. CmdView_Click
' runs in two steps. First it clears a work table named SKDelReportSum plus Node_Id and fills it
' with one SELECT ... INTO that unions collection, FineTrans and StaffCommission, those three
' again through the estimate-server prefix when one is configured, and StaffAttnd and Customer
' from MAINDB. Then it reads that table back with header and separator rows, binds it to the grid
' and paints the headers yellow. MsfReport_KeyDown prints or exports whatever the grid holds, so
' View must run first for either to have content.
Imports System.Data
Imports System.Data.sqlclient
Imports C1.Win.C1FlexGrid

''' <summary>
''' The form is an MDI child of MainForm. Most state lives in locals of CmdView_Click, which are
''' rebuilt on every click.
''' </summary>
Public Class FrmCancelReport
    ''' <summary>
    ''' StrEstimate is reset and rebuilt by CmdView_Click on each run. When non-empty, it is the
    ''' server.database.Dbo. prefix that makes the second query pass read the same tables on the
    ''' estimate server.
    ''' </summary>
    Dim StrEstimate As String = "" : Dim StrColumn As String : Dim StrInsert As String
    Dim HoCon As Boolean : Dim Saved As Boolean : Dim SavCode As Double : Dim FinanceCode As Double
    Dim r As Integer = 0 : Dim PrintName As String
    Dim LineCount As Integer : Dim Currow As Integer : Dim PagNo As Integer : Dim tcuscode As Double
    Dim cuspurity As Double : Dim StrPass As Boolean : Dim EntMode As Integer : Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction

    Dim SchemeYear As String
    Dim SchemeWC As String

    Dim cond As Integer
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double : Dim cuscode As Double : Dim Ecuscode As Double
    Dim b As String
    Dim CAmt As Double : Dim CWt As Double : Dim CTotAmt As Double : Dim CTotWt As Double
    Dim DAmt As Double : Dim DWt As Double : Dim DTotAmt As Double : Dim DTotWt As Double
    Dim SavingsAllow As Boolean : Dim LoanAllow As Boolean : Dim DepositAllow As Boolean : Dim FinanceAllow As Boolean

    ''' <summary>
    ''' Runs on every activation, not just once, so the form re-fits MainForm and other child forms
    ''' are minimised each time the user switches back to it.
    ''' </summary>
    Private Sub FrmCancelReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = MainForm.Width - 20
        Me.Height = MainForm.Height - 85
        Me.WindowState = FormWindowState.Normal
        ' VisibleSize has an empty body, so only VisibleSep changes anything here.
        VisibleSep()
        VisibleSize()
    End Sub
    Private Sub VisibleSize()

    End Sub

    ''' <summary>
    ''' MdiParent must be set after InitializeComponent so the form opens inside MainForm. MainForm
    ''' is shown so the parent is visible when this child appears.
    ''' </summary>
    Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    ''' <summary>
    ''' Minimises every open form except one tagged "mainform" and any form whose Name equals this
    ''' form's Name. A second instance of this form is therefore left as it is.
    ''' </summary>
    Private Sub VisibleSep()
        For Each frm As Form In Application.OpenForms
            If (Not Trim(frm.Tag) = "mainform") And (Not Trim(frm.Name) = Me.Name) Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub FrmCancelReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Clears the shared vcancelreport flag only on a real close. CmdExit only minimises the
        ' form, so it leaves the flag set.
        vcancelreport = False
    End Sub

    Private Sub FrmCancelReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim winWidth As Integer
        Dim WinHeight As Integer
        Me.Width = MainForm.Width - 20
        Me.Height = MainForm.Height - 85
        winWidth = Screen.FromControl(Me).WorkingArea.Width
        WinHeight = Screen.FromControl(Me).WorkingArea.Height
        ' Scale factors are 1 when the working area is exactly 1250 by 650. For example, a 1920 by
        ' 1080 area gives about 1.536 by 1.66, enlarging the controls in proportion.
        Me.Scale(New System.Drawing.SizeF(winWidth / 1250, WinHeight / 650))
        Me.CenterToScreen()
        ButtonColors()
        ' For these three company codes the checkbox starts checked, so the date range filters on
        ' the deletion date rather than the record date.
        If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Then
            ChkDeletedDate.Checked = True
            ChkDeletedDate.Refresh()
        End If

        emp()
        ' When DEFAULTBRANCHCODE is zero or not numeric (Val gives 0), active branches are listed
        ' by name. Otherwise that branch is listed first (Rno 1), followed by the rest (Rno 2).
        ' CmdView_Click later reads each checked item's code from the text after its first
        ' backtick, and the print title takes the name from the text before it.
        CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        ' Both pickers start on the server date, so the default range is that single day.
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy") : DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
    End Sub

    Private Sub emp()

    End Sub

    ''' <summary>
    ''' Enter moves focus along the chain CboBranch, from-date, to-date, View button.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The View button is enabled here, so reaching it by keyboard requires Enter on the
            ' to-date.
            CmdView.Enabled = True : CmdView.Focus()
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Exit minimises instead of closing. The grid and filters stay as they are, FormClosed
        ' does not run, and MainForm.ViewSet is then called.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()

    End Sub
    ''' <summary>
    ''' Late bound: Ctl must expose BackColor. Pattern 1 gives Aqua and any other value gives White.
    ''' </summary>
    Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = Color.Aqua
        Else
            Ctl.backcolor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Builds and runs both queries and binds the result. If SKCREATE reports failure, the grid
    ''' keeps its previous contents. The date pickers are formatted as dd/MMM/yyyy text and compared
    ''' with BETWEEN, which includes both ends.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim SCon As SqlConnection

        Dim Sadp As SqlDataAdapter
        Dim DtSet As DataSet

        ' These locals hide the class fields of the same names. PrintName stays empty, so the
        ' PrintDates column is always ''.
        Dim PStrInsert As String = ""
        Dim PrintName As String
        Dim StrBillCond As String : Dim StrAllBranch As String
        PrintName = ""

        ' Clears the per-node work table before the SELECT ... INTO below. In SQL Server that
        ' statement needs the target table not to exist already. Node_Id keeps one work table per
        ' node.
        conset.SKCLEAR("SKDelReportSum" & Trim(conset.Node_Id), conset.TranCon)

        Dim PStrSno As String = ""

        Dim StrBillCond2 As String
        Dim Val_Var As Integer
        StrEstimate = ""
        ' The prefix is built only when both ESTIMATESERVER and ESTIMATECODE are non-blank. For
        ' example, server S1, code EST and TranDB TRANDB0001 give "[S1].EST0001.Dbo.", because Mid
        ' takes the last four characters of TranDB.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(StrEstimate) <> "" Then
                ' For company SRRE0 the estimate database code is replaced by SRRB4 before the
                ' prefix is assembled.
                If UCase(Trim(compcode)) = "SRRE0" Then StrEstimate = "SRRB4"

                StrEstimate = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & StrEstimate
                StrEstimate = StrEstimate & Mid(Trim(TranDB), Len(Trim(TranDB)) - 3) & ".Dbo."

            End If
        End If


        StrBillCond = "" : StrAllBranch = "" : StrBillCond2 = ""
        ' Collects codes of checked items, skipping an item whose first ten characters trim to
        ' ALL. Val of the text after the backtick turns "MAIN`3" into "3,". Non-numeric text gives
        ' 0.
        With CboBranch
            For Val_Var = 0 To .Items.Count - 1
                If .Items(Val_Var).Checked = True Then
                    If Trim(Mid(Trim(.Items(Val_Var).Text), 1, 10)) <> "ALL" Then
                        StrAllBranch = StrAllBranch & Val(Trim(Mid(.Items(Val_Var).Text, InStr(Trim(.Items(Val_Var).Text), "`") + 1))) & ","

                    End If
                End If
            Next
        End With
        ' With nothing checked, or only ALL, StrAllBranch stays empty and no branch condition is
        ' added, so every branch is reported. Otherwise the trailing comma is dropped: "3,5,"
        ' becomes " and isnull(D.branch,0) in(3,5) ", which is the form the queries append.
        If Trim(StrAllBranch) = "" Then
        ElseIf Trim(StrAllBranch) = "0" Then
        ElseIf Mid(Trim(StrAllBranch), Len(Trim(StrAllBranch)), 1) = "," Then
            StrAllBranch = Mid(RTrim(StrAllBranch), 1, Len(RTrim(StrAllBranch)) - 1)
            StrBillCond = " and isnull(branch,0) in(" & StrAllBranch & ") "
            StrBillCond2 = " and isnull(T.branch,0) in(" & StrAllBranch & ") "
            StrAllBranch = " and isnull(D.branch,0) in(" & StrAllBranch & ") "
        End If


        Dim ValTable As Integer = 0
        Dim StrTable(100) As String

        ValTable = 0
        ' ValTable 1 adds a second loop pass against the estimate-server tables. Pass 0 uses
        ' StrTable(0) = "", so table names resolve in the current transaction database.
        If Trim(StrEstimate) <> "" Then ValTable = 1

        PStrInsert = ""

        ' Both passes go into a single statement joined by union all. Only pass 0's first SELECT
        ' carries the INTO, since in SQL Server a UNION's INTO must sit in its first SELECT.
        For Val_Var = 0 To ValTable
            StrTable(Val_Var) = ""

            If Val_Var = 1 Then StrTable(Val_Var) = StrEstimate

            If Trim(PStrInsert) <> "" Then PStrInsert = PStrInsert & " union all "
            ' Column names for the whole union, and so for the work table, come from this first
            ' SELECT, giving Det, Dates, Atn_Time and Names. Aliases such as Metal or BranchName
            ' in later SELECTs are ignored, so every branch must keep these 24 columns in this
            ' order. Collection rows report half the summed Amount (rows summing 1000 show 500),
            ' and the customer is looked up through TCusCode.
            PStrInsert = PStrInsert & " select convert(varchar,DeDated,103) DeDated,LTrim(Right(CONVERT(VARCHAR(20), DeTime, 100),7)) DeTime," & _
                        "RDate,isnull(Edi,'') Edi,'" & Trim(PrintName) & "' PrintDates,RecIssNo,Branch,Null Det,Null Pieces,convert(varchar,RDate,103) Dates,Null Atn_Time,sum(Amount)/2 Amount, " & _
                        " Null CGST, Null SGST, Null IGST,cast(sum(Amount)/2 as decimal(15,2)) Total, Null Discount, COUNT(distinct billno) BillCount,Null MetalOrder,Entrypoint MetalName ,(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Names, (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.DeStaff) EmpName,isnull(DelReason,'') DelReason,Entrypoint"

            PStrInsert = PStrInsert & " "
            ' Pass 1 gets no INTO, so estimate rows are appended through the union into the same
            ' work table.
            PStrInsert = PStrInsert & IIf(Val_Var = 0, " into " & TranDB & ".Dbo.SKDelReportSum" & Trim(Node_Id) & " ", "")
            PStrInsert = PStrInsert & " from " & StrTable(Val_Var) & "collection D where ISNULL(de,'')='Y' "
            ' The checkbox selects which date the range applies to: DeDated (deletion) when
            ' checked, RDate otherwise. The same choice is repeated for every source table below.
            If ChkDeletedDate.Checked = True Then
                PStrInsert = PStrInsert & " and DeDated Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

            Else
                PStrInsert = PStrInsert & " and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            End If
            ' Entry points SALES and ORDER DELIVERY are left out of all three transaction tables.
            PStrInsert = PStrInsert & " and ISNULL(entrypoint,'') not in('SALES','ORDER DELIVERY')  "

            PStrInsert = PStrInsert & StrAllBranch


            ' One output row per group of deletion date and time, record date, Edi value, branch,
            ' entry point, RecIssNo, staff, reason and customer. BillCount counts distinct bills
            ' within that group.
            PStrInsert = PStrInsert & " group by DeDated,DeTime,RDate,isnull(Edi,''),Branch,Entrypoint,RecIssNo,destaff,DelReason,TCusCode"


            PStrInsert = PStrInsert & " union all "
            PStrInsert = PStrInsert & " select convert(varchar,DeDated,103) DeDated,LTrim(Right(CONVERT(VARCHAR(20), DeTime, 100),7)) DeTime," & _
                    "RDate,isnull(Edi,'') Edi,'" & Trim(PrintName) & "' PrintDates,RecIssNo,Branch,Null Det,Null Pieces,convert(varchar,RDate,103) Dates,Null Atn_Time,sum(Amount) Amount, " & _
                    " Null CGST, Null SGST, Null IGST,cast(sum(Amount) as decimal(15,2)) Total, Null Discount, COUNT(distinct billno) BillCount,Null MetalOrder,Entrypoint MetalName ,(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Names, (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.DeStaff) EmpName,isnull(DelReason,'') DelReason,Entrypoint"

            ' FineTrans rows keep the full summed Amount and look up the customer through CusCode.
            PStrInsert = PStrInsert & " from " & StrTable(Val_Var) & "FineTrans D where ISNULL(de,'')='Y' "
            If ChkDeletedDate.Checked = True Then
                PStrInsert = PStrInsert & " and DeDated Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

            Else
                PStrInsert = PStrInsert & " and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            End If
            PStrInsert = PStrInsert & " and ISNULL(entrypoint,'') not in('SALES','ORDER DELIVERY')  "

            PStrInsert = PStrInsert & StrAllBranch

            PStrInsert = PStrInsert & " group by DeDated,DeTime,RDate,isnull(Edi,''),Branch,Entrypoint,RecIssNo,destaff,DelReason,CusCode"


            PStrInsert = PStrInsert & " union all "
            PStrInsert = PStrInsert & " select convert(varchar,DeDated,103) DeDated,LTrim(Right(CONVERT(VARCHAR(20), DeTime, 100),7)) DeTime," & _
            "RDate,isnull(Edi,'') Edi,'" & Trim(PrintName) & "' PrintDates,RecIssNo,Branch,Null Det,Null Pieces,convert(varchar,RDate,103) Dates,Null Atn_Time,sum(Amount) Amount, " & _
            " Null CGST, Null SGST, Null IGST,cast(sum(Amount) as decimal(15,2)) Total, Null Discount, COUNT(distinct billno) BillCount,Null MetalOrder,Entrypoint MetalName ,(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Names, (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.DeStaff) EmpName,isnull(DelReason,'') DelReason,Entrypoint"

            ' StaffCommission is shaped exactly like FineTrans, so the union columns line up.
            PStrInsert = PStrInsert & " from " & StrTable(Val_Var) & "StaffCommission D where ISNULL(de,'')='Y' "
            If ChkDeletedDate.Checked = True Then
                PStrInsert = PStrInsert & " and DeDated Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

            Else
                PStrInsert = PStrInsert & " and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            End If
            PStrInsert = PStrInsert & " and ISNULL(entrypoint,'') not in('SALES','ORDER DELIVERY')  "

            PStrInsert = PStrInsert & StrAllBranch

            PStrInsert = PStrInsert & " group by DeDated,DeTime,RDate,isnull(Edi,''),Branch,Entrypoint,RecIssNo,destaff,DelReason,CusCode"


            ' Attendance and customer rows are added only in pass 0 and always read from MAINDB,
            ' so the estimate pass never duplicates them.
            If Val_Var = 0 Then


                If Trim(PStrInsert) <> "" Then PStrInsert = PStrInsert & " union all "
                ' Attendance rows have no branch. AInOut fills the Det slot, ATime fills Atn_Time,
                ' and the attended operator's name lands in the Names column despite its
                ' BranchName alias. No branch filter is appended to this SELECT, so attendance
                ' deletions show for every branch selection.
                PStrInsert = PStrInsert & " select convert(varchar,DeDated,103) DeDated,LTrim(Right(CONVERT(VARCHAR(20), DeTime, 100),7)) DeTime," & _
                        "ADate RDate,isnull(Edi,'') Edi,'" & Trim(PrintName) & "' PrintDates,RecIssNo,Null Branch,AInOut Metal,Null Pieces,convert(varchar,ADate,103) Dates,LTrim(Right(CONVERT(VARCHAR(20), ATime, 100),7)) Atn_Time,Null Amount, " & _
                        " Null CGST, Null SGST, Null IGST,Null Total, Null Discount, Null BillCount,Null MetalOrder,'ATTENDANCE TRANSACTION' MetalName ,(Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.Oper_Code) BranchName, (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.DeStaff) EmpName,isnull(DelReason,'') DelReason,'ATTENDANCE TRANSACTION' Entrypoint"

                PStrInsert = PStrInsert & " from " & MAINDB & ".dbo.StaffAttnd D where ISNULL(de,'')='Y' "
                If ChkDeletedDate.Checked = True Then
                    PStrInsert = PStrInsert & " and DeDated Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

                Else
                    PStrInsert = PStrInsert & " and ADate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                End If

                PStrInsert = PStrInsert & " group by DeDated,DeTime,ADate,isnull(Edi,''),RecIssNo,destaff,DelReason,Oper_Code,ATime,AInOut "


                If Trim(PStrInsert) <> "" Then PStrInsert = PStrInsert & " union all "
                ' Deleted customers put UpDated in the RDate slot and Cell in Det, and the branch
                ' name lands in Names. DelReason becomes "name: reason" and Entrypoint becomes
                ' "CUSTOMER-" plus the code, so CusCode 42 gives "CUSTOMER-42".
                PStrInsert = PStrInsert & " select convert(varchar,DeDated,103) DeDated,LTrim(Right(CONVERT(VARCHAR(20), DeTime, 100),7)) DeTime," & _
                "UpDated,'' Edi,'" & Trim(PrintName) & "' PrintDates,Null RecIssNo,Branch,Cell Metal,Null Pieces,Null GrsWeight,Null NetWeight,Null Amount,"
                PStrInsert = PStrInsert & " Null CGST,Null SGST,Null IGST,Null Total,Null Discount,Null BillCount,Null MetalOrder,"
                PStrInsert = PStrInsert & " Null MetalName"
                PStrInsert = PStrInsert & " ,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
                PStrInsert = PStrInsert & " (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.DeStaff) EmpName,isnull(CusName,'') + ': ' + isnull(DelReason,'') as DelReason,'CUSTOMER-' + cast(isnull(CusCode,0) as varchar(50)) Entrypoint"


                PStrInsert = PStrInsert & " from " & MAINDB & ".dbo.Customer D where ISNULL(de,'')='Y' "
                If ChkDeletedDate.Checked = True Then
                    PStrInsert = PStrInsert & " and DeDated Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

                Else
                    PStrInsert = PStrInsert & " and UpDated Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

                End If
                PStrInsert = PStrInsert & StrAllBranch
                PStrInsert = PStrInsert & " group by DeDated,DeTime,UpDated,Branch,destaff,DelReason,Cell,isnull(CusCode,0),isnull(CusName,'')"


                If Trim(PStrInsert) <> "" Then PStrInsert = PStrInsert & " union all "
                ' Customers not deleted but with Edi='R' are included with Edi forced to 'R'. This
                ' places them in the edited section of the second query. Their edit date, time and
                ' staff fill the deletion slots.
                PStrInsert = PStrInsert & " select convert(varchar,EdiDated,103) DeDated,LTrim(Right(CONVERT(VARCHAR(20), EdiTime, 100),7)) DeTime," & _
                "UpDated,'R' Edi,'" & Trim(PrintName) & "' PrintDates,Null RecIssNo,Branch,Cell Metal,Null Pieces,Null GrsWeight,Null NetWeight,Null Amount,"
                PStrInsert = PStrInsert & " Null CGST,Null SGST,Null IGST,Null Total,Null Discount,Null BillCount,Null MetalOrder,"
                PStrInsert = PStrInsert & " Null MetalName"
                PStrInsert = PStrInsert & " ,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
                PStrInsert = PStrInsert & " (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.EdiStaff) EmpName,isnull(CusName,'') + ': ' + isnull(DelReason,'') as DelReason,'CUSTOMER-' + cast(isnull(CusCode,0) as varchar(50)) Entrypoint"

                PStrInsert = PStrInsert & " from " & MAINDB & ".dbo.Customer D where ISNULL(de,'')<>'Y' and isnull(Edi,'')='R' "
                If ChkDeletedDate.Checked = True Then
                    PStrInsert = PStrInsert & " and EdiDated Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

                Else
                    PStrInsert = PStrInsert & " and UpDated Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                End If
                PStrInsert = PStrInsert & StrAllBranch
                PStrInsert = PStrInsert & " group by EdiDated,EdiTime,UpDated,Branch,DelReason,edistaff,Cell,isnull(CusCode,0),isnull(CusName,'') "
            End If
        Next

        PStrInsert = PStrInsert & " Order by MetalOrder"

        ' If creating the work table fails, the user is asked to retry and nothing is read back.
        If Not SKCREATE(PStrInsert, TranCon) Then
            MsgBox("Create Error Kindly ReTry")
            Exit Sub
        End If

        ' Sno orders the output sections: 1 is the DELETED DETAILS header, 2 the deleted rows (Edi
        ' '' or 'N'), 10 two blank separators, 11 the EDITED DETAILS header and 12 the edited
        ' rows. Output names follow this SELECT.
        PStrInsert = " Select 2 Sno,RecIssNo BillNo,Det,Pieces,Dates,Atn_Time,Total Amount,Names,EmpName,DelReason,Branch,Entrypoint,DeDated,DeTime,RDate "
        PStrInsert = PStrInsert & " from SKDelReportSum" & Trim(Node_Id) & " where ISNULL(Edi,'') in('','N')"

        ' Appending 1=2 empties a union member without changing the column layout. Here
        ' RadioEdited hides the deleted rows.
        If RadioEdited.Checked = True Then
            PStrInsert = PStrInsert & " and 1=2 "
        End If

        PStrInsert = PStrInsert & " union all"
        ' TOP 1 over rows of the matching kind means a header appears only when at least one such
        ' row exists. Its label travels in the EmpName column.
        PStrInsert = PStrInsert & " Select top 1 1 Sno, Null BillNo,Null Metal,Null Pieces,Null GrsWeight,Null NetWeight,Null Amount,Null BranchName,'DELETED DETAILS' EmpName,Null DelReason,Null Branch,Null Entrypoint,Null DeDated,Null DeTime,Null RDate "
        PStrInsert = PStrInsert & " from SKDelReportSum" & Trim(Node_Id) & " where ISNULL(Edi,'') in('','N')"

        If RadioEdited.Checked = True Then
            PStrInsert = PStrInsert & " and 1=2 "
        End If

        PStrInsert = PStrInsert & " union all"
        PStrInsert = PStrInsert & " Select top 1 10 Sno, Null BillNo,Null Metal,Null Pieces,Null GrsWeight,Null NetWeight,Null Amount,Null BranchName,Null EmpName,Null DelReason,Null Branch,Null Entrypoint,Null DeDated,Null DeTime,Null RDate "
        PStrInsert = PStrInsert & " from SKDelReportSum" & Trim(Node_Id) & " where ISNULL(Edi,'') not in('','N')"

        ' The separator rows appear only under RadioAll, splitting the two sections when both are
        ' shown.
        If RadioAll.Checked <> True Then
            PStrInsert = PStrInsert & " and 1=2 "
        End If

        PStrInsert = PStrInsert & " union all"
        PStrInsert = PStrInsert & " Select top 1 10 Sno, Null BillNo,Null Metal,Null Pieces,Null GrsWeight,Null NetWeight,Null Amount,Null BranchName,Null EmpName,Null DelReason,Null Branch,Null Entrypoint,Null DeDated,Null DeTime,Null RDate "
        PStrInsert = PStrInsert & " from SKDelReportSum" & Trim(Node_Id) & " where ISNULL(Edi,'') not in('','N')"

        If RadioAll.Checked <> True Then
            PStrInsert = PStrInsert & " and 1=2 "
        End If

        PStrInsert = PStrInsert & " union all"
        PStrInsert = PStrInsert & " Select 12 Sno,RecIssNo BillNo,Det,Pieces,Dates,Atn_Time,Total Amount,Names,EmpName,DelReason,Branch,Entrypoint,DeDated,DeTime,RDate "
        PStrInsert = PStrInsert & " from SKDelReportSum" & Trim(Node_Id) & " where ISNULL(Edi,'') not in('','N')"

        ' RadioDeleted hides both the edited rows and their header.
        If RadioDeleted.Checked = True Then
            PStrInsert = PStrInsert & " and 1=2 "
        End If

        PStrInsert = PStrInsert & " union all"
        PStrInsert = PStrInsert & " Select top 1 11 Sno, Null BillNo,Null Metal,Null Pieces,Null GrsWeight,Null NetWeight,Null Amount,Null BranchName,'EDITED DETAILS' EmpName,Null DelReason,Null Branch,Null Entrypoint,Null DeDated,Null DeTime,Null RDate "
        PStrInsert = PStrInsert & " from SKDelReportSum" & Trim(Node_Id) & "  where ISNULL(Edi,'') not in('','N')"

        If RadioDeleted.Checked = True Then
            PStrInsert = PStrInsert & " and 1=2 "
        End If


        ' Sorting by Sno first keeps each header above its own rows, whatever the branch or bill
        ' values.
        PStrInsert = PStrInsert & " Order by Sno,Branch,Entrypoint,BillNo"

        SCon = New SqlConnection
        ' The work-table name is unqualified, so TranStr has to open the database the table was
        ' created in.
        SCon.ConnectionString = TranStr
        Try
            SCon.Open()
            Sadp = New SqlClient.SqlDataAdapter(PStrInsert, SCon)
            DtSet = New DataSet
            ' Finally disposes the connection even when Fill throws, but the exception still
            ' reaches the caller and the grid is not rebound.
            Sadp.Fill(DtSet, "SKCancelRep" & Node_Id)
        Finally
            SCon.Dispose()
        End Try

        Dim StyleAlter As CellStyle = Nothing
        With MsfReport
            StyleAlter = .Styles.Add("Yellow")
            StyleAlter.BackColor = Color.Yellow
            ' Clearing DataSource first drops the old binding before the new table is attached.
            .DataSource = Nothing
            .DataSource = DtSet.Tables("SKCancelRep" & Node_Id)
            .Cols(0).Visible = False
            .Cols(10).Visible = False
            Dim A As Integer, k As Integer
            For A = 1 To .Rows.Count - 1

                ' Rows holding 1 or 11 in column 0, the Sno values of the two header rows, are
                ' painted yellow across every column.
                If Val(.Item(A, 0) & "") = 1 Or Val(.Item(A, 0) & "") = 11 Then


                    For k = 0 To .Cols.Count - 1
                        .SetCellStyle(A, k, StyleAlter)


                    Next

                End If

            Next
        End With
    End Sub

    ''' <summary>
    ''' Ctrl+P prints the grid; F4 saves it as an .xls file and opens it in Excel. Ctrl must be the
    ''' only modifier, so Ctrl+Shift+P does nothing.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        Dim ch As Integer = 0
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            ch = 1
        End If
        If ch = 1 Then
            Dim StrFind As String = "" : Dim PrintTitle As String : Dim StrPrint As String
            Dim StrAllBranch As String
            Dim Val_Var As Integer
            StrAllBranch = "" : StrFind = "" : StrPrint = ""
            ' The title lists the names (text before the backtick) of the checked branches. For
            ' example, MAIN`3 and EAST`5 give "MAIN,EAST". If no names are collected, the title
            ' reads All Branch.
            With CboBranch
                For Val_Var = 0 To .Items.Count - 1
                    If .Items(Val_Var).Checked = True Then
                        If Trim(StrPrint) <> "" Then StrPrint = StrPrint & ","
                        If Trim(Mid(Trim(.Items(Val_Var).Text), 1, 10)) <> "ALL" Then
                            StrPrint = StrPrint & Trim(Mid(.Items(Val_Var).Text, 1, InStr(Trim(.Items(Val_Var).Text), "`") - 1))
                        End If
                    End If
                Next
            End With
            If Trim(StrPrint) = "" Then StrPrint = "All Branch"
            PrintTitle = "CANCEL REPORT [" & StrPrint & "] AS ON " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The page setup, preview and print dialogs are all shown. The two tabs place the page
            ' counter in the third, right-hand footer section.
            MsfReport.PrintGrid("CANCELREPORT", PrintGridFlags.FitToPage Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPrintDialog, PrintTitle, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim sdialog As SaveFileDialog = New SaveFileDialog

            Dim filename As String = ""
            sdialog.Filter = "(*.xls)|*.xls"
            If sdialog.ShowDialog() = DialogResult.OK Then
                filename = sdialog.FileName
            End If
            sdialog.Dispose()
            ' A cancelled dialog leaves the file name empty, so nothing is saved.
            If Trim(filename) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The file is written before Excel is looked for, so it stays on disk even when Excel
            ' cannot be started.
            MsfReport.SaveExcel(filename, "CANCELREPORT", FileFlags.IncludeFixedCells)

            Dim oExcel As Object

            'Start Excel and get Application object.
            Try
                ' Excel is created late-bound through COM. Any failure is treated as Excel not
                ' being installed.
                oExcel = CreateObject("Excel.Application")
            Catch ex As Exception
                oExcel = Nothing
            End Try
            If oExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            'Open a work book.
            oExcel.Workbooks.Open(filename)


            'Make the object visible.

            oExcel.Visible = True
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        ' The branch list turns aqua while focused and white when focus leaves.
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the branch list with the same query used on Load.
            CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")

        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Paints a vertical gradient from white to blue into a bitmap sized to the button and sets it
    ''' as the BackgroundImage. Pattern 1 uses deep blue with white text; any other value uses light
    ''' blue with blue text. The local g hides the public field g.
    ''' </summary>
    Private Sub DrawcolorButton(ByVal Ctl As Button, ByVal Pattern As Integer)
        Dim fcolor As Color
        Dim bcolor As Color
        With Ctl
            Dim bmp As New Bitmap(.Width, .Height, Imaging.PixelFormat.Format32bppArgb)
            Dim g As Graphics = Graphics.FromImage(bmp)
            fcolor = Color.FromArgb(0, 155, 255)
            bcolor = Color.FromArgb(0, 155, 255)

            If Pattern = 1 Then
                fcolor = Color.FromArgb(255, 255, 255)
                bcolor = Color.FromArgb(0, 0, 255)
                .ForeColor = Color.White
            Else
                fcolor = Color.FromArgb(255, 255, 255)
                bcolor = Color.FromArgb(0, 155, 255)
                .ForeColor = Color.blue
            End If
            Dim br As New System.Drawing.Drawing2D.LinearGradientBrush(.DisplayRectangle, fcolor, bcolor, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
            g.FillRectangle(br, .DisplayRectangle)
            br.Dispose()
            g.Dispose()
            .BackgroundImage = bmp
            .Image = Nothing
        End With
    End Sub
    Private Sub ButtonColors()
        ' Both buttons are drawn with pattern 0 when the form loads.
        DrawcolorButton(CmdView, 0)
        DrawcolorButton(CmdExit, 0)
    End Sub
End Class
