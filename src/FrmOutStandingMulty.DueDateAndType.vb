' Builds a single settlement row in the LstAdd list when Enter is pressed on the due-date picker.
' The ledger code, flag letter and cheque details for the row depend on the collection mode typed
' or chosen in CboColl. CASH and PETTYCASH read the CASHCODE parameter and CREDITCARD reads
' CREDITCARDCODE. CHEQUE takes the code from the bank combo text and falls back to BANKCODE. After
' the row is built, the handler recalculates through calc and replays the Enter key into the
' discount box. The jewel and PB radio buttons change their highlight through BackColorSk when
' focus enters or leaves them, and move focus to ChkOpening when Enter is pressed.
Partial Public Class FrmOutStandingMulty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the Enter key goes on. Val turns blank or non-numeric text into 0, so such an amount is
    ''' rejected and focus returns to the amount box.
    ''' </summary>
    Private Sub DtpDueDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDueDate.KeyDown
        If e.KeyCode <> Keys.Enter Then
            Exit Sub
        End If

        If Val(TxtAmount.Text) = 0 Then
            MsgBox("Invalid Amount")
            TxtAmount.Focus()
            Exit Sub
        End If

        With LstAdd
            ' Clear on a ListView removes both items and columns, so every run rebuilds the
            ' headers and leaves at most one row in the list.
            .Clear()

            ' Zero-width columns (PartyCode, Flag, R/I) are hidden but still carry data. Subitems
            ' are appended in the same order as these columns, so the first added subitem fills
            ' PartyCode.
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            .Columns.Add("PartyCode", 0, HorizontalAlignment.Right)
            .Columns.Add("Amount", 105, HorizontalAlignment.Right)
            .Columns.Add("Flag", 0, HorizontalAlignment.Right)
            .Columns.Add("R/I", 0, HorizontalAlignment.Right)
            .Columns.Add("Name", 100, HorizontalAlignment.Left)
            .Columns.Add("Remarks", 300, HorizontalAlignment.Left)
            .Columns.Add("ChqNo", 100, HorizontalAlignment.Left)
            .Columns.Add("ChqDate", 100, HorizontalAlignment.Left)

            If Val(TxtAmount.Text) = 0 Then Exit Sub

            Dim TpCode As Double = 0
            Dim DsDb As SqlClient.SqlDataReader
            Dim mSql As String


            ' Only the first row of the parameter query is read. A missing row or a null paramlong
            ' leaves TpCode at 0, and the handler then exits with only headers in the list.
            If Trim(CboColl.Text) = "CASH" Or Trim(CboColl.Text) = "PETTYCASH" Then
                mSql = "select * from paramcontrol where paramcode='CASHCODE'"
                DsDb = conset.SKDATA(mSql, MainCon)
                If DsDb.Read Then
                    If Not DsDb.Item("paramlong") Is DBNull.Value Then TpCode = DsDb.Item("ParamLong")
                End If
                If Val(TpCode) = 0 Then
                    MsgBox("Please Fill ParamControl Set Cash Account Code")
                    TxtBal.Focus()
                    Exit Sub
                End If


                ' Because the list was just cleared, the item text is always 1. The number passed
                ' to each SubItems.Add is replaced at once by the Text assignment that follows.
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(TpCode)
                .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                ' Cash rows carry flag C and leave the cheque number and date columns empty.
                .Items(.Items.Count - 1).SubItems.Add(2).Text = "C"
                .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(7).Text = ""

            ElseIf Trim(CboColl.Text) = "CREDITCARD" Then
                TpCode = 0
                mSql = "select * from paramcontrol where paramcode='CREDITCARDCODE'"
                DsDb = conset.SKDATA(mSql, MainCon)
                If DsDb.Read Then
                    If Not DsDb.Item("paramlong") Is DBNull.Value Then TpCode = DsDb.Item("ParamLong")
                End If
                If Val(TpCode) = 0 Then
                    MsgBox("Please Fill ParamControl Set CREDIT CARD Account Code")
                    TxtBal.Focus()
                    Exit Sub
                End If


                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(TpCode)
                .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                ' Credit-card rows carry flag R and fill in the cheque number and the cheque date.
                .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(TxtChqNo.Text)
                .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(DtpChqdate.Value, "dd/MMM/yyyy")


            ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                TpCode = 0
                ' Takes the number after the first backtick in the bank text. For example,
                ' "MAIN`1205" gives 1205. With no backtick or a non-numeric tail, Val gives 0 and
                ' the BANKCODE parameter is used instead.
                If InStr(Trim(CboBank.Text), "`") > 0 Then TpCode = Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                If TpCode = 0 Then
                    mSql = "select * from paramcontrol where paramcode='BANKCODE'"
                    DsDb = conset.SKDATA(mSql, MainCon)
                    If DsDb.Read Then
                        If Not DsDb.Item("paramlong") Is DBNull.Value Then TpCode = DsDb.Item("ParamLong")
                    End If
                    If Val(TpCode) = 0 Then
                        MsgBox("Please Fill ParamControl Set BANK Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If
                End If

                .Items.Add(.Items.Count + 1)
                If InStr(Trim(CboBank.Text), "`") > 0 AndAlso Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) <> 0 Then TpCode = Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(TpCode)
                .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                ' Cheque rows carry flag Q and take the cheque number and date from their own
                ' controls.
                .Items(.Items.Count - 1).SubItems.Add(2).Text = "Q"
                .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(TxtChqNo.Text)
                .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(DtpChqdate.Value, "dd/MMM/yyyy")
            End If
            ' This runs after every branch, including when CboColl matches no mode and no row is
            ' added. The same KeyEventArgs, whose KeyCode is Enter, is passed on, so the discount
            ' handler acts as if Enter had been pressed in the emptied discount box.
            Call calc()
            TxtDiscount.Text = ""
            Call TxtDiscount_KeyDown(TxtDiscount, e)
        End With

    End Sub
    Private Sub RadioJewel_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioJewel.Enter
        ' BackColorSk is called with 1 when focus arrives and with 2 in the Leave handlers, which
        ' switches the control's highlight on and off.
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub RadioJewel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioJewel.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' Enter on either radio button moves focus to ChkOpening. Other keys are left to default
        ' handling.
        ChkOpening.Focus()
    End Sub

    Private Sub RadioPB_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioPB.Enter
        Call BackColorSk(sender, 1)

    End Sub

    Private Sub RadioPB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioPB.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ChkOpening.Focus()

    End Sub

    Private Sub RadioPB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioPB.CheckedChanged

    End Sub

    Private Sub RadioPB_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioPB.Leave
        Call BackColorSk(sender, 2)
    End Sub

    Private Sub RadioJewel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioJewel.Leave
        Call BackColorSk(sender, 2)
    End Sub

    Private Sub TxtToAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtToAmt.TextChanged

    End Sub
End Class
