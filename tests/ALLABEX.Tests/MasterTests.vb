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
        Assert.Equal({"Saved AgentMaster code 1", "Saved AgentMaster code 2", "Invalid Customer Name", "Edit Sucess", "Delete Sucess"}, Ui.Messages.Where(Function(M) Not M.ToUpper().StartsWith("DO YOU")).ToArray())
        Assert.Equal("TRICHY|Y", Scalar("KPAYRMAIN", "select city+'|'+de from AgentMaster where AgentName='AGENT ASH'"))
        Assert.Equal("MADURAI|N", Scalar("KPAYRMAIN", "select city+'|'+de from AgentMaster where AgentName='AGENT AMBER'"))
    End Sub
End Class
