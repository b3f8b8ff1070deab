' Runs a live prefix search of customers as TxtName is typed into and lists the matches in cusflx,
' with a parallel LstAlpha list that gives each of the first 24 rows a letter. On each text change
' the handler shows CusFrame. When the trimmed text has at least two characters, it rebuilds the
' columns of both lists, picks one SQL text from ChkDelete, ChkGroupFilter, CboSubGroup and
' compcode, and fills rows from the reader. The command and reader live in MainForm.StrSql and
' MainForm.RSS on MainCon, and AcHeadMaster is read from the database named by TRANDB. R and ad
' are not local: R indexes the row being filled and ad gates the whole handler.
Imports System.Drawing.Color
Imports System.Windows.Forms.MessageBox
Imports System.Data.SqlClient
Partial Public Class FrmAcMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each change reruns the whole query and rebuilds both lists from scratch, so nothing carries
    ''' over from the previous search except when the text is too short.
    ''' </summary>
    Private Sub TxtName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.TextChanged
        ' While ad is 7 the text is being filled from a picked row, so the search is skipped and the
        ' frame and both lists stay as they were.
        If ad <> 7 Then
            ' Unqualified members below, such as .Clear, .Columns and .Items, refer to cusflx.
            With cusflx
                ' The frame is shown and placed at fixed bounds on every change, even when the
                ' text is too short to search; in that case the lists keep whatever the previous
                ' search left in them.
                CusFrame.Visible = True
                CusFrame.Left = 6
                CusFrame.Top = 128
                CusFrame.Width = 938
                CusFrame.Height = 489
                ' At least two characters are needed after trimming the ends: 'a' only shows the
                ' frame, while 'ab' runs the search. Inner spaces count, so 'a b' also searches.
                If Len(Trim(TxtName.Text)) > 1 Then
                    ' ListView.Clear drops columns as well as items, which is why every column is
                    ' added again below on each search.
                    .Clear()
                    LstAlpha.Clear()
                    ' LstAlpha gets one centred column for the letter that tags each result row.
                    LstAlpha.Columns.Add("X", 25, HorizontalAlignment.Center)
                    ' A width of 1 keeps the record number column present but effectively hidden;
                    ' the item text written first in the loop goes here.
                    .Columns.Add("CusNo", 1, HorizontalAlignment.Center)
                    .Columns.Add("     Party Name", 150, HorizontalAlignment.Left)
                    .Columns.Add("Mobile/Phone", 150, HorizontalAlignment.Left)
                    .Columns.Add("     Address", 145, HorizontalAlignment.Left)
                    .Columns.Add("  Area", 145, HorizontalAlignment.Left)
                    .Columns.Add("     City", 145, HorizontalAlignment.Left)
                    .Columns.Add("Partycode", 100, HorizontalAlignment.Left)
                    .Columns.Add("Seal", 50, HorizontalAlignment.Left)
                    ' With ChkDelete ticked, Customer rows are not filtered on de, so customers
                    ' marked 'Y' are listed too; the unticked branch adds isnull(de,'')<>'Y' on
                    ' Customer.
                    If ChkDelete.Checked = True Then
                        If ChkGroupFilter.Checked = True Then
                            ' A ticked group filter with a blank sub group gets the same queries
                            ' as an unticked one; only a non-blank CboSubGroup adds the AcSubGroup
                            ' restriction.
                            If Trim(CboSubGroup.Text) = "" Then
                                ' For these company codes the search joins AcHeadMaster directly
                                ' instead of reading the seal through a correlated subquery.
                                If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                                    ' The inner join drops customers with no AcHeadMaster row.
                                    ' Because distinct also covers the seal, a customer with two
                                    ' different DealerSeal values appears once per seal, and
                                    ' neither table is filtered on de here.
                                    MainForm.StrSql = New SqlClient.SqlCommand("select distinct D.Cell,D.Phone,D.rno,D.cusname,D.doorno,D.add1,D.area,D.city,D.cuscode,A.DealerSeal Seal from Customer D inner join " & TRANDB & ".Dbo.AcHeadMaster A on A.Cuscode=D.CusCode where (D.cusname like @Name + '%' or A.DealerSeal like @Name + '%') order by D.cusname", MainCon)
                                Else
                                    ' A row matches on a name prefix or on a seal prefix from a
                                    ' non-deleted AcHeadMaster row. Customers with no AcHeadMaster
                                    ' row still appear with a null Seal, and each customer shows
                                    ' one seal, the Top 1 taken without an order.
                                    MainForm.StrSql = New SqlClient.SqlCommand("select distinct Cell,Phone,rno,cusname,doorno,add1,area,city,cuscode,(Select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where Cuscode=D.CusCode) Seal from Customer D where (cusname like @Name + '%'  or CusCode in(Select Distinct CusCode from " & TRANDB & ".Dbo.AcHeadMaster where DealerSeal like @Name + '%' and isnull(de,'')<>'Y')) order by cusname", MainCon)
                                End If
                            Else
                                ' With a sub group chosen, the company code split is not applied.
                                ' The customer must also have an AcHeadMaster row in that
                                ' AcSubGroup, and that row's de flag is not checked in this
                                ' branch.
                                MainForm.StrSql = New SqlClient.SqlCommand("select distinct Cell,Phone,rno,cusname,doorno,add1,area,city,cuscode,(Select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where Cuscode=D.CusCode) Seal from Customer D where  (cusname like @Name + '%'  or CusCode in(Select Distinct CusCode from " & TRANDB & ".Dbo.AcHeadMaster where DealerSeal like @Name + '%' and isnull(de,'')<>'Y')) and cuscode in(select cuscode from " & TRANDB & ".dbo.acheadmaster where AcSubGroup=@SubGroup ) order by cusname", MainCon)
                            End If
                        Else
                            ' With the group filter off, the same two query shapes are used as in
                            ' the blank sub group case above.
                            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                                MainForm.StrSql = New SqlClient.SqlCommand("select distinct D.Cell,D.Phone,D.rno,D.cusname,D.doorno,D.add1,D.area,D.city,D.cuscode,A.DealerSeal Seal from Customer D  inner join " & TRANDB & ".Dbo.AcHeadMaster A on A.Cuscode=D.CusCode where (D.cusname like @Name + '%' or A.DealerSeal like @Name + '%') order by D.cusname", MainCon)
                            Else
                                MainForm.StrSql = New SqlClient.SqlCommand("select distinct Cell,Phone,rno,cusname,doorno,add1,area,city,cuscode,(Select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where Cuscode=D.CusCode) Seal from Customer D where (cusname like @Name + '%' or CusCode in(Select Distinct CusCode from " & TRANDB & ".Dbo.AcHeadMaster where DealerSeal like @Name + '%' and isnull(de,'')<>'Y')) order by cusname", MainCon)
                            End If
                        End If
                    Else
                        If ChkGroupFilter.Checked = True Then
                            If Trim(CboSubGroup.Text) = "" Then
                                If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                                    ' Here rows marked 'Y' are excluded from both Customer and
                                    ' AcHeadMaster, so a customer appears only through an account
                                    ' head that is not marked.
                                    MainForm.StrSql = New SqlClient.SqlCommand("select distinct D.Cell,D.Phone,D.rno,D.cusname,D.doorno,D.add1,D.area,D.city,D.cuscode,A.DealerSeal Seal from Customer D  inner join " & TRANDB & ".Dbo.AcHeadMaster A on A.Cuscode=D.CusCode where isnull(D.de,'')<>'Y' and isnull(A.De,'')<>'Y' and (D.cusname like @Name + '%'  or A.DealerSeal like @Name + '%') order by D.cusname", MainCon)
                                Else
                                    MainForm.StrSql = New SqlClient.SqlCommand("select distinct Cell,Phone,rno,cusname,doorno,add1,area,city,cuscode,(Select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where Cuscode=D.CusCode) Seal from Customer D where isnull(de,'')<>'Y' and (cusname like @Name + '%'  or CusCode in(Select Distinct CusCode from " & TRANDB & ".Dbo.AcHeadMaster where DealerSeal like @Name + '%' and isnull(de,'')<>'Y')) order by cusname", MainCon)
                                End If
                            Else
                                ' Unlike the ticked ChkDelete branch, the sub group subquery here
                                ' also skips AcHeadMaster rows marked 'Y'.
                                MainForm.StrSql = New SqlClient.SqlCommand("select distinct Cell,Phone,rno,cusname,doorno,add1,area,city,cuscode,(Select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where Cuscode=D.CusCode) Seal from Customer D where isnull(de,'')<>'Y' and (cusname like @Name + '%' or CusCode in(Select Distinct CusCode from " & TRANDB & ".Dbo.AcHeadMaster where DealerSeal like @Name + '%' and isnull(de,'')<>'Y')) and cuscode in(select cuscode from " & TRANDB & ".dbo.acheadmaster where AcSubGroup=@SubGroup and isnull(de,'')<>'Y') order by cusname", MainCon)
                            End If
                        Else
                            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                                MainForm.StrSql = New SqlClient.SqlCommand("select distinct D.Cell,D.Phone,D.rno,D.cusname,D.doorno,D.add1,D.area,D.city,D.cuscode,A.DealerSeal Seal from Customer D inner join " & TRANDB & ".Dbo.AcHeadMaster A on A.Cuscode=D.CusCode where isnull(D.de,'')<>'Y' and isnull(A.de,'')<>'Y' and (D.cusname like @Name + '%' or A.DealerSeal like @Name + '%')  order by D.cusname", MainCon)
                            Else
                                MainForm.StrSql = New SqlClient.SqlCommand("select distinct Cell,Phone,rno,cusname,doorno,add1,area,city,cuscode,(Select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where Cuscode=D.CusCode) Seal from Customer D where isnull(de,'')<>'Y' and (cusname like @Name + '%' or CusCode in(Select Distinct CusCode from " & TRANDB & ".Dbo.AcHeadMaster where DealerSeal like @Name + '%' and isnull(de,'')<>'Y')) order by cusname", MainCon)
                            End If
                        End If
                    End If
                    ' The typed text is passed as a parameter and used as a prefix, so 'ab'
                    ' matches names or seals starting with 'ab'; only TRANDB is pasted into the
                    ' SQL text itself.
                    MainForm.StrSql.Parameters.AddWithValue("@Name", Trim(TxtName.Text))
                    ' Both parameters are added whichever query was chosen, and the texts without
                    ' @SubGroup simply leave it unused.
                    MainForm.StrSql.Parameters.AddWithValue("@SubGroup", Trim(CboSubGroup.Text))

                    ' State is a ConnectionState value in which Closed is 0, so any other state
                    ' counts as true and the connection is closed before it is reopened.
                    If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    ' The reader is kept in MainForm.RSS, the same field the main form uses.
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    ' R is the index of the item just added. This holds only because Clear left
                    ' cusflx empty, so Items(R) is always the row being filled.
                    R = 0
                    While MainForm.RSS.Read = True
                        ' Appending "" turns a DBNull into an empty string, so null columns show
                        ' as blank instead of failing on conversion.
                        .Items.Add(IIf(MainForm.RSS("Rno") & "" = "", "", MainForm.RSS("Rno")))
                        ' SubItems.Add(n) creates a sub item whose text is n, and the assignment
                        ' then overwrites it, so the numbers are placeholders. The order of these
                        ' adds is what lines them up with the Party Name to Seal columns.
                        .Items(R).SubItems.Add(0).Text = IIf(MainForm.RSS("CusName") & "" = "", "", MainForm.RSS("CusName"))
                        ' Cell and Phone share one cell and are joined with ', ' only when Phone
                        ' is set: Cell 'C' and Phone 'P' give 'C, P', and Cell alone gives 'C'.
                        .Items(R).SubItems.Add(1).Text = IIf(MainForm.RSS("Cell") & "" = "", "", MainForm.RSS("Cell") & "") & IIf(MainForm.RSS("Phone") & "" = "", "", ", " & MainForm.RSS("Phone"))

                        ' Door number and Add1 form one address cell, shown as 'D, A' when both
                        ' are present.
                        .Items(R).SubItems.Add(2).Text = IIf(MainForm.RSS("DoorNo") & "" = "", "", MainForm.RSS("DoorNo") & ", ") & IIf(MainForm.RSS("Add1") & "" = "", "", MainForm.RSS("Add1"))
                        .Items(R).SubItems.Add(3).Text = IIf(MainForm.RSS("Area") & "" = "", "", MainForm.RSS("Area"))

                        .Items(R).SubItems.Add(4).Text = IIf(MainForm.RSS("City") & "" = "", "", MainForm.RSS("City"))
                        ' CusCode lands in the Partycode column.
                        .Items(R).SubItems.Add(5).Text = IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode"))
                        .Items(R).SubItems.Add(6).Text = IIf(MainForm.RSS("Seal") & "" = "", "", MainForm.RSS("Seal"))
                        ' R is increased before the letter is chosen, so the first row gets A (R =
                        ' 1) and the 24th gets X.
                        R = R + 1
                        ' Only rows 1 to 24 get a letter. From the 25th row on, cusflx keeps
                        ' growing but LstAlpha does not, so the two lists differ in length.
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

End Class
