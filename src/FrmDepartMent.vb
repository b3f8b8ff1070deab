''' <summary>
''' DEPARTMENT MASTER: lists, adds, edits and softly deletes the rows of Department.
''' The departments (Department) of the staff. frmCustomerForm opens it as frmDEPARTMENT under VfrmDepositBook.
''' </summary>
Public Class FrmDepartMent
    Inherits MasterForm

    Public Sub New()
        MyBase.New("DEPARTMENT MASTER", "CODE,DEPARTMENT", "Department", "DepartmentCode", "Department", "RU", "Department Name Empty")
    End Sub

    Protected Overrides Sub SetOpen(ByVal Open As Boolean)
        VFrmDepartMent = Open
        If Not Open Then VfrmDepositBook = False
    End Sub
End Class
