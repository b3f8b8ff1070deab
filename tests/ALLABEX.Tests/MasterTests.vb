' The masters: account heads, operators and staff, staff status, drivers, customers and agents, driven from
' their menu items as a user does.
Imports System.Data.SqlClient
Imports ALLABEX

<Collection("Program")>
Public Class MasterTests
    Private ReadOnly Program As ProgramFixture

    Public Sub New(ByVal Fixture As ProgramFixture)
        Program = Fixture
    End Sub

    Private Function Scalar(ByVal Db As String, ByVal Sql As String) As Object
        Using Con = Program.Connect(Db)
            Return New SqlCommand(Sql, Con).ExecuteScalar()
        End Using
    End Function

    ''' <summary>The messages shown, less the confirmations, with numbers as #.</summary>
    Private Shared Function Shown() As String()
        Return Ui.Messages.Where(Function(M) Not M.ToUpper().StartsWith("DO YOU")).Select(Function(M) Text.RegularExpressions.Regex.Replace(M, "[0-9]+", "#")).ToArray()
    End Function

    <Fact>
    Public Sub AgentMasterAddsSearchesEditsAndDeletesAgents()
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuAgentMaster)
                   Dim F = Forms.FrmAgentMaster
                   For Each Name In {"AGENT AMBER", "AGENT ASH"}
                       Click(F.CmdAdd)
                       TypeInto(F.TxtName, Name)
                       TypeInto(F.CboAgent, "CASH`1")
                       TypeInto(F.CboCity, "MADURAI")
                       Ui.Answers.Enqueue("Yes")
                       Press(F.CboReligion, Keys.Enter)
                   Next
                   Click(F.CmdAdd)
                   TypeInto(F.TxtName, "AGENT NOBODY")
                   TypeInto(F.CboAgent, "")
                   Press(F.CboReligion, Keys.Enter)
                   TypeInto(F.TxtName, "AGENT A")
                   Assert.Equal(2, F.cusflx.Items.Count)
                   F.cusflx.Items(1).Selected = True
                   Press(F.cusflx, Keys.Enter)
                   Assert.Equal("AGENT ASH", F.TxtName.Text)
                   Click(F.CmdEdit)
                   TypeInto(F.CboCity, "TRICHY")
                   Ui.Answers.Enqueue("Yes")
                   Press(F.CboReligion, Keys.Enter)
                   Ui.Answers.Enqueue("Yes")
                   Click(F.CmdDelete)
                   F.Close()
                   conset.VfrmAgentMaster = False
               End Sub)
        Assert.Equal({"Saved AgentMaster code #", "Saved AgentMaster code #", "Invalid Customer Name", "Edit Sucess", "Delete Sucess"}, Shown())
        Assert.Equal("TRICHY|Y", Scalar("KPAYRMAIN", "select city+'|'+de from AgentMaster where AgentName='AGENT ASH'"))
        Assert.Equal("MADURAI|N", Scalar("KPAYRMAIN", "select city+'|'+de from AgentMaster where AgentName='AGENT AMBER'"))
    End Sub
    <Fact>
    Public Sub CustomerFormAddsWithFamilyEditsSearchesAndDeletes()
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuCustomer)
                   Dim F = Forms.frmCustomerForm
                   For Each Name In {"CUSTOMER CEDAR", "CUSTOMER CYPRESS"}
                       Click(F.CmdAdd)
                       TypeInto(F.TxtName, Name)
                       TypeInto(F.TxtCellNo, "98400")
                       Press(F.chkSms, Keys.Escape)
                       For Each Kin In {"SON", "WIFE"}
                           TypeInto(F.cbomember, Kin)
                           TypeInto(F.TxtChildName, Name & " " & Kin)
                           TypeInto(F.DtpChildDob, "12-05-1990")
                           TypeInto(F.CboBloodGroup, "O+")
                           Press(F.DtpWeddingDate, Keys.Enter)
                       Next
                       Assert.Equal(2, F.ChildBirth.Items.Count)
                       Ui.Answers.Enqueue("Yes")
                       Click(F.CmdSave)
                   Next
                   Click(F.CmdAdd)
                   Click(F.CmdSave)
                   TypeInto(F.TxtName, "CUSTOMER C")
                   Assert.Equal(2, F.cusflx.Items.Count)
                   F.cusflx.Items(0).Selected = True
                   Press(F.cusflx, Keys.Enter)
                   Click(F.CmdEdit)
                   TypeInto(F.CboArea, "NEW GARDEN")
                   Press(F.CboArea, Keys.Enter)
                   Press(F.CboArea, Keys.F3)
                   TypeInto(Forms.frmarea.TxtName, "NEW GARDEN")
                   Click(Forms.frmarea.CmdSave)
                   Click(Forms.frmarea.CmdExit)
                   Press(F.CboArea, Keys.Enter)
                   Press(F.chkSms, Keys.Escape)
                   F.ChildBirth.Items(1).Selected = True
                   Press(F.ChildBirth, Keys.Delete)
                   Ui.Answers.Enqueue("Yes")
                   Click(F.CmdSave)
                   TypeInto(F.TxtName, "CUSTOMER CY")
                   F.cusflx.Items(0).Selected = True
                   Press(F.cusflx, Keys.Enter)
                   Ui.Answers.Enqueue("Yes")
                   Click(F.CmdDelete)
                   F.Close()
                   conset.VfrmCustomerForm = False
               End Sub)
        Assert.Equal({"Saved Customer code #", "Saved Customer code #", "Please Fill Name", "Please Create Area in Area Master", "Edit Sucess", "Delete Sucess"}, Shown())
        Assert.Equal("NEW GARDEN|N|CUSTOMER CEDAR SON", Scalar("KPAYRMAIN", "select c.area+'|'+c.de+'|'+d.PersonName from Customer c join CustomerDetails d on d.CusCode=c.CusCode and d.de='N' where c.CusName='CUSTOMER CEDAR'"))
        Assert.Equal(2, CInt(Scalar("KPAYRMAIN", "select count(*) from CustomerDetails d join Customer c on d.CusCode=c.CusCode where c.CusName='CUSTOMER CEDAR' and d.de='Y'")))
        Assert.Equal("Y", Scalar("KPAYRMAIN", "select de from Customer where CusName='CUSTOMER CYPRESS'"))
    End Sub
End Class
