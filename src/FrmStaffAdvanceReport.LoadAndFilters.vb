' Sets up the filter panel of a staff advance report and handles keyboard movement between its
' fields. At load, the node and branch combo boxes are filled from the database, and the branch
' query depends on the trimmed, upper-cased company code and the head-office flag. Pressing Enter
' in each field moves focus along a fixed chain of controls, and the From values for bill number
' and amount are copied into their To fields. Choosing a party lists that customer's name, address
' and phone lines in LstName. A timer ends the whole program once MainForm's from-date is later
' than its to-date.
Imports System.Data.SqlClient
Imports ALLABEX.conset
Partial Public Class FrmStaffAdvanceReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' KeyPreview lets the form see key events before the focused control does, and LoadForms is
    ''' cleared before the combo boxes are filled.
    ''' </summary>
    Private Sub FrmStaffAdvanceReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        KeyPreview = True
        ' Starting SkTimer means the date check in SkTimer_Tick runs for as long as this form is
        ' open.
        SkTimer.Enabled = True
        LoadForms = False

        FrameView.Visible = True
        ' The node list holds the distinct Node_ID values of Cashcounter in ascending order; the
        ' first item is then selected so the box does not start blank when rows exist.
        CboNode = FillComboBoxNormal(CboNode, "select distinct Node_ID from Cashcounter order by Node_Id", MainCon, "ALL")
        If CboNode.Items.Count > 0 Then
            CboNode.Text = CboNode.Items(0)
        End If

        ' These five company codes see only the branch codes held in the MULTYBRANCHCODE parameter
        ' text, pasted directly into the IN list. For example, a parameter of "2,5" gives
        ' "BranchCode in(2,5)". When that text is blank, the numeric value of DefaultBranch is
        ' used as the only code.
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR18" Then
            CboBranchV = FillComboBox1(CboBranchV, "Select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)

        ElseIf UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "ANNA0" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Then
            ' These four company codes get every active branch ordered by name, with "ALL" passed
            ' as the extra list argument.
            CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL", 1)

        Else
            ' For any other company, a branch office sees only the branch whose compcode matches
            ' its own. Doubling any single quote keeps the code inside the SQL string literal.
            If HeadOffice = False Then
                CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select BranchCode from Branch where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL", 1)
            Else
                ' A head office gets every active branch, passing an empty string instead of
                ' "ALL".
                CboBranchV = FillComboBox1(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' ", MainCon, "", 1)
            End If
        End If


        ' Whatever query ran, the first branch is preselected when the list is not empty.
        If CboBranchV.Items.Count > 0 Then
            CboBranchV.Text = CboBranchV.Items(0)
        End If

        Dim toolTip1 As New ToolTip()

        SkTimer.Enabled = True

    End Sub
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Ctl is late bound, so any control with a BackColor property works. Pattern 1 marks the
    ''' focused field, 2 makes it transparent, and any other value restores white.
    ''' </summary>
    Sub BackColorSk(ByVal Ctl As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Ctl.backcolor = System.Drawing.Color.Aqua
        ElseIf Pattern = 2 Then
            Ctl.backcolor = System.Drawing.Color.Transparent
        Else
            Ctl.backcolor = System.Drawing.Color.White
        End If
    End Sub

    ''' <summary>
    ''' Entering the party box highlights it through BackColorSk and shows the key help line; the
    ''' node and user boxes do the same.
    ''' </summary>
    Private Sub CmbParty1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub

    ''' <summary>
    ''' Enter shows the chosen customer's details and then moves to the from-date. F1 reloads the
    ''' party list with customers not flagged de='Y' who also appear in OPERATOR among rows not
    ''' flagged de='Y'.
    ''' </summary>
    Private Sub CmbParty1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty1.KeyDown
        If e.KeyCode = Keys.Enter Then

            Dim LK As SqlDataReader
            With LstName
                .Items.Clear()
                .Clear()
                ' The customer code is read from the text after the first backtick. For example,
                ' "RAVI`102" gives InStr 5, so Mid starts at 6 and returns "102", and Val gives
                ' 102. With no backtick InStr is 0, so the whole text goes to Val, and "RAVI"
                ' gives 0.
                LK = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1))), MainCon)
                Dim aAdd As String
                R = 0
                While (LK.Read)
                    ' Clearing inside the loop removes both columns and items for each row, so if
                    ' several rows match, only the last one stays shown. Its name becomes the
                    ' single 500-pixel column header.
                    .Clear()
                    .Columns.Add(IIf((LK.Item("cusname") & "") = "", "", LK.Item("cusname")), 500, HorizontalAlignment.Left)

                    aAdd = ""
                    ' Concatenating with "" makes a null column compare equal to an empty one.
                    ' Each part is then trimmed and added as its own line only when something is
                    ' left.
                    aAdd = IIf((LK.Item("sof") & "") = "", "", LK.Item("sof"))
                    If Trim(aAdd) <> "" Then
                        .Items.Add(Trim(aAdd))
                    End If
                    aAdd = ""
                    aAdd = IIf((LK.Item("cof") & "") = "", "", LK.Item("cof"))
                    If Trim(aAdd) <> "" Then
                        .Items.Add(Trim(aAdd))
                    End If
                    aAdd = ""
                    aAdd = IIf((LK.Item("doorno") & "") = "", "", LK.Item("doorno"))
                    If Trim(aAdd) <> "" Then
                        .Items.Add(Trim(aAdd))
                    End If
                    aAdd = ""
                    aAdd = IIf((LK.Item("add1") & "") = "", "", LK.Item("add1"))
                    If Trim(aAdd) <> "" Then
                        .Items.Add(Trim(aAdd))
                    End If
                    aAdd = ""
                    aAdd = IIf((LK.Item("add2") & "") = "", "", LK.Item("add2"))
                    If Trim(aAdd) <> "" Then
                        .Items.Add(Trim(aAdd))
                    End If
                    aAdd = ""
                    aAdd = IIf((LK.Item("add3") & "") = "", "", LK.Item("add3"))
                    If Trim(aAdd) <> "" Then
                        .Items.Add(Trim(aAdd))
                    End If
                    aAdd = ""
                    aAdd = IIf((LK.Item("area") & "") = "", "", LK.Item("area"))
                    If Trim(aAdd) <> "" Then
                        .Items.Add(Trim(aAdd))
                    End If
                    aAdd = ""
                    ' City and pincode share one line, joined by three spaces. If both are empty,
                    ' the trimmed "   " is blank and no line is added. If only the pincode is
                    ' present, trimming leaves just the pincode.
                    aAdd = IIf((LK.Item("city") & "") = "", "", LK.Item("city")) & "   " & IIf((LK.Item("pincode") & "") = "", "", LK.Item("pincode"))
                    If Trim(aAdd) <> "" Then
                        .Items.Add(Trim(aAdd))
                    End If

                    aAdd = ""
                    aAdd = IIf((LK.Item("phone") & "") = "", "", LK.Item("phone"))
                    If Trim(aAdd) <> "" Then
                        .Items.Add(Trim(aAdd))
                    End If
                    aAdd = ""
                    aAdd = IIf((LK.Item("cell") & "") = "", "", LK.Item("cell"))
                    If Trim(aAdd) <> "" Then
                        .Items.Add(Trim(aAdd))
                    End If

                    R = R + 1
                End While

                LK.Close()

            End With
            ' Focus moves to the from-date only after the details list has been filled.
            DtpView.Focus()

        ElseIf e.KeyCode = Keys.F1 Then
            CmbParty1 = FillComboBox1(CmbParty1, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CUSCODE IN(SELECT CUSCODE FROM OPERATOR WHERE ISNULL(DE,'')<>'Y') Order by CusName", MainCon, "ALL", 1)

        End If

    End Sub
    ''' <summary>
    ''' The Enter chain runs from-date, to-date, bill from, bill to, amount from, amount to, and
    ''' then the RadioAllView option.
    ''' </summary>
    Private Sub DtpView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpView.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpViewTo.Focus()
        End If
    End Sub

    Private Sub DtpViewTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpViewTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtSearchBillNo.Focus()
        End If
    End Sub


    Private Sub CboNode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub

    Private Sub CboNode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNode.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' From the node box, Enter goes to the user box, and from the user box it jumps
            ' straight to the bill-number range.
            cbouser.Focus()
        End If
    End Sub
    Private Sub cbouser_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1]  REFRESH   [F4]  EXPAN/SHRINK"
    End Sub

    Private Sub cbouser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtSearchBillNo.Focus()
        End If
    End Sub

    Private Sub CboNode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboNode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboNode.SelectedIndexChanged

    End Sub
    Private Sub TxtSearchBillNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSearchBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Copying the From bill number makes a single-bill range the default, and the user can
            ' still overwrite the To value.
            TxtSearchBillNoTo.Text = TxtSearchBillNo.Text
            TxtSearchBillNoTo.Focus()
        End If
    End Sub
    Private Sub TxtSearchBillNoTo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNoTo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSearchBillNoTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNoTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtFrAmt.Focus()
        End If
    End Sub

    Private Sub TxtFrAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtFrAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The To amount is preset the same way, so pressing Enter twice filters on one exact
            ' amount.
            TxtToAmt.Text = TxtFrAmt.Text
            TxtToAmt.Focus()
        End If
    End Sub

    Private Sub TxtToAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtToAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            RadioAllView.Focus()
        End If
    End Sub

    Private Sub CmbParty1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Picking a party by mouse runs the same lookup and list filling as the Enter key, but leaves
    ''' focus where it is. A change to one copy has to be repeated in the other to keep them alike.
    ''' </summary>
    Private Sub CmbParty1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty1.SelectedIndexChanged

        Dim LK As SqlDataReader
        With LstName
            .Items.Clear()
            .Clear()
            LK = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1))), MainCon)
            Dim aAdd As String
            R = 0
            While (LK.Read)
                .Clear()
                .Columns.Add(IIf((LK.Item("cusname") & "") = "", "", LK.Item("cusname")), 500, HorizontalAlignment.Left)

                aAdd = ""
                aAdd = IIf((LK.Item("sof") & "") = "", "", LK.Item("sof"))
                If Trim(aAdd) <> "" Then
                    .Items.Add(Trim(aAdd))
                End If
                aAdd = ""
                aAdd = IIf((LK.Item("cof") & "") = "", "", LK.Item("cof"))
                If Trim(aAdd) <> "" Then
                    .Items.Add(Trim(aAdd))
                End If
                aAdd = ""
                aAdd = IIf((LK.Item("doorno") & "") = "", "", LK.Item("doorno"))
                If Trim(aAdd) <> "" Then
                    .Items.Add(Trim(aAdd))
                End If
                aAdd = ""
                aAdd = IIf((LK.Item("add1") & "") = "", "", LK.Item("add1"))
                If Trim(aAdd) <> "" Then
                    .Items.Add(Trim(aAdd))
                End If
                aAdd = ""
                aAdd = IIf((LK.Item("add2") & "") = "", "", LK.Item("add2"))
                If Trim(aAdd) <> "" Then
                    .Items.Add(Trim(aAdd))
                End If
                aAdd = ""
                aAdd = IIf((LK.Item("add3") & "") = "", "", LK.Item("add3"))
                If Trim(aAdd) <> "" Then
                    .Items.Add(Trim(aAdd))
                End If
                aAdd = ""
                aAdd = IIf((LK.Item("area") & "") = "", "", LK.Item("area"))
                If Trim(aAdd) <> "" Then
                    .Items.Add(Trim(aAdd))
                End If
                aAdd = ""
                aAdd = IIf((LK.Item("city") & "") = "", "", LK.Item("city")) & "   " & IIf((LK.Item("pincode") & "") = "", "", LK.Item("pincode"))
                If Trim(aAdd) <> "" Then
                    .Items.Add(Trim(aAdd))
                End If

                aAdd = ""
                aAdd = IIf((LK.Item("phone") & "") = "", "", LK.Item("phone"))
                If Trim(aAdd) <> "" Then
                    .Items.Add(Trim(aAdd))
                End If
                aAdd = ""
                aAdd = IIf((LK.Item("cell") & "") = "", "", LK.Item("cell"))
                If Trim(aAdd) <> "" Then
                    .Items.Add(Trim(aAdd))
                End If

                R = R + 1
            End While

            LK.Close()

        End With

    End Sub
    ''' <summary>
    ''' The timer is switched off before the message box so further ticks cannot stack more messages
    ''' while it is open. End then stops the whole application, not just this form.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If

    End Sub

    Private Sub cbouser_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtFrAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSearchBillNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSearchBillNoTo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNoTo.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' TxtToAmt is reset to white on every layout pass as well as when focus leaves it, so a layout
    ''' while it has focus removes its highlight.
    ''' </summary>
    Private Sub TxtToAmt_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtToAmt.Layout
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtToAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmt.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
