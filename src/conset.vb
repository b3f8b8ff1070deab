' Reads the installation settings from jewellers.txt and the financial year from year.txt in the
' application folder. From the company code and the two years it derives the database names, then
' rebuilds the shared connection strings and connection objects for the main, transaction, report
' and backup databases. The main, transaction and backup databases each get a plain string, a Head
' string carrying a =!= marker, and a live connection. The report database gets only a plain
' string and a connection, and Master gets only a string. Once the main connection answers, the
' Branch table's head-office row is used to repoint the Head strings at the head-office server and
' databases, and DbAttach becomes True. On the first trapped failure, if a Jeweller.Txt copy
' exists, it replaces jewellers.txt and the whole sequence runs once more.
Partial Module conset
    ''' <summary>
    ''' With MainOnly True, only ADOMainCon and MainCon are opened; the transaction, report and
    ''' backup connections still get fresh strings but are left closed.
    ''' </summary>
    Public Sub consett(ByVal MainOnly As Boolean)
        ' Counts recovery attempts, so the handler at err restores the settings file and restarts
        ' at Boot at most once; a second failure goes straight to the message.
        Dim BootLoop As Integer = 0
' Restart point for Resume Boot after the settings file has been replaced; every step below,
' including both file reads, runs again from here.
Boot:
        ' Uses file number 1, which the handler closes with SKFileClose(1) in case a failure left
        ' it open. On the first pass a failure here comes before On Error is set, so it goes to
        ' the caller rather than to err.
        FileOpen(1, SKCurDir & "\jewellers.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        ' li is the 1-based line counter; each value is chosen by its line position in the file,
        ' not by its label.
        li = 0
        Do While Not EOF(1)
            li = li + 1
            ap = LineInput(1)
            ' Trim and then Mid from position 13 drop a 12-character label and keep the value
            ' after it, the same layout year.txt is written in below, where 'From Date  :' is 9
            ' letters, 2 spaces and a colon. Lines beyond the last recognised position are read
            ' and ignored.
            If li = 1 Then compcode = Mid(Trim(ap), 13)
            If li = 2 Then COM = Mid(Trim(ap), 13)
            If li = 3 Then add1 = Mid(Trim(ap), 13)
            If li = 4 Then add2 = Mid(Trim(ap), 13)
            If li = 5 Then area = Mid(Trim(ap), 13)
            If li = 6 Then city = Mid(Trim(ap), 13)
            If li = 7 Then phone = Mid(Trim(ap), 13)
            If li = 8 Then email = Mid(Trim(ap), 13)
            If li = 9 Then prnport = Mid(Trim(ap), 13)
            If li = 10 Then pat = Mid(Trim(ap), 13)
            If li = 11 Then spat = Mid(Trim(ap), 13)
            If li = 12 Then server = Mid(Trim(ap), 13)
            If li = 13 Then pass = Mid(Trim(ap), 13)
            If li = 14 Then shortname = Mid(Trim(ap), 13)
            ' The 15th and 16th lines are read into nothing, but PortNo still comes from the 17th,
            ' so the line order must be kept even where a line is unused.
            If li = 17 Then PortNo = Mid(Trim(ap), 13)
            If li = 18 Then DispSet = Mid(Trim(ap), 13)
            If li = 19 Then SMSPortNo = Mid(Trim(ap), 13)
            If li = 20 Then SqlTimeOut = Mid(Trim(ap), 13)
            ' Val turns the text into a number and yields 0 for text that does not start with
            ' digits, so a malformed entry gives 0 rather than an error.
            If li = 21 Then DepartMentcode = Val(Mid(Trim(ap), 13))
            If li = 22 Then PrintFormat = Val(Mid(Trim(ap), 13))
            ' The extra Trim removes spaces between the label and the value, which the other
            ' entries keep.
            If li = 23 Then OFFLINESERVER = Trim(Mid(Trim(ap), 13))
        Loop
        ' Closed before year.txt is opened, because both files use file number 1.
        FileClose(1)
        ' For every company code except one, year.txt is rewritten on the first call of the run,
        ' while BootYN is False, with the financial year that contains today. For that one code
        ' the file is left as it is and BootYN is not touched here.
        If Not UCase(Trim(compcode)) = "KGL12" Then
            If Not BootYN Then
                ''Commanded for set first application run to year.txt is unallowd access
                If Now.Month > 3 Then
                    ' April to December: the year runs from 1 April of this year to 31 March of
                    ' the next, so month 7 of year Y gives 01/Apr/Y to 31/Mar/Y+1.
                    FrDate = CDate("01/Apr/" & CStr(Now.Year))
                    ToDate = CDate("31/Mar/" & CStr(Now.Year + 1))
                Else
                    ' January to March belong to the year that began the previous April, so month
                    ' 2 of year Y gives 01/Apr/Y-1 to 31/Mar/Y.
                    FrDate = CDate("01/Apr/" & CStr(Now.Year - 1))
                    ToDate = CDate("31/Mar/" & CStr(Now.Year))
                End If
                ' Output mode replaces the whole file. Each label is padded to exactly 12
                ' characters so the reader below, which also skips 12, gets back only the date.
                FileOpen(1, SKCurDir & "\year.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, ("From Date  :" & FrDate.ToString("dd/MMM/yyyy")))
                PrintLine(1, ("To Date    :" & ToDate.ToString("dd/MMM/yyyy")))
                ' The third line has a label and no value; the reader below ignores everything
                ' after the second line.
                PrintLine(1, "Setup file :")
                FileClose(1)
            End If
            ' Once set, later calls in the same run skip the rewrite and use whatever year.txt
            ' holds.
            BootYN = True
        End If
        ' These start as Nothing, so a year.txt with fewer than two lines leaves FrDate and ToDate
        ' at the values they already had.
        Dim YearFr As String = Nothing
        Dim YearTo As String = Nothing
        FileOpen(1, SKCurDir & "\year.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        li = 0
        Do While Not EOF(1)
            li = li + 1
            ap = LineInput(1)
            If li = 1 Then YearFr = Mid(Trim(ap), 13)
            If li = 2 Then YearTo = Mid(Trim(ap), 13)
        Loop
        FileClose(1)
        ' CDate parses the dd/MMM/yyyy text. On the first pass an unparsable value raises an error
        ' that is not yet trapped here, so it reaches the caller.
        If YearFr IsNot Nothing Then FrDate = CDate(YearFr)
        If YearTo IsNot Nothing Then ToDate = CDate(YearTo)

        ''SPECIAL NODE FOR ANY ON ERROR GOTO ERR
        On Error GoTo err

        ' Cleared first so that any failure from here on leaves DbAttach False; it is set True
        ' only as the last step of the success path.
        DbAttach = False
        MAINDB = Trim(compcode) & "MAIN"
        ' The last two characters of a dd/MMM/yyyy string are the last two digits of its year.
        ' When FrDate's year ends in 23 and ToDate's in 24, TRANDB is the company code followed by
        ' 2324, RepTranDB the code followed by Rep2324, and BACKDB the code followed by BK2324.
        TRANDB = Trim(compcode) & Right(Trim(Format(FrDate, "dd/MMM/yyyy")), 2) & Right(Trim(Format(ToDate, "dd/MMM/yyyy")), 2)
        RepTranDB = Trim(compcode) & "Rep" & Right(Trim(Format(FrDate, "dd/MMM/yyyy")), 2) & Right(Trim(Format(ToDate, "dd/MMM/yyyy")), 2)
        BACKDB = Trim(compcode) & "BK" & Right(Trim(Format(FrDate, "dd/MMM/yyyy")), 2) & Right(Trim(Format(ToDate, "dd/MMM/yyyy")), 2)
        ' Shows the end of the financial year on the main form's date picker.
        MainForm.DtpFinancialYearToDate.Value = Format(ToDate, "dd/MMM/yyyy")

        ' A nonzero State means the ADO connection is open, and it is closed before its connection
        ' string is replaced.
        If ADOMainCon.State Then
            ADOMainCon.Close()
        End If
        ' Three listed company codes open an Access file named after the company code, in the
        ' folder held in pat, through the Jet provider. All others reach MAINDB on the configured
        ' server through SQLOLEDB as user sa with the stored password.
        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "HEADS" Then
            ADOMainCon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Trim(pat) & "\" & Trim(compcode) & ".MDB;Jet OLEDB:Database Password=" & Trim(compcode) & "YOUR_PASSWORD_SUFFIX;"
        Else
            ADOMainCon.ConnectionString = "Provider=SQLOLEDB;Data Source=" & Trim(server) & ";Initial Catalog=" & MAINDB & ";Persist Security Info=False;User ID=sa;Password=" & pass & ""
        End If
        ' Opened whatever MainOnly says; from here any failure jumps to err.
        ADOMainCon.Open()

        ' A non-blank password selects the first family of strings, which send it to the server;
        ' the Else family below fills the same variables without a password.
        If Trim(pass) <> "" Then
            ' Closed before the variable is given a new connection object, so the old one is not
            ' left open.
            If MainCon.State Then
                MainCon.Close()
            End If
            ' PortNo picks the login style. Blank means SSPI strings with a workstation id; 1 to 4
            ' pick the styles below; any other value is used as a TCP port number.
            If Trim(PortNo) = "" Then

                ' Connect Timeout is added only when SqlTimeOut evaluates above zero. A setting of
                ' 30 appends ;Connect Timeout=30, while a blank or non-numeric setting appends
                ' nothing and the provider's default applies.
                MainStr = "data source=" & Trim(server) & ";initial catalog=" & MAINDB & ";integrated security=SSPI;persist security info=true;password=" & pass & ";workstation id=" & Trim(server) & _
                          IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")

                ' The Head copy writes the server as =!= followed by the server name. After the
                ' Branch lookup below, Replace swaps that text for the head-office server. The
                ' marker keeps the workstation id, which also holds the server name, from being
                ' replaced.
                HeadMainStr = "data source==!=" & Trim(server) & ";initial catalog=" & MAINDB & ";integrated security=SSPI;persist security info=true;password=" & pass & ";workstation id=" & Trim(server) & _
                          IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")

                ' MastStr points at the Master database on the same server; only the main family
                ' builds such a string.
                MastStr = "data source=" & Trim(server) & ";initial catalog=Master;integrated security=SSPI;persist security info=true;password=" & pass & ";workstation id=" & Trim(server) & _
                           IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")

                ' MainCon gets a new SqlConnection built from the same text as MainStr.
                MainCon = New SqlClient.SqlConnection("data source=" & Trim(server) & ";initial catalog=" & MAINDB & ";integrated security=SSPI;persist security info=true;password=" & pass & ";workstation id=" & Trim(server) & _
                          IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))

            Else
                ' Code 1 is the SQL login as sa with the password. The live connection uses
                ' Persist Security Info=False, while the stored strings use True.
                If Trim(PortNo) = "1" Then
                    MainStr = "Data Source=" & Trim(server) & ";Initial Catalog=" & MAINDB & ";Persist Security Info=True;User ID=sa;Password=" & pass & "" & _
                               IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    HeadMainStr = "Data Source==!=" & Trim(server) & ";Initial Catalog=" & MAINDB & ";Persist Security Info=True;User ID=sa;Password=" & pass & "" & _
                               IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    MastStr = "Data Source=" & Trim(server) & ";Initial Catalog=Master;Persist Security Info=True;User ID=sa;Password=" & pass & "" & _
                                        IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")


                    MainCon = New SqlClient.SqlConnection("Data Source=" & Trim(server) & ";Initial Catalog=" & MAINDB & ";Persist Security Info=False;User ID=sa;Password=" & pass & "" & _
                               IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))

                ElseIf Trim(PortNo) = "2" Then
                    ' Code 2 combines Trusted_Connection with the sa login and turns on
                    ' MultipleActiveResultSets. In this family codes 2, 3 and 4 never add a
                    ' Connect Timeout.
                    MainStr = "Server=" & Trim(server) & ";Database=" & MAINDB & ";Trusted_Connection=True;MultipleActiveResultSets=true;User ID=sa;Password=" & pass
                    HeadMainStr = "Server==!=" & Trim(server) & ";Database=" & MAINDB & ";Trusted_Connection=True;MultipleActiveResultSets=true;User ID=sa;Password=" & pass
                    MastStr = "Server=" & Trim(server) & ";Database=Master;Trusted_Connection=True;MultipleActiveResultSets=true;User ID=sa;Password=" & pass

                    MainCon = New SqlClient.SqlConnection("Server=" & Trim(server) & ";Database=" & MAINDB & ";Trusted_Connection=True;MultipleActiveResultSets=true;User ID=sa;Password=" & pass)
                ElseIf Trim(PortNo) = "3" Then
                    ' Code 3 uses the Windows login alone, with no user or password.
                    MainStr = "Server=" & Trim(server) & ";Database=" & MAINDB & ";Trusted_Connection=True;MultipleActiveResultSets=true"
                    HeadMainStr = "Server==!=" & Trim(server) & ";Database=" & MAINDB & ";Trusted_Connection=True;MultipleActiveResultSets=true"
                    MastStr = "Server=" & Trim(server) & ";Database=Master;Trusted_Connection=True;MultipleActiveResultSets=true"

                    MainCon = New SqlClient.SqlConnection("Server=" & Trim(server) & ";Database=" & MAINDB & ";Trusted_Connection=True;MultipleActiveResultSets=true")
                ElseIf Trim(PortNo) = "4" Then
                    ' Code 4 sends integrated security together with the sa login.
                    MainStr = "Server=" & Trim(server) & ";Database=" & MAINDB & ";integrated security=True;User ID=sa;Password=" & pass
                    HeadMainStr = "Server==!=" & Trim(server) & ";Database=" & MAINDB & ";integrated security=True;User ID=sa;Password=" & pass
                    MastStr = "Server=" & Trim(server) & ";Database=Master;integrated security=True;User ID=sa;Password=" & pass

                    MainCon = New SqlClient.SqlConnection("Server=" & Trim(server) & ";Database=" & MAINDB & ";integrated security=True;User ID=sa;Password=" & pass)
                Else
                    ' Any other PortNo is treated as a TCP port. DBMSSOCN is the TCP/IP network
                    ' library, and server SRV with PortNo 1435 gives Data Source=SRV,1435.
                    MainStr = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & MAINDB & ";User ID=sa;Password=" & pass & "" & _
                      IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    HeadMainStr = "Network Library=DBMSSOCN;Data Source==!=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & MAINDB & ";User ID=sa;Password=" & pass & "" & _
                                  IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")

                    MastStr = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=Master;User ID=sa;Password=" & pass & "" & _
                                       IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")

                    ' Unlike the other branches, this one sets the string on the existing MainCon
                    ' object, which is closed at this point, instead of creating a new one.
                    MainCon.ConnectionString = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & MAINDB & ";User ID=sa;Password=" & pass & "" & _
                                         IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                End If
            End If
            ' The main connection is opened whatever MainOnly says, because the Operator and
            ' Branch queries at the end run on it.
            MainCon.Open()

            ' Both year-specific connections are closed before their objects are replaced below.
            If TranCon.State Then
                TranCon.Close()
            End If
            If RepTranCon.State Then
                RepTranCon.Close()
            End If
            ' The same PortNo choice as for the main database, applied to TRANDB and RepTranDB.
            ' Only TRANDB gets a Head copy, and no Master string is built here.
            If Trim(PortNo) = "" Then
                TranStr = "data source=" & Trim(server) & ";initial catalog=" & TRANDB & ";integrated security=SSPI;persist security info=true;password=" & pass & ";workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                RepTranStr = "data source=" & Trim(server) & ";initial catalog=" & RepTranDB & ";integrated security=SSPI;persist security info=true;password=" & pass & ";workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                HeadTranStr = "data source==!=" & Trim(server) & ";initial catalog=" & TRANDB & ";integrated security=SSPI;persist security info=true;password=" & pass & ";workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                TranCon = New SqlClient.SqlConnection("data source=" & Trim(server) & ";initial catalog=" & TRANDB & ";integrated security=SSPI;persist security info=true;password=" & pass & ";workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))
                RepTranCon = New SqlClient.SqlConnection("data source=" & Trim(server) & ";initial catalog=" & RepTranDB & ";integrated security=SSPI;persist security info=true;password=" & pass & ";workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))
            Else
                If Trim(PortNo) = "1" Then

                    TranStr = "Data Source=" & Trim(server) & ";Initial Catalog=" & TRANDB & ";Persist Security Info=True;User ID=sa;Password=" & pass & "" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    RepTranStr = "Data Source=" & Trim(server) & ";Initial Catalog=" & RepTranDB & ";Persist Security Info=True;User ID=sa;Password=" & pass & "" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    HeadTranStr = "Data Source==!=" & Trim(server) & ";Initial Catalog=" & TRANDB & ";Persist Security Info=True;User ID=sa;Password=" & pass & "" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    TranCon = New SqlClient.SqlConnection("Data Source=" & Trim(server) & ";Initial Catalog=" & TRANDB & ";Persist Security Info=false;User ID=sa;Password=" & pass & "" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))
                    RepTranCon = New SqlClient.SqlConnection("Data Source=" & Trim(server) & ";Initial Catalog=" & RepTranDB & ";Persist Security Info=false;User ID=sa;Password=" & pass & "" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))

                ElseIf Trim(PortNo) = "2" Then
                    TranStr = "Server=" & Trim(server) & ";Database=" & TRANDB & ";Trusted_Connection=True;MultipleActiveResultSets=true;User ID=sa;Password=" & pass
                    RepTranStr = "Server=" & Trim(server) & ";Database=" & RepTranDB & ";Trusted_Connection=True;MultipleActiveResultSets=true;User ID=sa;Password=" & pass
                    HeadTranStr = "Server==!=" & Trim(server) & ";Database=" & TRANDB & ";Trusted_Connection=True;MultipleActiveResultSets=true;User ID=sa;Password=" & pass
                    TranCon = New SqlClient.SqlConnection("Server=" & Trim(server) & ";Database=" & TRANDB & ";Trusted_Connection=True;MultipleActiveResultSets=true;User ID=sa;Password=" & pass)
                    RepTranCon = New SqlClient.SqlConnection("Server=" & Trim(server) & ";Database=" & RepTranDB & ";Trusted_Connection=True;MultipleActiveResultSets=true;User ID=sa;Password=" & pass)
                ElseIf Trim(PortNo) = "3" Then
                    TranStr = "Server=" & Trim(server) & ";Database=" & TRANDB & ";Trusted_Connection=True;MultipleActiveResultSets=true"
                    RepTranStr = "Server=" & Trim(server) & ";Database=" & RepTranDB & ";Trusted_Connection=True;MultipleActiveResultSets=true"
                    HeadTranStr = "Server==!=" & Trim(server) & ";Database=" & TRANDB & ";Trusted_Connection=True;MultipleActiveResultSets=true"
                    TranCon = New SqlClient.SqlConnection("Server=" & Trim(server) & ";Database=" & TRANDB & ";Trusted_Connection=True;MultipleActiveResultSets=true")
                    RepTranCon = New SqlClient.SqlConnection("Server=" & Trim(server) & ";Database=" & RepTranDB & ";Trusted_Connection=True;MultipleActiveResultSets=true")
                ElseIf Trim(PortNo) = "4" Then
                    TranStr = "Server=" & Trim(server) & ";Database=" & TRANDB & ";integrated security=True;User ID=sa;Password=" & pass
                    RepTranStr = "Server=" & Trim(server) & ";Database=" & RepTranDB & ";integrated security=True;User ID=sa;Password=" & pass
                    HeadTranStr = "Server==!=" & Trim(server) & ";Database=" & TRANDB & ";integrated security=True;User ID=sa;Password=" & pass
                    TranCon = New SqlClient.SqlConnection("Server=" & Trim(server) & ";Database=" & TRANDB & ";integrated security=True;User ID=sa;Password=" & pass)
                    RepTranCon = New SqlClient.SqlConnection("Server=" & Trim(server) & ";Database=" & RepTranDB & ";integrated security=True;User ID=sa;Password=" & pass)
                Else
                    TranStr = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & TRANDB & ";User ID=sa;Password=" & pass & "" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    RepTranStr = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & RepTranDB & ";User ID=sa;Password=" & pass & "" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    HeadTranStr = "Network Library=DBMSSOCN;Data Source==!=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & TRANDB & ";User ID=sa;Password=" & pass & "" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    ' As with MainCon, the TCP branch sets the strings on the existing closed
                    ' objects rather than creating new ones.
                    TranCon.ConnectionString = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & TRANDB & ";User ID=sa;Password=" & pass & "" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    RepTranCon.ConnectionString = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & RepTranDB & ";User ID=sa;Password=" & pass & "" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                End If
            End If
            ' With MainOnly True these two are configured but stay closed, so code that called
            ' with True finds them unopened.
            If MainOnly = False Then
                TranCon.Open()
                RepTranCon.Open()
            End If

            ' The backup database follows the same PortNo choice, using BACKDB and one Head copy.
            If BackCon.State Then
                BackCon.Close()
            End If
            If Trim(PortNo) = "" Then
                BackStr = "data source=" & Trim(server) & ";initial catalog=" & BACKDB & ";integrated security=SSPI;persist security info=true;password=" & pass & ";workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                HeadBackStr = "data source==!=" & Trim(server) & ";initial catalog=" & BACKDB & ";integrated security=SSPI;persist security info=true;password=" & pass & ";workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                BackCon = New SqlClient.SqlConnection("data source=" & Trim(server) & ";initial catalog=" & BACKDB & ";integrated security=SSPI;persist security info=true;password=" & pass & ";workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))
            Else
                If Trim(PortNo) = "1" Then
                    BackStr = "Data Source=" & Trim(server) & ";Initial Catalog=" & BACKDB & ";Persist Security Info=True;User ID=sa;Password=" & pass & "" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    HeadBackStr = "Data Source==!=" & Trim(server) & ";Initial Catalog=" & BACKDB & ";Persist Security Info=True;User ID=sa;Password=" & pass & "" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    BackCon = New SqlClient.SqlConnection("Data Source=" & Trim(server) & ";Initial Catalog=" & BACKDB & ";Persist Security Info=false;User ID=sa;Password=" & pass & "" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))
                ElseIf Trim(PortNo) = "2" Then
                    BackStr = "Server=" & Trim(server) & ";Database=" & BACKDB & ";Trusted_Connection=True;MultipleActiveResultSets=true;User ID=sa;Password=" & pass
                    HeadBackStr = "Server==!=" & Trim(server) & ";Database=" & BACKDB & ";Trusted_Connection=True;MultipleActiveResultSets=true;User ID=sa;Password=" & pass
                    BackCon = New SqlClient.SqlConnection("Server=" & Trim(server) & ";Database=" & BACKDB & ";Trusted_Connection=True;MultipleActiveResultSets=true;User ID=sa;Password=" & pass)
                ElseIf Trim(PortNo) = "3" Then
                    BackStr = "Server=" & Trim(server) & ";Database=" & BACKDB & ";Trusted_Connection=True;MultipleActiveResultSets=true"
                    HeadBackStr = "Server==!=" & Trim(server) & ";Database=" & BACKDB & ";Trusted_Connection=True;MultipleActiveResultSets=true"
                    BackCon = New SqlClient.SqlConnection("Server=" & Trim(server) & ";Database=" & BACKDB & ";Trusted_Connection=True;MultipleActiveResultSets=true")
                ElseIf Trim(PortNo) = "4" Then
                    BackStr = "Server=" & Trim(server) & ";Database=" & BACKDB & ";integrated security=True;User ID=sa;Password=" & pass
                    HeadBackStr = "Server==!=" & Trim(server) & ";Database=" & BACKDB & ";integrated security=True;User ID=sa;Password=" & pass
                    BackCon = New SqlClient.SqlConnection("Server=" & Trim(server) & ";Database=" & BACKDB & ";integrated security=True;User ID=sa;Password=" & pass)
                Else
                    BackStr = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & BACKDB & ";User ID=sa;Password=" & pass & "" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    HeadBackStr = "Network Library=DBMSSOCN;Data Source==!=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & BACKDB & ";User ID=sa;Password=" & pass & "" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    BackCon.ConnectionString = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & BACKDB & ";User ID=sa;Password=" & pass & "" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                End If
            End If
            ' The backup connection is opened only when more than the main database is wanted.
            If MainOnly = False Then
                BackCon.Open()
            End If
        Else
            ' Without a password the same variables are rebuilt with logins that carry none. The
            ' PortNo codes keep their places, but codes 2 and 3 here mean different logins from
            ' the password family.
            If MainCon.State Then
                MainCon.Close()
            End If
            If Trim(PortNo) = "" Then
                MainStr = "data source=" & Trim(server) & ";initial catalog=" & MAINDB & ";integrated security=SSPI;persist security info=true;workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                HeadMainStr = "data source==!=" & Trim(server) & ";initial catalog=" & MAINDB & ";integrated security=SSPI;persist security info=true;workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                MastStr = "data source=" & Trim(server) & ";initial catalog=Master;integrated security=SSPI;persist security info=true;workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                ' MainCon's string here carries an empty password= entry that MainStr does not.
                MainCon = New SqlClient.SqlConnection("data source=" & Trim(server) & ";initial catalog=" & MAINDB & ";integrated security=SSPI;persist security info=true;password=;workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))
            Else
                ' In this block "4" uses integrated security, as in the block above.
                If Trim(PortNo) = "1" Then
                    MainStr = "Data Source=" & Trim(server) & ";Initial Catalog=" & MAINDB & ";Persist Security Info=False;User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    HeadMainStr = "Data Source==!=" & Trim(server) & ";Initial Catalog=" & MAINDB & ";Persist Security Info=False;User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    MastStr = "Data Source=" & Trim(server) & ";Initial Catalog=Master;Persist Security Info=False;User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    MainCon = New SqlClient.SqlConnection("Data Source=" & Trim(server) & ";Initial Catalog=" & MAINDB & ";Persist Security Info=False;User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))

                ElseIf Trim(PortNo) = "2" Then
                    ' Code 2 here is the sa login with an empty pwd entry, unlike code 2 above,
                    ' and it does add Connect Timeout.
                    MainStr = "server=" & Trim(server) & ";uid=sa;pwd=;database=" & MAINDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    HeadMainStr = "server==!=" & Trim(server) & ";uid=sa;pwd=;database=" & MAINDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    MastStr = "server=" & Trim(server) & ";uid=sa;pwd=;database=Master" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    MainCon = New SqlClient.SqlConnection("server=" & Trim(server) & ";uid=sa;pwd=;database=" & MAINDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))
                ElseIf Trim(PortNo) = "3" Then
                    ' Code 3 here names user sa with no pwd entry at all.
                    MainStr = "server=" & Trim(server) & ";uid=sa;database=" & MAINDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    HeadMainStr = "server==!=" & Trim(server) & ";uid=sa;database=" & MAINDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    MastStr = "server=" & Trim(server) & ";uid=sa;database=Master" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    MainCon = New SqlClient.SqlConnection("server=" & Trim(server) & ";uid=sa;database=" & MAINDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))
                ElseIf Trim(PortNo) = "4" Then
                    MainStr = "Server=" & Trim(server) & ";Database=" & MAINDB & ";integrated security=True"
                    HeadMainStr = "Server==!=" & Trim(server) & ";Database=" & MAINDB & ";integrated security=True"
                    MastStr = "Server=" & Trim(server) & ";Database=Master;integrated security=True"
                    MainCon = New SqlClient.SqlConnection("Server=" & Trim(server) & ";Database=" & MAINDB & ";integrated security=True")
                Else
                    ' Any other PortNo again goes over TCP as server,port with the sa login and no
                    ' password.
                    MainStr = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & MAINDB & ";User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    HeadMainStr = "Network Library=DBMSSOCN;Data Source==!=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & MAINDB & ";User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    MastStr = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=Master;User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    ' As in the password family, the existing MainCon object takes this string
                    ' instead of a new one.
                    MainCon.ConnectionString = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & MAINDB & ";User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                End If
            End If
            ' Opened whatever MainOnly says, because the queries below run on it.
            MainCon.Open()

            If TranCon.State Then
                TranCon.Close()
            End If
            If RepTranCon.State Then
                RepTranCon.Close()
            End If
            ' The transaction and report databases follow the same pattern as the main database in
            ' this family, with a Head copy for TRANDB only.
            If Trim(PortNo) = "" Then
                TranStr = "data source=" & Trim(server) & ";initial catalog=" & TRANDB & ";integrated security=SSPI;persist security info=true;workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                RepTranStr = "data source=" & Trim(server) & ";initial catalog=" & RepTranDB & ";integrated security=SSPI;persist security info=true;workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                HeadTranStr = "data source==!=" & Trim(server) & ";initial catalog=" & TRANDB & ";integrated security=SSPI;persist security info=true;workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                TranCon = New SqlClient.SqlConnection("data source=" & Trim(server) & ";initial catalog=" & TRANDB & ";integrated security=SSPI;persist security info=true;workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))
                RepTranCon = New SqlClient.SqlConnection("data source=" & Trim(server) & ";initial catalog=" & RepTranDB & ";integrated security=SSPI;persist security info=true;workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))

            Else
                If Trim(PortNo) = "1" Then
                    TranStr = "Data Source=" & Trim(server) & ";Initial Catalog=" & TRANDB & ";Persist Security Info=False;User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    RepTranStr = "Data Source=" & Trim(server) & ";Initial Catalog=" & RepTranDB & ";Persist Security Info=False;User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    HeadTranStr = "Data Source==!=" & Trim(server) & ";Initial Catalog=" & TRANDB & ";Persist Security Info=False;User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    TranCon = New SqlClient.SqlConnection("Data Source=" & Trim(server) & ";Initial Catalog=" & TRANDB & ";Persist Security Info=False;User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))
                    RepTranCon = New SqlClient.SqlConnection("Data Source=" & Trim(server) & ";Initial Catalog=" & RepTranDB & ";Persist Security Info=False;User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))

                ElseIf Trim(PortNo) = "2" Then
                    TranStr = "server=" & Trim(server) & ";uid=sa;pwd=;database=" & TRANDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    RepTranStr = "server=" & Trim(server) & ";uid=sa;pwd=;database=" & RepTranDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    HeadTranStr = "server==!=" & Trim(server) & ";uid=sa;pwd=;database=" & TRANDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    TranCon = New SqlClient.SqlConnection("server=" & Trim(server) & ";uid=sa;pwd=;database=" & TRANDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))
                    RepTranCon = New SqlClient.SqlConnection("server=" & Trim(server) & ";uid=sa;pwd=;database=" & RepTranDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))

                ElseIf Trim(PortNo) = "3" Then
                    TranStr = "server=" & Trim(server) & ";uid=sa;database=" & TRANDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    RepTranStr = "server=" & Trim(server) & ";uid=sa;database=" & RepTranDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    HeadTranStr = "server==!=" & Trim(server) & ";uid=sa;database=" & TRANDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    TranCon = New SqlClient.SqlConnection("server=" & Trim(server) & ";uid=sa;database=" & TRANDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))
                    RepTranCon = New SqlClient.SqlConnection("server=" & Trim(server) & ";uid=sa;database=" & RepTranDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))
                ElseIf Trim(PortNo) = "4" Then
                    TranStr = "Server=" & Trim(server) & ";Database=" & TRANDB & ";integrated security=True"
                    RepTranStr = "Server=" & Trim(server) & ";Database=" & RepTranDB & ";integrated security=True"
                    HeadTranStr = "Server==!=" & Trim(server) & ";Database=" & TRANDB & ";integrated security=True"
                    TranCon = New SqlClient.SqlConnection("Server=" & Trim(server) & ";Database=" & TRANDB & ";integrated security=True")
                    RepTranCon = New SqlClient.SqlConnection("Server=" & Trim(server) & ";Database=" & RepTranDB & ";integrated security=True")

                Else
                    TranStr = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & TRANDB & ";User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    RepTranStr = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & RepTranDB & ";User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    HeadTranStr = "Network Library=DBMSSOCN;Data Source==!=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & TRANDB & ";User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    TranCon.ConnectionString = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & TRANDB & ";User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    RepTranCon.ConnectionString = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & RepTranDB & ";User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                End If
            End If
            ' Opened only when the caller wants more than the main database.
            If MainOnly = False Then
                TranCon.Open()
                RepTranCon.Open()
            End If
            ' The backup database follows the same pattern, closed first and then rebuilt.
            If BackCon.State Then
                BackCon.Close()
            End If
            If Trim(PortNo) = "" Then
                BackStr = "data source=" & Trim(server) & ";initial catalog=" & BACKDB & ";integrated security=SSPI;persist security info=true;workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                HeadBackStr = "data source==!=" & Trim(server) & ";initial catalog=" & BACKDB & ";integrated security=SSPI;persist security info=true;workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                BackCon = New SqlClient.SqlConnection("data source=" & Trim(server) & ";initial catalog=" & BACKDB & ";integrated security=SSPI;persist security info=true;workstation id=" & Trim(server) & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))
            Else
                If Trim(PortNo) = "1" Then
                    BackStr = "Data Source=" & Trim(server) & ";Initial Catalog=" & BACKDB & ";Persist Security Info=False;User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    HeadBackStr = "Data Source==!=" & Trim(server) & ";Initial Catalog=" & BACKDB & ";Persist Security Info=False;User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    BackCon = New SqlClient.SqlConnection("Data Source=" & Trim(server) & ";Initial Catalog=" & BACKDB & ";Persist Security Info=False;User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))

                ElseIf Trim(PortNo) = "2" Then
                    BackStr = "server=" & Trim(server) & ";uid=sa;pwd=;database=" & BACKDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    HeadBackStr = "server==!=" & Trim(server) & ";uid=sa;pwd=;database=" & BACKDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    BackCon = New SqlClient.SqlConnection("server=" & Trim(server) & ";uid=sa;pwd=;database=" & BACKDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))

                ElseIf Trim(PortNo) = "3" Then
                    BackStr = "server=" & Trim(server) & ";uid=sa;database=" & BACKDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    HeadBackStr = "server==!=" & Trim(server) & ";uid=sa;database=" & BACKDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    BackCon = New SqlClient.SqlConnection("server=" & Trim(server) & ";uid=sa;database=" & BACKDB & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), ""))
                ElseIf Trim(PortNo) = "4" Then
                    BackStr = "Server=" & Trim(server) & ";Database=" & BACKDB & ";integrated security=True"
                    HeadBackStr = "Server==!=" & Trim(server) & ";Database=" & BACKDB & ";integrated security=True"
                    BackCon = New SqlClient.SqlConnection("Server=" & Trim(server) & ";Database=" & BACKDB & ";integrated security=True")

                Else
                    BackStr = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & BACKDB & ";User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    HeadBackStr = "Network Library=DBMSSOCN;Data Source==!=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & BACKDB & ";User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                    BackCon.ConnectionString = "Network Library=DBMSSOCN;Data Source=" & Trim(server) & "," & PortNo & ";Initial Catalog=" & BACKDB & ";User ID=sa" & IIf(Val(SqlTimeOut) > 0, ";Connect Timeout=" & Val(SqlTimeOut), "")
                End If
            End If
            ' As above, the backup connection stays closed when MainOnly is True.
            If MainOnly = False Then
                BackCon.Open()
            End If
        End If
        ' Reset on each call; set True below only when the head-office row names this company.
        HeadOffice = False
        Dim DR As SqlClient.SqlDataReader

        ' Copied before the Head strings are rewritten below, so the Branch strings keep the =!=
        ' marker and the local server and database names.
        BranchMainStr = HeadMainStr
        BranchTranStr = HeadTranStr
        BranchBackStr = HeadBackStr

        ' The result of SKDATA is read as a reader on MainCon. The query returns one row per
        ' Operator row, so an empty Operator table makes Read False, which leaves DbAttach False
        ' and the Head strings unrewritten.
        DR = SKDATA("select getdate() CurDate from Operator with (nolock)", MainCon)
        If DR.Read = False Then
            DbAttach = False
        Else
            ' ServerDate takes its date from the database server's clock rather than the local
            ' machine's, as dd/MMM/yyyy text.
            If DR("CurDate") IsNot DBNull.Value Then
                ServerDate = Format(DR("CurDate"), "dd/MMM/yyyy")
            End If
            ' Cleared so that a missing head-office row leaves these empty instead of holding a
            ' previous call's values.
            HOServer = ""
            HOCompCode = ""
            HeadMainDB = ""
            HeadTranDB = ""
            HeadBackDB = ""
            ' isnull turns NULL flag and compcode values into empty text, so only rows with flag H
            ' and a non-empty company code match. The first such row read is taken as the head
            ' office.
            DR = SKDATA("Select * from Branch where isnull(flag,'')='H' and isnull(compcode,'')<>'' ", MainCon)
            If DR.Read = True Then
                HOServer = DR("ServerName") & ""
                HOCompCode = DR("CompCode") & ""
                ' The comparison ignores case and surrounding spaces. When this company is itself
                ' the head office, HOServer takes the local server setting, so the Head strings
                ' stay on the same server.
                If Trim(UCase(HOCompCode)) = UCase(Trim(compcode)) Then
                    HeadOffice = True
                    HOServer = server
                End If
            Else
                ' This only shows a message; the code carries on, builds the Head names and still
                ' sets DbAttach True.
                MsgBox("Head Office Not Exist")
            End If

            HeadMainDB = Trim(HOCompCode) & "MAIN"
            ' The Head names reuse the year suffixes of the local names. With TRANDB ending 2324
            ' and BACKDB ending BK2324, a head-office code AB gives HeadMainDB ABMAIN, HeadTranDB
            ' AB2324 and HeadBackDB ABBK2324.
            HeadTranDB = Trim(HOCompCode) & "" & Right(Trim(TRANDB), 4)
            HeadBackDB = Trim(HOCompCode) & "" & Right(Trim(BACKDB), 6)

            Dim sx As String = HeadMainStr
            ' With server SRV, HOServer HOS, MAINDB XYMAIN and HeadMainDB ABMAIN, the text data
            ' source==!=SRV;initial catalog=XYMAIN becomes data source=HOS;initial catalog=ABMAIN,
            ' while workstation id=SRV is left as it is.
            sx = Replace(sx, "=!=" & Trim(server), HOServer)
            ' Replace swaps every occurrence of the local database name in the string, not only
            ' the catalog entry.
            sx = Replace(sx, Trim(MAINDB), Trim(HeadMainDB))
            HeadMainStr = sx

            sx = HeadTranStr
            ' The transaction and backup Head strings get the same two replacements, using their
            ' own database names.
            sx = Replace(sx, "=!=" & Trim(server), HOServer)
            sx = Replace(sx, Trim(TRANDB), Trim(HeadTranDB))
            HeadTranStr = sx

            sx = HeadBackStr
            sx = Replace(sx, "=!=" & Trim(server), HOServer)
            sx = Replace(sx, Trim(BACKDB), Trim(HeadBackDB))
            HeadBackStr = sx

            ' Reached only when the Operator query returned a row; this is the only place DbAttach
            ' becomes True.
            DbAttach = True
        End If


