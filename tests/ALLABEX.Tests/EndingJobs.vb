' The jobs that end the program (End): MainForm's EXIT and LOGIN, and the login screen's F1/F2 that build the
' operator's rights. Each runs in a process of its own, started from this assembly's Main in the fixture's working
' folder against its stand-in; the test checks that the process ended and what the job left behind.
Imports System.Data.SqlClient
Imports System.IO
Imports ALLABEX

<Collection("Program")>
Public Class EndingJobs
    Private ReadOnly Program As ProgramFixture

    Public Sub New(ByVal Fixture As ProgramFixture)
        Program = Fixture
    End Sub

    Private Function Sql(ByVal Text As String) As Object
        Using Con = Program.Connect("KPAYRMAIN")
            Return New SqlCommand(Text, Con).ExecuteScalar()
        End Using
    End Function

    ' Runs Job for the operator Name in a new process, which must end with code 0 (3 when the job did not end it).
    Private Sub RunEnding(ByVal Job As String, ByVal Name As String)
        Dim Exe = New Uri(GetType(EndingJobs).Assembly.CodeBase).LocalPath
        Using P = Process.Start(New ProcessStartInfo("mono", "'" & Exe & "' " & Job & " " & Name) With {.WorkingDirectory = Program.Folder, .UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True})
            Dim Output = P.StandardOutput.ReadToEndAsync(), Errors = P.StandardError.ReadToEndAsync()
            If Not P.WaitForExit(120000) Then P.Kill()
            P.WaitForExit()
            Assert.True(P.ExitCode = 0, "exit " & P.ExitCode & ": " & Output.Result & Errors.Result)
        End Using
    End Sub

    ' An operator of this class's own, with the password typed 12.
    Private Sub AddOperator(ByVal Code As Integer, ByVal Name As String)
        Sql("insert into Operator (Oper_Code,OperName,OperPass,Active) values (" & Code & ",'" & Name & "',N'" & ChrW(235) & ChrW(236) & "','Y'); insert into OperDepartment (Oper_Code,Branch,Active) values (" & Code & ",1,'Y')")
    End Sub

    <Fact>
    Public Sub ExitAndLoginLogOutUnlockAndEndTheProgram()
        AddOperator(87, "R8LEAVER")
        AddOperator(88, "R8RETURNER")
        Dim Restarted = Path.Combine(Program.Folder, "restarted")
        ' LOGIN starts a new copy of the program from its folder; this one notes that it was started.
        File.WriteAllText(Path.Combine(Program.Folder, "ALLABEX.EXE"), "#!/bin/sh" & vbLf & "touch '" & Restarted & "'" & vbLf)
        Process.Start("chmod", "+x '" & Path.Combine(Program.Folder, "ALLABEX.EXE") & "'").WaitForExit()
        RunEnding("Exit", "R8LEAVER")
        Assert.Equal("", File.ReadAllText(Path.Combine(Program.Folder, "operator.txt")))
        RunEnding("Login", "R8RETURNER")
        For Each Code In {87, 88}
            Assert.Equal("LOGIN|LOGOUT", Sql("select min(Remarks) + '|' + max(Remarks) from OperatorLog where Oper_Code=" & Code))
            Assert.Equal("", Sql("select Lok from Operator where Oper_Code=" & Code))
        Next
        Assert.True(File.Exists(Restarted))
    End Sub

    <Fact>
    Public Sub LoginF1AndF2BuildTheOperatorsRightsAndEndTheProgram()
        AddOperator(89, "R8NEWCOMER")
        AddOperator(90, "R8SECOND")
        RunEnding("F1", "R8NEWCOMER")
        RunEnding("F2", "R8SECOND")
        For Each Code In {89, 90}
            Assert.Equal(10, Sql("select count(*) from SecurityMast where Oper_Code=" & Code & " and ControlCode like 'SK%' and Visible='N'"))
            Assert.Equal(1, Sql("select count(*) from SecurityMast where Oper_Code=" & Code & " and ControlCode='MnuOperatorLogRelease' and MainMenuName='FILE'"))
        Next
    End Sub

    ' The process that a test starts: the program in the working folder, then the login of operator Args(1) and the job
    ' Args(0) (F1 or F2 on the login screen, or the menu's Exit or Login). End stops the process with code 0 before Main returns.
    Public Shared Function Main(ByVal Args() As String) As Integer
        ProgramFixture.StartProgram()
        Ui.Run(Sub()
                   Dim F = StartAndUtilityTests.LoginScreen()
                   TypeInto(F.cbouser, Args(1))
                   Press(F.cbouser, Keys.Enter)
                   StartAndUtilityTests.TypeKeys(F.txtpassword, "12")
                   If Args(0) = "F1" Then Press(F.cmdlogin, Keys.F1)
                   If Args(0) = "F2" Then Press(F.cmdexit, Keys.F2)
                   Press(F.txtpassword, Keys.Enter)
               End Sub)
        ' MainForm's timer shows the operator who logged in; the menu item logs that one out.
        Ui.Wait(1500)
        Ui.Run(Sub() Click(If(Args(0) = "Exit", Forms.MainForm.MnuExit, Forms.MainForm.MnuLogin)))
        Return 3
    End Function
End Class
