' Runs the program's forms on one thread with a message loop, as the program itself does, and answers the
' message boxes and dialogs that they open, so that no test waits for a person.
Imports System.Reflection
Imports System.Threading

Friend NotInheritable Class Ui
    Private Shared UiThread As Thread
    Private Shared Host As Form
    Private Shared Starting As Boolean
    ''' <summary>The text of every message box shown, in order.</summary>
    Public Shared ReadOnly Messages As New List(Of String)
    ''' <summary>The buttons to press on the next message boxes, in order ("Yes", "No", "OK"); an empty queue closes them.</summary>
    Public Shared ReadOnly Answers As New Queue(Of String)
    ''' <summary>What to do with the next modal forms that are not message boxes, in order; with none queued they are closed.</summary>
    Public Shared ReadOnly Dialogs As New Queue(Of Action(Of Form))

    Private Shared Sub Start()
        If UiThread IsNot Nothing Then Return
        Dim Ready As New ManualResetEvent(False)
        UiThread = New Thread(Sub()
                                  Host = New Form
                                  Dim Handle = Host.Handle
                                  Dim Watch As New Windows.Forms.Timer With {.Interval = 40}
                                  AddHandler Watch.Tick, AddressOf Answer
                                  Watch.Start()
                                  Ready.Set()
                                  Application.Run()
                              End Sub)
        UiThread.SetApartmentState(ApartmentState.STA)
        UiThread.IsBackground = True
        UiThread.Start()
        Ready.WaitOne()
    End Sub

    ''' <summary>Runs Work on the forms' thread and waits for it; a failure inside is thrown here.</summary>
    Public Shared Sub Run(ByVal Work As Action)
        Start()
        Dim Failure As Exception = Nothing
        Host.Invoke(Sub()
                        Try
                            Work()
                        Catch ex As Exception
                            Failure = ex
                        End Try
                    End Sub)
        If Failure IsNot Nothing Then Throw New TargetInvocationException(Failure.Message, Failure)
    End Sub

    ''' <summary>Runs Work on the forms' thread and returns its value.</summary>
    Public Shared Function Run(Of T)(ByVal Work As Func(Of T)) As T
        Dim Result As T
        Run(Sub() Result = Work())
        Return Result
    End Function

    ''' <summary>Lets the forms' thread handle what is queued (timers, painting) for a while.</summary>
    Public Shared Sub Wait(ByVal Milliseconds As Integer)
        Dim Until = Now.AddMilliseconds(Milliseconds)
        Do While Now < Until
            Run(Sub() Application.DoEvents())
            Thread.Sleep(20)
        Loop
    End Sub

    ' Answers the newest modal form: a message box with the next queued button, another form with the next queued
    ' action, or, when nothing is queued for it, closes it and notes its title in Messages.
    Private Shared Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        Dim Shown = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(F) F.Modal AndAlso F.Visible)
        If Shown Is Nothing OrElse Starting Then Return
        Dim TextField = Shown.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If TextField Is Nothing Then
            If Dialogs.Count > 0 Then
                ' Run after this tick: what the action sets off may open a message box that the next ticks answer.
                Dim Action = Dialogs.Dequeue()
                Starting = True
                Host.BeginInvoke(Sub()
                                     Starting = False
                                     Action(Shown)
                                 End Sub)
            Else
                Messages.Add(Shown.Text)
                Shown.Close()
            End If
            Return
        End If
        Messages.Add(CStr(TextField.GetValue(Shown)))
        Dim Wanted = If(Answers.Count > 0, Answers.Dequeue(), "")
        Dim Pressed = Shown.Controls.OfType(Of Button).FirstOrDefault(Function(B) B.Text.Replace("&", "") = Wanted)
        If Pressed IsNot Nothing Then Pressed.PerformClick() Else Shown.Close()
    End Sub
End Class
