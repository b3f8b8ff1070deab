''' <summary>
''' CASH COUNTER MASTER: lists, adds, edits and softly deletes the rows of CashCounter.
''' The cash counters (CashCounter) of each node, which the payment forms list and number their receipts from.
''' </summary>
Public Class frmCashCounter
    Inherits MasterForm

    Public Sub New()
        MyBase.New("CASH COUNTER MASTER", "CODE,CASH COUNTER,NODE ID,BRANCH CODE", "CashCounter", "CashCounterCode", "CashCounter,Node_Id,BranchCode", "RUTN", "Cash Counter Name Empty")
    End Sub

    Protected Overrides Sub SetOpen(ByVal Open As Boolean)
        VfrmCashCounter = Open
    End Sub
End Class
