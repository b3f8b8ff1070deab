''' <summary>
''' Fills the customer form's lookup combo boxes (area, city, category, occupation, religion, blood
''' group, member) from the non-empty, active values in the Params table. Each function follows one
''' pattern. It builds a query on the shared connection MainCon in MainForm.StrSql and reopens that
''' connection from a closed state. It then reads the rows through the shared reader MainForm.RSS,
''' fills the matching box when the argument is 1, and closes the reader. Because the command and
''' reader fields are shared, calls must run one after another, and resetting MainCon ends any
''' reader other code still has open on it.
''' </summary>
Module areacitycate
    ''' <summary>
    ''' Returns g unchanged. Only g = 1 refills the area box; any other value still runs the query
    ''' and closes the reader but leaves the box alone, so area1(0) returns 0 with no visible
    ''' change.
    ''' </summary>
    Public Function area1(ByVal g As Double) As Double
        area1 = g
        ' Rows whose Area is null or empty are dropped. A null Active counts as active, because
        ' only 'N' is excluded. Results come back in ascending Area order.
        MainForm.StrSql = New SqlClient.SqlCommand("Select Area from Params WHERE isnull(Area,'')<>'' and isnull(Active,'')<>'N'  Order By Area", MainCon)
        ' Open throws unless the connection is closed, so it is closed first whatever its state.
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        With frmCustomerForm.CboArea
            If g = 1 Then
                ' The list is cleared before any row is read, so an empty result leaves the box
                ' empty and shows the message below.
                .Items.Clear()

                ' The first Read both tests for an empty result and positions on the first row,
                ' which is added before the loop reads the rest.
                If MainForm.RSS.Read = True Then

                    .Items.Add(MainForm.RSS("Area"))
                    Do While MainForm.RSS.Read = True
                        .Items.Add(MainForm.RSS("Area"))
                    Loop
                    ' Preselects the lowest area in sort order; with rows "East" and "North" the
                    ' box shows "East".
                    If .Items.Count > 0 Then .Text = .Items(0)
                Else
                    MsgBox("Area Not Found", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.OkOnly, "J.Doe")
                End If
            End If
        End With
        ' Closing the reader frees MainCon for the next query. The connection itself stays open,
        ' and the next call closes it before reopening.
        MainForm.RSS.Close()
        g = area1
    End Function
    ''' <summary>
    ''' Same pattern as area1 but for the city box. g is ByRef, yet it is assigned back its own
    ''' entry value, so the caller's variable does not change.
    ''' </summary>
    Public Function city1(ByRef g As Double) As Double
        city1 = g
        ' City is aliased as Area so the reading code below can use the same column name; every
        ' later query aliases its column the same way.
        MainForm.StrSql = New SqlClient.SqlCommand("Select City as Area from Params WHERE isnull(City,'')<>'' and isnull(Active,'')<>'N'  Order By City", MainCon)
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        With frmCustomerForm.CboCity
            If g = 1 Then
                .Items.Clear()

                If MainForm.RSS.Read = True Then

                    .Items.Add(MainForm.RSS("Area"))
                    Do While MainForm.RSS.Read = True
                        .Items.Add(MainForm.RSS("Area"))
                    Loop
                    ' As with areas, the first city in sort order becomes the box text.
                    If .Items.Count > 0 Then .Text = .Items(0)
                Else
                    MsgBox("City Not Found", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.OkOnly, "J.Doe")
                End If
            End If
        End With
        MainForm.RSS.Close()
        g = city1
    End Function
    Public Function cate(ByRef g As Double) As Double
        cate = g
        ' Categories use the same filter: non-empty value and Active other than 'N'.
        MainForm.StrSql = New SqlClient.SqlCommand("Select Category as Area from Params WHERE isnull(Category,'')<>''  and isnull(Active,'')<>'N' Order By Category", MainCon)
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        With frmCustomerForm.CboCategory
            If g = 1 Then
                .Items.Clear()

                If MainForm.RSS.Read = True Then

                    .Items.Add(MainForm.RSS("Area"))
                    Do While MainForm.RSS.Read = True
                        .Items.Add(MainForm.RSS("Area"))
                    Loop
                    If .Items.Count > 0 Then .Text = .Items(0)
                Else
                    MsgBox("Category Not Found", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.OkOnly, "J.Doe")
                End If
            End If
        End With
        MainForm.RSS.Close()
        g = cate
    End Function
    Public Function occupation(ByRef g As Double) As Double
        occupation = g
        MainForm.StrSql = New SqlClient.SqlCommand("Select Occupation as Area from Params WHERE isnull(Occupation,'')<>'' and isnull(Active,'')<>'N'  Order By Occupation", MainCon)
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        ' Unlike the area, city and category boxes, this box and those below get no preselected
        ' item, so their text is not set from the new list.
        With frmCustomerForm.CboOccupation
            If g = 1 Then
                .Items.Clear()

                If MainForm.RSS.Read = True Then

                    .Items.Add(MainForm.RSS("Area"))
                    Do While MainForm.RSS.Read = True
                        .Items.Add(MainForm.RSS("Area"))
                    Loop

                Else
                    MsgBox("Occupation Not Found", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.OkOnly, "J.Doe")
                End If
            End If
        End With
        MainForm.RSS.Close()
        g = occupation
    End Function
    Public Function religion(ByRef g As Double) As Double
        religion = g
        ' Religion values are read back under the Area alias like the others.
        MainForm.StrSql = New SqlClient.SqlCommand("Select Religion as Area from Params WHERE isnull(Religion,'')<>'' and isnull(Active,'')<>'N'  Order By Religion", MainCon)
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        With frmCustomerForm.CboReligion
            If g = 1 Then
                .Items.Clear()

                If MainForm.RSS.Read = True Then

                    .Items.Add(MainForm.RSS("Area"))
                    Do While MainForm.RSS.Read = True
                        .Items.Add(MainForm.RSS("Area"))
                    Loop

                Else
                    ' The message comes after the box was already cleared, so the old religion
                    ' entries are gone.
                    MsgBox("Religion Not Found", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.OkOnly, "J.Doe")
                End If
            End If
        End With
        MainForm.RSS.Close()
        g = religion
    End Function
    Public Function bloodgroup(ByRef g As Double) As Double
        bloodgroup = g
        ' A null or empty BloodGroup is skipped, so only rows that actually carry a group reach
        ' the box.
        MainForm.StrSql = New SqlClient.SqlCommand("Select BloodGroup as Area from Params WHERE isnull(BloodGroup,'')<>'' and isnull(Active,'')<>'N'  Order By BloodGroup", MainCon)
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        With frmCustomerForm.CboBloodGroup
            If g = 1 Then
                .Items.Clear()

                If MainForm.RSS.Read = True Then

                    .Items.Add(MainForm.RSS("Area"))
                    Do While MainForm.RSS.Read = True
                        .Items.Add(MainForm.RSS("Area"))
                    Loop

                Else
                    MsgBox("BloodGroup Not Found", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.OkOnly, "J.Doe")
                End If
            End If
        End With
        MainForm.RSS.Close()
        g = bloodgroup
    End Function

    Public Function Member(ByRef g As Double) As Double
        Member = g
        MainForm.StrSql = New SqlClient.SqlCommand("Select Member as Area from Params WHERE isnull(Member,'')<>'' and isnull(Active,'')<>'N'  Order By Member", MainCon)
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        ' Member values fill the box named cbomember, read through the Area alias.
        With frmCustomerForm.cbomember
            If g = 1 Then
                .Items.Clear()

                If MainForm.RSS.Read = True Then

                    .Items.Add(MainForm.RSS("Area"))
                    Do While MainForm.RSS.Read = True
                        .Items.Add(MainForm.RSS("Area"))
                    Loop

                Else
                    MsgBox("Member Not Found", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.OkOnly, "J.Doe")
                End If
            End If
        End With
        ' The reader must be closed before MainCon can run another command.
        MainForm.RSS.Close()
        ' Writing the result back into g leaves g equal to its value on entry.
        g = Member
    End Function
End Module
