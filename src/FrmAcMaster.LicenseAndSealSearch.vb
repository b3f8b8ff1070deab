' Moves focus along a fixed Enter-key chain through the licence, ledger, opening-balance and state
' fields, and runs a seal search as the user types that fills the cusflx list. Each licence-number
' box goes to its matching date picker when it holds text, or skips to the next licence box when
' blank. The chain ends at CboLocal and then the bank-details grid. Enter handlers call
' BackColorSk(sender, 1) and Leave handlers call BackColorSk(sender, 0) to mark the active
' control. Both opening-balance paths finish by calling LstBranch_KeyDown directly with the same
' key event. The seal search picks a query from two checkboxes and the subgroup text, reads it
' through MainForm.StrSql and MainForm.RSS, and writes one row per customer plus a letter label
' into LstAlpha.
Imports System.Data.SqlClient
Partial Public Class FrmAcMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter on the second licence name skips straight to the first licence number.
    ''' </summary>
    Private Sub TxtLicenseName2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtLicenseName2.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLicenseNo1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Leaving passes 0 to BackColorSk, the counterpart of the 1 passed by the Enter handlers
    ''' throughout this file.
    ''' </summary>
    Private Sub TxtLicenseName2_Leave(sender As Object, e As EventArgs) Handles TxtLicenseName2.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLicenseNo1_Enter(sender As Object, e As EventArgs) Handles TxtLicenseNo1.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Trim makes a spaces-only entry count as blank. "DL123" goes to DtpLicDate1, while "   "
    ''' skips the date and goes to TxtLicenseNo2.
    ''' </summary>
    Private Sub TxtLicenseNo1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtLicenseNo1.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtLicenseNo1.Text) <> "" Then
                DtpLicDate1.Focus()
            Else
                TxtLicenseNo2.Focus()
            End If
        End If
    End Sub

    Private Sub TxtLicenseNo1_Leave(sender As Object, e As EventArgs) Handles TxtLicenseNo1.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLicenseNo2_Enter(sender As Object, e As EventArgs) Handles TxtLicenseNo2.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Same rule as licence 1: filled goes to DtpLicDate2, blank goes to licence 3.
    ''' </summary>
    Private Sub TxtLicenseNo2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtLicenseNo2.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtLicenseNo2.Text) <> "" Then
                DtpLicDate2.Focus()
            Else
                TxtLicenseNo3.Focus()
            End If
        End If
    End Sub

    Private Sub TxtLicenseNo2_Leave(sender As Object, e As EventArgs) Handles TxtLicenseNo2.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLicenseNo3_Enter(sender As Object, e As EventArgs) Handles TxtLicenseNo3.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Filled goes to DtpLicDate3, blank goes to licence 4.
    ''' </summary>
    Private Sub TxtLicenseNo3_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtLicenseNo3.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtLicenseNo3.Text) <> "" Then
                DtpLicDate3.Focus()
            Else
                TxtLicenseNo4.Focus()
            End If
        End If
    End Sub

    Private Sub TxtLicenseNo3_Leave(sender As Object, e As EventArgs) Handles TxtLicenseNo3.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLicenseNo4_Enter(sender As Object, e As EventArgs) Handles TxtLicenseNo4.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Filled goes to DtpLicDate4, blank goes to licence 5.
    ''' </summary>
    Private Sub TxtLicenseNo4_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtLicenseNo4.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtLicenseNo4.Text) <> "" Then
                DtpLicDate4.Focus()
            Else
                TxtLicenseNo5.Focus()
            End If
        End If
    End Sub

    Private Sub TxtLicenseNo4_Leave(sender As Object, e As EventArgs) Handles TxtLicenseNo4.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLicenseNo5_Enter(sender As Object, e As EventArgs) Handles TxtLicenseNo5.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Filled goes to DtpLicDate5, blank goes to licence 6.
    ''' </summary>
    Private Sub TxtLicenseNo5_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtLicenseNo5.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtLicenseNo5.Text) <> "" Then
                DtpLicDate5.Focus()
            Else
                TxtLicenseNo6.Focus()
            End If
        End If
    End Sub

    Private Sub TxtLicenseNo5_Leave(sender As Object, e As EventArgs) Handles TxtLicenseNo5.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cusflx_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cusflx.SelectedIndexChanged

    End Sub

    Private Sub TxtLicenseNo6_Enter(sender As Object, e As EventArgs) Handles TxtLicenseNo6.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Last licence slot. A blank entry leaves the licence block and moves to CboLocal.
    ''' </summary>
    Private Sub TxtLicenseNo6_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtLicenseNo6.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtLicenseNo6.Text) <> "" Then
                DtpLicDate6.Focus()
            Else
                CboLocal.Focus()
            End If
        End If
    End Sub

    Private Sub TxtLicenseNo6_Leave(sender As Object, e As EventArgs) Handles TxtLicenseNo6.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboLocal_Enter(sender As Object, e As EventArgs) Handles CboLocal.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves from the local selector into the bank-details grid.
    ''' </summary>
    Private Sub CboLocal_KeyDown(sender As Object, e As KeyEventArgs) Handles CboLocal.KeyDown
        If e.KeyCode = Keys.Enter Then
            MsfBankDetails.Focus()
        End If
    End Sub

    Private Sub CboLocal_Leave(sender As Object, e As EventArgs) Handles CboLocal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboAreaMaster_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboAreaMaster.SelectedIndexChanged

    End Sub

    Private Sub CboSubLedger_Enter(sender As Object, e As EventArgs) Handles CboSubLedger.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter checks the length first and the group second, so an over-long name is reported even
    ''' when the group is also missing. Focus stays here after the length message.
    ''' </summary>
    Private Sub CboSubLedger_KeyDown(sender As Object, e As KeyEventArgs) Handles CboSubLedger.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Length is measured after Trim. 51 visible characters fail, while 50 characters
            ' padded with spaces pass.
            If Len(Trim(CboSubLedger.Text)) > 50 Then
                MsgBox("Not Allow More than 50 Characters")
                Exit Sub
            End If
            ' A ledger name needs a subgroup, but a blank ledger with a blank group passes through
            ' to CboSalutation.
            If Trim(CboSubGroup.Text) = "" And Trim(CboSubLedger.Text) <> "" Then
                MsgBox("Invalid Group")
                CboSubGroup.Focus()
                Exit Sub
            End If
            CboSalutation.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim StrFill As String
            ' F1 loads the distinct AcSubLedgroup values from AcHeadMaster on TranCon, skipping
            ' rows whose de is 'Y'. isnull makes a null de count as not 'Y'.
            StrFill = "select distinct AcSubLedgroup Name from AcHeadMaster where isnull(de,'')<>'Y' "
            StrFill = StrFill & " ORDER BY AcSubLedgroup"
            CboSubLedger = conset.FillComboBoxNormal(CboSubLedger, StrFill, conset.TranCon, "")
            ' F4 is sent to the focused combo so its drop-down opens on the freshly loaded list.
            SendKeys.Send("{f4}")
        End If

    End Sub

    Private Sub CboSubLedger_Leave(sender As Object, e As EventArgs) Handles CboSubLedger.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtOpening_Enter(sender As Object, e As EventArgs) Handles TxtOpening.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOpening_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtOpening.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val reads only the leading number, so "1500" opens the opening-type combo. A value
            ' of "0", a negative, or text such as "abc" gives 0 or less and skips straight to the
            ' branch step.
            If Val(TxtOpening.Text) > 0 Then
                CboOpeningType.Focus()
                SendKeys.Send("{F4}")
            Else
                ' With exactly two branch entries, the second one (index 1) is ticked
                ' automatically. Any other count leaves the ticks as they are.
                If LstBranch.Items.Count = 2 Then
                    LstBranch.Items.Item(1).Checked = True
                End If
                ' Invokes the branch list's own KeyDown handler with this Enter event, so the
                ' branch step runs without the user moving focus there.
                Call LstBranch_KeyDown(LstBranch, e)
            End If
        End If
    End Sub

    Private Sub TxtOpening_Leave(sender As Object, e As EventArgs) Handles TxtOpening.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboOpeningType_Enter(sender As Object, e As EventArgs) Handles CboOpeningType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboOpeningType_KeyDown(sender As Object, e As KeyEventArgs) Handles CboOpeningType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Same automatic tick as the opening-amount path, so both ways into the branch step
            ' behave alike.
            If LstBranch.Items.Count = 2 Then
                LstBranch.Items.Item(1).Checked = True
            End If
            Call LstBranch_KeyDown(LstBranch, e)
        End If
    End Sub

    Private Sub CboOpeningType_Leave(sender As Object, e As EventArgs) Handles CboOpeningType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboState_Enter(sender As Object, e As EventArgs) Handles CboState.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter goes to the pincode. F1 loads distinct states from Params on MainCon, where a null
    ''' Active counts as active. Unlike CboSubLedger, no F4 is sent, so the list does not drop open
    ''' by itself.
    ''' </summary>
    Private Sub CboState_KeyDown(sender As Object, e As KeyEventArgs) Handles CboState.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPincode.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboState = conset.FillComboBoxNormal(CboState, "Select Distinct State From Params where isnull(Active,'')<>'N' Order by State", conset.MainCon, "")
        End If
    End Sub

    Private Sub CboState_Leave(sender As Object, e As EventArgs) Handles CboState.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSealSearch_Enter(sender As Object, e As EventArgs) Handles TxtSealSearch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSealSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSealSearch.KeyDown
        ' F1 and the Down arrow both hand focus to the result list, letting the user move from
        ' typing to picking a row.
        If e.KeyCode = Keys.F1 Then
            cusflx.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            cusflx.Focus()
        End If
    End Sub

    Private Sub TxtSealSearch_Leave(sender As Object, e As EventArgs) Handles TxtSealSearch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSealSearch_TextChanged(sender As Object, e As EventArgs) Handles TxtSealSearch.TextChanged
        ' The whole search is skipped when the form-level value ad is 7.
        If ad <> 7 Then
            With cusflx
                ' The result frame is shown and given a fixed position and size on every
                ' keystroke, even before enough characters exist to search.
                CusFrame.Visible = True
                CusFrame.Left = 6
                CusFrame.Top = 128
                CusFrame.Width = 938
                CusFrame.Height = 489
                ' Searching starts at two trimmed characters. With zero or one character, the list
                ' keeps whatever the previous search put there.
                If Len(Trim(TxtSealSearch.Text)) > 1 Then
                    ' ListView.Clear removes columns as well as items, which is why every column
                    ' is added again below on each search.
                    cusflx.Clear()
                    LstAlpha.Clear()
                    LstAlpha.Columns.Add("X", 25, HorizontalAlignment.Center)
                    ' The column order must match the SubItems order in the read loop: rno, name,
                    ' phone, address, area, city, cuscode, seal. The 1-pixel width keeps rno
                    ' present but practically out of sight.
                    .Columns.Add("CusNo", 1, HorizontalAlignment.Center)
                    .Columns.Add("     Party Name", 150, HorizontalAlignment.Left)
                    cusflx.Columns.Add("Mobile/Phone", 150, HorizontalAlignment.Left)
                    .Columns.Add("     Address", 145, HorizontalAlignment.Left)
                    .Columns.Add("  Area", 145, HorizontalAlignment.Left)
                    .Columns.Add("     City", 145, HorizontalAlignment.Left)
                    .Columns.Add("Partycode", 100, HorizontalAlignment.Left)
                    .Columns.Add("Seal", 50, HorizontalAlignment.Left)
                    ' With ChkDelete ticked, no de filter is applied. Unticked, Customer rows with
                    ' de = 'Y' are excluded, and in the subgroup variant so are AcHeadMaster rows
                    ' with de = 'Y'.
                    If ChkDelete.Checked = True Then
                        If ChkGroupFilter.Checked = True Then
                            ' A ticked group filter with a blank subgroup falls back to the
                            ' seal-only query, the same as the unticked filter.
                            If Trim(CboSubGroup.Text) = "" Then
                                ' TRANDB is joined into the SQL text as a database name, while the
                                ' typed values go in as parameters. The Seal column uses TOP 1
                                ' with no ORDER BY, so a customer with several head rows shows the
                                ' seal of whichever row the server returns first.
                                MainForm.StrSql = New SqlCommand("select distinct Cell,Phone,rno,cusname,doorno,add1,area,city,cuscode,(Select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where Cuscode=D.CusCode) Seal from Customer D where cuscode in(select Cuscode from " & TRANDB & ".Dbo.Acheadmaster where DealerSeal like @Seal) order by cusname", MainCon)
                            Else
                                MainForm.StrSql = New SqlCommand("select distinct Cell,Phone,rno,cusname,doorno,add1,area,city,cuscode,(Select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where Cuscode=D.CusCode) Seal from Customer D where  cuscode in(select Cuscode from " & TRANDB & ".Dbo.Acheadmaster where DealerSeal like @Seal) and cuscode in(select cuscode from " & TRANDB & ".dbo.acheadmaster where AcSubGroup=@SubGroup ) order by cusname", MainCon)
                            End If
                        Else
                            MainForm.StrSql = New SqlCommand("select distinct Cell,Phone,rno,cusname,doorno,add1,area,city,cuscode,(Select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where Cuscode=D.CusCode) Seal from Customer D where cuscode in(select Cuscode from " & TRANDB & ".Dbo.Acheadmaster where DealerSeal like @Seal) order by cusname", MainCon)
                        End If
                    Else
                        If ChkGroupFilter.Checked = True Then
                            If Trim(CboSubGroup.Text) = "" Then
                                MainForm.StrSql = New SqlCommand("select distinct Cell,Phone,rno,cusname,doorno,add1,area,city,cuscode,(Select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where Cuscode=D.CusCode) Seal from Customer D where isnull(de,'')<>'Y' and cuscode in(select Cuscode from " & TRANDB & ".Dbo.Acheadmaster where DealerSeal like @Seal) order by cusname", MainCon)
                            Else
                                MainForm.StrSql = New SqlCommand("select distinct Cell,Phone,rno,cusname,doorno,add1,area,city,cuscode,(Select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where Cuscode=D.CusCode) Seal from Customer D where isnull(de,'')<>'Y' and cuscode in(select Cuscode from " & TRANDB & ".Dbo.Acheadmaster where DealerSeal like @Seal) and cuscode in(select cuscode from " & TRANDB & ".dbo.acheadmaster where AcSubGroup=@SubGroup and isnull(de,'')<>'Y') order by cusname", MainCon)
                            End If
                        Else
                            MainForm.StrSql = New SqlCommand("select distinct Cell,Phone,rno,cusname,doorno,add1,area,city,cuscode,(Select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where Cuscode=D.CusCode) Seal from Customer D where isnull(de,'')<>'Y' and cuscode in(select Cuscode from " & TRANDB & ".Dbo.Acheadmaster where DealerSeal like @Seal) order by cusname", MainCon)
                        End If
                    End If
                    ' The prefix match turns "AB" into "AB%", which matches "AB12" but not "XAB".
                    ' A % or _ the user types still acts as a LIKE wildcard.
                    MainForm.StrSql.Parameters.AddWithValue("@Seal", Trim(TxtSealSearch.Text) & "%")
                    ' @SubGroup is added for every query shape, including those that never
                    ' reference it.
                    MainForm.StrSql.Parameters.AddWithValue("@SubGroup", Trim(CboSubGroup.Text))
                    ' Any state other than Closed is closed first, so Open does not fail on a
                    ' connection left open elsewhere.
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    ' The statement runs once here with its result discarded, then runs again when
                    ' ExecuteReader returns the rows actually used.
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    ' R indexes the row just added. It must start at 0 because cusflx was cleared,
                    ' so item R is always the newest row.
                    R = 0
                    While MainForm.RSS.Read
                        ' Appending "" turns a DBNull field into an empty string before the
                        ' comparison, so null columns display as blank.
                        .Items.Add(IIf(MainForm.RSS!Rno & "" = "", "", MainForm.RSS!Rno))
                        ' The number passed to SubItems.Add only becomes temporary text, which
                        ' .Text overwrites straight away.
                        .Items.Item(R).SubItems.Add(0).Text = IIf(MainForm.RSS!CusName & "" = "", "", MainForm.RSS!CusName)
                        ' Cell "98" with Phone "044" gives "98, 044". Only a phone gives ", 044",
                        ' and only a cell gives "98".
                        .Items.Item(R).SubItems.Add(1).Text = IIf(MainForm.RSS!Cell & "" = "", "", MainForm.RSS!Cell & "") & IIf(MainForm.RSS!Phone & "" = "", "", ", " & MainForm.RSS!Phone)
                        ' DoorNo "12" with Add1 "Main St" gives "12, Main St". A door number alone
                        ' leaves "12, " with the trailing separator.
                        .Items.Item(R).SubItems.Add(2).Text = IIf(MainForm.RSS!DoorNo & "" = "", "", MainForm.RSS!DoorNo & ", ") & IIf(MainForm.RSS!Add1 & "" = "", "", MainForm.RSS!Add1)
                        .Items.Item(R).SubItems.Add(3).Text = IIf(MainForm.RSS!Area & "" = "", "", MainForm.RSS!Area)
                        .Items.Item(R).SubItems.Add(4).Text = IIf(MainForm.RSS!City & "" = "", "", MainForm.RSS!City)
                        .Items.Item(R).SubItems.Add(5).Text = IIf(MainForm.RSS!CusCode & "" = "", "", MainForm.RSS!CusCode)
                        .Items.Item(R).SubItems.Add(6).Text = IIf(MainForm.RSS!Seal & "" = "", "", MainForm.RSS!Seal)
                        ' After the increment, R equals the number of rows read so far, and the
                        ' ladder below maps that count to a letter.
                        R = R + 1
                        ' Row 1 gets "A" and row 24 gets "X". Rows from 25 onward get no letter,
                        ' so LstAlpha stays aligned with cusflx only for the first 24 rows.
                        If R = 1 Then
                            LstAlpha.Items.Add("A")
                        ElseIf R = 2 Then
                            LstAlpha.Items.Add("B")
                        ElseIf R = 3 Then
                            LstAlpha.Items.Add("C")
                        ElseIf R = 4 Then
                            LstAlpha.Items.Add("D")
                        ElseIf R = 5 Then
                            LstAlpha.Items.Add("E")
                        ElseIf R = 6 Then
                            LstAlpha.Items.Add("F")
                        ElseIf R = 7 Then
                            LstAlpha.Items.Add("G")
                        ElseIf R = 8 Then
                            LstAlpha.Items.Add("H")
                        ElseIf R = 9 Then
                            LstAlpha.Items.Add("I")
                        ElseIf R = 10 Then
                            LstAlpha.Items.Add("J")
                        ElseIf R = 11 Then
                            LstAlpha.Items.Add("K")
                        ElseIf R = 12 Then
                            LstAlpha.Items.Add("L")
                        ElseIf R = 13 Then
                            LstAlpha.Items.Add("M")
                        ElseIf R = 14 Then
                            LstAlpha.Items.Add("N")
                        ElseIf R = 15 Then
                            LstAlpha.Items.Add("O")
                        ElseIf R = 16 Then
                            LstAlpha.Items.Add("P")
                        ElseIf R = 17 Then
                            LstAlpha.Items.Add("Q")
                        ElseIf R = 18 Then
                            LstAlpha.Items.Add("R")
                        ElseIf R = 19 Then
                            LstAlpha.Items.Add("S")
                        ElseIf R = 20 Then
                            LstAlpha.Items.Add("T")
                        ElseIf R = 21 Then
                            LstAlpha.Items.Add("U")
                        ElseIf R = 22 Then
                            LstAlpha.Items.Add("V")
                        ElseIf R = 23 Then
                            LstAlpha.Items.Add("W")
                        ElseIf R = 24 Then
                            LstAlpha.Items.Add("X")
                        End If
                    End While
                End If
            End With
        End If
    End Sub

    Private Sub LstBranch_Enter(sender As Object, e As EventArgs) Handles LstBranch.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
