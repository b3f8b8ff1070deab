' Loads bank accounts for one party, or for every party, into the MsfBankDetails grid, and lets
' the user edit that grid from the keyboard. FillBankDetails builds the query from the two check
' boxes and reads it through conset. It writes a yellow, merged heading row each time the customer
' name changes, then one row per account. The key handler removes the current row, appends a blank
' row, or moves focus onward.
Imports System.Data.SqlClient
Partial Public Class FrmAcMaster
    Inherits System.Windows.Forms.Form


    Private Sub FillBankDetails()
        Dim SSQL As String = ""
        ' Rows flagged de = 'Y' are always excluded. The customer name comes from the main
        ' database's Customer table, using the first match for each code.
        SSQL = "Select (select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) CusName,* from LinkAcBankDetails D where isnull(de,'')<>'Y' "
        If ChkAllParty.Checked = False Then
            SSQL = SSQL & " and CusCode=" & Ecuscode & ""
        End If
        If ChkWOActive.Checked = False Then
            SSQL = SSQL & " and isNull(Active,'')<>'N' "
        End If
        ' Sorting by CusName first keeps each party's accounts together, which the heading-row
        ' logic below depends on. Within a party, the most recently updated rows come first.
        SSQL = SSQL & " Order by CusName,Updated Desc, UpTime Desc, Rno Desc"

        Dim i As Integer
        Dim tempcusname As String
        Dim oRS As SqlDataReader
        Dim Mystyle As C1.Win.C1FlexGrid.CellStyle = Nothing


        oRS = conset.SKDATA(SSQL, conset.MainCon)

        With Me.MsfBankDetails
            Mystyle = .Styles.Add("Yellow")
            Mystyle.BackColor = System.Drawing.Color.Yellow
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 5

            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "BankName"
            .Cols(0).Width = 125
            .Item(.Row, 1) = "A/C Number"
            .Cols(1).Width = 100
            .Item(.Row, 2) = "IFSC CODE"
            .Cols(2).Width = 100
            .Item(.Row, 3) = "Active"
            .Cols(3).Width = 40
            .Cols(4).Visible = False


            ' Starts with a value unlikely to match a real name, so the first record opens a
            ' heading row.
            tempcusname = "xxxxxxxxxxxxxxxx"

            Do While oRS.Read
                If Trim(tempcusname) <> Trim(oRS!CusName & "") Then

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    .Item(.Row, 0) = Trim(oRS!CusName & "")

                    ' The name fills every column so the custom merge below can join the cells
                    ' into one centred caption.
                    .Item(.Row, 1) = Trim(oRS!CusName & "")
                    .Item(.Row, 2) = Trim(oRS!CusName & "")
                    .Item(.Row, 3) = Trim(oRS!CusName & "")
                    ' Column 4 marks the party's heading row, so Save does not take it for a bank account.
                    .Item(.Row, 4) = Trim(oRS!CusName & "")
                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Custom
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    tempcusname = Trim(oRS!CusName & "")

                    For i = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, i, Mystyle)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                .Item(.Row, 0) = Trim(oRS!BankName & "")
                .Item(.Row, 1) = Trim(oRS!BankAcNo & "")
                .Item(.Row, 2) = Trim(oRS!IFSCCODE & "")
                .Item(.Row, 3) = Trim(oRS!Active & "")
                ' Account rows leave column 4 empty, which sets them apart from heading rows.
                .Item(.Row, 4) = ""
            Loop
        End With
        oRS.Close()
    End Sub



    Private Sub MsfBankDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfBankDetails.KeyDown
        If e.KeyCode = Keys.Escape Then
            TxtDealerSeal.Focus()
        ElseIf e.KeyCode = Keys.Delete Then
            ' Removes the current row, whether it is an account row or a party heading.
            Me.MsfBankDetails.Rows.Remove(Me.MsfBankDetails.Row)
        ElseIf e.KeyCode = Keys.F3 Then
            With Me.MsfBankDetails
                ' F3 appends a blank row and places the cursor in its first column, ready for a
                ' new account.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 0
                .Focus()
            End With
        End If
    End Sub


End Class
