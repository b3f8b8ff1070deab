' Handles the filter controls of an outstanding-report form: Enter in each control reruns the
' active report and moves focus along a fixed chain, CmbParty1, DtpView, DtpViewTo, CboNode,
' cbouser, TxtSearchBillNo, TxtSearchBillNoTo, TxtFrAmt, TxtToAmt. Whether MsfReport is visible
' decides the report: hidden calls CmdView_Click, visible calls cmdSummary_Click, both passing
' SKClick. Choosing a party fills LstName with that customer's name as the column header and each
' non-blank address or contact field as an item, counting rows read in the shared R. F1 on the
' party combo reloads its list, narrowed by company code or by CboCategory.
Partial Public Class FrmOutStandingMulty
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty1.KeyDown
        Dim RsName As SqlClient.SqlDataReader
        Dim szAddress As String
        If e.KeyCode = Keys.Enter Then
            With LstName
                .Items.Clear()
                .Clear()
                ' The customer code is the text after the backtick: for "RAVI `123", InStr gives
                ' 6, Mid starts at 7 and Val yields 123. With no backtick InStr gives 0, Mid
                ' returns the whole text, and Val of a name starting with letters gives 0. Only a
                ' number reaches the SQL text.
                RsName = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1))) & "", MainCon)
                R = 0
                Do While RsName.Read
                    ' Clearing inside the loop means only the last matching row's details stay on
                    ' screen, while R still counts every row read.
                    .Clear()
                    .Columns.Add(IIf(RsName!cusname & "" = "", "", RsName!cusname), 500, HorizontalAlignment.Left)
                    szAddress = ""
                    ' Concatenating with "" turns a DBNull field into "", so a null or empty field
                    ' becomes "" and the Trim test below skips it. The same pattern repeats for
                    ' each field, keeping the listed order sof, cof, doorno, add1 to add3, area,
                    ' city with pincode, phone, cell.
                    szAddress = IIf(RsName!sof & "" = "", "", RsName!sof)
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    szAddress = ""
                    szAddress = IIf(RsName!cof & "" = "", "", RsName!cof)
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    szAddress = ""
                    szAddress = IIf(RsName!doorno & "" = "", "", RsName!doorno)
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    szAddress = ""
                    szAddress = IIf(RsName!add1 & "" = "", "", RsName!add1)
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    szAddress = ""
                    szAddress = IIf(RsName!add2 & "" = "", "", RsName!add2)
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    szAddress = ""
                    szAddress = IIf(RsName!add3 & "" = "", "", RsName!add3)
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    szAddress = ""
                    szAddress = IIf(RsName!area & "" = "", "", RsName!area)
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    szAddress = ""
                    ' City and pincode share one line with three spaces between them; when both
                    ' are empty the trimmed "   " is blank and the line is skipped, and a lone
                    ' pincode loses its leading spaces.
                    szAddress = IIf(RsName!city & "" = "", "", RsName!city) & "   " & IIf(RsName!pincode & "" = "", "", RsName!pincode)
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    szAddress = ""
                    szAddress = IIf(RsName!phone & "" = "", "", RsName!phone)
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    szAddress = ""
                    szAddress = IIf(RsName!cell & "" = "", "", RsName!cell)
                    If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                    R = R + 1
                Loop
                RsName.Close()
            End With
            ' The report is refreshed after the address panel is filled, so the new party applies
            ' at once to whichever view is showing.
            If MsfReport.Visible = False Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If

            DtpView.Focus()
        End If
        If e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the party list; for these four company codes only non-deleted customers
            ' whose code also appears in a non-deleted OPERATOR row are offered. The value
            ' FillComboBox1 returns is assigned back to CmbParty1.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Then
                Me.CmbParty1 = FillComboBox1(CmbParty1, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y') Order by CusName", MainCon, "", 1)
            ElseIf Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                Me.CmbParty1 = FillComboBox1(CmbParty1, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
            Else
                ' Single quotes in the category are doubled so the value stays a valid SQL string
                ' literal.
                Me.CmbParty1 = FillComboBox1(CmbParty1, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
            End If
        End If
    End Sub
    Private Sub DtpView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpView.KeyDown
        ' Only moves focus; the report is not rerun until Enter is pressed in DtpViewTo, after
        ' both dates are set.
        If e.KeyCode = Keys.Enter Then DtpViewTo.Focus()
    End Sub
    Private Sub DtpViewTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpViewTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfReport.Visible = False Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            CboNode.Focus()
        End If
    End Sub
    Private Sub CboNode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Enter
        ' Highlight is switched on when the control gains focus and switched off again by
        ' BackColorSk(sender, 0) in the Leave handler.
        BackColorSk(sender, 1)
        ' The help line lists the keys offered while in this combo.
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub
    Private Sub CboNode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNode.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfReport.Visible = False Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            cbouser.Focus()
        End If
    End Sub
    Private Sub cbouser_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub
    Private Sub cbouser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfReport.Visible = False Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            TxtSearchBillNo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Restores the colour set on Enter, keeping the highlight only on the focused control.
    ''' </summary>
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
            ' Copying the start bill number into the end field makes a single Enter search for
            ' exactly one bill; the user can then widen the range in TxtSearchBillNoTo.
            TxtSearchBillNoTo.Text = TxtSearchBillNo.Text
            If MsfReport.Visible = False Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            ' Focus goes to the end field so the copied value can be changed before the next
            ' refresh.
            TxtSearchBillNoTo.Focus()
        End If
    End Sub
    Private Sub TxtSearchBillNoTo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNoTo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtSearchBillNoTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNoTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfReport.Visible = False Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
            TxtFrAmt.Focus()
        End If
    End Sub
    Private Sub TxtFrAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtFrAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' As with bill numbers, the lower amount is mirrored into the upper bound, so one
            ' Enter filters on a single amount until TxtToAmt is edited.
            TxtToAmt.Text = TxtFrAmt.Text
            If MsfReport.Visible = False Then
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
    ''' <summary>
    ''' Last control in the chain: Enter only reruns the report and leaves focus here.
    ''' </summary>
    Private Sub TxtToAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfReport.Visible = False Then
                CmdView_Click(CmdView, SKClick)
            Else
                cmdSummary_Click(cmdSummary, SKClick)
            End If
        End If
    End Sub
    Private Sub CmbParty1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmbParty1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.SelectedIndexChanged
        ' Runs the same lookup and refresh as Enter in CmbParty1 but fires on any selection change
        ' and does not move focus. The two copies must be changed together to keep the panel
        ' consistent.
        Dim RsName As SqlClient.SqlDataReader
        Dim szAddress As String
        With LstName
            .Items.Clear()
            .Clear()
            ' Same backtick parsing as the key handler; if the list text has no code, Val returns
            ' 0 and the query's result, if any, decides what the panel shows.
            RsName = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1))) & "", MainCon)
            R = 0
            Do While RsName.Read
                .Clear()
                .Columns.Add(IIf(RsName!cusname & "" = "", "", RsName!cusname), 500, HorizontalAlignment.Left)
                szAddress = ""
                szAddress = IIf(RsName!sof & "" = "", "", RsName!sof)
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                szAddress = ""
                szAddress = IIf(RsName!cof & "" = "", "", RsName!cof)
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                szAddress = ""
                szAddress = IIf(RsName!doorno & "" = "", "", RsName!doorno)
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                szAddress = ""
                szAddress = IIf(RsName!add1 & "" = "", "", RsName!add1)
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                szAddress = ""
                szAddress = IIf(RsName!add2 & "" = "", "", RsName!add2)
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                szAddress = ""
                szAddress = IIf(RsName!add3 & "" = "", "", RsName!add3)
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                szAddress = ""
                szAddress = IIf(RsName!area & "" = "", "", RsName!area)
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                szAddress = ""
                szAddress = IIf(RsName!city & "" = "", "", RsName!city) & "   " & IIf(RsName!pincode & "" = "", "", RsName!pincode)
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                szAddress = ""
                szAddress = IIf(RsName!phone & "" = "", "", RsName!phone)
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                szAddress = ""
                szAddress = IIf(RsName!cell & "" = "", "", RsName!cell)
                If Not Trim(szAddress) = "" Then .Items.Add(Trim(szAddress))
                R = R + 1
            Loop
            RsName.Close()
        End With
        ' Refreshing here means choosing a party from the drop-down updates the report without
        ' pressing Enter.
        If MsfReport.Visible = False Then
            CmdView_Click(CmdView, SKClick)
        Else
            cmdSummary_Click(cmdSummary, SKClick)
        End If
    End Sub
End Class
