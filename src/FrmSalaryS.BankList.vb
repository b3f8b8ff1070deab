' Builds a bank transfer list of staff salary amounts in the MsfReport1 grid for the chosen pay
' period, optionally narrowed to one staff member or one branch. One SQL string unions per-staff
' bank rows with one total row per branch. The grid is filled from a forward-only reader. For four
' company codes the grid is first laid out as a cheque covering letter: a "for Rs." line is left
' blank, its row index is kept in r1, and once every reader row has been read it is filled with
' the running total f. Otherwise the bare table is auto-sized.
Imports System.Data.SqlClient
Partial Public Class FrmSalaryS
    Inherits System.Windows.Forms.Form


#Region "Bank-Click"
    Private Sub cmdBank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBank.Click
        Dim rsstaff As SqlDataReader
        Dim f As Double

        Dim styYellow As C1.Win.C1FlexGrid.CellStyle

        Dim style As C1.Win.C1FlexGrid.CellStyle
        Dim bborder As C1.Win.C1FlexGrid.CellStyle
        Dim r As String
        Dim i As Integer
        Dim bfont As Font
        Dim ch As String
        Dim chk As Date
        Dim r1 As Integer

        ' Sets the form-level report type flags and shows MsfReport1 in place of the other two
        ' grids before the grid is rebuilt.
        StrType = "ESIPF"
        MsfReport1.Visible = True
        Msf.Visible = False
        MsfReport.Visible = False
        StrPType = "BANK"
        'Condition Staff Wise
        r = "Select (Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,Branch,(Select Top 1 BankName from Customer where CusCode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) Branc,(Select Top 1 BankAcNo from Customer where CusCode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) BankAcNo,(Select Top 1 IFSCCode from Customer where CusCode=(select top 1 CusCode from Operator where Oper_Code=D.Oper_Code)) IFSCCode,(select top 1 OperName from Operator where Oper_Code=D.Oper_Code) Name,"
        r = r + "CusCode,BANK,'C' CrDr,1 Sno from staffESIPF d "
        ' Keeps only rows not marked de='Y' whose FrDate and ToDate equal the picked dates
        ' (formatted dd/MMM/yyyy), whose Bank is positive, and whose Oper_Code is in non-deleted
        ' SalaryMaster rows or in the two constants added by the inner unions.
        r = r + "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Oper_Code,0) in(select oper_code from SalaryMaster where isnull(de,'')<>'Y' union Select top 1 243.10000 Oper_Code from SalaryMaster  union Select top  1 244.10000 Oper_Code from SalaryMaster) and isnull(Bank,0)>0 "
        ' Combo text carries its code after a backtick. For "Name`12", Mid takes "12", Val gives
        ' 12 and the filter is added. Text with no backtick gives InStr 0, so the whole text is
        ' passed to Val, which usually yields 0, and then no filter is added.
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            r = r + " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        End If

        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            r = r + " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        End If

        ' Total part of the union: one row per branch with Name 'TOTAL', CrDr 'D' and Sno 999. It
        ' repeats the same filters so the sum matches the detail rows.
        r = r + " union all Select (Select top 1 Branch from Branch where branchcode=D.Branch) BranchName,Branch,'' Branc,'' BankAcNo,Null IFSCCode,'TOTAL' Name,"
        r = r + "0 CusCode,sum(BANK) BANK,'D' CrDr,999 Sno from staffESIPF d "
        r = r + "where ISNULL(de,'')<>'Y' and FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Oper_Code,0) in(select oper_code from SalaryMaster where isnull(de,'')<>'Y' union Select top  1 243.10000 Oper_Code from SalaryMaster  union Select top  1 244.10000 Oper_Code from SalaryMaster) and isnull(Bank,0)>0 "
        If Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1)) > 0 Then
            r = r + " and isnull(Oper_Code,0)=" & Val(Mid(Trim(cboStaff.Text), InStr(Trim(cboStaff.Text), "`") + 1))
        End If

        If Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1)) > 0 Then
            r = r + " and isnull(D.Branch,0)=" & Val(Mid(Trim(CboBranch.Text), InStr(Trim(CboBranch.Text), "`") + 1))
        End If


        ' GROUP BY applies only to the total select. ORDER BY sorts the whole union, so each
        ' branch's staff (Sno 1) come first, by name, and its 999 total row follows.
        r = r + " group by branch Order by Branch,Sno,Name"

        ' rsstaff is read once in the loop below and closed after it.
        rsstaff = SKDATA(r, MainCon)
        r1 = 0
        f = 0
        bfont = New Font("Times New Roman", 16, FontStyle.Bold)

        With MsfReport1
            'border
            bborder = Nothing
            bborder = .Styles.Add("BorderCell")
            bborder.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Fillet
            'Font Bold
            style = Nothing
            style = .Styles.Add("FontBold")
            style.Font = bfont

            ' Clears the grid down to one row of 8 columns with no fixed columns, so the column
            ' headings are written as an ordinary row.
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 8
            .Cols.Fixed = 0

            .Row = .Rows.Count - 1

            ' Letter layout, used only for these four company codes. The cheque number comes from
            ' an input box and the cheque date from FrmMsgBox, which returns it in MsgReturn.
            If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Then
                ch = Trim(InputBox("Enter then Cheque No", ""))
                MsgReturn = ""
                MsgMessage = "Enter the Cheque Date"
                MsgTitle = "M.Raman"
                MsgShow = "5"
                FrmMsgBox.DtpFrDate.Value = Now.ToString("dd/MMM/yyyy")
                FrmMsgBox.ShowDialog()
                ' An empty reply from the dialog falls back to today's date.
                If Trim(MsgReturn) = "" Then
                    chk = Now.ToString("dd/MMM/yyyy")
                Else
                    chk = MsgReturn
                End If
                .Cols.Item(0).Width = 90
                .Cols.Item(2).Width = 200
                .Cols.Item(3).Width = 150
                .Cols.Item(4).Width = 300
                .Cols.Item(5).Width = 200
                .Rows.Count = 0
                .Rows.Count = 1
                .Row = .Rows.Count - 1
                ' The same date text goes into columns 3 and 4 so that free merging joins them
                ' into one right-aligned cell.
                .Item(.Row, 3) = Format(chk, "dd") & " " & MonthName(Val(Format(chk, "MM"))) & " " & Format(chk, "yyyy")
                .Item(.Row, 4) = Format(chk, "dd") & " " & MonthName(Val(Format(chk, "MM"))) & " " & Format(chk, "yyyy")
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.FixedOnly
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                .Rows(.Row).AllowMerging = True
                .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "TO"


                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 2) = "The Manager,"
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 2) = "HDFC Bank Ltd.,"
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 2) = "Car Street Branch"
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 2) = "Salem."
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Dear Sir,"
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                ' The sentence is repeated in columns 1–4 because merging only spans neighbouring
                ' cells that hold identical text; that is how one line of text stretches across
                ' the letter.
                .Item(.Row, 1) = "     We enclosed herewith a Cheque bearing No. " + ch + " Dated : " + Format(chk, "dd-MM-yyyy")
                .Item(.Row, 2) = "     We enclosed herewith a Cheque bearing No. " + ch + " Dated : " + Format(chk, "dd-MM-yyyy")
                .Item(.Row, 3) = "     We enclosed herewith a Cheque bearing No. " + ch + " Dated : " + Format(chk, "dd-MM-yyyy")
                .Item(.Row, 4) = "     We enclosed herewith a Cheque bearing No. " + ch + " Dated : " + Format(chk, "dd-MM-yyyy")
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                .Rows(.Row).AllowMerging = True
                .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                .Item(.Row, 1) = "for Rs."
                .Item(.Row, 2) = "for Rs."
                .Item(.Row, 3) = "for Rs."
                .Item(.Row, 4) = "for Rs."
                ' Remembers the "for Rs." row; the amount is unknown until the reader loop has
                ' summed the branch totals.
                r1 = .Row
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                .Rows(.Row).AllowMerging = True
                .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                ' Adding three rows leaves two blank lines before the next sentence.
                .Rows.Count = .Rows.Count + 3
                .Row = .Rows.Count - 1

                .Item(.Row, 1) = "     Kindly Credit the above amount to the Staff Members as the below list."
                .Item(.Row, 2) = "     Kindly Credit the above amount to the Staff Members as the below list."
                .Item(.Row, 3) = "     Kindly Credit the above amount to the Staff Members as the below list."
                .Item(.Row, 4) = "     Kindly Credit the above amount to the Staff Members as the below list."
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                .Rows(.Row).AllowMerging = True
                .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Rows.Count = .Rows.Count + 2
                .Row = .Rows.Count - 1
                ' The period title fills all 8 columns in the bold 16pt font, so the whole row
                ' merges into one centred heading.
                For i = 0 To .Cols.Count - 1
                    .Item(.Row, i) = UCase("STAFF SALARY - " & MonthName(Val(Format(DtpFrDate.Value, "MM"))) & " " & Format(DtpFrDate.Value, "yyyy"))
                    .SetCellStyle(.Row, i, style)
                Next
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                .Rows(.Row).AllowMerging = True
                .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                ' The bordered row made here becomes the row that receives the column headings
                ' below. Without the letter layout those headings go into row 0.
                .Rows.Count = .Rows.Count + 2
                .Row = .Rows.Count - 1
                For i = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, i, bborder)
                Next
            End If
            .Item(.Row, 0) = "SL.NO"
            .Cols.Item(0).Width = 90
            .Item(.Row, 1) = "Branch"
            .Item(.Row, 2) = "Account Number"
            .Item(.Row, 3) = "IFSC Code"
            .Item(.Row, 4) = "Name"
            .Item(.Row, 5) = "Amount"
            .Item(.Row, 6) = "C/D"
            .Item(.Row, 7) = "Description"
            ' The letter shows only serial number, account, IFSC, name and amount; the Branch, C/D
            ' and Description columns are hidden.
            If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Then
                .Cols.Item(1).Visible = False
                .Cols.Item(6).Visible = False
                .Cols.Item(7).Visible = False
            End If
            ' i serves as the serial-number counter for the data rows.
            i = 0

            ' Each reader row adds one grid row and writes to it; some cases below add a second
            ' row.
            While rsstaff.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' For branch 1 or 7 with Sno 0, the branch name and month fill every column as a
                ' merged heading. Numbering then restarts at 1 on a new row.
                If Val(rsstaff.Item("Branch") & "") = 1 And Val(rsstaff.Item("Sno") & "") = 0 Then
                    .Item(.Row, 0) = Trim(rsstaff.Item("BranchName") & "") + " SALARY FOR THE MONTH " & Format(DtpToDate.Value, "MMM") & "-" & Format(DtpToDate.Value, "yyyy")
                    .Item(.Row, 1) = .Item(.Row, 0)
                    .Item(.Row, 2) = .Item(.Row, 0)
                    .Item(.Row, 3) = .Item(.Row, 0)
                    .Item(.Row, 4) = .Item(.Row, 0)
                    .Item(.Row, 5) = .Item(.Row, 0)
                    .Item(.Row, 6) = .Item(.Row, 0)
                    .Item(.Row, 7) = .Item(.Row, 0)
                    i = 1
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = i
                ElseIf Val(rsstaff.Item("Branch") & "") = 7 And Val(rsstaff.Item("Sno") & "") = 0 Then
                    .Item(.Row, 0) = Trim(rsstaff.Item("BranchName") & "") + " SALARY FOR THE MONTH " & Format(DtpToDate.Value, "MMM") & "-" & Format(DtpToDate.Value, "yyyy")
                    .Item(.Row, 1) = .Item(.Row, 0)
                    .Item(.Row, 2) = .Item(.Row, 0)
                    .Item(.Row, 3) = .Item(.Row, 0)
                    .Item(.Row, 4) = .Item(.Row, 0)
                    .Item(.Row, 5) = .Item(.Row, 0)
                    .Item(.Row, 6) = .Item(.Row, 0)
                    .Item(.Row, 7) = .Item(.Row, 0)
                    i = 1
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = i
                ElseIf Val(rsstaff.Item("Sno") & "") = 999 Then
                    .Item(.Row, 1) = Trim(rsstaff.Item("Branc") & "")
                    .Item(.Row, 2) = Trim(rsstaff.Item("BankAcNo") & "")
                    .Item(.Row, 3) = Trim(rsstaff.Item("IFSCCode") & "")
                    f = f + Val(rsstaff.Item("Bank") & "")
                Else
                    ' Staff rows get the next serial number after the previous staff row.
                    i = i + 1
                    .Item(.Row, 0) = i
                    .Item(.Row, 1) = Trim(rsstaff.Item("Branc") & "")
                    .Item(.Row, 2) = Trim(rsstaff.Item("BankAcNo") & "")
                    .Item(.Row, 3) = Trim(rsstaff.Item("IFSCCode") & "")
                End If
                ' Columns written for every row type. Amounts use two decimals, so 12500 shows as
                ' "12500.00". The description joins "SAL.", the month abbreviation, an apostrophe
                ' and the year.
                .Item(.Row, 4) = Trim(rsstaff.Item("Name") & "")
                .Item(.Row, 5) = Format(Val(rsstaff.Item("Bank") & ""), "0.00")
                .Item(.Row, 6) = Trim(rsstaff.Item("CrDr") & "")
                .Item(.Row, 7) = "SAL." & Format(DtpToDate.Value, "MMM") & "'" & Format(DtpToDate.Value, "yyyy")
            End While
            rsstaff.Close()

            .Refresh()

            styYellow = Nothing
            styYellow = .Styles.Add("Yellow")
            styYellow.BackColor = Color.Yellow
            ' .Row still points at the last row written, so the border style goes on that final
            ' row.
            For i = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, i, bborder)
            Next

            ' Letter layout only: adds the closing lines, with a blank row before "Thanking you",
            ' then a right-aligned "Yours faithfully" merged over columns 3 and 4.
            If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Then
                .Rows.Count = .Rows.Count + 2
                .Row = .Rows.Count - 1
                .Item(.Row, 2) = "Thanking you"

                .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                .Rows.Count = .Rows.Count + 1

                .Row = .Rows.Count - 1

                .Item(.Row, 3) = "Yours faithfully"
                .Item(.Row, 4) = "Yours faithfully"

                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                .Rows(.Row).AllowMerging = True
                .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            End If
            ' Goes back to the remembered row r1 and writes the grand total f into columns 1–4, so
            ' they merge as one line.
            If UCase(Trim(compcode)) = "SRR34" Or UCase(Trim(compcode)) = "SRRM0" Or UCase(Trim(compcode)) = "SRRD2" Or UCase(Trim(compcode)) = "SRR50" Then
                .Row = r1

                .Item(.Row, 1) = "for Rs. " + Format(f, "0.00")
                .Item(.Row, 2) = "for Rs. " + Format(f, "0.00")
                .Item(.Row, 3) = "for Rs. " + Format(f, "0.00")
                .Item(.Row, 4) = "for Rs. " + Format(f, "0.00")
                r1 = .Row
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                .Rows(.Row).AllowMerging = True
                .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            Else
                ' Without the letter layout, columns are sized to fit their contents.
                .AutoSizeCols()
            End If

            .Focus()

        End With
    End Sub

#End Region

End Class
