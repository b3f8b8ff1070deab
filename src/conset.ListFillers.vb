' Fills WinForms list controls from SQL text run through SKDATA, and answers yes/no lookups
' against the database. Each filler resets its control, may put a default entry first, reads the
' rows, closes the reader, and returns the control it was given. The rows read are Name and Code,
' the first column, or a column aliased MetalName. Several fillers store each row as the name and
' code joined by a backtick, so the code can be recovered from the item text. FillComboBoxSet1
' instead binds items with a separate display text and value. GetRecord, SKVisible and SKAccess
' only test whether their query returns a row.
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Partial Module conset

    ''' <summary>
    ''' A public field of a module, so it is visible project-wide without qualification.
    ''' </summary>
    Public area As String

    ''' <summary>
    ''' STRSTR must return columns named Name and Code. Rows whose Name is DBNull are skipped. A
    ''' non-blank DEFAULTNAME is trimmed, upper-cased and added first.
    ''' </summary>
    Function FillComboBox(ByVal combo As ComboBox, ByVal STRSTR As String, ByVal STRDATA As SqlConnection, ByVal DEFAULTNAME As String) As ComboBox
        With combo
            Dim icount As Integer
            Dim Reader As SqlDataReader
            .Items.Clear()
            .Text = ""
            If Trim(DEFAULTNAME) <> "" Then
                .Items.Add(UCase(Trim(DEFAULTNAME)))
            End If
            Reader = SKDATA(STRSTR, STRDATA)
            icount = 0
            While Reader.Read()
                If Reader("Name") IsNot DBNull.Value Then
                    ' LSet pads or cuts the name to exactly 100 characters, so the backtick always
                    ' sits at index 100 and the code follows it. For example, "Gold" and code 7
                    ' give "Gold" plus 96 spaces, then "`7". A DBNull Code concatenates to "" and
                    ' leaves nothing after the backtick.
                    .Items.Add(LSet(IIf((Reader("Name") & "") = "", "", Trim(Reader("Name") & "")), 100) & "`" & IIf((Reader("Code") & "") = "", "", Reader("Code") & ""))
                End If
                icount += 1
            End While
            Reader.Close()
        End With
        Return combo
    End Function
    ''' <summary>
    ''' Same as FillComboBox but without the 100-character padding, so the backtick follows the
    ''' trimmed name directly. StringValue 0 keeps the code as text; any other value turns it into a
    ''' number.
    ''' </summary>
    Function FillComboBox1(ByVal combo As ComboBox, ByVal STRSTR As String, ByVal STRDATA As SqlConnection, ByVal DEFAULTNAME As String, ByVal StringValue As Integer) As ComboBox
        With combo
            Dim icount As Integer
            Dim Reader As SqlDataReader
            .Items.Clear()
            .Text = ""
            If Trim(DEFAULTNAME) <> "" Then
                .Items.Add(UCase(Trim(DEFAULTNAME)))
            End If
            Reader = SKDATA(STRSTR, STRDATA)
            icount = 0
            While Reader.Read()
                If Val(StringValue) = 0 Then
                    If Reader("Name") IsNot DBNull.Value Then
                        ' IIf evaluates both branches. The DBNull check above keeps Trim from ever
                        ' receiving a null Name.
                        .Items.Add(IIf((Reader("Name") & "") = "", "", Trim(Reader("Name"))) & "`" & IIf((Reader("Code") & "") = "", "", Reader("Code")))
                    End If
                Else
                    If Reader("Name") IsNot DBNull.Value Then
                        ' Val reads leading digits only. "0042" becomes 42, "12A" becomes 12, and
                        ' an empty or null code becomes 0, so the item ends in "`0".
                        .Items.Add(IIf((Reader("Name") & "") = "", "", Trim(Reader("Name"))) & "`" & Val(IIf((Reader("Code") & "") = "", "", Reader("Code"))))
                    End If
                End If
                icount += 1
            End While
            Reader.Close()
        End With
        Return combo
    End Function
    ''' <summary>
    ''' Binds BeldaVanClass items instead of adding strings. The default's value is "" or 0, matching
    ''' the code type chosen by StringValue.
    ''' </summary>
    Function FillComboBoxSet1(ByVal combo As ComboBox, ByVal STRSTR As String, ByVal STRDATA As SqlConnection, ByVal DEFAULTNAME As String, ByVal StringValue As Integer) As ComboBox
        ' Items are collected in an ArrayList and bound in one step at the end, rather than added
        ' to the Items collection one by one.
        Dim myItems As New ArrayList()
        With combo
            Dim icount As Integer
            Dim Reader As SqlDataReader
            .Text = ""
            ' Detaches any list bound by an earlier call so the new list replaces it.
            .DataSource = Nothing
            ' The default entry's value type follows StringValue: an empty string in text mode, or
            ' 0 in numeric mode.
            If Val(StringValue) = 0 Then
                If Trim(DEFAULTNAME) <> "" Then
                    myItems.Add(New BeldaVanClass(Trim(UCase(DEFAULTNAME)), ""))
                End If
            Else
                If Trim(DEFAULTNAME) <> "" Then
                    myItems.Add(New BeldaVanClass(Trim(UCase(DEFAULTNAME)), 0))
                End If
            End If
            Reader = SKDATA(STRSTR, STRDATA)
            icount = 0
            While Reader.Read()
                If Val(StringValue) = 0 Then
                    If Reader("Name") IsNot DBNull.Value Then
                        ' Unlike the default entry, each row's value keeps a leading backtick.
                        ' Code "A1" is stored as "`A1", and in numeric mode code "05" is stored as
                        ' "`5".
                        myItems.Add(New BeldaVanClass((IIf((Reader("Name") & "") = "", "", Trim(Reader("Name")))), "`" & (IIf((Reader("Code") & "") = "", "", Reader("Code")))))
                    End If
                Else
                    If Reader("Name") IsNot DBNull.Value Then
                        myItems.Add(New BeldaVanClass((IIf((Reader("Name") & "") = "", "", Trim(Reader("Name")))), "`" & Val(IIf((Reader("Code") & "") = "", "", Reader("Code")))))
                    End If
                End If
                icount += 1
            End While
            Reader.Close()
            ' With no default and no rows, one blank item is bound so the list is never empty.
            If Trim(DEFAULTNAME) = "" And icount = 0 Then
                myItems.Add(New BeldaVanClass((""), ("")))
            End If
            ' The property names are set before DataSource, so the binding uses them as soon as
            ' the list is attached.
            .DisplayMember = "Description"
            .ValueMember = "Value"
            .DataSource = myItems
        End With
        Return combo
    End Function
    ''' <summary>
    ''' Like FillComboBox, but rows are not filtered on DBNull. A null Name concatenates to "", so
    ''' the entry is just 100 spaces followed by the backtick and code.
    ''' </summary>
    Function FillListBox(ByVal List As ListBox, ByVal STRSTR As String, ByVal STRDATA As SqlConnection, ByVal DEFAULTNAME As String) As ListBox

        With List
            Dim icount As Integer
            Dim Reader As SqlDataReader
            .Items.Clear()
            If Trim(DEFAULTNAME) <> "" Then
                .Items.Add(UCase(Trim(DEFAULTNAME)))
            End If
            Reader = SKDATA(STRSTR, STRDATA)
            icount = 0
            While Reader.Read()
                .Items.Add(LSet(IIf((Reader("Name") & "") = "", "", Trim(Reader("Name") & "")), 100) & "`" & IIf((Reader("Code") & "") = "", "", Reader("Code") & ""))
                icount += 1
            End While
            Reader.Close()
        End With
        Return List
    End Function
    ''' <summary>
    ''' Adds the same padded name-backtick-code strings as FillListBox. Every item starts unchecked.
    ''' </summary>
    Function FillCheckedListBox(ByVal List As CheckedListBox, ByVal STRSTR As String, ByVal STRDATA As SqlConnection, ByVal DEFAULTNAME As String) As CheckedListBox
        With List
            Dim icount As Integer
            Dim Reader As SqlDataReader
            .Items.Clear()
            If Trim(DEFAULTNAME) <> "" Then
                .Items.Add(UCase(Trim(DEFAULTNAME)))
            End If
            Reader = SKDATA(STRSTR, STRDATA)
            icount = 0
            While Reader.Read()
                .Items.Add(LSet(IIf((Reader("Name") & "") = "", "", Trim(Reader("Name") & "")), 100) & "`" & IIf((Reader("Code") & "") = "", "", Reader("Code") & ""))
                icount += 1
            End While
            Reader.Close()
        End With
        Return List
    End Function
    ''' <summary>
    ''' Rebuilds the ListView with one left-aligned column of width StrWidth. Items carry the same
    ''' padded name-backtick-code text as FillComboBox. The default entry is trimmed but not
    ''' upper-cased.
    ''' </summary>
    Function FillListView(ByVal ListView As ListView, ByVal StrWidth As Integer, ByVal STRSTR As String, ByVal STRDATA As SqlConnection, ByVal DEFAULTNAME As String) As ListView
        With ListView
            Dim icount As Integer
            Dim jcount As Integer
            '===========Grid Header =============
            Dim Reader As SqlDataReader
            ' Clear on a ListView removes columns as well as items, so the single column must be
            ' added again after it.
            .Clear()
            icount = 0
            jcount = 0
            .Items.Clear()
            .Clear()
            .Columns.Add("", StrWidth, HorizontalAlignment.Left)
            If Trim(DEFAULTNAME) <> "" Then
                .Items.Add(Trim(DEFAULTNAME))
            End If
            Reader = SKDATA(STRSTR, STRDATA)
            icount = 0
            While Reader.Read()
                .Items.Add(LSet(IIf((Reader("Name") & "") = "", "", Trim(Reader("Name") & "")), 100) & "`" & IIf((Reader("Code") & "") = "", "", Reader("Code") & ""))
                icount += 1
            End While
            Reader.Close()
        End With
        Return ListView
    End Function
    ''' <summary>
    ''' Same layout as FillListView, but each item holds only the trimmed name, with no code.
    ''' </summary>
    Function FillListView1(ByVal ListView As ListView, ByVal StrWidth As Integer, ByVal STRSTR As String, ByVal STRDATA As SqlConnection, ByVal DEFAULTNAME As String) As ListView
        With ListView
            Dim icount As Integer
            Dim jcount As Integer
            '===========Grid Header =============
            Dim Reader As SqlDataReader
            .Clear()
            icount = 0
            jcount = 0
            .Items.Clear()
            .Clear()
            .Columns.Add("", StrWidth, HorizontalAlignment.Left)
            If Trim(DEFAULTNAME) <> "" Then
                .Items.Add(Trim(DEFAULTNAME))
            End If
            Reader = SKDATA(STRSTR, STRDATA)
            icount = 0
            While Reader.Read()
                .Items.Add(IIf((Reader("Name") & "") = "", "", Trim(Reader("Name") & "")))
                icount += 1
            End While
            Reader.Close()
        End With
        Return ListView
    End Function
    ''' <summary>
    ''' Returns True when the query yields at least one row, and False otherwise. Only the first row
    ''' is read before the reader is closed.
    ''' </summary>
    Function GetRecord(ByVal STRSTR As String, ByVal STRDATA As SqlConnection) As Boolean
        Dim ar As Boolean = False
        Dim reader As SqlDataReader = SKDATA(STRSTR, STRDATA)
        If reader.Read = True Then
            ar = True
        End If
        reader.Close()
        Return ar
    End Function

    ''' <summary>
    ''' Lists the distinct non-blank Area values from Params on MainCon. A row counts unless Active
    ''' is exactly 'N', so a null Active still counts.
    ''' </summary>
    Function AreaBox(ByVal combo As ComboBox) As ComboBox
        With combo
            Dim icount As Integer
            Dim Reader As SqlDataReader
            .Items.Clear()
            ' The column is aliased MetalName so that this and the other Params lookups read the
            ' same field name.
            Reader = SKDATA("select distinct Area MetalName from Params where isnull(area,'')<>'' and isnull(Active,'')<>'N' order by Area", MainCon)
            While Reader.Read()
                .Items.Add(IIf(Reader("MetalName") & "" = "", "", Trim(Reader("MetalName"))))
                icount += 1
            End While
            Reader.Close()
        End With
        Return combo
    End Function
    ''' <summary>
    ''' Same pattern as AreaBox, applied to the City column.
    ''' </summary>
    Function CityBox(ByVal combo As ComboBox) As ComboBox
        With combo
            Dim icount As Integer
            Dim Reader As SqlDataReader
            .Items.Clear()
            Reader = SKDATA("select distinct City MetalName from Params where isnull(City,'')<>'' and isnull(Active,'')<>'N'  order by City", MainCon)
            While Reader.Read()
                .Items.Add(IIf(Reader("MetalName") & "" = "", "", Trim(Reader("MetalName"))))
                icount += 1
            End While
            Reader.Close()
        End With
        Return combo
    End Function
    ''' <summary>
    ''' Same pattern as AreaBox, applied to the BloodGroup column.
    ''' </summary>
    Function BloodGroupBox(ByVal combo As ComboBox) As ComboBox
        With combo
            Dim icount As Integer
            Dim Reader As SqlDataReader
            .Items.Clear()
            Reader = SKDATA("select distinct BloodGroup MetalName from Params where isnull(BloodGroup,'')<>'' and isnull(Active,'')<>'N'  order by BloodGroup", MainCon)
            While Reader.Read()
                .Items.Add(IIf(Reader("MetalName") & "" = "", "", Trim(Reader("MetalName"))))
                icount += 1
            End While
            Reader.Close()
        End With
        Return combo
    End Function
    ''' <summary>
    ''' Reads the first column by position, whatever its name, and stores plain trimmed text with no
    ''' code. Null first-column rows are skipped.
    ''' </summary>
    Function FillComboBoxNormal(ByVal combo As ComboBox, ByVal STRSTR As String, ByVal STRDATA As SqlConnection, ByVal DEFAULTNAME As String) As ComboBox
        With combo
            Dim icount As Integer
            Dim Reader As SqlDataReader
            .Items.Clear()
            If Trim(DEFAULTNAME) <> "" Then
                .Items.Add(UCase(Trim(DEFAULTNAME)))
            End If
            Reader = SKDATA(STRSTR, STRDATA)
            icount = 0
            While Reader.Read()
                If Reader(0) IsNot DBNull.Value Then
                    .Items.Add(IIf((Reader(0) & "") = "", "", Trim(Reader(0))))
                End If
                icount += 1
            End While
            Reader.Close()
        End With
        Return combo
    End Function
    ''' <summary>
    ''' Same pattern as AreaBox, applied to the Religion column.
    ''' </summary>
    Function ReligionBox(ByVal combo As ComboBox) As ComboBox
        With combo
            Dim icount As Integer
            Dim Reader As SqlDataReader
            .Items.Clear()
            Reader = SKDATA("select distinct Religion MetalName from Params where isnull(Religion,'')<>''  and isnull(Active,'')<>'N' order by Religion", MainCon)
            While Reader.Read()
                .Items.Add(IIf(Reader("MetalName") & "" = "", "", Trim(Reader("MetalName"))))
                icount += 1
            End While
            Reader.Close()
        End With
        Return combo
    End Function
    ''' <summary>
    ''' Same pattern as AreaBox, applied to the Category column.
    ''' </summary>
    Function CategoryBox(ByVal combo As ComboBox) As ComboBox
        With combo
            Dim icount As Integer
            Dim Reader As SqlDataReader
            .Items.Clear()
            Reader = SKDATA("select distinct Category MetalName from Params where isnull(Category,'')<>''  and isnull(Active,'')<>'N' order by Category", MainCon)
            While Reader.Read()
                .Items.Add(IIf(Reader("MetalName") & "" = "", "", Trim(Reader("MetalName"))))
                icount += 1
            End While
            Reader.Close()
        End With
        Return combo
    End Function
    ''' <summary>
    ''' True only when SecurityMast has a row for this control code and operator with Visible 'Y'
    ''' and Active not 'N'.
    ''' </summary>
    Function SKVisible(ByVal ControlCode As String, ByVal Oper_Code As Double) As Boolean
        Dim Reader As SqlDataReader
        ' Single quotes in the control code are doubled before being placed in the SQL literal, so
        ' "O'Neil" becomes 'O''Neil'.
        Reader = SKDATA("select * from SecurityMast where controlcode='" & Replace(Trim(ControlCode), "'", "''") & "' and Oper_Code=" & Val(Oper_Code) & " and  isnull(Visible,'')='Y' and isnull(active,'')<>'N'", MainCon)
        If Reader.Read = True Then
            Reader.Close()
            Return True
        Else
            Reader.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Same lookup as SKVisible, but it requires Access = 'Y' instead of Visible.
    ''' </summary>
    Function SKAccess(ByVal ControlCode As String, ByVal Oper_Code As Double) As Boolean
        Dim Reader As SqlDataReader
        Reader = SKDATA("select * from SecurityMast where controlcode='" & Replace(Trim(ControlCode), "'", "''") & "' and Oper_Code=" & Val(Oper_Code) & " and isnull(Access,'')='Y' and isnull(active,'')<>'N'", MainCon)
        If Reader.Read = True Then
            Reader.Close()
            Return True
        Else
            Reader.Close()
            Return False
        End If
    End Function

End Module
