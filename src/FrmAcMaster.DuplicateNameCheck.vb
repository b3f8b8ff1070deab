' Handles Enter in the party-name box by checking for a non-deleted customer row with the same
' trimmed name, then moving focus on to the next field. The route depends on
' conset.DublicateCusNameAllow and on ad. When duplicates are allowed, a match only asks for
' confirmation, and only when ad is 1. Otherwise a match stops entry and returns focus to the
' name. Every lookup reuses MainForm's shared command and reader on MainCon. Down and F1 hand
' focus to the cusflx list instead.
Imports System.Data.SqlClient
Partial Public Class FrmAcMaster
    Inherits System.Windows.Forms.Form

    Private Sub TxtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtName.Text) = "" Then
                ' A blank name becomes "%%", fully selected so the next keystroke replaces it, and
                ' the check below then skips the lookup entirely.
                TxtName.Text = "%%" : TxtName.SelectionStart = 0 : TxtName.SelectionLength = Len(TxtName.Text)
            End If
            If Trim(TxtName.Text) <> "" And Trim(TxtName.Text) <> "%%" Then
                If conset.DublicateCusNameAllow = True Then
                    MainForm.rs = New DataTable
                    MainForm.StrSql = New SqlClient.SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode from customer where isnull(de,'')<>'Y' and cusname =@cusname order by cusname", MainCon)
                    MainForm.StrSql.Parameters.AddWithValue("@cusname", Trim(TxtName.Text))
                    ' Closing first lets Open succeed when the shared connection was left open
                    ' by an earlier lookup.
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    ' The select is run here and then again by ExecuteReader, and only the
                    ' reader's result is used.
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    ' Read returns True when at least one matching row exists, which is all the
                    ' check needs, so the reader is closed straight away.
                    Dim dupFound As Boolean = MainForm.RSS.Read
                    MainForm.RSS.Close()
                    ' A match with ad other than 1 falls to the Else branch and proceeds as if the
                    ' name were new.
                    If dupFound = True And ad = 1 Then
                        If MsgBox("Party_Name Already Exists Are You Accept", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            CusFrame.Visible = False : TxtName.Focus()
                        Else
                            CusFrame.Visible = False
                            ' Groups EXPENSES, TRADING and INCOMES force the category to ACCOUNTS,
                            ' set purity to 0 and blank the dealer seal and credit days, then jump
                            ' to ChkITC. Any other group goes on to the Tamil name.
                            If Trim(CboGroup.Text) = "EXPENSES" Or Trim(CboGroup.Text) = "TRADING" Or Trim(CboGroup.Text) = "INCOMES" Then
                                CboCategory.Text = "ACCOUNTS" : TxtPurity.Text = 0 : TxtDealerSeal.Text = "" : TxtCreditDays.Text = "" : ChkITC.Focus()
                            Else
                                TxtTamilName.Focus()
                            End If
                        End If
                    Else
                        CusFrame.Visible = False
                        If Trim(CboGroup.Text) = "EXPENSES" Or Trim(CboGroup.Text) = "TRADING" Or Trim(CboGroup.Text) = "INCOMES" Then
                            CboCategory.Text = "ACCOUNTS" : TxtPurity.Text = 0 : TxtDealerSeal.Text = "" : TxtCreditDays.Text = "" : ChkITC.Focus()
                        Else
                            TxtTamilName.Focus()
                        End If
                    End If

                Else
                    ' Duplicates are not allowed from here on, so a match always blocks the name.
                    ' The two branches differ only in whether some customer codes are left out of
                    ' the search.
                    If ad = 1 Then
                        MainForm.rs = New DataTable
                        MainForm.StrSql = New SqlClient.SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode from customer where isnull(de,'')<>'Y' and cusname =@cusname order by cusname", MainCon)
                        MainForm.StrSql.Parameters.AddWithValue("@cusname", Trim(TxtName.Text))
                        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                        MainForm.StrSql.Connection.Open()
                        MainForm.StrSql.ExecuteNonQuery()
                        MainForm.RSS = MainForm.StrSql.ExecuteReader
                        Dim dupFound As Boolean = MainForm.RSS.Read
                        MainForm.RSS.Close()
                        If dupFound = True Then
                            MsgBox("Party_Name Already Exists")
                            CusFrame.Visible = False
                            TxtName.Focus()
                            ' Leaving here keeps focus on the name box so the user must change the
                            ' name before continuing.
                            Exit Sub
                        Else
                            CusFrame.Visible = False
                            If Trim(CboGroup.Text) = "EXPENSES" Or Trim(CboGroup.Text) = "TRADING" Or Trim(CboGroup.Text) = "INCOMES" Then
                                ' Instead of focusing ChkITC, the current Enter event is passed to
                                ' TxtCreditDays_KeyDown so that handler's Enter logic runs at
                                ' once.
                                CboCategory.Text = "ACCOUNTS" : TxtPurity.Text = 0 : TxtDealerSeal.Text = "" : TxtCreditDays.Text = "" : TxtCreditDays_KeyDown(TxtCreditDays, e)
                            Else
                                TxtTamilName.Focus()
                            End If
                        End If
                    Else
                        MainForm.rs = New DataTable
                        ' Rows whose Cuscode is in the Ecuscode list are left out, so a name held
                        ' only by those codes is not reported. Ecuscode is pasted into the SQL
                        ' text as-is, so it must already be a valid comma-separated list.
                        MainForm.StrSql = New SqlClient.SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode from customer where isnull(de,'')<>'Y' and cusname =@cusname and Cuscode not in(" & Ecuscode & ") order by cusname", MainCon)
                        MainForm.StrSql.Parameters.AddWithValue("@cusname", Trim(TxtName.Text))
                        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                        MainForm.StrSql.Connection.Open()
                        MainForm.StrSql.ExecuteNonQuery()
                        MainForm.RSS = MainForm.StrSql.ExecuteReader
                        Dim dupFound As Boolean = MainForm.RSS.Read
                        MainForm.RSS.Close()
                        If dupFound = True Then
                            MsgBox("Party_Name Already Exists")
                            CusFrame.Visible = False
                            TxtName.Focus()
                            Exit Sub
                        Else
                            CusFrame.Visible = False
                            If Trim(CboGroup.Text) = "EXPENSES" Or Trim(CboGroup.Text) = "TRADING" Or Trim(CboGroup.Text) = "INCOMES" Then
                                CboCategory.Text = "ACCOUNTS" : TxtPurity.Text = 0 : TxtDealerSeal.Text = "" : TxtCreditDays.Text = "" : TxtCreditDays_KeyDown(TxtCreditDays, e)
                            Else
                                TxtTamilName.Focus()
                            End If

                        End If

                    End If
                End If
            End If
        ElseIf e.KeyCode = Keys.Down Then
            ' The single-line If makes both the selection and the focus change conditional, so an
            ' empty list leaves focus in the name box.
            If cusflx.Items.Count > 0 Then cusflx.Items(0).Selected = True : cusflx.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If cusflx.Items.Count > 0 Then cusflx.Items(0).Selected = True : cusflx.Focus()
        End If
    End Sub

End Class
