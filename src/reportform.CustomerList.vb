' Lists customers (or their birthday and wedding people) into the LstAll list view and the Msf
' grid, which share one 15-column layout. The reps without the date panel query the customer table
' directly from the ticked LstName values when Enter is pressed there. The date reps move focus
' through the two date pickers, and Enter on the to-date picker fills a work table named with
' Node_Id, trims it to the chosen day range and reads it back joined to the customer's address.
' Both paths end in FillLstAll, which rebuilds the headers and copies each row into both controls.
Imports System.Data.SqlClient

Partial Friend Class reportform
    Inherits System.Windows.Forms.Form

    Private Sub LstName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstName.KeyDown
        ' Enter here is the only trigger for these reps; for the date reps (13, 14, 19) the same
        ' key just moves the user on to the from-date picker.
        If e.KeyCode = Keys.Enter And (MainForm.rep < 13 Or MainForm.rep = 18) Then
            ' The reps without the date panel list the customers whose column (the one fill() lists,
            ' category for rep 0) holds a ticked value, or all of them when "ALL" is ticked.
            Dim Col As String = Split("category,cusname,sof,cof,doorno,add1,add2,add3,area,city,phone,cell,category", ",")(IIf(MainForm.rep = 18, 1, MainForm.rep))
            Dim Cmd As New SqlCommand("", MainCon)
            Dim Vals As String = ""
            ' Index 0 is the "ALL" entry, so the loop starts at 1. Each ticked item becomes a
            ' numbered parameter, e.g. items 2 and 5 ticked give Vals ",@V2,@V5" and the in() list
            ' "@V2,@V5" once Mid drops the leading comma.
            For I As Integer = 1 To LstName.Items.Count - 1
                If LstName.Items(I).Checked = True Then
                    Vals = Vals & ",@V" & I
                    Cmd.Parameters.AddWithValue("@V" & I, LstName.Items(I).Text)
                End If
            Next I
            ' With nothing ticked at all the in() list would be empty, so the user is stopped here
            ' instead.
            If LstName.Items(0).Checked = False And Vals = "" Then
                MsgBox("Please Select Any Option")
                Exit Sub
            End If
            ' BW is 'B' so that cmdSMS and cmdemail send these rows the TxtSMSmsg text.
            Cmd.CommandText = "select 'B' BW,Rno,null DateOfBirth,CusName,'' Person,CusCode,Phone,Cell,EMAIL,DoorNo,Add1,Add2,Add3,Area,City,Pincode from customer where isnull(de,'')<>'Y'" & IIf(LstName.Items(0).Checked, "", " and " & Col & " in(" & Mid(Vals, 2) & ")") & " order by " & Col & ",CusName"
            ' The connection is closed and reopened so that ExecuteReader starts on a fresh open
            ' connection rather than one still holding a reader from an earlier fill.
            If Cmd.Connection.State <> ConnectionState.Closed Then Cmd.Connection.Close()
            Cmd.Connection.Open()
            FillLstAll(Cmd.ExecuteReader)
        ElseIf e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Highlights the focused picker; each KeyDown handler puts it back to white when Enter moves
    ''' on.
    ''' </summary>
    Private Sub DtpDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFrDate.Enter, DtpToDate.Enter
        sender.BackColor = Color.Aqua
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        ' Enter steps from the from-date to the to-date, whose Enter press then runs the report.
        If e.KeyCode = Keys.Enter Then sender.BackColor = Color.White : DtpToDate.Focus()
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            sender.BackColor = Color.White
            cusflx.Clear()
            Dim A As SqlDataReader
            Dim CitySt As String = ""
            ' An empty LstName, or a ticked "ALL", leaves CitySt blank so no city filter is added.
            If LstName.Items.Count > 0 Then
                If LstName.Items(0).Checked = True Then
                    CitySt = ""
                Else
                    CitySt = " and isnull(C.city,'') in("
                    With LstName
                        For I As Integer = 1 To .Items.Count - 1
                            If .Items(I).Checked = True Then
                                ' Single quotes in a city name are doubled so the literal stays
                                ' closed, e.g. O'NEIL becomes 'O''NEIL'.
                                CitySt = CitySt & "'" & .Items(I).Text.Replace("'", "''") & "',"
                            End If
                        Next I
                    End With
                    ' The second-to-last character is a quote only when at least one city was
                    ' appended (the string then ends in "',"). With none it still ends in "in(",
                    ' so the user is told to pick one.
                    If Mid(Trim(CitySt), Len(Trim(CitySt)) - 1, 1) = "'" Then
                        ' Drops the trailing comma and closes the list, e.g. " and
                        ' isnull(C.city,'') in('A','B')".
                        CitySt = Mid(RTrim(CitySt), 1, Len(RTrim(CitySt)) - 1)
                        CitySt = CitySt & ")"
                    Else
                        MsgBox("Please Select Any Option")
                        Exit Sub
                    End If
                End If
            End If
            ' Only reps 13, 14 and 19 set StrStr here; the final FillLstAll reads whatever StrStr
            ' then holds.
            If MainForm.rep = 13 Then
                StrStr = "select * from ParamControl where ParamCode='BIRTHDAYMESSAGE'"
                A = SKDATA(StrStr, MainCon)
                ' Both message boxes are blanked first, so a missing BIRTHDAYMESSAGE row leaves
                ' TxtSMSmsg empty.
                TxtSMSmsg.Text = "" : TxtWedMsg.Text = ""
                If A.Read = True Then
                    TxtSMSmsg.Text = A("ParamText") & ""
                End If
                ' SELECT ... INTO creates its target table and fails in SQL Server if that name
                ' already exists, so SKCLEAR is called on the same name first.
                SKCLEAR("SKBdate" & Node_Id, MainCon)
                ' Only month and day are compared; the picker years play no part. Months are
                ' counted on from the from-month, so from 12 to 01 keeps December and January.
                ' CitySt filters on the customer's city in both halves of the union.
                StrStr = "select cd.Rno,CD.DateOfBirth,PersonName CusName,Person,cd.Cuscode,C.Phone,C.Cell,C.EMAIL into SKBdate" & Node_Id & " from customerdetails CD inner join customer C on c.cuscode=cd.cuscode where (month(CD.DateOfBirth)+12-" & DtpFrDate.Value.Month & ")%12<=" & (DtpToDate.Value.Month + 12 - DtpFrDate.Value.Month) Mod 12 & " and isnull(cd.de,'')<>'Y' " & CitySt
                ' The second half adds the Operator rows, marked 'PERSON' and without those
                ' flagged Retd='Y', with Bdate renamed to DateOfBirth so both halves share one
                ' column list.
                StrStr = StrStr & " union all select cd.Rno,CD.Bdate DateOfBirth,OperName CusName,'PERSON' Person,cd.Cuscode,C.Phone,C.Cell,C.EMAIL from Operator CD inner join customer C on c.cuscode=cd.cuscode where (month(CD.Bdate)+12-" & DtpFrDate.Value.Month & ")%12<=" & (DtpToDate.Value.Month + 12 - DtpFrDate.Value.Month) Mod 12 & " and isnull(cd.de,'')<>'Y' and isnull(Retd,'')<>'Y' " & CitySt
                SKCREATE(StrStr, MainCon)
                ' The month filter keeps whole months, so these two deletes trim the edge months
                ' by day. From 15/Nov to 10/Feb the window is (2+12-11) mod 12 = 3; Dec gives
                ' (12+12-11)%12 = 1 and is kept, Mar gives 4 and is dropped. A 3 Nov birthday is
                ' removed here and a 20 Feb one by the next delete.
                StrStr = "Delete from SKBdate" & Node_Id & " where month(DateOfBirth)='" & DtpFrDate.Value.ToString("MM") & "' and day(DateOfBirth)<" & DtpFrDate.Value.ToString("dd") & ""
                A = SKDATA(StrStr, MainCon)
                StrStr = "Delete from SKBdate" & Node_Id & " where month(DateOfBirth)='" & DtpToDate.Value.ToString("MM") & "' and day(DateOfBirth)>" & DtpToDate.Value.ToString("dd") & ""
                A = SKDATA(StrStr, MainCon)
                ' The left join adds the address fields for FillLstAll, and BW 'B' marks these as
                ' birthday rows.
                StrStr = "select 'B' BW,D.Rno,D.DateOfBirth,D.CusName,D.Person,D.Cuscode,D.Phone,D.Cell,D.EMAIL,CD.Sof,CD.Cof,CD.DoorNo,CD.Add1,CD.Add2,CD.Add3,CD.Area,CD.City,CD.Pincode from SKBdate" & Node_Id & " D left outer join Customer CD on CD.Cuscode=D.CusCode  order by DateOfBirth"
            End If

            If MainForm.rep = 14 Then
                StrStr = "select * from ParamControl where ParamCode='WEDDINGDAYMESSAGE'"
                A = SKDATA(StrStr, MainCon)
                ' The wedding rep clears TxtSMSmsg and fills only TxtWedMsg.
                TxtSMSmsg.Text = "" : TxtWedMsg.Text = ""
                If A.Read = True Then
                    TxtWedMsg.Text = A("ParamText") & ""
                End If
                SKCLEAR("SKWdate" & Node_Id, MainCon)
                ' WeddingDate is renamed DateOfBirth so that the day-trimming deletes and
                ' FillLstAll's date column work unchanged. Only customerdetails rows are read
                ' here, not Operator.
                StrStr = "Select cd.Rno,WeddingDate DateOfBirth,PersonName CusName,Person,cd.Cuscode,C.Phone,C.Cell,C.EMAIL into SKWdate" & Node_Id & " from customerdetails CD inner join customer C on c.cuscode=cd.cuscode where (month(WeddingDate)+12-" & DtpFrDate.Value.Month & ")%12<=" & (DtpToDate.Value.Month + 12 - DtpFrDate.Value.Month) Mod 12 & " and isnull(cd.de,'')<>'Y' " & CitySt
                SKCREATE(StrStr, MainCon)
                StrStr = "Delete from SKWdate" & Node_Id & " where month(DateOfBirth)='" & DtpFrDate.Value.ToString("MM") & "' and day(DateOfBirth)<" & DtpFrDate.Value.ToString("dd") & ""
                A = SKDATA(StrStr, MainCon)
                StrStr = "Delete from SKWdate" & Node_Id & " where month(DateOfBirth)='" & DtpToDate.Value.ToString("MM") & "' and day(DateOfBirth)>" & DtpToDate.Value.ToString("dd") & ""
                A = SKDATA(StrStr, MainCon)
                ' BW 'W' marks the rows as wedding rows.
                StrStr = "select 'W' BW,D.Rno,D.DateOfBirth,D.CusName,D.Person,D.Cuscode,D.Phone,D.Cell,D.EMAIL,CD.Sof,CD.Cof,CD.DoorNo,CD.Add1,CD.Add2,CD.Add3,CD.Area,CD.City,CD.Pincode  from SKWdate" & Node_Id & " D left outer join Customer CD on CD.Cuscode=D.CusCode  order by DateOfBirth"
            End If

            If MainForm.rep = 19 Then
                ' Rep 19 loads both messages, so each kind of row can be given its own text.
                StrStr = "select * from ParamControl where ParamCode='WEDDINGDAYMESSAGE'"
                A = SKDATA(StrStr, MainCon)
                TxtSMSmsg.Text = "" : TxtWedMsg.Text = ""
                If A.Read = True Then
                    TxtWedMsg.Text = A("ParamText") & ""
                End If

                StrStr = "select * from ParamControl where ParamCode='BIRTHDAYMESSAGE'"
                A = SKDATA(StrStr, MainCon)
                If A.Read = True Then
                    TxtSMSmsg.Text = A("ParamText") & ""
                End If

                ' The same birthday table as rep 13 is built, but without its Operator half.
                SKCLEAR("SKBdate" & Node_Id, MainCon)
                StrStr = "select cd.Rno,CD.DateOfBirth,PersonName CusName,Person,cd.Cuscode,C.Phone,C.Cell,C.EMAIL into SKBdate" & Node_Id & " from customerdetails CD inner join customer C on c.cuscode=cd.cuscode where (month(CD.DateOfBirth)+12-" & DtpFrDate.Value.Month & ")%12<=" & (DtpToDate.Value.Month + 12 - DtpFrDate.Value.Month) Mod 12 & " and isnull(cd.de,'')<>'Y' " & CitySt
                SKCREATE(StrStr, MainCon)
                StrStr = "Delete from SKBdate" & Node_Id & " where month(DateOfBirth)='" & DtpFrDate.Value.ToString("MM") & "' and day(DateOfBirth)<" & DtpFrDate.Value.ToString("dd") & ""
                A = SKDATA(StrStr, MainCon)
                StrStr = "Delete from SKBdate" & Node_Id & " where month(DateOfBirth)='" & DtpToDate.Value.ToString("MM") & "' and day(DateOfBirth)>" & DtpToDate.Value.ToString("dd") & ""
                A = SKDATA(StrStr, MainCon)


                SKCLEAR("SKWdate" & Node_Id, MainCon)
                StrStr = "Select cd.Rno,WeddingDate DateOfBirth,PersonName CusName,Person,cd.Cuscode,C.Phone,C.Cell,C.EMAIL into SKWdate" & Node_Id & " from customerdetails CD inner join customer C on c.cuscode=cd.cuscode where (month(WeddingDate)+12-" & DtpFrDate.Value.Month & ")%12<=" & (DtpToDate.Value.Month + 12 - DtpFrDate.Value.Month) Mod 12 & " and isnull(cd.de,'')<>'Y' " & CitySt
                SKCREATE(StrStr, MainCon)
                StrStr = "Delete from SKWdate" & Node_Id & " where month(DateOfBirth)='" & DtpFrDate.Value.ToString("MM") & "' and day(DateOfBirth)<" & DtpFrDate.Value.ToString("dd") & ""
                A = SKDATA(StrStr, MainCon)
                StrStr = "Delete from SKWdate" & Node_Id & " where month(DateOfBirth)='" & DtpToDate.Value.ToString("MM") & "' and day(DateOfBirth)>" & DtpToDate.Value.ToString("dd") & ""
                A = SKDATA(StrStr, MainCon)
                ' Plain Union drops rows that are identical in every column. Ordering by BW puts
                ' all 'B' rows before the 'W' rows, each group in date order.
                StrStr = "select 'W' BW,D.Rno,D.DateOfBirth,D.CusName,D.Person,D.Cuscode,D.Phone,D.Cell,D.EMAIL,CD.Sof,CD.Cof,CD.DoorNo,CD.Add1,CD.Add2,CD.Add3,CD.Area,CD.City,CD.Pincode from SKWdate" & Node_Id & " D left outer join Customer CD on CD.Cuscode=D.CusCode Union "
                StrStr = StrStr & " select 'B' BW,D.Rno,D.DateOfBirth,D.CusName,D.Person,D.Cuscode,D.Phone,D.Cell,D.EMAIL,CD.Sof,CD.Cof,CD.DoorNo,CD.Add1,CD.Add2,CD.Add3,CD.Area,CD.City,CD.Pincode from SKBdate" & Node_Id & " D left outer join Customer CD on CD.Cuscode=D.CusCode order by BW,DateOfBirth"
            End If
            ' The reader from SKDATA is handed straight to FillLstAll, which reads it to the end.
            FillLstAll(SKDATA(StrStr, MainCon))
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds LstAll and Msf from scratch for one result set. The reader must supply every column
    ''' named below (Rno, CusName, DoorNo, Add1-3, Area, City, PinCode, DateOfBirth, Person, Cell,
    ''' EMAIL, CusCode, Phone, BW), which is why both query paths select the same list.
    ''' </summary>
    Private Sub FillLstAll(ByVal A As SqlDataReader)
        With LstAll
            ' Clear removes the columns as well as the items, so the headers are added again on
            ' every fill.
            .Clear()
            .Columns.Add("RNo", 20, HorizontalAlignment.Left)
            If MainForm.rep = 14 Then
                .Columns.Add("Wedding Day Person Name", 250, HorizontalAlignment.Left)
            ElseIf MainForm.rep = 13 Then
                .Columns.Add("Birth Day Person Name", 250, HorizontalAlignment.Left)
            ElseIf MainForm.rep = 19 Then
                .Columns.Add("Birth/Wedding Day Person Name", 250, HorizontalAlignment.Left)
            Else
                .Columns.Add("Customer Name", 250, HorizontalAlignment.Left)
            End If
            ' Zero-width columns stay hidden but keep the index layout that the SubItems and the
            ' Msf columns follow.
            .Columns.Add("Sof", 0, HorizontalAlignment.Left)
            .Columns.Add("cof", 0, HorizontalAlignment.Left)
            .Columns.Add("Address", 0, HorizontalAlignment.Left)
            .Columns.Add("Address", 0, HorizontalAlignment.Left)
            .Columns.Add("Address", 0, HorizontalAlignment.Left)
            .Columns.Add("Birth Date", 200, HorizontalAlignment.Left)
            .Columns.Add("Person", 150, HorizontalAlignment.Left)
            .Columns.Add("Mobile", 85, HorizontalAlignment.Left)
            .Columns.Add("Email", 0, HorizontalAlignment.Left)
            .Columns.Add("Category", 0, HorizontalAlignment.Left)
            .Columns.Add("Cuscode", 100, HorizontalAlignment.Left)
            .Columns.Add("Phone", 85, HorizontalAlignment.Left)
            .Columns.Add("Bir/Wed", 50, HorizontalAlignment.Left)
            ' Row 0 of Msf holds the headers, matching the LstAll column order.
            Msf.Clear()
            Msf.Cols.Count = 15
            Msf.Rows.Count = 1
            Msf.Row = Msf.Rows.Count - 1
            Msf(Msf.Row, 0) = "RNo"
            If MainForm.rep = 14 Then
                Msf(Msf.Row, 1) = "Wedding Day Person Name"
            ElseIf MainForm.rep = 13 Then
                Msf(Msf.Row, 1) = "Birth Day Person Name"
            ElseIf MainForm.rep = 19 Then
                Msf(Msf.Row, 1) = "Birth/Wedding Day Person Name"
            Else
                Msf(Msf.Row, 1) = "Customer Name"
            End If
            Msf(Msf.Row, 2) = "Sof"
            Msf(Msf.Row, 3) = "cof"
            Msf(Msf.Row, 4) = "Address"
            Msf(Msf.Row, 5) = "Address"
            Msf(Msf.Row, 6) = "Address"
            Msf(Msf.Row, 7) = "Birth Date"
            Msf(Msf.Row, 8) = "Person"
            Msf(Msf.Row, 9) = "Mobile"
            Msf(Msf.Row, 10) = "Email"
            Msf(Msf.Row, 11) = "Category"
            Msf(Msf.Row, 12) = "Cuscode"
            Msf(Msf.Row, 13) = "Phone"
            Msf(Msf.Row, 14) = "Bir/Wed"
            ' r indexes the item just added; this works because LstAll was cleared, so the n-th
            ' read row is item n.
            r = 0
            Do While A.Read = True
                ' Appending "" to a field turns DBNull into an empty string, so each IIf test maps
                ' nulls to "".
                .Items.Add(IIf(A("Rno") & "" = "", "", A("Rno")))
                ' The number passed to SubItems.Add is only the first text; it is overwritten at
                ' once, so subitem 1 lands under column 1.
                .Items(r).SubItems.Add(0).Text = IIf(A("CusName") & "" = "", "", A("CusName"))
                ' Sof, cof and Category stay blank even though the date reps select Sof and Cof.
                .Items(r).SubItems.Add(1).Text = ""
                .Items(r).SubItems.Add(2).Text = ""
                .Items(r).SubItems.Add(3).Text = IIf(A("DoorNo") & "" = "", "", A("DoorNo")) & " " & IIf(A("Add1") & "" = "", "", A("Add1")) & " " & IIf(A("Add2") & "" = "", "", A("Add2")) & " " & IIf(A("Add3") & "" = "", "", A("Add3"))
                .Items(r).SubItems.Add(4).Text = IIf(A("Area") & "" = "", "", A("Area"))
                ' The pincode gets a leading "-" only when present, e.g. city "X" and pincode
                ' "12345" give "X -12345", while a blank pincode gives "X ".
                .Items(r).SubItems.Add(5).Text = IIf(A("City") & "" = "", "", A("City")) & " " & IIf(A("PinCode") & "" = "", "", "-" & A("PinCode"))
                ' If, unlike IIf, casts no date where a row has none (the customers of the reps
                ' without the date panel).
                .Items(r).SubItems.Add(6).Text = If(A("DateOfBirth") & "" = "", "", CDate(A("DateOfBirth")).ToString("dd/MMM/yyyy"))
                .Items(r).SubItems.Add(7).Text = IIf(A("Person") & "" = "", "", A("Person"))
                .Items(r).SubItems.Add(8).Text = IIf(A("cell") & "" = "", "", A("cell"))
                .Items(r).SubItems.Add(9).Text = IIf(A("EMAIL") & "" = "", "", A("EMAIL"))
                .Items(r).SubItems.Add(10).Text = ""
                .Items(r).SubItems.Add(11).Text = IIf(A("CusCode") & "" = "", "", A("CusCode"))
                .Items(r).SubItems.Add(12).Text = IIf(A("phone") & "" = "", "", A("phone"))
                ' The B or W flag ends up in the last column, Bir/Wed.
                .Items(r).SubItems.Add(13).Text = IIf(A("BW") & "" = "", "", A("BW"))

                ' Msf grows by one row per record and Msf.Row is moved to it, so the indexed
                ' writes below fill that new row.
                Msf.Rows.Count = Msf.Rows.Count + 1
                Msf.Row = Msf.Rows.Count - 1
                Msf(Msf.Row, 0) = IIf(A("Rno") & "" = "", "", A("Rno"))
                Msf(Msf.Row, 1) = IIf(A("CusName") & "" = "", "", A("CusName"))
                Msf(Msf.Row, 2) = ""
                Msf(Msf.Row, 3) = ""
                Msf(Msf.Row, 4) = IIf(A("DoorNo") & "" = "", "", A("DoorNo")) & " " & IIf(A("Add1") & "" = "", "", A("Add1")) & " " & IIf(A("Add2") & "" = "", "", A("Add2")) & " " & IIf(A("Add3") & "" = "", "", A("Add3"))
                Msf(Msf.Row, 5) = IIf(A("Area") & "" = "", "", A("Area"))
                Msf(Msf.Row, 6) = IIf(A("City") & "" = "", "", A("City")) & " " & IIf(A("PinCode") & "" = "", "", "-" & A("PinCode"))
                ' The date is formatted as in LstAll, e.g. "05/Mar/1990".
                Msf(Msf.Row, 7) = If(A("DateOfBirth") & "" = "", "", CDate(A("DateOfBirth")).ToString("dd/MMM/yyyy"))
                Msf(Msf.Row, 8) = IIf(A("Person") & "" = "", "", A("Person"))
                Msf(Msf.Row, 9) = IIf(A("cell") & "" = "", "", A("cell"))
                Msf(Msf.Row, 10) = IIf(A("EMAIL") & "" = "", "", A("EMAIL"))
                Msf(Msf.Row, 11) = ""
                Msf(Msf.Row, 12) = IIf(A("CusCode") & "" = "", "", A("CusCode"))
                Msf(Msf.Row, 13) = IIf(A("phone") & "" = "", "", A("phone"))
                Msf(Msf.Row, 14) = IIf(A("BW") & "" = "", "", A("BW"))
                r = r + 1
            Loop

        End With
    End Sub
End Class
