' Stands in for Shell of a batch file (cmd.exe is not here): the program's own .bat files are carried out line by
' line (type/copy to Prn, LPT or a named printer go to CUPS through lp; del; cd); any other program goes to the
' runtime's Shell unchanged. Being in the program's namespace, this Shell is found before Interaction.Shell.
Namespace Global.ALLABEX
    Public Module BatchShell
        Public Function Shell(ByVal PathName As String, Optional ByVal Style As AppWinStyle = AppWinStyle.MinimizedFocus, Optional ByVal Wait As Boolean = False, Optional ByVal Timeout As Integer = -1) As Integer
            Dim Ext As String = LCase(IO.Path.GetExtension(Trim(PathName).Trim(""""c)))
            If Ext <> ".bat" AndAlso Ext <> ".cmd" Then Return Interaction.Shell(PathName, Style, Wait, Timeout)
            Dim Dir As String = Environment.CurrentDirectory, Pid As Integer = 0
            For Each L As String In IO.File.ReadAllLines(Local(Trim(PathName)))
                Dim Cmd As String = Trim(L).TrimStart("@"c).Trim(), Verb As String = LCase(Split(Cmd & " ")(0)), Arg As String = Trim(Mid(Cmd, Len(Verb) + 1))
                If Cmd = "" OrElse Verb = "echo" OrElse Verb = "rem" Then Continue For
                If Verb = "exit" Then Exit For
                If LCase(Cmd) = "cd\" OrElse LCase(Cmd) = "cd/" Then
                    Dir = IO.Path.GetPathRoot(Dir)
                ElseIf Verb = "cd" OrElse Verb = "chdir" Then
                    Dir = IO.Path.Combine(Dir, Local(Arg))
                ElseIf Verb = "del" OrElse Verb = "erase" Then
                    IO.File.Delete(Find(Dir, Arg))
                ElseIf Verb = "type" OrElse Verb = "copy" Then
                    ' "type file>Prn", "type file > LPT1", "type file>""printer""", "copy file prn"
                    Dim Parts() As String = If(Verb = "type", Split(Arg, ">", 2), Split(Arg, " ", 2))
                    If Parts.Length < 2 Then Continue For
                    Dim Target As String = Trim(Parts(1)).Trim(""""c), Src As String = Find(Dir, Parts(0))
                    If Array.IndexOf(Split("prn lpt1 lpt2 lpt3 com1 com2"), LCase(Target)) >= 0 Then
                        Pid = Print(Src, "")
                    ElseIf Verb = "type" AndAlso Drawing.Printing.PrinterSettings.InstalledPrinters.Cast(Of String).Contains(Target) Then
                        Pid = Print(Src, Target)
                    Else
                        IO.File.Copy(Src, IO.Path.Combine(Dir, Local(Target)), True)
                    End If
                ElseIf IO.Directory.Exists(IO.Path.Combine(Dir, Local(Cmd))) Then
                    Dir = IO.Path.Combine(Dir, Local(Cmd))   ' a line that names a folder (as "D:") makes it current
                End If
            Next
            Return Pid
        End Function

        ' Sends the file's bytes unchanged to the printer (the default one when no name) through CUPS, as plain text
        ' as a line printer takes it (CUPS would not take a file that begins with printer control bytes for text).
        Private Function Print(ByVal File As String, ByVal Printer As String) As Integer
            Dim Info As New ProcessStartInfo("lp", "-s -o document-format=text/plain" & If(Printer = "", "", " -d """ & Printer & """")) With {.UseShellExecute = False, .RedirectStandardInput = True}
            Using P As Process = Process.Start(Info)
                Dim Data() As Byte = IO.File.ReadAllBytes(File)
                P.StandardInput.BaseStream.Write(Data, 0, Data.Length)
                P.StandardInput.Close()
                P.WaitForExit()
                Return P.Id
            End Using
        End Function

        ' A file of the batch, its name's case ignored as Windows ignores it.
        Private Function Find(ByVal Dir As String, ByVal Name As String) As String
            Dim P As String = IO.Path.Combine(Dir, Local(Name)), Folder As String = IO.Path.GetDirectoryName(P)
            If IO.File.Exists(P) OrElse Not IO.Directory.Exists(Folder) Then Return P
            Return If(IO.Directory.GetFiles(Folder).FirstOrDefault(Function(F) String.Equals(F, P, StringComparison.OrdinalIgnoreCase)), P)
        End Function

        ' A Windows path of the batch file ("C:\x\y" or "dir\file", quoted) as this machine writes it.
        Private Function Local(ByVal Path As String) As String
            Path = Trim(Path).Trim(""""c).Replace("%%", "%")
            Return If(IO.Path.DirectorySeparatorChar = "/"c, Path.Replace("\"c, "/"c), Path)
        End Function
    End Module
End Namespace
