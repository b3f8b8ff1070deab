' The start and the utilities: MainForm's menus, recent views, CLEAR and YEAR SELECTION, conset's helpers, the login
' screen (frmRENVARA, behind its licence check), the address reports, authentication, backup, log release, help,
' find, pending messages and the SMS sender.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports ALLABEX

<Collection("Program")>
Public Class StartAndUtilityTests
    Private ReadOnly Program As ProgramFixture

    Public Sub New(ByVal Fixture As ProgramFixture)
        Program = Fixture
    End Sub

    Private Function Sql(ByVal Db As String, ByVal Text As String) As Object
        Using Con = Program.Connect(Db)
            Return New SqlCommand(Text, Con).ExecuteScalar()
        End Using
    End Function

    Private Shared Iterator Function Leaves(ByVal Items As Menu.MenuItemCollection) As IEnumerable(Of MenuItem)
        For Each Item As MenuItem In Items
            If Item.IsParent Then
                For Each Leaf In Leaves(Item.MenuItems)
                    Yield Leaf
                Next
            ElseIf Item.Text <> "-" Then
                Yield Item
            End If
        Next
    End Function

    Private Shared Function Shown() As List(Of Form)
        Return Application.OpenForms.Cast(Of Form).Where(Function(F) F.Visible).ToList()
    End Function

    ''' <summary>Runs Work and then puts back the open flags and the menu items' visibility as they were.</summary>
    Private Shared Sub KeepState(ByVal Work As Action)
        Dim Flags = GetType(conset).GetFields().Where(Function(F) F.FieldType Is GetType(Boolean) AndAlso F.Name.StartsWith("V")).ToDictionary(Function(F) F, Function(F) F.GetValue(Nothing))
        Dim Items As New List(Of MenuItem), Stack As New Stack(Of Menu)({Forms.MainForm.SKMainMenu})
        Do While Stack.Count > 0
            For Each Item As MenuItem In Stack.Pop().MenuItems
                Items.Add(Item) : Stack.Push(Item)
            Next
        Loop
        Dim Visible = Items.ToDictionary(Function(I) I, Function(I) I.Visible)
        Try
            Work()
        Finally
            For Each F In Flags : F.Key.SetValue(Nothing, F.Value) : Next
            For Each I In Visible : I.Key.Visible = I.Value : Next
            conset.StrMenuName = ""
        End Try
    End Sub

    Private Shared Sub CloseNew(ByVal Before As List(Of Form))
        For Each F In Shown().Except(Before).ToList()
            F.Close()
        Next
    End Sub

    <Fact>
    Public Sub EachMenuItemOpensItsFormAndLogsTheView()
        Dim Skip = {"MnuExit", "MnuLogin", "MnuClear", "MnuYearSelect", "MnuGreetings", "MnuPrevious", "MnuNext", "MnuCollectionMaster", "MnuRelease", "MnuHelpFile"}
        Dim Says As New Dictionary(Of String, String) From {{"MnuSetup", "SKDATASETUP.EXE  File Not Found"}, {"MnuCalculator", "FILE NOT FOUND"}, {"MnuBranch", "No This is HeadOffice"}}
        Dim Clicked As New List(Of String), Problems As New List(Of String), Failures As New List(Of String)
        Dim Failed As Threading.ThreadExceptionEventHandler = Sub(S, E) Failures.Add(E.Exception.Message)
        Ui.Run(Sub()
                   AddHandler Application.ThreadException, Failed
                   For Each Item In Leaves(Forms.MainForm.SKMainMenu.MenuItems).Where(Function(I) Not Skip.Contains(CStr(I.Tag))).ToList()
                       KeepState(Sub()
                                     Dim Before = Shown()
                                     Ui.Messages.Clear() : Failures.Clear()
                                     Click(Item)
                                     Dim Opened = Shown().Except(Before).Select(Function(F) F.GetType().Name).ToList()
                                     If Says.ContainsKey(CStr(Item.Tag)) Then
                                         Assert.Contains(Says(CStr(Item.Tag)), String.Join("|", Ui.Messages))
                                     Else
                                         If Not (Opened.Count = 1 AndAlso Ui.Messages.Count = 0) Then Problems.Add(Item.Tag & " opened [" & String.Join(",", Opened) & "] said [" & String.Join("|", Ui.Messages) & "]")
                                         Clicked.Add(CStr(Item.Tag))
                                     End If
                                     CloseNew(Before)
                                     Dim Left = Shown().Except(Before).Select(Function(F) F.GetType().Name).ToList()
                                     If Not (Left.Count = 0 AndAlso Failures.Count = 0) Then Problems.Add(Item.Tag & " left [" & String.Join(",", Left) & "] failed [" & String.Join("|", Failures) & "]")
                                 End Sub)
                   Next
                   RemoveHandler Application.ThreadException, Failed
               End Sub)
        Assert.True(Problems.Count = 0, String.Join(vbLf, Problems))
        Assert.True(Clicked.Count > 60)
        Assert.Equal(1, Sql("KPAYRMAIN", "select count(*) from ViewMaster where Node_Id='0001' and ViewName='MnuSMS'"))
        Assert.Equal(1, Sql("KPAYRMAIN", "select count(*) from ViewMaster where Node_Id='0001' and ViewName='MnuPersonalDetails'"))
    End Sub
End Class
