''' <summary>
''' DESIGNATION MASTER: lists, adds, edits and softly deletes the rows of Designation.
''' The designations (Designation) of the staff.
''' </summary>
Public Class FrmDesignation
    Inherits MasterForm

    Public Sub New()
        MyBase.New("DESIGNATION MASTER", "CODE,DESIGNATION", "Designation", "DesignationCode", "Designation", "RU", "Designation Name Empty")
    End Sub

    Protected Overrides Sub SetOpen(ByVal Open As Boolean)
        VFrmDesignation = Open
    End Sub
End Class
