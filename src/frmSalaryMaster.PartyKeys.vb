' Handles Enter in the party combo box by reading a numeric customer code from the text after a
' backtick, looking that customer up in the Customer table, and showing the name and nonblank
' address and contact fields in the LstAdd list view. The command and reader live on MainForm and
' are shared with other code, so the reader is closed once the rows are read. Save runs only after
' a customer row has been found.
Imports System.Data.SqlClient
Partial Public Class frmSalaryMaster
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is whatever follows the first backtick, so "Kumar`15" gives InStr 6, Mid
            ' from 7 gives "15" and Val gives 15. With no backtick InStr returns 0, Mid takes the
            ' whole text, and Val of text starting with letters is 0, so it is rejected here.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
            Else
                Dim cuscode As Double
                cuscode = 1
                MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " ", conset.MainCon)
                ' A nonzero State such as Open counts as True, so an open connection is closed
                ' before Open is called again.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                With LstAdd
                    .Items.Clear()
                    ' Clear drops both the columns and the items, leaving an empty view for the
                    ' name header added below.
                    .Clear()
                    R = 0
                    While MainForm.RSS.Read
                        ' Clearing on every row means only the last row read stays shown when
                        ' several customers share the code.
                        .Clear()
                        .Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)
                        Dim X1 As String = ""
                        ' Appending "" turns DBNull into an empty string, and a field becomes a
                        ' line only when its trimmed value is nonblank.
                        X1 = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof")) : If Trim(X1) <> "" Then .Items.Add(Trim(X1))
                        X1 = "" : X1 = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof")) : If Trim(X1) <> "" Then .Items.Add(Trim(X1))
                        X1 = "" : X1 = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno")) : If Trim(X1) <> "" Then .Items.Add(Trim(X1))
                        X1 = "" : X1 = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1")) : If Trim(X1) <> "" Then .Items.Add(Trim(X1))
                        X1 = "" : X1 = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2")) : If Trim(X1) <> "" Then .Items.Add(Trim(X1))
                        X1 = "" : X1 = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3")) : If Trim(X1) <> "" Then .Items.Add(Trim(X1))
                        X1 = "" : X1 = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area")) : If Trim(X1) <> "" Then .Items.Add(Trim(X1))
                        ' City and pincode share one line with three spaces between them; when
                        ' both are empty, Trim leaves "" and no line is added.
                        X1 = "" : X1 = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode")) : If Trim(X1) <> "" Then .Items.Add(Trim(X1))
                        X1 = "" : X1 = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone")) : If Trim(X1) <> "" Then .Items.Add(Trim(X1))
                        X1 = "" : X1 = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell")) : If Trim(X1) <> "" Then .Items.Add(Trim(X1))
                        X1 = "" : X1 = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo")) : If Trim(X1) <> "" Then .Items.Add(Trim(X1))
                        X1 = "" : X1 = IIf(MainForm.RSS("TinNo") & "" = "", "", MainForm.RSS("TinNo")) : If Trim(X1) <> "" Then .Items.Add(Trim(X1))
                        ' R is reset to 0 before the loop and counts the rows read, which the
                        ' check below depends on.
                        R = R + 1
                    End While
                    MainForm.RSS.Close()
                    ' No matching row means the code was numeric but unknown, so the method
                    ' returns before Save.
                    If R = 0 Then
                        MsgBox("Party Name Invalid")
                        Exit Sub
                    End If
                End With
                Save()
            End If
        ElseIf e.KeyCode = Keys.Escape And LstAdd.Items.Count > 0 Then

        ElseIf e.KeyCode = Keys.F1 Then

        End If
    End Sub
End Class
