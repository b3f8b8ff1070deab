' Stands in for the page Graphics of a Windows printer, on which a PrintPage handler draws text, lines and layout
' rectangles alike in 1/100 inch. Mono's printer pages (libgdiplus on PostScript) turn that page unit into points
' for shapes only: text lands as if 1/100 inch were one point, and a layout rectangle clips the strings after it.
' Here each page is drawn in points under a world scale of 0.72, which moves text and shapes alike, so the code's
' coordinates land where they would and the text stays text. PrintInPlace joins a PrintDocument to it.
Namespace Global.ALLABEX
    Public Module PrinterPages
        Public Sub PrintInPlace(ByVal Document As Printing.PrintDocument)
            Document.PrintController = New PageController
        End Sub

        Private Class PageController
            Inherits Printing.StandardPrintController
            ' Mono hands every page the same Graphics, so each starts from a plain one.
            Public Overrides Function OnStartPage(ByVal Document As Printing.PrintDocument, ByVal e As Printing.PrintPageEventArgs) As Graphics
                Dim G As Graphics = MyBase.OnStartPage(Document, e)
                G.ResetTransform() : G.ResetClip() : G.PageUnit = GraphicsUnit.Point : G.PageScale = 1
                G.ScaleTransform(0.72F, 0.72F)
                Return G
            End Function
        End Class
    End Module
End Namespace
