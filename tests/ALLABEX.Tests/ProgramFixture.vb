' Sets up what the program's start leaves behind its licence checks: the SQL Server stand-in with the company's
' databases made from src/Schema, the settings files in a working folder, conset.consett connected, MainForm with
' its date pickers, and the logged-in operator. The tests of the forms share it.
Imports System.Data.SqlClient
Imports System.IO
Imports ALLABEX

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class

Public Class ProgramFixture
    Implements IDisposable

    Public Shared ReadOnly Root As String = FindRoot()
    Public ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "allabex-" & Guid.NewGuid().ToString("N"))).FullName
    Friend ReadOnly Server As New SqlStandIn(Folder)

    Public Sub New()
        Directory.CreateDirectory(Folder)
        For Each Setting In Directory.GetFiles(Path.Combine(Root, "src", "Settings"))
            File.Copy(Setting, Path.Combine(Folder, Path.GetFileName(Setting)))
        Next
        For Each Name In {"jewellers.txt", "Jeweller.Txt"}
            File.WriteAllText(Path.Combine(Folder, Name), File.ReadAllText(Path.Combine(Folder, Name)).Replace("127.0.0.1,14330", "127.0.0.1," & Server.Port))
        Next
        For Each Name In {"Attendance", "Backup", "Pictures/Staff"}
            Directory.CreateDirectory(Path.Combine(Folder, Name))
        Next
        Dim FirstYear = If(Today.Month > 3, Today.Year, Today.Year - 1)
        Dim Years = Right(CStr(FirstYear), 2) & Right(CStr(FirstYear + 1), 2)
        CreateDatabase("KPAYRMAIN", "Main.sql")
        CreateDatabase("KPAYR" & Years, "Tran.sql")
        CreateDatabase("KPAYRBK" & Years, "Back.sql")
        CreateDatabase("KPAYRRep" & Years, "Rep.sql")
        ' The file dialogs start in the (empty) desktop folder: in a folder of pictures Mono's dialog makes thumbnails,
        ' and closing it while it does so hangs.
        Dim Desktop = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        Directory.CreateDirectory(Desktop)
        Directory.CreateDirectory(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), ".mono"))
        File.WriteAllText(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), ".mono", "mwf_config"),
                          "<MWFConfig><FileDialog><value name=""LastFolder"" type=""string"">" & Security.SecurityElement.Escape(Desktop) & "</value></FileDialog></MWFConfig>")
        Environment.SetEnvironmentVariable("SKID", "NODE0001")
        ChDir(Folder)
        StartProgram()
    End Sub

    ' In the working folder: conset.consett connected, MainForm shown without its Load (the licence check), the operator.
    Public Shared Sub StartProgram()
        Ui.Run(Sub()
                   conset.SKCurDir = CurDir()
                   conset.Node_Id = "0001"
                   conset.RunOpt = True
                   conset.consett(False)
                   Dim Main = Global.ALLABEX.My.MyProject.Forms.MainForm
                   GetType(Form).GetEvent("Load").RemoveEventHandler(Main, [Delegate].CreateDelegate(GetType(EventHandler), Main, "mainform_Load"))
                   Main.DtpFrDate.Value = Today
                   Main.DtpToDate.Value = Today.AddYears(1)
                   Main.Show()
                   conset.UserCode = 1
                   conset.UserName = "ADMIN"
                   conset.upstaff = "1"
               End Sub)
    End Sub

    Private Sub CreateDatabase(ByVal Name As String, ByVal Script As String)
        Using Con As New SqlConnection(Server.ConnectionString("master"))
            Con.Open()
            Call New SqlCommand("CREATE DATABASE " & Name, Con).ExecuteNonQuery()
            Con.ChangeDatabase(Name)
            Call New SqlCommand(File.ReadAllText(Path.Combine(Root, "src", "Schema", Script)), Con).ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>A new connection to the database Name on the stand-in.</summary>
    Public Function Connect(ByVal Name As String) As SqlConnection
        Dim Con As New SqlConnection(Server.ConnectionString(Name))
        Con.Open()
        Return Con
    End Function

    Private Shared Function FindRoot() As String
        Dim Folder = Path.GetDirectoryName(New Uri(GetType(ProgramFixture).Assembly.CodeBase).LocalPath)
        Do Until File.Exists(Path.Combine(Folder, "src", "ALLABEX.vbproj"))
            Folder = Path.GetDirectoryName(Folder.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return Folder
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Dispose()
        ChDir(Path.GetTempPath())
        ' rm, outside Mono's path mapping: the masters' saves leave a folder named "Pictures\Staff" (CreateDirectory of
        ' their picture path), which Directory.Delete takes for Pictures/Staff.
        Process.Start("rm", "-rf '" & Folder & "'").WaitForExit()
    End Sub
End Class
