''' <summary>
''' AREA MASTER: lists, adds, edits and softly deletes the rows of AreaMaster.
''' The areas (AreaMaster) that the customer and driver forms name by AreaCode.
''' </summary>
Public Class AreaMaster
    Inherits MasterForm

    Public Sub New()
        MyBase.New("AREA MASTER", "CODE,AREA NAME", "AreaMaster", "AreaCode", "AreaName", "RU", "Area Name Empty")
    End Sub

    Protected Overrides Sub SetOpen(ByVal Open As Boolean)
        VAreaMaster = Open
    End Sub
End Class
