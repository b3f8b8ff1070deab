' Starts a new entry on the incentive form and handles the first keystrokes of that entry.
' CmdAdd_Click resets the fields, reloads the party list according to company code, category and
' the retired-staff box, and makes sure a cash counter and branch exist. It then rebuilds the
' entry list columns and moves focus to the date or the project box. SkCheck reports its result
' through the shared SkChk flag. The Enter key handlers pass focus from date to cash counter and
' from amount to details, each after checking its value.
Imports System.Data.SqlClient

Partial Public Class FrmIncentive
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtDiscount As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents TxtDr As System.Windows.Forms.TextBox
    Friend WithEvents TxtCr As System.Windows.Forms.TextBox
    Friend WithEvents DataProduct As DataGridView
    Friend WithEvents DataBal As DataGridView
    Friend WithEvents DataAll As DataGridView

    ''' <summary>
    ''' Result flag of SkCheck. It is reset to False on each call and set True only when the input
    ''' is accepted, so callers must read it straight after the call.
    ''' </summary>
    Dim SkChk As Boolean
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        BulkUpdate = False
        EntMode = 1
        TxtTotal.Text = ""
        TxtDiscount.Text = ""
        TxtToAmt.Text = ""
        TxtTotBal.Text = ""
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtAmount.Text = ""
        TxtBal.Text = ""
        TxtCr.Text = ""
        TxtDiscount.Text = ""
        TxtDr.Text = ""
        TxtRemarks.Text = ""
        CmbParty.Text = ""

        FrameView.Visible = False
        MsfReport.Visible = False

        DtpTranDate.ShowCheckBox = False
        DtpTranDate.Focus()
        DtpTranDate.ShowCheckBox = True

        ' Sends a Right arrow to the focused date picker so typing starts on the next part of the
        ' date rather than the first.
        SendKeys.Send("{Right}")

        If conset.SeleProjectCode = 9 Then
            CHKCUSTOMER.Checked = True
        End If

        Dim SqlRtd As String : SqlRtd = ""
        ' A Retd of null counts as empty and is kept. This filter is used only in the company-code
        ' branch below.
        If ChkRetdStaff.Checked = False Then SqlRtd = " and isnull(Retd,'')<>'Y' "
        ' For these company codes the party list holds only non-deleted customers whose code also
        ' appears among non-deleted operators. The category box is ignored in this branch.
        If UCase(Trim(conset.compcode)) = "ANNAI" Or UCase(Trim(conset.compcode)) = "ANNA0" Or UCase(Trim(conset.compcode)) = "HOANN" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "SRR34" Or UCase(Trim(conset.compcode)) = "SRRM0" Or UCase(Trim(conset.compcode)) = "SRRD2" Or UCase(Trim(conset.compcode)) = "SRR50" Or UCase(Trim(conset.compcode)) = "SRRA2" Or UCase(Trim(conset.compcode)) = "SRR76" Or UCase(Trim(conset.compcode)) = "SRR55" Or UCase(Trim(conset.compcode)) = "SRR74" Or UCase(Trim(conset.compcode)) = "SRR54" Or UCase(Trim(conset.compcode)) = "KPAYR" Then
            CmbParty = conset.FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y' " & SqlRtd & ") Order by CusName", conset.MainCon, "", 1)
        Else
            ' A blank or "ALL" category lists every non-deleted customer. Any other category is
            ' matched exactly, with single quotes doubled so the text cannot break the SQL
            ' literal.
            If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                CmbParty = conset.FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", conset.MainCon, "", 1)
            Else
                CmbParty = conset.FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", conset.MainCon, "", 1)
            End If
        End If

        ' Resolves to cls below, since Visual Basic names are case-insensitive. It only clears
        ' TxtAmount.
        Cls()
        Me.KeyPreview = True
        DataBal.DataSource = Nothing
        DataBal.Refresh()
        DataProduct.DataSource = Nothing
        DataProduct.Refresh()
        DataAll.DataSource = Nothing
        DataAll.Refresh()
        ' Static, so one ToolTip is made per form instance and reused on later clicks.
        Static Tip As New ToolTip
        Tip.SetToolTip(CboCashCounter, "Cash Counter Name")
        ' Counters load only while the box is blank, filtered to active counters of the current
        ' node. If none exist the method exits early, so the list columns are not rebuilt and
        ' focus is not moved.
        If CboCashCounter.Text = "" Then
            CboCashCounter = conset.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(conset.Node_Id), "'", "''") & "'", conset.MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
            Else
                MsgBox("Cash Counter Name Empty") : Exit Sub
            End If
        End If

        If CboBranch.Items.Count > 0 Then
        Else
            MsgBox("Branch Name Empty") : Exit Sub
        End If

        ' Clear removes columns as well as items, so repeated clicks do not stack duplicate
        ' columns. PartyCode, Flag and R/I have width 0, which keeps them as hidden data columns.
        With LstAdd
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            .Columns.Add("PartyCode", 0, HorizontalAlignment.Right)
            .Columns.Add("Amount", 105, HorizontalAlignment.Right)
            .Columns.Add("Flag", 0, HorizontalAlignment.Right)
            .Columns.Add("R/I", 0, HorizontalAlignment.Right)
            .Columns.Add("Name", 100, HorizontalAlignment.Left)
            .Columns.Add("Remarks", 300, HorizontalAlignment.Left)
            .Columns.Add("ChequeNo", 100, HorizontalAlignment.Left)
            .Columns.Add("ChequeDate", 100, HorizontalAlignment.Left)
        End With

        With Msf
            .Clear()
        End With
        ' Same company codes as the party-list branch above, listed in a different order. Those
        ' companies start at the date. Others auto-pick a lone project and run its KeyDown handler
        ' with conset.E1 as the key arguments.
        If UCase(Trim(conset.compcode)) = "ANNAI" Or UCase(Trim(conset.compcode)) = "ANNA0" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "HOANN" Or UCase(Trim(conset.compcode)) = "SRR34" Or UCase(Trim(conset.compcode)) = "SRRM0" Or UCase(Trim(conset.compcode)) = "SRRD2" Or UCase(Trim(conset.compcode)) = "SRR50" Or UCase(Trim(conset.compcode)) = "SRRA2" Or UCase(Trim(conset.compcode)) = "SRR76" Or UCase(Trim(conset.compcode)) = "SRR55" Or UCase(Trim(conset.compcode)) = "SRR74" Or UCase(Trim(conset.compcode)) = "SRR54" Or UCase(Trim(conset.compcode)) = "KPAYR" Then
            DtpTranDate.Focus()
        Else
            If cboProject.Items.Count = 1 Then
                cboProject.Text = cboProject.Items(0)
                cboProject_KeyDown(cboProject, conset.E1)
            Else
                cboProject.Focus()
            End If
        End If


    End Sub
    ''' <summary>
    ''' Ctl is late bound and must expose a backcolor property. Pattern 1 highlights a field on
    ''' entry, 2 makes it transparent, and anything else makes it white.
    ''' </summary>
    Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then  '///BackColor
            Ctl.backcolor = System.Drawing.Color.Aqua
        ElseIf Pattern = 2 Then '///BackColor
            Ctl.backcolor = System.Drawing.Color.Transparent
        Else
            Ctl.backcolor = System.Drawing.Color.White
        End If
    End Sub
    ''' <summary>
    ''' Str is late bound and must have a Text property. Patterns 0 and 4 upper-case trimmed text,
    ''' and 0 also rejects blanks. Patterns 1 and 2 format to two or three decimals and ask before
    ''' accepting zero. Patterns 3, 5, 6 and 7 only format. Any other pattern leaves SkChk False.
    ''' </summary>
    Sub SkCheck(ByVal Str As Object, ByVal Pattern As Integer)
        SkChk = False
        If Pattern = 0 Then
            If Trim(Str.Text) = "" Then
                MsgBox("Don't Allow Empty") : Exit Sub
            Else
                Str.text = UCase(Trim(Str.text))
                SkChk = True
            End If
        ElseIf Pattern = 1 Then
            ' Val reads a leading number and gives 0 for text such as "abc". Such text is shown as
            ' 0.00 and the zero prompt follows. For example, "12.5" becomes "12.50" with SkChk
            ' True.
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.00")
                ' vbDefaultButton2 makes No the default, so pressing Enter on the prompt rejects
                ' the zero and leaves SkChk False.
                If MsgBox("                 Allow Zero", vbDefaultButton2 + vbYesNo, "J.Smith") = vbYes Then SkChk = True Else Exit Sub
            Else
                Str.text = Format(Val(Str.text), "0.00") : SkChk = True
            End If
        ElseIf Pattern = 2 Then
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.000")
                If MsgBox("                 Allow Zero", vbDefaultButton2 + vbYesNo, "J.Smith") = vbYes Then SkChk = True Else Exit Sub
            Else
                Str.text = Format(Val(Str.text), "0.000") : SkChk = True
            End If
        ElseIf Pattern = 3 Then
            ' Pattern 3 rounds to a whole number, so "7.6" becomes "8".
            Str.text = Format(Val(Str.text), "0") : SkChk = True
        ElseIf Pattern = 4 Then
            Str.text = UCase(Trim(Str.text)) : SkChk = True
        ElseIf Pattern = 5 Then
            Str.text = Format(Val(Str.text), "0.0") : SkChk = True
        ElseIf Pattern = 6 Then
            Str.text = Format(Val(Str.text), "0.00") : SkChk = True
        ElseIf Pattern = 7 Then
            Str.text = Format(Val(Str.text), "0.000") : SkChk = True
        End If
    End Sub

    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        ' Pattern 1 highlights the box while it has focus. The Leave handler below passes pattern
        ' 0, which falls to the white branch.
        BackColorSk(sender, 1)
        LblHelp.Text = "ENTER THE AMOUNT"
    End Sub
    Sub cls()
        TxtAmount.Text = ""
    End Sub
    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Uses Val, so "12abc" is accepted as 12, while blank or non-numeric text counts as
            ' zero and keeps focus here.
            If Val(TxtAmount.Text) = 0 Then MsgBox("Invalid Amount") : Exit Sub
            TxtDetails.Focus()
        End If
    End Sub

    Private Sub TxtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpTranDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The check compares against the server date shown on MainForm, not the local clock.
            If DtpTranDate.Value > MainForm.DtpServerDate.Value Then MsgBox("Not Accept Future Date ") : Exit Sub
            ' Reuses the same key arguments, so the Enter press carries on into the cash counter's
            ' handler as if pressed there.
            CboCashCounter_KeyDown(CboCashCounter, e)
        End If
    End Sub

End Class
