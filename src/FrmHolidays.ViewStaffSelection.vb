' Loads a staff member's details into the holidays form when one is picked from CboStaff1. The
' operator code is parsed from the combo text and used to look up the Operator row, then the
' SalaryMaster and Customer rows linked through that operator's Cuscode. The results may restrict
' CboType, fill LstAdd with the address lines and reset DtpDate to the server time. The queries
' run through the shared MainForm.StrSql/MainForm.RSS objects and the conset helpers on
' conset.MainCon.
Imports System.Data.SqlClient
Partial Public Class FrmHolidays
    Inherits System.Windows.Forms.Form

    Private Sub CboStaff1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStaff1.SelectedIndexChanged
        ' The code is the number after the backtick: "Ravi `12" gives " 12", then 12. Without a
        ' backtick InStr returns 0, so Mid reads the whole text, Val usually yields 0, and nothing
        ' is loaded.
        If Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) = 0 Then Exit Sub
        '<=================== View the selected Staff particulars ======================>
        MainForm.StrSql = New SqlClient.SqlCommand("select * from Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))), conset.MainCon)
        ' A nonzero State means the shared connection is still open from an earlier call, so it is
        ' closed before reopening.
        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        ' If no Operator row matches, the method stops here, and the type, address and date
        ' controls keep their previous values.
        If MainForm.RSS.Read = False Then Exit Sub
        ' Finds a fixed, active, non-deleted salary record for the operator's Cuscode.
        Dim RDR As SqlClient.SqlDataReader = conset.SKDATA("select * from SalaryMaster where Cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) & ") and isnull(de,'')<>'Y' and isnull(Active,'')<>'N' and isnull(Fixed,'')='Y' ", conset.MainCon)
        If RDR.Read = True Then
            RDR.Close()
            ' For such staff CboType is refilled with only the shift whose code is 6, and that
            ' entry is selected.
            CboType = conset.FillComboBox1(CboType, "Select ShiftName Name,ShiftCode Code from Shifts where shiftcode=6 Order by ShiftCode", conset.MainCon, "", 1)
            If CboType.Items.Count > 0 Then
                CboType.Text = CboType.Items(0)
            End If
        Else
            RDR.Close()
        End If
        ' Reads the Customer row sharing the operator's Cuscode, to show its name and address.
        MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=(select top 1 Cuscode From Operator where Oper_Code=" & Val(Trim(Mid(CboStaff1.Text, InStr(Trim(CboStaff1.Text), "`") + 1))) & ") ", conset.MainCon)
        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        With LstAdd
            .Items.Clear()
            .Clear()
            R = 0
            While MainForm.RSS.Read
                ' Clearing inside the loop removes earlier columns and items, so only the last
                ' matching row stays visible.
                .Clear()
                ' The customer name becomes the single 500-pixel column header.
                .Columns.Add(IIf(MainForm.RSS.Item("cusname") & "" = "", "", MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)
                Dim STRAD As String = ""
                STRAD = IIf(MainForm.RSS.Item("sof") & "" = "", "", MainForm.RSS.Item("sof"))
                If Trim(STRAD) <> "" Then .Items.Add(Trim(STRAD))
                STRAD = ""
                STRAD = IIf(MainForm.RSS.Item("cof") & "" = "", "", MainForm.RSS.Item("cof"))
                If Trim(STRAD) <> "" Then .Items.Add(Trim(STRAD))
                STRAD = ""
                STRAD = IIf(MainForm.RSS.Item("doorno") & "" = "", "", MainForm.RSS.Item("doorno"))
                If Trim(STRAD) <> "" Then .Items.Add(Trim(STRAD))
                STRAD = ""
                STRAD = IIf(MainForm.RSS.Item("add1") & "" = "", "", MainForm.RSS.Item("add1"))
                If Trim(STRAD) <> "" Then .Items.Add(Trim(STRAD))
                STRAD = ""
                STRAD = IIf(MainForm.RSS.Item("add2") & "" = "", "", MainForm.RSS.Item("add2"))
                If Trim(STRAD) <> "" Then .Items.Add(Trim(STRAD))
                STRAD = ""
                STRAD = IIf(MainForm.RSS.Item("add3") & "" = "", "", MainForm.RSS.Item("add3"))
                If Trim(STRAD) <> "" Then .Items.Add(Trim(STRAD))
                STRAD = ""
                STRAD = IIf(MainForm.RSS.Item("area") & "" = "", "", MainForm.RSS.Item("area"))
                If Trim(STRAD) <> "" Then .Items.Add(Trim(STRAD))
                STRAD = ""
                ' City and pincode share one line, three spaces apart; if both are empty, Trim
                ' leaves "" and the line is skipped.
                STRAD = IIf(MainForm.RSS.Item("city") & "" = "", "", MainForm.RSS.Item("city")) _
                        & "   " & IIf(MainForm.RSS.Item("pincode") & "" = "", "", MainForm.RSS.Item("pincode"))
                If Trim(STRAD) <> "" Then .Items.Add(Trim(STRAD))
                STRAD = ""
                STRAD = IIf(MainForm.RSS.Item("phone") & "" = "", "", MainForm.RSS.Item("phone"))
                If Trim(STRAD) <> "" Then .Items.Add(Trim(STRAD))
                STRAD = ""
                STRAD = IIf(MainForm.RSS.Item("cell") & "" = "", "", MainForm.RSS.Item("cell"))
                If Trim(STRAD) <> "" Then .Items.Add(Trim(STRAD))
                STRAD = ""
                STRAD = IIf(MainForm.RSS.Item("PanNo") & "" = "", "", MainForm.RSS.Item("PanNo"))
                If Trim(STRAD) <> "" Then .Items.Add(Trim(STRAD))
                STRAD = ""
                STRAD = IIf(MainForm.RSS.Item("TinNo") & "" = "", "", MainForm.RSS.Item("TinNo"))
                If Trim(STRAD) <> "" Then .Items.Add(Trim(STRAD))
                ' R counts the customer rows read.
                R += 1
            End While
        End With
        ' For every company code except SRR34, the date picker is reset to the database server's
        ' current time.
        If UCase(Trim(conset.compcode)) <> "SRR34" Then
            Dim SqlDT As SqlClient.SqlDataReader
            SqlDT = conset.SKDATA("select getdate() Dates from Code", conset.MainCon)
            If SqlDT.Read = True Then
                ' Formatting to "dd/MMM/yyyy hh:mm tt" and parsing back drops the seconds.
                DtpDate.Value = CDate(Format(SqlDT.Item("Dates"), "dd/MMM/yyyy hh:mm tt"))
            End If
        End If
    End Sub

    Private Sub cmdBulkAttnd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmdBulkAttnd.KeyDown
    End Sub

    Private Sub MsfBulk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfBulk.Click
        With MsfBulk
            ' A click on the bulk grid selects the whole row and moves the current column to 3.
            .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
            .Col = 3
        End With
    End Sub
End Class
