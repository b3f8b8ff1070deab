' Keyboard handling for the filter fields of the driver payment form. Enter moves focus along two
' fixed chains: branch, party branch, project; and party, from date, to date, node, user, bill
' number range, amount range. Most steps in the second chain call CmdView_Click with SKClick so
' the view refreshes as each filter is confirmed. F1 on a combo reloads its list from the database
' through MainCon and selects the first entry. Combo entries hold a display text and a code joined
' by a backtick, and later lookups read the code after the backtick.
Imports System.Management
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Math
Partial Public Class FrmDriverPayment
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter moves to the party branch combo. F1 reloads branches and selects the first one.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboPBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' When DEFAULTBRANCHCODE is 0 or not numeric (Val gives 0), branches are listed by
            ' name. Otherwise a union tags the default branch with Rno 1 and the rest with Rno 2,
            ' so with code 5 branch 5 comes first and becomes Items(0) below.
            CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
            If CboBranch.Items.Count > 0 Then
                CboBranch.Text = CboBranch.Items.Item(0)
            Else
                ' With no active branches, focus stays on the combo so the user can retry.
                MsgBox("Branch Name Empty")
                CboBranch.Focus()
            End If
        Else
        End If
    End Sub
    ''' <summary>
    ''' Enter handlers pass 1 to BackColorSk to highlight the focused field, and Leave handlers pass
    ''' 0 to restore it.
    ''' </summary>
    Private Sub CboPBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboPBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            cboProject.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CboPBranch
                .Items.Clear()
                ' An ALL entry with code 0 always comes first. LSet pads or cuts the name to 100
                ' characters, so the backtick and code sit past the visible text.
                .Items.Add(LSet("ALL", 100) & "`" & "0")
                MainForm.StrSql = New SqlClient.SqlCommand("select issBRANCH AS CUSNAME,code as cuscode from PARAMS where ISNULL(issBRANCH,'')<>''  and isnull(Active,'')<>'N' Order By issBRANCH", MainCon)
                ' A non-zero State means the shared connection is not closed, so it is closed
                ' first; Open would fail on an already open connection.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader

                ' R counts rows read from PARAMS. If it stays 0, only the ALL entry is in the list
                ' and no text is selected.
                R = 0
                While MainForm.RSS.Read
                    ' A null branch name becomes an empty name padded to 100 characters, still
                    ' followed by its code.
                    .Items.Add(LSet(IIf(MainForm.RSS("CusName") & "" = "", "", Trim(MainForm.RSS("CusName"))), 100) & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode")))
                    R = R + 1
                End While
                MainForm.RSS.Close()
                If R > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Branch Name Empty")
                End If
            End With
        Else

        End If

    End Sub
    ''' <summary>
    ''' Forwards to the Add button's handler, passing the button as sender.
    ''' </summary>
    Private Sub LblAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        CmdAdd_Click(CmdAdd, e)
    End Sub

    Private Sub LblDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub LblEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub LblSave_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Forwards to the Exit button's handler, passing the button as sender.
    ''' </summary>
    Private Sub LblExit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        CmdExit_Click(CmdExit, e)
    End Sub
    Private Sub cboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' On focus the first project is selected, and F4 is sent to drop the list open. F4 is sent
    ''' even when the list is empty.
    ''' </summary>
    Private Sub cboProject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.GotFocus
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items.Item(0)
        Else
            MsgBox("Project Name Empty")
        End If
        SendKeys.Send("{f4}")
    End Sub

    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 loads only the project whose code is 9.
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where projectcode=9 Order By ProjectCode", MainCon, "")
            If cboProject.Items.Count > 0 Then
                cboProject.Text = cboProject.Items.Item(0)
            Else
                MsgBox("Project Name Empty")
            End If
        ElseIf e.KeyCode = Keys.Enter Then
        End If
    End Sub
    Private Sub CmbParty1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter shows the chosen party's address in LstName, refreshes the view and moves to the from
    ''' date. Escape hides FrameView. F1 reloads the party list.
    ''' </summary>
    Private Sub CmbParty1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty1.KeyDown
        If e.KeyCode = Keys.Enter Then

            Dim RSAC As SqlDataReader
            With LstName
                .Items.Clear()
                .Clear()
                ' The customer code is the text after the backtick. For "RAVI`12", InStr gives 5
                ' and Mid from 6 gives "12". Without a backtick, InStr gives 0, so Val reads the
                ' whole text.
                RSAC = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1))), MainCon)
                R = 0
                While RSAC.Read
                    ' The list is cleared on every row, so if several customers match, only the
                    ' last one is shown.
                    .Clear()
                    ' The customer name becomes the single 500-pixel column header, and each
                    ' following field becomes one row under it.
                    .Columns.Add(IIf(RSAC("cusname") & "" = "", "", RSAC("cusname")), 500, HorizontalAlignment.Left)
                    Dim Ct As String = ""
                    ' Each field is added only when non-blank after trimming, so missing parts
                    ' leave no empty rows. The order is sof, cof, door number, the three address
                    ' lines, area, city with pincode, phone and cell.
                    Ct = IIf(RSAC("sof") & "" = "", "", RSAC("sof"))
                    If Not Trim(Ct) = "" Then .Items.Add(Trim(Ct))
                    Ct = ""
                    Ct = IIf(RSAC("cof") & "" = "", "", RSAC("cof"))
                    If Not Trim(Ct) = "" Then .Items.Add(Trim(Ct))
                    Ct = ""
                    Ct = IIf(RSAC("doorno") & "" = "", "", RSAC("doorno"))
                    If Not Trim(Ct) = "" Then .Items.Add(Trim(Ct))
                    Ct = ""
                    Ct = IIf(RSAC("add1") & "" = "", "", RSAC("add1"))
                    If Not Trim(Ct) = "" Then .Items.Add(Trim(Ct))
                    Ct = ""
                    Ct = IIf(RSAC("add2") & "" = "", "", RSAC("add2"))
                    If Not Trim(Ct) = "" Then .Items.Add(Trim(Ct))
                    Ct = ""
                    Ct = IIf(RSAC("add3") & "" = "", "", RSAC("add3"))
                    If Not Trim(Ct) = "" Then .Items.Add(Trim(Ct))
                    Ct = ""
                    Ct = IIf(RSAC("area") & "" = "", "", RSAC("area"))
                    If Not Trim(Ct) = "" Then .Items.Add(Trim(Ct))
                    Ct = ""
                    ' City and pincode share one row, separated by three spaces. Trim drops the
                    ' row only when both are empty and removes the gap when one is missing.
                    Ct = IIf(RSAC("city") & "" = "", "", RSAC("city")) & "   " & IIf(RSAC("pincode") & "" = "", "", RSAC("pincode"))
                    If Not Trim(Ct) = "" Then .Items.Add(Trim(Ct))
                    Ct = ""
                    Ct = IIf(RSAC("phone") & "" = "", "", RSAC("phone"))
                    If Not Trim(Ct) = "" Then .Items.Add(Trim(Ct))
                    Ct = ""
                    Ct = IIf(RSAC("cell") & "" = "", "", RSAC("cell"))
                    If Not Trim(Ct) = "" Then .Items.Add(Trim(Ct))
                    R = R + 1
                End While

                RSAC.Close()
            End With
            ' The view refreshes with the new party before focus moves to the date range.
            CmdView_Click(CmdView, SKClick)
            DtpView.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbParty1
                .Items.Clear()
                ' F1 lists operators whose de flag is not Y. Their CusCode is the value later
                ' looked up in Customer.
                MainForm.StrSql = New SqlClient.SqlCommand("select OperName Name,CusCode from Operator where isnull(de,'')<>'Y' Order By Name", MainCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader

                R = 0
                While MainForm.RSS.Read
                    ' Each entry is name`code. A blank name yields an empty entry with no code,
                    ' because the outer IIf returns "" before the code is appended.
                    .Items.Add(IIf(Trim(MainForm.RSS("Name") & "") = "", "", Trim(MainForm.RSS("Name") & "") & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode") & "")))
                    R = R + 1
                End While
                MainForm.RSS.Close()
                If R > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        Else
        End If

    End Sub

    Private Sub DtpView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpView.KeyDown
        ' The from date only moves focus. The refresh waits until the to date is confirmed.
        If e.KeyCode = Keys.Return Then DtpViewTo.Focus()
    End Sub

    Private Sub DtpViewTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpViewTo.KeyDown
        If e.KeyCode = Keys.Return Then
            CmdView_Click(CmdView, SKClick)
            CboNode.Focus()
        End If
    End Sub
    Private Sub CboNode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboNode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNode.KeyDown
        If e.KeyCode = Keys.Return Then
            CmdView_Click(CmdView, SKClick)
            cbouser.Focus()
        End If
    End Sub

    Private Sub cbouser_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter refreshes the view with the chosen user and moves on to the bill number range.
    ''' </summary>
    Private Sub cbouser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyDown
        If e.KeyCode = Keys.Return Then
            CmdView_Click(CmdView, SKClick)
            TxtSearchBillNo.Focus()
        End If
    End Sub

    Private Sub CboNode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboNode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.SelectedIndexChanged
    End Sub

    Private Sub TxtSearchBillNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSearchBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The upper bill number is set to the lower one, so a single bill is searched first.
            ' The user can then widen the range in the next field.
            TxtSearchBillNoTo.Text = TxtSearchBillNo.Text
            CmdView_Click(CmdView, SKClick)
            TxtSearchBillNoTo.Focus()
        End If
    End Sub

    Private Sub TxtSearchBillNoTo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNoTo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSearchBillNoTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNoTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Refreshes with the edited upper bill number, then moves on to the amount range.
            CmdView_Click(CmdView, SKClick)
            TxtFrAmt.Focus()
        End If
    End Sub

    Private Sub TxtFrAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtFrAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' As with bill numbers, the upper amount starts equal to the lower one, so an exact
            ' amount is searched until the range is widened.
            TxtToAmt.Text = TxtFrAmt.Text
            CmdView_Click(CmdView, SKClick)
            TxtToAmt.Focus()
        End If
    End Sub

    Private Sub TxtToAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtToAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToAmt.KeyDown
        ' Last field in the chain: Enter refreshes the view and focus stays here.
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    Private Sub CmbParty1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
