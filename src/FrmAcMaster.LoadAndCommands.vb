' Code for an account-head master form: loading its lookup lists, resetting its grids, switching
' between edit, delete and view modes, and soft-deleting a record. Load fills the group,
' sub-group, agent, project, branch and salutation lists. Some controls and lists depend on the
' company code. The delete handler writes the same deleted-flag columns to AcHeadMaster and to
' MAINDB's Customer table in one transaction on the TranStr connection. The edit, delete and view
' handlers record the current mode in adfun (2, 3 and 4) for other handlers of the form to read.
Imports System.Data.SqlClient
Partial Public Class FrmAcMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mode set by the command buttons: 2 for edit, 3 for delete, 4 for view.
    ''' </summary>
    Dim adfun As Int16
    Dim ad As Integer
    ''' <summary>
    ''' StrColumn is reused as the SET clause of the delete updates.
    ''' </summary>
    Dim StrColumn, StrInsert, SkCon As String
    Dim cuscode As Double
    ''' <summary>
    ''' The delete handler uses this as the cuscode key in both of its UPDATE statements.
    ''' </summary>
    Dim Ecuscode As Double
    ''' <summary>
    ''' Clears the entry fields through empt, then rebuilds both grids from nothing. The bank grid
    ''' keeps only its header row, so any bank lines are discarded. It has five columns, and the
    ''' fifth is hidden. The ChildBirth list's first column is 1 pixel wide, so its number is stored
    ''' but not visible.
    ''' </summary>
    Private Sub allp()
        empt()
        With MsfBankDetails
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 5
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "BankName"
            .Cols.Item(0).Width = 125
            .Item(.Row, 1) = "A/C Number"
            .Cols.Item(1).Width = 100
            .Item(.Row, 2) = "IFSC CODE"
            .Cols.Item(2).Width = 100
            .Item(.Row, 3) = "Active"
            .Cols.Item(3).Width = 40
            .Cols.Item(4).Visible = False
        End With

        With ChildBirth
            .Clear()
            .Columns.Add("No", 1, HorizontalAlignment.Center)
            .Columns.Add("           Member's Name", 205, HorizontalAlignment.Left)
            .Columns.Add(" BirthDate", 90, HorizontalAlignment.Left)
            .Columns.Add(" Member   ", 90, HorizontalAlignment.Left)
            .Columns.Add(" BloodGroup", 90, HorizontalAlignment.Left)
            .Columns.Add(" Occupation", 90, HorizontalAlignment.Left)
            .Columns.Add("  Wed_Date", 90, HorizontalAlignment.Left)
        End With
        ' Focus goes to the group combo, so a reset form starts at group selection with the
        ' personal-details panel hidden.
        cboAgent.Text = ""
        GBPersonal.Visible = False
        CboGroup.Focus()
    End Sub
    Private Sub CmdEdit_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CmdEdit.Click

        adfun = 2
        ad = 2
        CboSalutation.Focus()
    End Sub
    Private Sub CmdDelete_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CmdDelete.Click
        adfun = 3
        ad = 3
        ' The default button is No, so pressing Enter on the prompt cancels the delete.
        If MsgBox("DO YOU WANT CONFIRM DELETE", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "S.Solsatro Warning Message") = MsgBoxResult.Yes Then
            Dim MainCom As SqlClient.SqlConnection
            Dim TranCom As SqlClient.SqlConnection
            Dim MainCmd As SqlClient.SqlCommand
            Dim TranCmd As SqlClient.SqlCommand
            Dim MainDr As SqlClient.SqlDataReader
            Dim TranDr As SqlClient.SqlDataReader
            Dim ssTran As SqlClient.SqlTransaction

            ' Builds a soft delete instead of removing rows: de='Y' plus the date, time and staff
            ' code. The time parts are not zero-padded, so 9 h 5 m 3 s is stored as 9:5:3.
            StrColumn = "dedated='" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "Transfered='',BckUp='',"
            StrColumn = StrColumn & "detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "destaff=" & Val(Trim(frmRENVARA.lblusercode.Text)) & ","
            StrColumn = StrColumn & "de='Y'"
            ' Any runtime error from here on jumps to label 1, which skips the updates and leaves
            ' Err.Description set.
            On Error GoTo 1
            MainCom = New SqlClient.SqlConnection(MainStr)
            TranCom = New SqlClient.SqlConnection(TranStr)
            MainCom.Open()
            TranCom.Open()
            ' Each connection runs a query and closes its reader before the transaction starts.
            ' The command is then reused, and a connection cannot run another command while a
            ' reader is open.
            MainCmd = New SqlClient.SqlCommand("Select * from sysobjects", MainCom)
            MainDr = MainCmd.ExecuteReader
            If MainDr.IsClosed = False Then
                MainDr.Close()
            End If
            TranCmd = New SqlClient.SqlCommand("select * from sysobjects", TranCom)
            TranDr = TranCmd.ExecuteReader
            If TranDr.IsClosed = False Then
                TranDr.Close()
            End If
            ' Both updates run on TranCom in one transaction. The Customer table is reached by
            ' prefixing it with the MAINDB database name, so the two rows are committed or rolled
            ' back together.
            ssTran = TranCom.BeginTransaction
            TranCmd.Transaction = ssTran
            TranCmd.CommandText = "update AcHeadMaster set " & StrColumn & " where cuscode=" & Ecuscode
            TranCmd.ExecuteNonQuery()
            TranCmd.CommandText = "update " & MAINDB & ".Dbo.Customer set " & StrColumn & " where cuscode=" & Ecuscode
            TranCmd.ExecuteNonQuery()
1:
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                ' ssTran may be Nothing if the error came before BeginTransaction, so rollback is
                ' guarded.
                If ssTran IsNot Nothing Then ssTran.Rollback()
            Else
                ssTran.Commit()
                MsgBox("Delete Sucess", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                CmdAdd.Focus()
            End If
            ' Both connections are disposed on the success path and the error path, but only when
            ' the user answered Yes.
            If MainCom IsNot Nothing Then MainCom.Dispose()
            If TranCom IsNot Nothing Then TranCom.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Minimizes the form instead of closing it, so its state stays loaded, and restores the main
    ''' window's picture and view.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' Clears the customer grid and alphabet list, then resets the form through allp before
    ''' focusing the name field for a search.
    ''' </summary>
    Private Sub CmdView_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CmdView.Click
        adfun = 4
        cusflx.Clear()
        LstAlpha.Clear()
        ad = 4
        g = 1
        allp()
        TxtName.Focus()
    End Sub
    Private Sub FrmAcMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sqlstr As String
        Me.Width = 1020
        Me.Height = 685
        Me.KeyPreview = True
        With CboGroup
            .Items.Clear()
            .Items.Add("ASSETS")
            .Items.Add("LIABILITIES")
            .Items.Add("INCOMES")
            .Items.Add("EXPENSES")
            .Items.Add("TRADING")
        End With
        ' The opening-balance label, type combo and amount box are shown for one company code
        ' only.
        If UCase(Trim(compcode)) = "SRR06" Then
            Label33.Visible = True
            CboOpeningType.Visible = True
            TxtOpening.Visible = True
        Else
            Label33.Visible = False
            CboOpeningType.Visible = False
            TxtOpening.Visible = False
        End If
        Label33.Refresh()
        CboOpeningType.Refresh()
        TxtOpening.Refresh()
        ' The sub-group list is the distinct non-deleted AcSubgroup values joined by UNION to a
        ' fixed list of standard names. UNION removes duplicates, so a stored sub-group with the
        ' same name as a fixed entry appears once. New sub-groups typed into existing records are
        ' added to the choices.
        sqlstr = "select distinct AcSubgroup Name from AcHeadMaster where isnull(de,'')<>'Y' "

        sqlstr = sqlstr & " Union Select 'BANK ACCOUNTS' AcSubgroup"

        sqlstr = sqlstr & " Union Select 'BANK OCC A/C'"

        sqlstr = sqlstr & " Union Select 'BANK OD A/C'"

        sqlstr = sqlstr & " Union Select 'CAPITAL ACCOUNT'"

        sqlstr = sqlstr & " Union Select 'CASH-IN-HAND'"

        sqlstr = sqlstr & " Union Select 'CURRENT ASSETS'"

        sqlstr = sqlstr & " Union Select 'CURRENT LIABILITIES'"

        sqlstr = sqlstr & " Union Select 'DEPOSITS-ASSET'"

        sqlstr = sqlstr & " Union Select 'EXPENSES-DIRECT'"

        sqlstr = sqlstr & " Union Select 'INCOMES-DIRECT'"

        sqlstr = sqlstr & " Union Select 'DUTIES AND TAXES'"

        sqlstr = sqlstr & " Union Select 'FIXED ASSETS'"

        sqlstr = sqlstr & " Union Select 'EXPENSES-INDIRECT'"

        sqlstr = sqlstr & " Union Select 'INCOMES-INDIRECT'"

        sqlstr = sqlstr & " Union Select 'INVESTMENTS'"

        sqlstr = sqlstr & " Union Select 'LOAND AND ADVANCES-ASSET'"

        sqlstr = sqlstr & " Union Select 'LOANS-LIABILITY'"

        sqlstr = sqlstr & " Union Select 'MISC.EXPENSES-ASSET'"

        sqlstr = sqlstr & " Union Select 'PROVISIONS'"

        sqlstr = sqlstr & " Union Select 'PURCHASE ACCOUNTS'"

        sqlstr = sqlstr & " Union Select 'RESERVES AND SURPLUS'"

        sqlstr = sqlstr & " Union Select 'RETAINED EARNINGS'"

        sqlstr = sqlstr & " Union Select 'SALES ACCOUNTS'"

        sqlstr = sqlstr & " Union Select 'SECURED LOANS'"

        sqlstr = sqlstr & " Union Select 'STOCK-IN-HAND'"

        sqlstr = sqlstr & " Union Select 'STOCK TRANSFER INWARD'"

        sqlstr = sqlstr & " Union Select 'STOCK TRANSFER OUTWARD'"

        sqlstr = sqlstr & " Union Select 'SUNDRY CREDITORS'"

        sqlstr = sqlstr & " Union Select 'SUNDRY DEBTORS'"

        sqlstr = sqlstr & " Union Select 'SUSPENSE A/C'"

        sqlstr = sqlstr & " Union Select 'UN SECURED LOANS'"

        sqlstr = sqlstr & " ORDER BY AcSubGroup"
        CboSubGroup = FillComboBoxNormal(CboSubGroup, sqlstr, TranCon, "")
        ' The LOCAL/OUT STATE choice and GroupBox2 appear only for the listed company codes. Every
        ' other company gets a single blank item.
        If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Or UCase(Trim(compcode)) = "SRR01" Or UCase(Trim(compcode)) = "CCCCC" Then
            With CboLocal
                .Items.Clear()
                .Items.Add("LOCAL")
                .Items.Add("OUT STATE")
            End With
            GroupBox2.Visible = True
        Else
            With CboLocal
                .Items.Clear()
                .Items.Add("")
            End With
            GroupBox2.Visible = False
        End If
        GroupBox2.Refresh()
        CusFrame.Visible = False
        StrToolTip.SetToolTip(cboAgent, "F1 - Refresh")
        ' The agent list is the non-deleted Customer rows whose Category is AGENT, taken from the
        ' main database.
        cboAgent = FillComboBox1(cboAgent, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and Category='AGENT' order by Name", MainCon, "", 1)
        CboProject = FillListView(CboProject, 560, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "ALL")
        ' For the listed company codes, the branch list is limited to the comma-separated codes in
        ' the MULTYBRANCHCODE parameter, used directly inside IN(...). When that parameter is
        ' blank, it falls back to Val(DefaultBranch), for example IN(3).
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
            LstBranch = FillListView(LstBranch, 550, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "ALL")
        ElseIf HeadOffice = False Then
            LstBranch = FillListView(LstBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL")
        Else
            LstBranch = FillListView(LstBranch, 550, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "ALL                 BRANCH NAME")
        End If
        ' The same ChildBirth columns are built as in allp, so the list has its layout before any
        ' reset.
        With ChildBirth
            .Clear()
            .Columns.Add("No", 1, HorizontalAlignment.Center)
            .Columns.Add("           Member's Name", 205, HorizontalAlignment.Left)
            .Columns.Add(" BirthDate", 90, HorizontalAlignment.Left)
            .Columns.Add(" Member   ", 90, HorizontalAlignment.Left)
            .Columns.Add(" BloodGroup", 90, HorizontalAlignment.Left)
            .Columns.Add(" Occupation", 90, HorizontalAlignment.Left)
            .Columns.Add("  Wed_Date", 90, HorizontalAlignment.Left)
        End With
        ' Fixed position and size for the personal-details group box.
        With GBPersonal
            .Top = 59
            .Left = 275
            .Height = 435
            .Width = 332
        End With
        With CboSalutation
            .Items.Clear()
            .Items.Add("Mr")
            .Items.Add("Mrs")
            .Items.Add("Miss")
            .Items.Add("Dr")
            .Items.Add("Master")
            .Items.Add("Baby")
            .Items.Add("Mr/Mrs")
            ' A blank salutation lets a record be saved without a title.
            .Items.Add("")
        End With
    End Sub
    Private Sub CboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProject.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProject.KeyDown
        ' Enter accepts the project selection only when at least one project is checked. Focus
        ' then moves to the GST number for the same company codes that show GroupBox2, and to the
        ' bank grid for all others.
        If e.KeyCode = Keys.Enter Then
            If CboProject.CheckedItems.Count = 0 Then
                MsgBox("Invalid Selection")
                Exit Sub
            End If
            If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Or UCase(Trim(compcode)) = "SRR01" Or UCase(Trim(compcode)) = "CCCCC" Then
                TxtTnGstNo.Focus()
            Else
                MsfBankDetails.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            CboProject = FillListView(CboProject, 560, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "ALL")
        End If
    End Sub

#Region " Windows Form Designer generated code "
    Public g As Short
#End Region
End Class
