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

    Private Shared ReadOnly FirstYear As Integer = If(Today.Month > 3, Today.Year, Today.Year - 1)
    Private Shared ReadOnly TranDb As String = "KPAYR" & (FirstYear Mod 100).ToString("00") & ((FirstYear + 1) Mod 100).ToString("00")

    Private Shared ReadOnly PreviousDb As String = "KPAYR" & ((FirstYear - 1) Mod 100).ToString("00") & (FirstYear Mod 100).ToString("00")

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
                       conset.ReturnSet = If(Name = "CUSTOMER CYPRESS", "NEWDEPOSIT", "")
                       Click(F.CmdSave)
                   Next
                   Assert.True(Forms.frmDEPARTMENT.Visible)
                   Assert.Equal(CStr(Scalar("KPAYRMAIN", "select CusCode from Customer where CusName='CUSTOMER CYPRESS'")), CStr(conset.ReturnText))
                   Forms.frmDEPARTMENT.Close()
                   conset.VfrmDepositBook = False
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
    <Fact>
    Public Sub AcMasterSavesHeadsWithBankDetailsSearchesBySealEditsAndDeletes()
        Using Con = Program.Connect("master")
            Call New SqlCommand("CREATE DATABASE " & PreviousDb, Con).ExecuteNonQuery()
            Con.ChangeDatabase(PreviousDb)
            Call New SqlCommand(IO.File.ReadAllText(IO.Path.Combine(ProgramFixture.Root, "src", "Schema", "Tran.sql")), Con).ExecuteNonQuery()
        End Using
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   Click(Forms.MainForm.MnuAcBankDetails)
                   Dim F = Forms.FrmAcMaster
                   For Each Head In {"HEAD HAZEL`HZ1", "HEAD HOLLY`HL2", "HEAD HORNBEAM`HZ1"}
                       Click(F.CmdAdd)
                       TypeInto(F.CboGroup, "ASSETS")
                       TypeInto(F.CboSubGroup, "SUNDRY DEBTORS")
                       TypeInto(F.TxtName, Head.Split("`"c)(0))
                       TypeInto(F.TxtDealerSeal, Head.Split("`"c)(1))
                       F.CboProject.Items(0).Checked = True
                       F.LstBranch.Items(0).Checked = True
                       For Each Bank In {"SBI`1001", "IOB`1002"}
                           Press(F.MsfBankDetails, Keys.F3)
                           F.MsfBankDetails(F.MsfBankDetails.Row, 0) = Bank.Split("`"c)(0)
                           F.MsfBankDetails(F.MsfBankDetails.Row, 1) = Bank.Split("`"c)(1)
                       Next
                       Press(F.MsfBankDetails, Keys.Delete)
                       Ui.Dialogs.Enqueue(Sub(D)
                                              CType(D, FrmTamil).TxtTamilColourName.Text = "மரம்"
                                              D.Close()
                                          End Sub)
                       Click(F.CmdTamil)
                       Ui.Answers.Enqueue("Yes")
                       Click(F.CmdSave)
                   Next
                   Click(F.CmdAdd)
                   Click(F.CmdSave)
                   TypeInto(F.TxtSealSearch, "HZ")
                   Assert.Equal(1, F.cusflx.Items.Count)
                   F.cusflx.Items(0).Selected = True
                   Press(F.cusflx, Keys.Enter)
                   Assert.Equal("HEAD HAZEL", F.TxtName.Text)
                   Assert.Equal("SBI", F.MsfBankDetails(2, 0))
                   TypeInto(F.CboCity, "SALEM")
                   Ui.Answers.Enqueue("Yes")
                   Click(F.CmdSave)
                   TypeInto(F.TxtName, "HEAD HO")
                   Assert.Equal(1, F.cusflx.Items.Count)
                   F.cusflx.Items(0).Selected = True
                   Press(F.cusflx, Keys.Enter)
                   Ui.Answers.Enqueue("Yes")
                   Click(F.CmdDelete)
                   Click(F.CmdCopy)
                   F.LSTYEAR.Items(1).Selected = True
                   Ui.Answers.Enqueue("Yes")
                   Press(F.LSTYEAR, Keys.F1)
                   F.Close()
                   conset.VFrmAcMaster = False
               End Sub)
        Assert.Equal({"Saved Customer Code #", "Saved Customer Code #", "This Dealer Seal Already Exist", "Please Fill Name", "Edit Sucess", "Delete Sucess", "Are You Confirm MOVE TO PREVIOUS YEAR  KPAYR# - KPAYR#", "UpDate Over"}, Shown())
        Assert.Equal("SALEM", Scalar(PreviousDb, "select c.City from KPAYRMAIN.dbo.Customer c join AcHeadMaster a on a.CusCode=c.CusCode where c.CusName='HEAD HAZEL'"))
        Assert.Equal("SALEM|மரம்|SUNDRY DEBTORS|SBI 1001", Scalar("KPAYRMAIN", "select c.City+'|'+c.NameT+'|'+a.AcSubGroup+'|'+b.BankName+' '+b.BankAcNo from Customer c join " & TranDb & ".dbo.AcHeadMaster a on a.CusCode=c.CusCode join LinkAcBankDetails b on b.CusCode=c.CusCode and b.Active='Y' where c.CusName='HEAD HAZEL'"))
        Assert.Equal("Y|Y|4", Scalar("KPAYRMAIN", "select c.De+'|'+a.De+'|'+cast((select count(*) from LinkAcHead l where l.CusCode=c.CusCode) as varchar) from Customer c join " & TranDb & ".dbo.AcHeadMaster a on a.CusCode=c.CusCode where c.CusName='HEAD HOLLY'"))
    End Sub
End Class
