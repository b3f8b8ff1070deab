' Stand-in for ComponentOne C1FlexGrid (C1.Win.C1FlexGrid): rows, columns, cell styles, enums and event data.
Namespace Global.C1.Win.C1FlexGrid
    Public Enum SelectionModeEnum
        Cell = 1
        Row = 3
    End Enum
    Public Enum FocusRectEnum
        None
        Heavy = 2
        Solid = 3
    End Enum
    <Flags> Public Enum AllowResizingEnum
        None
        Columns
        Rows
        Both
    End Enum
    Public Enum AllowMergingEnum
        None
        Free
        FixedOnly = 6
        Custom = 7
    End Enum
    Public Enum TextAlignEnum
        LeftCenter = 1
        CenterCenter = 4
        RightCenter = 7
    End Enum
    Public Enum TextDirectionEnum
        Normal
        Up
    End Enum
    Public Enum BorderStyleEnum
        None
        Fillet = 5
    End Enum
    Public Enum SortFlags
        Ascending = 1
    End Enum
    <Flags> Public Enum FileFlags
        None
        IncludeFixedCells
    End Enum
    <Flags> Public Enum PrintGridFlags
        ActualSize
        FitToPageWidth
        FitToPage
        ShowPreviewDialog = 4
        ShowPrintDialog = 8
        ShowPageSetupDialog = 16
        ExtendLastCol = 32
    End Enum

    Public Class KeyPressEditEventArgs
        Inherits KeyPressEventArgs
        Public Sub New(ch As Char)
            MyBase.New(ch)
        End Sub
    End Class
    Public Class GetErrorInfoEventArgs
        Inherits EventArgs
    End Class
    Public Class RangeEventArgs
        Inherits EventArgs
    End Class

    Public Class CellBorder
        Public Property Style As BorderStyleEnum
    End Class

    ''' <summary>A named style, shared by every cell it is set on.</summary>
    Public Class CellStyle
        Inherits DataGridViewCellStyle
        Public ReadOnly Property Border As New CellBorder
        Public Property TextDirection As TextDirectionEnum
        Friend Sub New(Optional s As DataGridViewCellStyle = Nothing)
            MyBase.New(If(s, New DataGridViewCellStyle))
        End Sub
        Friend Shared Function ToAlignment(v As TextAlignEnum) As DataGridViewContentAlignment
            Return If(v = TextAlignEnum.RightCenter, DataGridViewContentAlignment.MiddleRight, If(v = TextAlignEnum.CenterCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.MiddleLeft))
        End Function
    End Class

    Public Class CellStyleCollection
        Private ReadOnly _all As New Dictionary(Of String, CellStyle)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>Adding a name that exists hands back the style already kept under it.</summary>
        Public Function Add(name As String) As CellStyle
            If Not _all.ContainsKey(name) Then _all(name) = New CellStyle()
            Return _all(name)
        End Function
    End Class

    ''' <summary>What a row and a column share: shown or not, alignment, merging.</summary>
    Public MustInherit Class Band
        Protected ReadOnly G As C1FlexGrid, B As DataGridViewBand
        Friend Sub New(g As C1FlexGrid, b As DataGridViewBand)
            Me.G = g : Me.B = b
        End Sub
        Public Property Visible As Boolean
            Get
                Return B.Visible
            End Get
            Set(v As Boolean)
                B.Visible = v
            End Set
        End Property
        Public WriteOnly Property TextAlign As TextAlignEnum
            Set(v As TextAlignEnum)
                ' TextAlign is write-only in this stub, unlike C1FlexGrid, where the same property
                ' can also be read back.
                B.DefaultCellStyle.Alignment = CellStyle.ToAlignment(v)
            End Set
        End Property
        Public WriteOnly Property AllowMerging As Boolean
            Set(v As Boolean)
                ' AllowMerging is write-only in this stub, unlike C1FlexGrid, where it can also be
                ' read.
                If v Then G.Merging.Add(B) Else G.Merging.Remove(B)
                G.Invalidate()
            End Set
        End Property
    End Class

    Public Class Row
        Inherits Band
        Friend Sub New(g As C1FlexGrid, r As DataGridViewRow)
            MyBase.New(g, r)
        End Sub
    End Class

    Public Class Column
        Inherits Band
        Friend Sub New(g As C1FlexGrid, c As DataGridViewColumn)
            MyBase.New(g, c)
        End Sub
        Public WriteOnly Property Width As Integer
            Set(v As Integer)
                ' Width is write-only here and any value below 2 is stored as 2, unlike
                ' C1FlexGrid, where Width can also be read and -1 stands for the default width;
                ' here a -1 gives a 2-pixel column.
                DirectCast(B, DataGridViewColumn).Width = Math.Max(v, 2)
            End Set
        End Property
        ''' <summary>A control of the form that is laid over the current cell of this column.</summary>
        Public WriteOnly Property Editor As Control
            Set(v As Control)
                ' Editor is write-only in this stub, unlike C1FlexGrid, where the control set as a
                ' column's editor can also be read back.
                B.Tag = v : G.ShowCursor()
            End Set
        End Property
    End Class

    Public Class RowCollection
        Private ReadOnly G As C1FlexGrid
        Private _fixed As Integer = 1
        Friend Want As Integer
        Friend Sub New(g As C1FlexGrid)
            Me.G = g
        End Sub
        Default Public ReadOnly Property Item(i As Integer) As Row
            Get
                Return New Row(G, G.GridRows(i))
            End Get
        End Property
        Public Property Count As Integer
            Get
                Return If(G.ColumnCount = 0, Want, G.GridRows.Count)
            End Get
            Set(n As Integer)
                Want = n
                G.Quiet(Sub()
                            If n < G.GridRows.Count Then
                                For i As Integer = G.GridRows.Count - 1 To n Step -1
                                    G.GridRows.RemoveAt(i)
                                Next
                            ElseIf n > G.GridRows.Count AndAlso G.ColumnCount > 0 Then
                                G.GridRows.Add(n - G.GridRows.Count)
                            End If
                            G.MarkFixed()
                        End Sub)
            End Set
        End Property
        Public Property Fixed As Integer
            Get
                Return _fixed
            End Get
            Set(v As Integer)
                _fixed = v : G.MarkFixed()
            End Set
        End Property
        Public Property DefaultSize As Integer
            Get
                Return G.RowTemplate.Height
            End Get
            Set(v As Integer)
                G.RowTemplate.Height = v
                For Each r As DataGridViewRow In G.GridRows
                    r.Height = v
                Next
            End Set
        End Property
        Public Sub Remove(i As Integer)
            G.RemoveItem(i)
        End Sub
    End Class

    Public Class ColumnCollection
        Private ReadOnly G As C1FlexGrid
        Private _fixed As Integer = 1
        Friend DefaultWidth As Integer = 75
        Friend Sub New(g As C1FlexGrid)
            Me.G = g
        End Sub
        Default Public ReadOnly Property Item(i As Integer) As Column
            Get
                Return New Column(G, G.Columns(i))
            End Get
        End Property
        Public Property Count As Integer
            Get
                Return G.ColumnCount
            End Get
            Set(n As Integer)
                G.Quiet(Sub()
                            Dim rows As Integer = G.Rows.Count
                            Do While G.ColumnCount > n
                                G.Columns.RemoveAt(G.ColumnCount - 1)
                            Loop
                            For Each r As DataGridViewRow In G.GridRows
                                Dim a() As Object = TryCast(r.Tag, Object())
                                If a IsNot Nothing AndAlso a.Length > n Then ReDim Preserve a(n - 1) : r.Tag = a
                            Next
                            Do While G.ColumnCount < n
                                G.Columns.Add(New DataGridViewTextBoxColumn With {.Width = DefaultWidth, .SortMode = DataGridViewColumnSortMode.NotSortable, .MinimumWidth = 2})
                            Loop
                            If G.GridRows.Count < rows AndAlso n > 0 Then G.GridRows.Add(rows - G.GridRows.Count)
                            G.Rows.Want = rows
                            G.MarkFixed()
                        End Sub)
            End Set
        End Property
        Public Property Fixed As Integer
            Get
                Return _fixed
            End Get
            Set(v As Integer)
                _fixed = v : G.MarkFixed()
            End Set
        End Property
        ''' <summary>The column whose name (from the bound table) or else whose caption in row 0 is the given text.</summary>
        Friend Function IndexOf(name As String) As Integer
            For c As Integer = 0 To G.ColumnCount - 1
                If String.Equals(G.Columns(c).Name, name, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            If G.GridRows.Count > 0 Then
                For c As Integer = 0 To G.ColumnCount - 1
                    If String.Equals(CStr(G.GridRows(0).Cells(c).Value & ""), name, StringComparison.OrdinalIgnoreCase) Then Return c
                Next
            End If
            Throw New ArgumentException("Column '" & name & "' not found.")
        End Function
    End Class
End Namespace
