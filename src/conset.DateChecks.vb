' Checks date text typed in several fixed layouts and fills combo boxes with lookup rows from the
' database. Each checker picks out the day, month and year by position, turns the month number
' into a three-letter name and tests the rebuilt "dd/Mon/yyyy" text with IsDate. The Boolean
' checkers store that text in the shared chkdate on success, so callers read chkdate right after a
' True result. The combo fillers run a query through SKDATA on MainCon and either add "name`code"
' strings to Items or bind a list of BeldaVanClass objects.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.DateAndTime
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing

Partial Module conset
    ''' <summary>
    ''' chkdate is written only when a check succeeds, so after a False result it still holds
    ''' whatever date an earlier call left there.
    ''' </summary>
    Public chkdate, ToDate As Date
    ''' <summary>
    ''' Expects day, month and year at positions 1–2, 4–5 and 7–10, with any characters at positions
    ''' 3 and 6. For example, "25/12/2023" becomes "25/Dec/2023", which passes. "31/02/2023" becomes
    ''' "31/Feb/2023", which IsDate rejects, so the result is False.
    ''' </summary>
    Public Function SKDate(ByVal dat As String) As Boolean
        Dim Month As String = ""
        SKDate = False
        If Len(Trim(dat)) = 10 Then
            ' Using a month name instead of a number means the rebuilt text reads the same whether
            ' the locale puts day or month first.
            If Mid(dat, 4, 2) = "01" Then Month = "Jan"
            If Mid(dat, 4, 2) = "02" Then Month = "Feb"
            If Mid(dat, 4, 2) = "03" Then Month = "Mar"
            If Mid(dat, 4, 2) = "04" Then Month = "Apr"
            If Mid(dat, 4, 2) = "05" Then Month = "May"
            If Mid(dat, 4, 2) = "06" Then Month = "Jun"
            If Mid(dat, 4, 2) = "07" Then Month = "Jul"
            If Mid(dat, 4, 2) = "08" Then Month = "Aug"
            If Mid(dat, 4, 2) = "09" Then Month = "Sep"
            If Mid(dat, 4, 2) = "10" Then Month = "Oct"
            If Mid(dat, 4, 2) = "11" Then Month = "Nov"
            If Mid(dat, 4, 2) = "12" Then Month = "Dec"
            ' Month stays empty unless the two characters are exactly "01" to "12", so input such
            ' as "13" or "1-" returns False without calling IsDate.
            If Trim(Month) <> "" Then
                If IsDate(Mid(dat, 1, 2) & "/" & Month & "/" & Mid(dat, 7, 4)) = True Then
                    SKDate = True
                    chkdate = Mid(dat, 1, 2) & "/" & Month & "/" & Mid(dat, 7, 4)
                End If

            End If
        End If
    End Function
    ''' <summary>
    ''' Uses the same layout and steps as SKDate but returns the rebuilt text, or an empty string
    ''' when the input fails, and leaves chkdate unchanged.
    ''' </summary>
    Public Function SKDateReturn(ByVal dat As String) As String
        Dim Month As String = ""
        Dim Date1 As String = ""
        If Len(Trim(dat)) = 10 Then
            If Mid(dat, 4, 2) = "01" Then Month = "Jan"
            If Mid(dat, 4, 2) = "02" Then Month = "Feb"
            If Mid(dat, 4, 2) = "03" Then Month = "Mar"
            If Mid(dat, 4, 2) = "04" Then Month = "Apr"
            If Mid(dat, 4, 2) = "05" Then Month = "May"
            If Mid(dat, 4, 2) = "06" Then Month = "Jun"
            If Mid(dat, 4, 2) = "07" Then Month = "Jul"
            If Mid(dat, 4, 2) = "08" Then Month = "Aug"
            If Mid(dat, 4, 2) = "09" Then Month = "Sep"
            If Mid(dat, 4, 2) = "10" Then Month = "Oct"
            If Mid(dat, 4, 2) = "11" Then Month = "Nov"
            If Mid(dat, 4, 2) = "12" Then Month = "Dec"
            If Trim(Month) <> "" Then
                If IsDate(Mid(dat, 1, 2) & "/" & Month & "/" & Mid(dat, 7, 4)) = True Then
                    Date1 = Mid(dat, 1, 2) & "/" & Month & "/" & Mid(dat, 7, 4)
                End If
            End If
        End If
        Return Date1
    End Function
    ''' <summary>
    ''' Eight-character form with a two-digit year: "05-03-24" is rebuilt as "05/Mar/24", and IsDate
    ''' decides how that year is read.
    ''' </summary>
    Public Function SKDateMachine(ByVal dat As String) As Boolean
        Dim Month As String = ""
        SKDateMachine = False
        If Len(Trim(dat)) = 8 Then
            If Mid(dat, 4, 2) = "01" Then Month = "Jan"
            If Mid(dat, 4, 2) = "02" Then Month = "Feb"
            If Mid(dat, 4, 2) = "03" Then Month = "Mar"
            If Mid(dat, 4, 2) = "04" Then Month = "Apr"
            If Mid(dat, 4, 2) = "05" Then Month = "May"
            If Mid(dat, 4, 2) = "06" Then Month = "Jun"
            If Mid(dat, 4, 2) = "07" Then Month = "Jul"
            If Mid(dat, 4, 2) = "08" Then Month = "Aug"
            If Mid(dat, 4, 2) = "09" Then Month = "Sep"
            If Mid(dat, 4, 2) = "10" Then Month = "Oct"
            If Mid(dat, 4, 2) = "11" Then Month = "Nov"
            If Mid(dat, 4, 2) = "12" Then Month = "Dec"
            If Trim(Month) <> "" Then
                If IsDate(Mid(dat, 1, 2) & "/" & Month & "/" & Mid(dat, 7, 2)) = True Then
                    SKDateMachine = True
                    chkdate = Mid(dat, 1, 2) & "/" & Month & "/" & Mid(dat, 7, 2)
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Takes eight characters with no separators, month first. For example, "03152024" gives month
    ''' "03" (Mar), day "15" from position 3 and year "2024" from position 5, which produces
    ''' "15/Mar/2024".
    ''' </summary>
    Public Function SKDateMachineCap(ByVal dat As String) As Boolean
        Dim Month As String = ""
        SKDateMachineCap = False
        If Len(Trim(dat)) = 8 Then
            If Mid(dat, 1, 2) = "01" Then Month = "Jan"
            If Mid(dat, 1, 2) = "02" Then Month = "Feb"
            If Mid(dat, 1, 2) = "03" Then Month = "Mar"
            If Mid(dat, 1, 2) = "04" Then Month = "Apr"
            If Mid(dat, 1, 2) = "05" Then Month = "May"
            If Mid(dat, 1, 2) = "06" Then Month = "Jun"
            If Mid(dat, 1, 2) = "07" Then Month = "Jul"
            If Mid(dat, 1, 2) = "08" Then Month = "Aug"
            If Mid(dat, 1, 2) = "09" Then Month = "Sep"
            If Mid(dat, 1, 2) = "10" Then Month = "Oct"
            If Mid(dat, 1, 2) = "11" Then Month = "Nov"
            If Mid(dat, 1, 2) = "12" Then Month = "Dec"
            If Trim(Month) <> "" Then
                If IsDate(Mid(dat, 3, 2) & "/" & Month & "/" & Mid(dat, 5, 4)) = True Then
                    SKDateMachineCap = True
                    chkdate = Mid(dat, 3, 2) & "/" & Month & "/" & Mid(dat, 5, 4)
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Reads the same positions and rebuilds the same text as SKDate, so both give the same result
    ''' for any input.
    ''' </summary>
    Public Function SKDateMachineNew(ByVal dat As String) As Boolean
        Dim Month As String = ""
        SKDateMachineNew = False
        If Len(Trim(dat)) = 10 Then
            If Mid(dat, 4, 2) = "01" Then Month = "Jan"
            If Mid(dat, 4, 2) = "02" Then Month = "Feb"
            If Mid(dat, 4, 2) = "03" Then Month = "Mar"
            If Mid(dat, 4, 2) = "04" Then Month = "Apr"
            If Mid(dat, 4, 2) = "05" Then Month = "May"
            If Mid(dat, 4, 2) = "06" Then Month = "Jun"
            If Mid(dat, 4, 2) = "07" Then Month = "Jul"
            If Mid(dat, 4, 2) = "08" Then Month = "Aug"
            If Mid(dat, 4, 2) = "09" Then Month = "Sep"
            If Mid(dat, 4, 2) = "10" Then Month = "Oct"
            If Mid(dat, 4, 2) = "11" Then Month = "Nov"
            If Mid(dat, 4, 2) = "12" Then Month = "Dec"
            If Trim(Month) <> "" Then
                If IsDate(Mid(dat, 1, 2) & "/" & Month & "/" & Mid(dat, 7, 4)) = True Then
                    SKDateMachineNew = True
                    chkdate = Mid(dat, 1, 2) & "/" & Month & "/" & Mid(dat, 7, 4)
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Year-first layout. For example, "2024-03-15" takes the month from position 6, the day from
    ''' position 9 and the year from position 1, which produces "15/Mar/2024".
    ''' </summary>
    Public Function SKDateMachineNew1(ByVal dat As String) As Boolean
        Dim Month As String = ""
        SKDateMachineNew1 = False
        If Len(Trim(dat)) = 10 Then
            If Mid(dat, 6, 2) = "01" Then Month = "Jan"
            If Mid(dat, 6, 2) = "02" Then Month = "Feb"
            If Mid(dat, 6, 2) = "03" Then Month = "Mar"
            If Mid(dat, 6, 2) = "04" Then Month = "Apr"
            If Mid(dat, 6, 2) = "05" Then Month = "May"
            If Mid(dat, 6, 2) = "06" Then Month = "Jun"
            If Mid(dat, 6, 2) = "07" Then Month = "Jul"
            If Mid(dat, 6, 2) = "08" Then Month = "Aug"
            If Mid(dat, 6, 2) = "09" Then Month = "Sep"
            If Mid(dat, 6, 2) = "10" Then Month = "Oct"
            If Mid(dat, 6, 2) = "11" Then Month = "Nov"
            If Mid(dat, 6, 2) = "12" Then Month = "Dec"
            If Trim(Month) <> "" Then
                If IsDate(Mid(dat, 9, 2) & "/" & Month & "/" & Mid(dat, 1, 4)) = True Then
                    SKDateMachineNew1 = True
                    chkdate = Mid(dat, 9, 2) & "/" & Month & "/" & Mid(dat, 1, 4)
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Lists active metals in MetalOrder sequence; a null Active still counts as active because
    ''' isnull turns it into an empty string. LSet pads or cuts each trimmed name to exactly 100
    ''' characters, so the backtick is always character 101 and the code can be split off after it.
    ''' </summary>
    Public Function Metal(ByVal combo As ComboBox) As ComboBox
        With combo
            Dim rowCount As Integer, dr As SqlDataReader
            .Items.Clear()
            dr = SKDATA("select MetalName,MetalCode from metal  where isnull(Active,'')<>'N' order by MetalOrder", MainCon)
            rowCount = 0
            Do While dr.Read
                ' Appending "" turns a DBNull field into an empty string before the comparison, so
                ' null names and codes become blanks instead of raising an error.
                .Items.Add(LSet(IIf(dr("MetalName") & "" = "", "", Trim(dr("MetalName"))), 100) & "`" & IIf(dr("MetalCode") & "" = "", "", dr("MetalCode")))
                rowCount = rowCount + 1
            Loop
            dr.Close()
        End With
        Return combo
    End Function
    ''' <summary>
    ''' Fills the combo by data binding instead of Items. The old DataSource and any typed text are
    ''' cleared first so the new list replaces them.
    ''' </summary>
    Public Function MetalSet(ByVal combo As ComboBox) As ComboBox
        Dim list As New ArrayList
        With combo
            .DataSource = Nothing
            .Text = ""
            Dim rowCount As Integer, dr As SqlDataReader
            dr = SKDATA("select MetalName,MetalCode from metal  where isnull(Active,'')<>'N' order by MetalOrder", MainCon)
            rowCount = 0
            Do While dr.Read
                ' Rows with a null name are skipped but still counted, so if every row has a null
                ' name the bound list ends up empty and gets no placeholder.
                If dr("MetalName") IsNot DBNull.Value Then
                    ' The backtick is stored at the front of Value, so a selected value reads as
                    ' "`code".
                    list.Add(New BeldaVanClass(IIf(dr("MetalName") & "" = "", "", Trim(dr("MetalName"))), "`" & IIf(dr("MetalCode") & "" = "", "", dr("MetalCode"))))
                End If
                rowCount = rowCount + 1
            Loop
            dr.Close()
            ' With no rows at all, one blank entry is added so the combo is still bound to a
            ' non-empty list.
            If rowCount = 0 Then
                list.Add(New BeldaVanClass("", ""))
            End If
            .DataSource = list
            ' These names must match properties on BeldaVanClass, or binding fails.
            .DisplayMember = "Description"
            .ValueMember = "Value"
        End With
        Return combo
    End Function
    ''' <summary>
    ''' Uses the Metal pattern for categories, sorted by name. The columns are renamed to MetalName
    ''' and MetalCode so the loop body stays the same as in Metal.
    ''' </summary>
    Public Function Category(ByVal combo As ComboBox) As ComboBox
        With combo
            Dim rowCount As Integer, dr As SqlDataReader
            .Items.Clear()
            dr = SKDATA("select CategoryName as MetalName,CategoryCode as MetalCode from Category  where isnull(Active,'')<>'N' order by CategoryName", MainCon)
            rowCount = 0
            Do While dr.Read
                .Items.Add(LSet(IIf(dr("MetalName") & "" = "", "", Trim(dr("MetalName"))), 100) & "`" & IIf(dr("MetalCode") & "" = "", "", dr("MetalCode")))
                rowCount = rowCount + 1
            Loop
            dr.Close()
        End With
        Return combo
    End Function
    ''' <summary>
    ''' Uses the MetalSet binding pattern, including the blank placeholder when the query returns no
    ''' rows.
    ''' </summary>
    Public Function CategorySet(ByVal combo As ComboBox) As ComboBox
        Dim list As New ArrayList
        With combo
            .DataSource = Nothing
            .Text = ""
            Dim rowCount As Integer, dr As SqlDataReader
            dr = SKDATA("select CategoryName as MetalName,CategoryCode as MetalCode from Category  where isnull(Active,'')<>'N' order by CategoryName", MainCon)
            rowCount = 0
            Do While dr.Read
                If dr("MetalName") IsNot DBNull.Value Then
                    list.Add(New BeldaVanClass(IIf(dr("MetalName") & "" = "", "", Trim(dr("MetalName"))), "`" & IIf(dr("MetalCode") & "" = "", "", dr("MetalCode"))))
                End If
                rowCount = rowCount + 1
            Loop
            dr.Close()
            If rowCount = 0 Then
                list.Add(New BeldaVanClass("", ""))
            End If
            .DataSource = list
            .DisplayMember = "Description"
            .ValueMember = "Value"
        End With
        Return combo
    End Function
    ''' <summary>
    ''' Lists every product, with no Active filter and no padding, so the backtick comes straight
    ''' after the trimmed name.
    ''' </summary>
    Public Function ProName(ByVal combo As ComboBox) As ComboBox
        With combo
            Dim rowCount As Integer, dr As SqlDataReader
            .Items.Clear()
            dr = SKDATA("select ProName as MetalName,ProCode as MetalCode from Product order by ProName", MainCon)
            rowCount = 0
            Do While dr.Read
                ' Val turns the code into a number. For example, "00012" gives "Name`12", while an
                ' empty or non-numeric code such as "A1" gives 0.
                .Items.Add(IIf(dr("MetalName") & "" = "", "", Trim(dr("MetalName"))) & "`" & Val(IIf(dr("MetalCode") & "" = "", "", dr("MetalCode"))))
                rowCount = rowCount + 1
            Loop
            dr.Close()
        End With
        Return combo
    End Function

End Module
