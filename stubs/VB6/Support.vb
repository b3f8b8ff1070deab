' Stands in for Microsoft.VisualBasic.Compatibility.VB6 (not to be had): Support's pixel-to-twip conversions,
' 1440 twips to the inch at the screen's dots per inch.
Namespace Global.Microsoft.VisualBasic.Compatibility.VB6
    Public Module Support
        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Using G As Drawing.Graphics = Drawing.Graphics.FromHwnd(IntPtr.Zero)
                Return X * 1440 / G.DpiX
            End Using
        End Function
        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Using G As Drawing.Graphics = Drawing.Graphics.FromHwnd(IntPtr.Zero)
                Return Y * 1440 / G.DpiY
            End Using
        End Function
    End Module
End Namespace
