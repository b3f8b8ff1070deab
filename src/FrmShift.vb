''' <summary>
''' SHIFT MASTER: lists, adds, edits and softly deletes the rows of Shifts.
''' The shifts (Shifts) that the staff shift and attendance forms list by ShiftCode.
''' </summary>
Public Class FrmShift
    Inherits MasterForm

    Public Sub New()
        MyBase.New("SHIFT MASTER", "CODE,SHIFT NAME", "Shifts", "ShiftCode", "ShiftName", "RU", "Shift Name Empty")
    End Sub

    Protected Overrides Sub SetOpen(ByVal Open As Boolean)
        VFrmShift = Open
    End Sub
End Class
