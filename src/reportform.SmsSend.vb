' Queues text messages by inserting one row per qualifying checked list entry into an SMS table in
' the main database, while a fish image slides across a progress panel. The click handler builds a
' parameterized insert, growing its column list and value list in lockstep, so each column added
' must pair with a value at the same position. The shared connection MainCon is closed if needed
' and reopened before every insert, and it is left open afterward.
Imports System.Data.SqlClient

Partial Class reportform
    Inherits System.Windows.Forms.Form

    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

    Private Sub cmdSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSMS.Click

        Dim XCD As SqlCommand
        Dim i As Integer, nj As Double
        Dim SqlStr As String = ""
        Dim L As Double
        Dim SAVDBNAME As String, SAVTABLE As String, MOBILE As String, INSDATE As String, INSTIME As String, SEND As String, MESSAGE As String
        Dim SMSCUSCODE As String, PORTNO As String
        i = 0


        With LstAll
            nj = 0
            PanelPrgBar.Visible = True
            PanelPrgBar.Refresh()
            imgfish.Visible = True
            imgfish.Left = -54
            imgfish.Refresh()

            ' Pixels the image moves per list row, so it covers 480 pixels over the whole list;
            ' with 4 rows, each step is 120. An empty list gives floating-point infinity here
            ' rather than an error, and the loop then never runs.
            L = 480.0 / .Items.Count

            ' Every flag below is "Y", so each optional-column branch is taken; the "N" checks
            ' matter only if these values change.
            SAVDBNAME = MainDB
            SAVTABLE = "SMSTABLE"
            MOBILE = "MOBILE"
            INSDATE = "Y"
            INSTIME = "Y"
            SEND = "Y"
            PORTNO = "Y"
            MESSAGE = "MESSAGE"
            SMSCUSCODE = "Y"

            For i = 0 To .Items.Count - 1
                imgfish.Refresh()
                If LstAll.Items(i).Checked = False Then
                Else
                    ' A row is inserted only when its trimmed mobile text in sub-item 9 has 10 or
                    ' 11 characters and sub-item 14 is not blank; other rows are skipped silently.
                    If Len(Trim(.Items(i).SubItems(9).Text)) >= 10 And Len(Trim(.Items(i).SubItems(9).Text)) < 12 And Trim(.Items(i).SubItems(14).Text) <> "" Then
                        Dim SMSMES As String
                        Dim NEWCOLUMN As String
                        Dim PARAMS As New Dictionary(Of String, Object)

                        NEWCOLUMN = MESSAGE

                        ' A type of "B" in any case sends the text from TxtSMSmsg, and any other
                        ' type sends TxtWedMsg; both are uppercased.
                        If UCase(Trim(.Items(i).SubItems(14).Text)) = "B" Then
                            SMSMES = "@MESSAGE"
                            PARAMS.Add("@MESSAGE", UCase(Trim(TxtSMSmsg.Text)))
                        Else
                            SMSMES = "@MESSAGE"
                            PARAMS.Add("@MESSAGE", UCase(Trim(TxtWedMsg.Text)))
                        End If
                        If UCase(Trim(INSDATE)) <> "N" Then
                            NEWCOLUMN = NEWCOLUMN & ",INSERTDATE"
                            SMSMES = SMSMES + ",@INSERTDATE"
                            ' The date is stored as text in day/abbreviated-month/year form, with
                            ' the month name taken from the current culture.
                            PARAMS.Add("@INSERTDATE", Now.ToString("dd/MMM/yyyy"))
                        End If
                        If UCase(Trim(INSTIME)) <> "N" Then
                            NEWCOLUMN = NEWCOLUMN & ",INSERTTIME"
                            SMSMES = SMSMES + ",@INSERTTIME"
                            ' Time parts are not zero-padded, so 9:05:07 is stored as "9:5:7".
                            PARAMS.Add("@INSERTTIME", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
                        End If
                        If UCase(Trim(SEND)) <> "N" Then
                            NEWCOLUMN = NEWCOLUMN & ",SEND"
                            ' SEND is always given the literal 'N' inline rather than a parameter.
                            SMSMES = SMSMES + ",'" & "N'"
                        End If
                        If UCase(Trim(PORTNO)) <> "N" Then
                            NEWCOLUMN = NEWCOLUMN & ",PORTNO"

                            SMSMES = SMSMES + ",@PORTNO"
                            PARAMS.Add("@PORTNO", Trim(TxtPortNo.Text))
                        End If
                        NEWCOLUMN = NEWCOLUMN & ",Node_Id"

                        SMSMES = SMSMES + ",@NODE_ID"
                        PARAMS.Add("@NODE_ID", Trim(TxtNodeNo.Text))

                        ' CUSCODE is appended before MOBILE, and its value below must follow the
                        ' same order.
                        If UCase(Trim(SMSCUSCODE)) <> "N" Then
                            NEWCOLUMN = NEWCOLUMN & ",CUSCODE"
                        End If

                        NEWCOLUMN = NEWCOLUMN & "," & MOBILE
                        If UCase(Trim(SMSCUSCODE)) <> "N" Then
                            SMSMES = SMSMES + ",@CUSCODE"
                            ' Val turns non-numeric text into 0.
                            PARAMS.Add("@CUSCODE", Val(.Items(i).SubItems(12).Text))
                        End If
                        SMSMES = SMSMES + ",@MOBILE"
                        PARAMS.Add("@MOBILE", Trim(.Items(i).SubItems(9).Text))
                        ' Database and table names are concatenated into the SQL, not passed as
                        ' parameters.
                        SqlStr = "insert into " & SAVDBNAME & ".Dbo." & SAVTABLE & "(" & NEWCOLUMN & ") values(" & SMSMES & ")"

                        XCD = New SqlClient.SqlCommand(SqlStr, MainCon)
                        For Each PRM As KeyValuePair(Of String, Object) In PARAMS
                            XCD.Parameters.AddWithValue(PRM.Key, PRM.Value)
                        Next
                        If XCD.Connection.State <> ConnectionState.Closed Then XCD.Connection.Close()
                        XCD.Connection.Open()
                        XCD.ExecuteNonQuery()
                    End If
                End If
                ' The progress image advances for every row, including unchecked and skipped ones.
                nj = nj + L
                imgfish.Left = nj
            Next
            PanelPrgBar.Visible = False
            imgfish.Visible = False

            MsgBox("Finished SMS Send")
        End With
    End Sub

End Class
