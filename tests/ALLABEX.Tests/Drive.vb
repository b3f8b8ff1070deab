' Drives the program's forms as a user does: menu items, clicks, keys and typed text, raised on the forms' thread
' (inside Ui.Run) through the controls' own event methods.
Imports System.Reflection

Friend Module Drive
    ''' <summary>The program's default instance of a form, as its own code names it (MainForm, FrmHolidays...).</summary>
    Public ReadOnly Property Forms As Global.ALLABEX.My.MyProject.MyForms
        Get
            Return Global.ALLABEX.My.MyProject.Forms
        End Get
    End Property

    Private Sub Raise(ByVal Target As Object, ByVal Method As String, ByVal Args As EventArgs)
        Target.GetType().GetMethod(Method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, {Args.GetType()}, Nothing).Invoke(Target, {Args})
    End Sub

    ''' <summary>Clicks a control (or a menu item) whether or not it can take the focus.</summary>
    Public Sub Click(ByVal Target As Object)
        Raise(Target, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>Presses a key on a control: KeyDown, then KeyPress for a character key, then KeyUp.</summary>
    Public Sub Press(ByVal Target As Control, ByVal Key As Keys)
        Raise(Target, "OnKeyDown", New KeyEventArgs(Key))
        Dim Code = CInt(Key And Keys.KeyCode)
        If Code = Keys.Enter OrElse Code = Keys.Escape OrElse Code = Keys.Space OrElse (Code >= Keys.A AndAlso Code <= Keys.Z) OrElse (Code >= Keys.D0 AndAlso Code <= Keys.D9) Then
            Dim Ch = If(Code >= Keys.A AndAlso Code <= Keys.Z AndAlso (Key And Keys.Shift) = 0, ChrW(Code + 32), ChrW(Code))
            Raise(Target, "OnKeyPress", New KeyPressEventArgs(Ch))
        End If
        Raise(Target, "OnKeyUp", New KeyEventArgs(Key))
    End Sub

    ''' <summary>Gives a control the focus as a user's Tab or click would: Enter, then GotFocus.</summary>
    Public Sub Enter(ByVal Target As Control)
        Target.Focus()
        Raise(Target, "OnEnter", EventArgs.Empty)
    End Sub

    ''' <summary>Types Text into a control, replacing what it held.</summary>
    Public Sub TypeInto(ByVal Target As Control, ByVal Text As String)
        Target.Text = Text
    End Sub
End Module
