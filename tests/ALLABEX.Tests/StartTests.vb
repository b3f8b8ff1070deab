' The start as the program leaves it behind its licence checks: consett's connections, the login's tables and
' MainForm.VISIBLES.
Imports ALLABEX

<Collection("Program")>
Public Class StartTests
    Private ReadOnly Program As ProgramFixture

    Public Sub New(ByVal Fixture As ProgramFixture)
        Program = Fixture
    End Sub

    <Fact>
    Public Sub ConsettConnectsEveryDatabaseAndFindsTheHeadOffice()
        Ui.Run(Sub()
                   Assert.Equal(ConnectionState.Open, conset.MainCon.State)
                   Assert.True(conset.DbAttach)
                   Assert.True(conset.HeadOffice)
                   Forms.MainForm.VISIBLES()
                   Assert.Equal(Today, Forms.MainForm.DtpFrDate.Value.Date)
               End Sub)
    End Sub
End Class
