' Fills the staff permission form when a staff entry is picked from CboStaff1. The operator code
' after the backtick in the entry's text drives three lookups on the shared MainCon connection. A
' matching fixed salary record limits CboType to one shift, the operator's customer record fills
' LstAdd with address lines, and DtpDate takes the database server's current time. A grid click
' handler also switches MsfBulk to whole-row selection.
Imports System.Data.SqlClient
Partial Public Class FrmStaffPermission
    Inherits System.Windows.Forms.Form

    Private Sub CboStaff1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStaff1.SelectedIndexChanged
        ' The code is whatever follows the first backtick, read by Val: "Ravi`12" gives InStr 5,
        ' Mid from 6 gives "12", so 12. With no backtick InStr is 0, Mid returns the whole text,
        ' and a name that Val reads as 0 leaves the form unchanged.
        If Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) = 0 Then Exit Sub
        MainForm.StrSql = New SqlClient.SqlCommand("select * from Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))), MainCon)
        ' MainCon is shared, so it is closed if left open by an earlier call before being reopened
        ' for this command.
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        ' Stops here when no operator row has this code, so the salary, address and date steps run
        ' only for a known operator.
        If MainForm.RSS.Read = False Then Exit Sub

        Dim Rst1 As SqlDataReader
        Rst1 = SKDATA("select * from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) & ") and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' and isnull(Fixed,'')='Y' ", MainCon)
        ' Only a non-deleted, non-inactive, fixed salary record restricts CboType to shift code 6
        ' and selects it. Otherwise CboType keeps its current items.
        If Rst1.Read = True Then
            Rst1.Close()
            CboType = FillComboBox1(CboType, "Select ShiftName Name,ShiftCode Code from Shifts where shiftcode=6 Order by ShiftCode", MainCon, "", 1)
            If CboType.Items.Count > 0 Then CboType.Text = CboType.Items.Item(0)
        Else
            Rst1.Close()
        End If

        MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) & ") ", MainCon)
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        With LstAdd
            .Items.Clear() : .Clear()
            R = 0

            While MainForm.RSS.Read
                ' Clear removes both columns and items on each row read, so LstAdd ends up showing
                ' just the last customer row. R counts the rows read.
                .Clear()
                ' The customer name becomes the single column header, and each non-blank field
                ' below becomes one trimmed list line.
                .Columns.Add(IIf(MainForm.RSS.Item("cusname") & "" = "", "", MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)

                Dim Str As String = ""
                Str = IIf(MainForm.RSS.Item("sof") & "" = "", "", MainForm.RSS.Item("sof"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))

                Str = ""
                Str = IIf(MainForm.RSS.Item("cof") & "" = "", "", MainForm.RSS.Item("cof"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))

                Str = ""
                Str = IIf(MainForm.RSS.Item("doorno") & "" = "", "", MainForm.RSS.Item("doorno"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))

                Str = ""
                Str = IIf(MainForm.RSS.Item("add1") & "" = "", "", MainForm.RSS.Item("add1"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))

                Str = ""
                Str = IIf(MainForm.RSS.Item("add2") & "" = "", "", MainForm.RSS.Item("add2"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))

                Str = ""
                Str = IIf(MainForm.RSS.Item("add3") & "" = "", "", MainForm.RSS.Item("add3"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))

                Str = ""
                Str = IIf(MainForm.RSS.Item("area") & "" = "", "", MainForm.RSS.Item("area"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))

                Str = ""
                ' City and pincode share one line separated by three spaces. With a blank city and
                ' pincode "600001", Trim leaves "600001". With both blank, Trim leaves "", so
                ' nothing is added.
                Str = IIf(MainForm.RSS.Item("city") & "" = "", "", MainForm.RSS.Item("city")) & "   " & IIf(MainForm.RSS.Item("pincode") & "" = "", "", MainForm.RSS.Item("pincode"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))

                Str = ""
                Str = IIf(MainForm.RSS.Item("phone") & "" = "", "", MainForm.RSS.Item("phone"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))

                Str = ""
                Str = IIf(MainForm.RSS.Item("cell") & "" = "", "", MainForm.RSS.Item("cell"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))

                Str = ""
                Str = IIf(MainForm.RSS.Item("PanNo") & "" = "", "", MainForm.RSS.Item("PanNo"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))

                Str = ""
                Str = IIf(MainForm.RSS.Item("TinNo") & "" = "", "", MainForm.RSS.Item("TinNo"))
                If Trim(Str) <> "" Then .Items.Add(Trim(Str))

                R = R + 1
            End While
        End With

        ' The check is case- and space-insensitive, so " srr34 " also skips the server time and
        ' leaves DtpDate unchanged.
        If UCase(Trim(compcode)) <> "SRR34" Then
            Dim Rs As SqlDataReader = SKDATA("select getdate() Dates from Code", MainCon)
            If Rs.Read Then
                Me.DtpDate.Value = Format(Rs.Item("Dates"), "dd/MMM/yyyy hh:mm tt")
            End If
            Rs.Close()
        End If
    End Sub

    Private Sub cmdBulkAttnd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmdBulkAttnd.KeyDown

    End Sub


    Private Sub MsfBulk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfBulk.Click
        ' Clicking the grid switches it to whole-row selection and moves the current column to 3.
        MsfBulk.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        MsfBulk.Col = 3
    End Sub
End Class
