' Stands in for .NET Framework's DataGridView column width rule, which Mono's DataGridViewColumn lacks: a width under
' the column's minimum is taken there (as the narrowest column), where Mono throws. NarrowColumns joins a grid to it.
Namespace Global.ALLABEX
    Public Module GridWidths
        Private ReadOnly Minimum As Reflection.FieldInfo = GetType(DataGridViewColumn).GetField("minimumWidth", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)

        Public Sub NarrowColumns(ByVal Grid As DataGridView)
            If Minimum IsNot Nothing Then AddHandler Grid.ColumnAdded, Sub(S, E) Minimum.SetValue(E.Column, 0)
        End Sub
    End Module
End Namespace
