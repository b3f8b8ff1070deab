''' <summary>
''' BRANCH MASTER: lists, adds, edits and softly deletes the rows of Branch.
''' The branches (Branch) that the other forms list and that DefaultBranchName is read from by company code.
''' </summary>
Public Class frmBranch
    Inherits MasterForm

    Public Sub New()
        MyBase.New("BRANCH MASTER", "CODE,BRANCH,COMPANY CODE", "Branch", "BranchCode", "Branch,CompCode", "RUU", "Branch Name Empty")
    End Sub

    Protected Overrides Sub SetOpen(ByVal Open As Boolean)
        VfrmBranch = Open
    End Sub
End Class
