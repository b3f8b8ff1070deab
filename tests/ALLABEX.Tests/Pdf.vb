' Reads back what the PDF printer (stubs/printer.sh) made of a print: the text of its pages as pdftotext -layout lays
' it out. Other test runs may print at the same time, so the newest PDF need not be this one's; the printer makes its
' folder with its first PDF.
Friend Module Pdf
    ''' <summary>Waits for a PDF printed since Since whose text matches Pattern; fails when none comes.</summary>
    Public Sub Printed(ByVal Since As Date, ByVal Pattern As String)
        Dim Folder = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF"), Read As New Dictionary(Of String, String)
        For I = 1 To 150
            For Each F In If(IO.Directory.Exists(Folder), New IO.DirectoryInfo(Folder).GetFiles("*.pdf"), New IO.FileInfo() {}).Where(Function(X) X.LastWriteTime >= Since.AddSeconds(-1))
                If Not Read.ContainsKey(F.FullName) OrElse Read(F.FullName) = "" Then Read(F.FullName) = Layout(F.FullName)
                If System.Text.RegularExpressions.Regex.IsMatch(Read(F.FullName), Pattern) Then Return
            Next
            Threading.Thread.Sleep(200)
        Next
        Assert.True(False, "No PDF printed since " & Since.ToString("HH:mm:ss") & " matches " & Pattern)
    End Sub

    Private Function Layout(ByVal File As String) As String
        Dim Info As New Diagnostics.ProcessStartInfo("pdftotext", "-q -layout """ & File & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using P = Diagnostics.Process.Start(Info)
            Dim Out = P.StandardOutput.ReadToEnd()
            P.WaitForExit()
            Return If(P.ExitCode = 0, Out, "")
        End Using
    End Function
End Module
