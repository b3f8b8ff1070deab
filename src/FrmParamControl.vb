''' <summary>
''' PARAM CONTROL: lists, adds, edits and softly deletes the rows of ParamControl.
''' The settings (ParamControl) that SKPARAMCONTROL reads by ParamCode as ParamText or ParamLong.
''' </summary>
Public Class FrmParamControl
    Inherits MasterForm

    Public Sub New()
        MyBase.New("PARAM CONTROL", "PARAM CODE,PARAM TEXT,PARAM LONG", "ParamControl", "ParamCode", "ParamText,ParamLong", "TTN", "", "Param Code Empty")
    End Sub

    Protected Overrides Sub SetOpen(ByVal Open As Boolean)
        VFrmParamControl = Open
    End Sub
End Class