' A normal run also falls through to this label with no error pending, and the Exit Sub just below
' ends it there.
err:
        'SPECIAL NODE ENDS
        If Err.Description = "" Then Exit Sub
        ' Only on the first trapped failure: file 1 is closed in case a read was interrupted, and
        ' then a Jeweller.Txt copy, if present, replaces jewellers.txt before the restart.
        If BootLoop = 0 Then
            BootLoop = 1
            SKFileClose(1)

            ' Dir returns an empty string when no file matches, so the recovery runs only when
            ' Jeweller.Txt exists; otherwise the error is shown below.
            If Dir(SKCurDir & "\Jeweller.Txt") <> "" Then
                If Dir(SKCurDir & "\Jewellers.Txt") <> "" Then
                    Kill(SKCurDir & "\Jewellers.Txt")
                End If
                FileCopy(SKCurDir & "\Jeweller.Txt", SKCurDir & "\Jewellers.Txt")
                ' Resume Boot clears the error and runs the method again from the file reads with
                ' BootLoop at 1. The handler stays active, so a second failure reaches the message
                ' instead of another retry.
                Resume Boot
            End If
        End If

        ' Shown on a second failure, or on the first when there is no Jeweller.Txt to restore
        ' from.
        MsgBox(Err.Description)

        ' When RunOpt is False, End stops the whole application. Otherwise the method returns with
        ' DbAttach still False.
        If Not RunOpt Then End
    End Sub
End Module
