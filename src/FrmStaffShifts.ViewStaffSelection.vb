' When a staff entry is picked in CboStaff1, the handler takes the numeric code after the backtick
' in its text and exits unless that code is non-zero and an Operator row matches it. If the
' operator's linked SalaryMaster row is fixed, active and not marked deleted, the shift combo is
' preset to shift code 6. The linked Customer's name and non-blank address and contact fields then
' fill LstAdd. For any company code other than SRR34, the date picker takes the database server's
' current date and time. All queries share MainCon, which is closed before each reopen.
Imports System.Data.SqlClient

Partial Public Class FrmStaffShifts
    Inherits System.Windows.Forms.Form

    Private Sub CboStaff1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboStaff1.SelectedIndexChanged
        Dim SS As SqlDataReader
        Dim Address As String
        Dim Addr1 As ListView

        ' Example: "Cashier `12" has its backtick at position 9, Mid from 10 gives "12" and Val
        ' gives 12. Text with no backtick makes InStr return 0, so Mid takes the whole text and
        ' Val yields 0, which equals Nothing and exits.
        If Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) = Nothing Then Exit Sub

        MainForm.StrSql = New SqlCommand("select * from Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) & "", MainCon)
        ' Open throws on a connection that is already open, so any earlier state on the shared
        ' connection is closed first.
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        ' With no matching operator the handler stops here, leaving the shift and address list as
        ' they were.
        If MainForm.RSS.Read = False Then Exit Sub
        ' Null de and Active pass the filter, but Fixed must be exactly 'Y'. The subquery uses
        ' only one Cuscode if several operator rows match.
        SS = SKDATA("select * from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) & ") and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' and isnull(Fixed,'')='Y' ", MainCon)
        If SS.Read = True Then
            SS.Close()
            CboShift = FillComboBox1(CboShift, "Select ShiftName Name,ShiftCode Code from Shifts where shiftcode=6 Order by ShiftCode", MainCon, "", 1)
            ' A query with no rows leaves the combo empty, and Items(0) would then be out of
            ' range.
            If CboShift.Items.Count > 0 Then
                CboShift.Text = CboShift.Items(0)
            End If
        Else
            SS.Close()
        End If
        MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) & ") ", MainCon)
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        Addr1 = LstAdd
        Addr1.Items.Clear()
        ' Items.Clear keeps the columns, while Clear also removes them, so the previous header is
        ' dropped.
        Addr1.Clear()
        R = 0
        While MainForm.RSS.Read

            ' Clearing inside the loop means only the last customer row read stays in the list.
            Addr1.Clear()
            ' Appending "" turns a DBNull into an empty string, so null columns test as blank here
            ' and in each field below.
            Addr1.Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)

            Address = ""
            Address = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
            If Trim(Address) <> "" Then
                Addr1.Items.Add(Trim(Address))
            End If

            Address = ""
            Address = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
            If Trim(Address) <> "" Then
                Addr1.Items.Add(Trim(Address))
            End If

            Address = ""
            Address = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
            If Trim(Address) <> "" Then
                Addr1.Items.Add(Trim(Address))
            End If

            Address = ""
            Address = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
            If Trim(Address) <> "" Then
                Addr1.Items.Add(Trim(Address))
            End If

            Address = ""
            Address = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
            If Trim(Address) <> "" Then
                Addr1.Items.Add(Trim(Address))
            End If

            Address = ""
            Address = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
            If Trim(Address) <> "" Then
                Addr1.Items.Add(Trim(Address))
            End If

            Address = ""
            Address = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
            If Trim(Address) <> "" Then
                Addr1.Items.Add(Trim(Address))
            End If

            Address = ""
            ' City and pincode share one line, three spaces apart. Trim drops the gap when one is
            ' blank, e.g. a blank city with pincode 600001 gives "600001", and both blank gives ""
            ' and adds nothing.
            Address = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
            If Trim(Address) <> "" Then
                Addr1.Items.Add(Trim(Address))
            End If

            Address = ""
            Address = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
            If Trim(Address) <> "" Then
                Addr1.Items.Add(Trim(Address))
            End If

            Address = ""
            Address = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
            If Trim(Address) <> "" Then
                Addr1.Items.Add(Trim(Address))
            End If

            Address = ""
            Address = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo"))
            If Trim(Address) <> "" Then
                Addr1.Items.Add(Trim(Address))
            End If

            Address = ""
            Address = IIf(MainForm.RSS("TinNo") & "" = "", "", MainForm.RSS("TinNo"))
            If Trim(Address) <> "" Then
                Addr1.Items.Add(Trim(Address))
            End If

            R = R + 1
        End While
        ' Only the local reference is released; LstAdd keeps its columns and items.
        Addr1 = Nothing

        If UCase(Trim(compcode)) <> "SRR34" Then
            SS = SKDATA("select getdate() Dates from Code", MainCon)
            If SS.Read = True Then
                ' The server clock is used, not the client's.
                DtpDate.Value = Format(SS("Dates"), "dd/MMM/yyyy hh:mm tt")
            End If
            SS.Close()
        End If


    End Sub

    Private Sub cmdBulkAttnd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cmdBulkAttnd.KeyDown

    End Sub

    Private Sub MsfBulk_Click(sender As Object, e As System.EventArgs) Handles MsfBulk.Click
        ' Clicking switches the grid to whole-row selection and moves the current column to 3.
        MsfBulk.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        MsfBulk.Col = 3
    End Sub
End Class
