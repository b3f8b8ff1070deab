' Lets the user pick a customer attribute value for a report: the form lists the distinct values
' of a customer column, and MainForm.rep decides which column. Load sizes the form and reads the
' node, port and sticker print offsets. It then calls fill, which chooses one query by rep and
' runs it on MainCon through MainForm's shared StrSql and RSS. fill puts an "ALL" row above the
' results and shows the date frame for some rep codes. Ctrl+M closes the form through
' cmdExit_Click.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Partial Friend Class reportform
    Inherits System.Windows.Forms.Form
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents SKPrint1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents TxtTop As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtLeft As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TxtFontSize As System.Windows.Forms.TextBox
    Friend WithEvents TxtFont1 As System.Windows.Forms.TextBox
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Activated fires each time the form regains focus, so the fixed 1024x768 size, KeyPreview and
    ''' list visibility are set again every time, not only at load.
    ''' </summary>
    Private Sub reportform_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
        LstName.Visible = True

    End Sub
    Private Sub reportform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Modifiers must equal Control exactly, so Ctrl+M matches but Ctrl+Shift+M does not.
        ' KeyPreview lets the form see the key before the focused control does.
        If e.KeyCode = Keys.M AndAlso e.Modifiers = Keys.Control Then
            cmdExit_Click(cmdExit, SKClick)
        End If
    End Sub
    
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub reportform_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
        Me.Text = "REPORT"
        StrToolTip.SetToolTip(LstAll, "P - Print  S - StickerPrint")
        TxtNodeNo.Text = Trim(Node_Id)
        TxtPortNo.Text = Trim(SMSPortNo)
        ' Val turns the stored parameter into a number, so a value that does not start with digits
        ' shows as 0 in the offset box.
        TxtTop.Text = Val(SKPARAMCONTROL("STICKERPRINTTOP", "ParamLong"))
        TxtLeft.Text = Val(SKPARAMCONTROL("STICKERPRINTLEFT", "ParamLong"))
        LstAll.Items.Clear()
        Call fill()
        ' Rep codes 13, 14 and 19 are the ones that show TxtWedMsg and Label10. fill also gives
        ' these three the city list and the date frame.
        If My.Forms.MainForm.rep = 13 Or My.Forms.MainForm.rep = 14 Or My.Forms.MainForm.rep = 19 Then
            TxtWedMsg.Visible = True
            Label10.Visible = True
        Else
            TxtWedMsg.Visible = False
            Label10.Visible = False
        End If
        ' Rep 1 leaves focus where it is. Every other code moves it to the list, though fill may
        ' then move it to DtpFrDate.
        If My.Forms.MainForm.rep <> 1 Then LstName.Focus()
        ' The timer starts only after fill has loaded the list and set the visibility.
        SkTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' Each If tests rep on its own, and at most one query is set per value. A rep that matches no
    ''' branch runs whatever StrStr already holds. Every query names its column senam, so the reader
    ''' loop can read any of them the same way.
    ''' </summary>
    Private Sub fill()
        Frame2.Visible = True
        LstName.Items.Clear()
        If My.Forms.MainForm.rep = 1 Then
            StrStr = "select distinct cusname as senam from customer where isnull(cusname,'') <>'' and isnull(de,'')<>'Y' order by cusname "
        End If

        If My.Forms.MainForm.rep = 2 Then
            StrStr = "select distinct sof as senam from customer where isnull(sof,'') <>'' and isnull(de,'')<>'Y' order by sof "
        End If

        If My.Forms.MainForm.rep = 3 Then
            StrStr = "select distinct cof as senam from customer where cof <>'' and cof is not null and (de<>'Y' or de is null) order by cof "
        End If

        If My.Forms.MainForm.rep = 4 Then
            StrStr = "select distinct doorno as senam from customer where doorno <>'' and doorno is not null and (de<>'Y' or de is null) order by doorno "
        End If

        If My.Forms.MainForm.rep = 5 Then
            StrStr = "select distinct add1 as senam from customer where add1 <>'' and add1 is not null and (de<>'Y' or de is null) order by add1 "
        End If

        If My.Forms.MainForm.rep = 6 Then
            StrStr = "select distinct add2 as senam from customer where add2 <>'' and add2 is not null and (de<>'Y' or de is null) order by add2 "
        End If

        If My.Forms.MainForm.rep = 7 Then
            StrStr = "select distinct add3 as senam from customer where add3 <>'' and add3 is not null and (de<>'Y' or de is null) order by add3 "
        End If

        If My.Forms.MainForm.rep = 8 Then
            StrStr = "select distinct area as senam from customer where area <>'' and area is not null and (de<>'Y' or de is null) order by area "
        End If

        If My.Forms.MainForm.rep = 9 Or My.Forms.MainForm.rep = 13 Or My.Forms.MainForm.rep = 14 Or My.Forms.MainForm.rep = 19 Then
            StrStr = "select distinct city as senam from customer where city <>'' and city is not null and (de<>'Y' or de is null) order by city "
        End If

        If My.Forms.MainForm.rep = 10 Then
            StrStr = "select distinct phone as senam from customer where phone <>'' and phone is not null and (de<>'Y' or de is null) order by phone "
        End If

        If My.Forms.MainForm.rep = 11 Then
            StrStr = "select distinct cell as senam from customer where cell <>'' and cell is not null and (de<>'Y' or de is null) order by cell "
        End If

        If My.Forms.MainForm.rep = 12 Then
            StrStr = "select distinct category as senam from customer where category <>'' and category is not null and (de<>'Y' or de is null) order by category "
        End If

        If My.Forms.MainForm.rep = 18 Then
            StrStr = "select distinct CusName as senam from customer where isnull(CusName,'')<>'' and isnull(de,'')<>'Y' order by cusname "
        End If

        If My.Forms.MainForm.rep = 20 Then
            ' Rep 20 and rep 21 read customerdetails instead of customer, and it needs its own de
            ' filter.
            StrStr = "select distinct Occupation as senam from customerdetails where isnull(Occupation,'')<>'' and isnull(de,'')<>'Y' order by senam "
        End If

        If My.Forms.MainForm.rep = 21 Then
            StrStr = "select distinct BloodGroup as senam from customerdetails where isnull(BloodGroup,'')<>'' and isnull(de,'')<>'Y' order by senam "
        End If

        If My.Forms.MainForm.rep = 22 Then
            StrStr = "select distinct Religion as senam from customer where Religion <>'' and Religion is not null and (de<>'Y' or de is null) order by Religion "
        End If
        ' Val makes a rep of zero fall back to the category list, the same query as rep 12.
        If Val(My.Forms.MainForm.rep) = 0 Then
            StrStr = "select distinct category as senam from customer where category <>'' and category is not null and (de<>'Y' or de is null) order by category "
        End If

        My.Forms.MainForm.StrSql = New SqlCommand(StrStr, MainCon)
        ' The connection is closed first so that Open always starts from a closed state, because
        ' Open on an already open connection throws.
        If My.Forms.MainForm.StrSql.Connection.State <> ConnectionState.Closed Then My.Forms.MainForm.StrSql.Connection.Close()
        My.Forms.MainForm.StrSql.Connection.Open()
        My.Forms.MainForm.StrSql.ExecuteNonQuery()
        My.Forms.MainForm.RSS = My.Forms.MainForm.StrSql.ExecuteReader
        With LstName
            ' Clear removes the columns as well as the items, so the single column and the leading
            ' "ALL" row are rebuilt on every call.
            .Clear()
            .Columns.Add("ALL", 560, HorizontalAlignment.Left)
            .Items.Add("ALL")
            Do While My.Forms.MainForm.RSS.Read
                ' A null field joined with "" gives "", so null rows become empty list items. IIf
                ' evaluates both branches either way.
                .Items.Add(IIf(My.Forms.MainForm.RSS.Item("seNam") & "" = "", "", My.Forms.MainForm.RSS.Item("seNam")))
            Loop
        End With
        ' For example, rep 12 or rep 18 returns here. Rep 13, 20 or 22 goes on to show FrameDate
        ' and move focus to the from-date picker.
        If My.Forms.MainForm.rep < 13 Or My.Forms.MainForm.rep = 18 Then Exit Sub
        FrameDate.Visible = True
        FrameDate.TabIndex = 0
        DtpFrDate.Focus()
    End Sub
End Class
