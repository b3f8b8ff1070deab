' Handles keyboard navigation and live refresh across the incentive view's filter controls.
' Pressing Enter in a filter generally re-runs the report and moves focus to the next filter in a
' fixed chain: party, from date, to date, node, user, bill numbers, amounts. The refresh calls
' CmdView_Click while MsfReport is hidden and cmdSummary_Click while it is shown, so one filter
' serves both views. Choosing a party, by Enter or by selection, also loads that customer's name
' and address into LstName.
Imports System.Data.SqlClient
Partial Public Class FrmIncentive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passed as the sender whenever a filter refreshes the detailed view through CmdView_Click.
    ''' </summary>
    Public WithEvents CmdView As System.Windows.Forms.Button
    ''' <summary>
    ''' Shows the chosen customer, with the name as its only column header and each non-blank
    ''' address or phone field as one row.
    ''' </summary>
    Friend WithEvents LstName As System.Windows.Forms.ListView


    Private Sub CmbParty1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty1.KeyDown

        ' Enter loads the address card and refreshes. F1 reloads the party list instead.
        If e.KeyCode = Keys.Enter Then
            With LstName
                .Items.Clear()
                .Clear()
                Dim RsName As SqlDataReader
                ' The customer code is whatever follows the backtick in the combo text, for
                ' example "Name`12" gives InStr 5, Mid from 6, "12", Val 12. Text without a
                ' backtick gives InStr 0, so Mid starts at 1 and Val reads any leading number.
                ' Text with no number gives 0.
                RsName = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1))) & "", MainCon)
                ' Counts the rows read by the loop below.
                R = 0
                While RsName.Read
                    ' Clearing inside the loop drops the columns and items of any earlier row, so
                    ' if several customers share the code, only the last one is shown.
                    .Clear()
                    ' Appending "" turns a DBNull field into an empty string before the test, so a
                    ' null name gives an empty header instead of an error.
                    .Columns.Add(IIf(RsName.Item("cusname") & "" = "", "", RsName.Item("cusname")), 500, HorizontalAlignment.Left)
                    Dim szAddress As String = ""
                    szAddress = IIf(RsName.Item("sof") & "" = "", "", RsName.Item("sof"))
                    ' Whitespace-only fields are skipped, so the list holds only real lines, in a
                    ' fixed order from sof down to cell.
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    szAddress = ""
                    szAddress = IIf(RsName.Item("cof") & "" = "", "", RsName.Item("cof"))
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    szAddress = ""
                    szAddress = IIf(RsName.Item("doorno") & "" = "", "", RsName.Item("doorno"))
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    szAddress = ""
                    szAddress = IIf(RsName.Item("add1") & "" = "", "", RsName.Item("add1"))
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    szAddress = ""
                    szAddress = IIf(RsName.Item("add2") & "" = "", "", RsName.Item("add2"))
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    szAddress = ""
                    szAddress = IIf(RsName.Item("add3") & "" = "", "", RsName.Item("add3"))
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    szAddress = ""
                    szAddress = IIf(RsName.Item("area") & "" = "", "", RsName.Item("area"))
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    szAddress = ""
                    ' City and pincode share one row, joined by three spaces. If both are empty,
                    ' Trim reduces the row to "" and it is skipped. If only one is present, Trim
                    ' removes the spacer.
                    szAddress = IIf(RsName.Item("city") & "" = "", "", RsName.Item("city")) & "   " & IIf(RsName.Item("pincode") & "" = "", "", RsName.Item("pincode"))
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    szAddress = ""
                    szAddress = IIf(RsName.Item("phone") & "" = "", "", RsName.Item("phone"))
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    szAddress = ""
                    szAddress = IIf(RsName.Item("cell") & "" = "", "", RsName.Item("cell"))
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    R = R + 1
                End While
                ' Closes the reader before the report refresh below, which may query on the same
                ' connection.
                RsName.Close()
            End With
            If Not MsfReport.Visible Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            ' Focus moves to the from date, the next step in the Enter chain.
            DtpView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim sql As String
            ' Lists active operators only, meaning those whose de and Retd flags are not 'Y', with
            ' OperName as Name and CusCode as Code.
            sql = "select OperName Name,CusCode Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' "

            ' Branch, department and post each add a condition only when their combo yields a code
            ' above 0. Each code is read with the same backtick rule, so an empty or "ALL" entry
            ' adds no condition.
            If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then sql = sql & " and oper_code in(Select Oper_Code from OperDepartMent where isnull(EndDate,'')='' and isnull(De,'')<>'Y' and branch=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) & ") "

            If Val(Trim(Mid(CboDepartmentV.Text, InStr(Trim(CboDepartmentV.Text), "`") + 1))) > 0 Then sql = sql & " and DepartmentCode=" & Val(Mid(Trim(CboDepartmentV.Text), InStr(Trim(CboDepartmentV.Text), "`") + 1)) & " "

            ' Post filtering repeats the active check inside the subquery and treats a null
            ' DesignationCode as 0.
            If Val(Trim(Mid(cboPost.Text, InStr(Trim(cboPost.Text), "`") + 1))) > 0 Then sql = sql & " and Oper_Code in(Select Oper_Code from Operator where isnull(de,'')<>'Y' and isnull(DesignationCode,0)=" & Val(Mid(Trim(cboPost.Text), InStr(Trim(cboPost.Text), "`") + 1)) & ") "
            ' The ordering is appended last so that it follows every optional condition.
            sql = sql & " order by Name"
            ' The combo is replaced by the return value of FillComboBox1, so any reference to the
            ' old instance held elsewhere no longer matches CmbParty1.
            CmbParty1 = FillComboBox1(CmbParty1, sql, MainCon, "ALL", 1)

        End If
    End Sub
    Private Sub DtpView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpView.KeyDown
        ' The from date only passes focus on. The report refreshes after the to date is confirmed.
        If e.KeyCode = Keys.Enter Then
            DtpViewTo.Focus()
        End If
    End Sub
    Private Sub DtpViewTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpViewTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Both dates are now set, so the current view refreshes before focus moves on to the
            ' node filter.
            If Not MsfReport.Visible Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            CboNode.Focus()
        End If
    End Sub
    Private Sub CboNode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Enter
        BackColorSk(sender, 1)
        ' Shows the key hints for this combo while it has focus.
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub

    Private Sub CboNode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNode.KeyDown
        If e.KeyCode = Keys.Enter Then

            If Not MsfReport.Visible Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            ' Focus moves to the user filter after the refresh.
            cbouser.Focus()
        End If
    End Sub
    Private Sub cbouser_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Enter
        BackColorSk(sender, 1)
        ' Shows the same key hints as the node combo.
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub

    Private Sub cbouser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Not MsfReport.Visible Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            ' Focus moves to the bill number range after the user filter.
            TxtSearchBillNo.Focus()
        End If
    End Sub
    Private Sub CboNode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboNode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboNode.SelectedIndexChanged
    End Sub

    Private Sub TxtSearchBillNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.Enter
        ' Marks the field with BackColorSk value 1. The Leave handlers in this file pass 0.
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtSearchBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Copying the start bill into the end bill makes a single Enter search one bill. Focus
            ' then moves to the end field so the range can be widened and refreshed again.
            TxtSearchBillNoTo.Text = TxtSearchBillNo.Text

            If Not MsfReport.Visible Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            TxtSearchBillNoTo.Focus()


        End If
    End Sub
    Private Sub TxtSearchBillNoTo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNoTo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtSearchBillNoTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNoTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Not MsfReport.Visible Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            ' Focus moves from the bill range to the amount range.
            TxtFrAmt.Focus()
        End If
    End Sub
    Private Sub TxtFrAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtFrAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The amount range works like the bill range: the start amount is copied to the end
            ' amount, the report refreshes, and the end amount can then be edited.
            TxtToAmt.Text = TxtFrAmt.Text

            If Not MsfReport.Visible Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            TxtToAmt.Focus()

        End If
    End Sub
    Private Sub TxtToAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmt.Enter
        BackColorSk(sender, 1)

    End Sub
    Private Sub TxtToAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToAmt.KeyDown
        ' This is the end of the Enter chain. The report refreshes, but focus stays here.
        If e.KeyCode = Keys.Enter Then
            If Not MsfReport.Visible Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If

        End If
    End Sub
    Private Sub CmbParty1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Leave
        BackColorSk(sender, 0)

    End Sub
    ''' <summary>
    ''' Runs the same address load and refresh as the Enter key on the party combo, but leaves focus
    ''' where it is, so picking from the list updates the view at once.
    ''' </summary>
    Private Sub CmbParty1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty1.SelectedIndexChanged
        'Copy from keyDown cusaddress
        With LstName
            .Items.Clear()
            .Clear()
            Dim RsName As SqlDataReader
            ' Uses the same backtick rule for the customer code as the Enter handler, so the two
            ' handlers must be changed together.
            RsName = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1))) & "", MainCon)
            R = 0
            While RsName.Read
                ' Clearing on every row keeps only the last matching customer, the same as in the
                ' Enter handler.
                .Clear()
                .Columns.Add(IIf(RsName.Item("cusname") & "" = "", "", RsName.Item("cusname")), 500, HorizontalAlignment.Left)
                Dim szAddress As String = ""
                szAddress = IIf(RsName.Item("sof") & "" = "", "", RsName.Item("sof"))
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                szAddress = ""
                szAddress = IIf(RsName.Item("cof") & "" = "", "", RsName.Item("cof"))
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                szAddress = ""
                szAddress = IIf(RsName.Item("doorno") & "" = "", "", RsName.Item("doorno"))
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                szAddress = ""
                szAddress = IIf(RsName.Item("add1") & "" = "", "", RsName.Item("add1"))
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                szAddress = ""
                szAddress = IIf(RsName.Item("add2") & "" = "", "", RsName.Item("add2"))
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                szAddress = ""
                szAddress = IIf(RsName.Item("add3") & "" = "", "", RsName.Item("add3"))
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                szAddress = ""
                szAddress = IIf(RsName.Item("area") & "" = "", "", RsName.Item("area"))
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                szAddress = ""
                szAddress = IIf(RsName.Item("city") & "" = "", "", RsName.Item("city")) & "   " & IIf(RsName.Item("pincode") & "" = "", "", RsName.Item("pincode"))
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                szAddress = ""
                szAddress = IIf(RsName.Item("phone") & "" = "", "", RsName.Item("phone"))
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                szAddress = ""
                szAddress = IIf(RsName.Item("cell") & "" = "", "", RsName.Item("cell"))
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                R = R + 1
            End While
            RsName.Close()
        End With
        ' The refresh follows the same view-dependent choice as every other filter in this file.
        If Not MsfReport.Visible Then
            CmdView_Click(CmdView, SKClick)
        Else
            cmdSummary_Click(cmdSummary, SKClick)
        End If
    End Sub

End Class
