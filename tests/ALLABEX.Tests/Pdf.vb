' Reads back what the PDF printer (stubs/printer.sh) made of a print: the text of its pages as pdftotext -layout lays
' it out, and where its words start. Other test runs may print at the same time, so the newest PDF need not be this one's; the printer makes its
' folder with its first PDF.
Friend Module Pdf
    ''' <summary>Waits for a PDF printed since Since whose text matches Pattern and gives its name; fails when none comes.</summary>
    Public Function Printed(ByVal Since As Date, ByVal Pattern As String) As String
        Dim Folder = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF"), Read As New Dictionary(Of String, String)
        For I = 1 To 150
            For Each F In If(IO.Directory.Exists(Folder), New IO.DirectoryInfo(Folder).GetFiles("*.pdf"), New IO.FileInfo() {}).Where(Function(X) X.LastWriteTime >= Since.AddSeconds(-1))
                If Not Read.ContainsKey(F.FullName) OrElse Read(F.FullName) = "" Then Read(F.FullName) = Layout(F.FullName)
                If System.Text.RegularExpressions.Regex.IsMatch(Read(F.FullName), Pattern) Then Return F.FullName
            Next
            Threading.Thread.Sleep(200)
        Next
        Assert.True(False, "No PDF printed since " & Since.ToString("HH:mm:ss") & " matches " & Pattern)
        Return ""
    End Function

    ''' <summary>The words of a PDF in reading order, each with the x of its left edge in points (pdftotext -bbox).</summary>
    Public Function Words(ByVal File As String) As List(Of KeyValuePair(Of String, Double))
        Return System.Text.RegularExpressions.Regex.Matches(Layout(File, "-bbox"), "<word xMin=""([\d.]+)""[^>]*>([^<]*)</word>").Cast(Of System.Text.RegularExpressions.Match) _
            .Select(Function(M) New KeyValuePair(Of String, Double)(Net.WebUtility.HtmlDecode(M.Groups(2).Value), Double.Parse(M.Groups(1).Value, Globalization.CultureInfo.InvariantCulture))).ToList()
    End Function

    Private Function Layout(ByVal File As String, Optional ByVal Mode As String = "-layout") As String
        Dim Info As New Diagnostics.ProcessStartInfo("pdftotext", "-q " & Mode & " """ & File & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using P = Diagnostics.Process.Start(Info)
            Dim Out = P.StandardOutput.ReadToEnd()
            P.WaitForExit()
            Return If(P.ExitCode = 0, Out, "")
        End Using
    End Function
End Module
