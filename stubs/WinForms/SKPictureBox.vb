' Stands in for .NET Framework's PictureBox.Load of a file, which reads the picture through a file stream, so that the
' code's "folder\picture" paths are found as Mono maps them (MONO_IOMAP); Mono's Load hands the path as it is to its
' native picture loader, which finds no file there. The picture boxes that the code loads by path are SKPictureBoxes.
Namespace Global.ALLABEX
    Public Class SKPictureBox
        Inherits PictureBox

        ' The path last loaded, as .NET keeps it (Mono's ImageLocation setter loads again through the native loader).
        Public Shadows Property ImageLocation As String

        Public Shadows Sub Load(ByVal Url As String)
            ImageLocation = Url
            Image = Drawing.Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(Url)))
        End Sub
    End Class
End Namespace
