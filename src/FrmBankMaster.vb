''' <summary>
''' BANK MASTER: lists, adds, edits and softly deletes the rows of BankMaster.
''' The banks (BankMaster) that the payment forms list, each under the code of its account head.
''' </summary>
Public Class FrmBankMaster
    Inherits MasterForm

    Public Sub New()
        MyBase.New("BANK MASTER", "A/C CODE,BANK NAME", "BankMaster", "BankAcCode", "BankName", "NU", "Bank Name Empty", "Bank A/C Code Empty")
    End Sub

    Protected Overrides Sub SetOpen(ByVal Open As Boolean)
        VFrmBankMaster = Open
    End Sub
End Class
