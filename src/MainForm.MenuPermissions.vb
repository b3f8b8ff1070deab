' Decides which menu entries the signed-in operator may see, and opens the screen picked from the
' DataProduct grid. A double-click or Enter on a grid row stores the row's view name in
' StrMenuName and calls MenuVisibleShow. MenuVisibleShow walks the menu tree top-down and checks
' each visible item against SecurityMast. It hides items with no permission row and clicks the
' item whose Tag equals StrMenuName. ScanSubItemsShow recurses into submenus and reports a hit
' through the shared MenuShow flag. Most click handlers advance FormCode and ViewCode, replace
' this node's ViewMaster row for the menu's Tag, hide Picture1, call VISIBLES and show their form,
' usually only once per open-flag.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Friend Function MenuVisibleShow(ByVal StrUserCode As Double) As Boolean
        ' This call runs before On Error is set, so a failure here is not caught by ERR1 and goes
        ' to the caller.
        conset.company(compcode)
        On Error GoTo ERR1
        ' Both flags are reset so that a hit from an earlier search cannot end this scan early.
        ' The function returns True only when a top-level item is clicked; a hit inside a submenu
        ' sets MenuShow but leaves the result False.
        MenuVisibleShow = False : MenuShow = False
        Dim SkDr1 As SqlClient.SqlDataReader
        ' Only items that are already visible are checked, so an item hidden by an earlier search
        ' is skipped along with its whole subtree.
        For Each topItem As MenuItem In SKMainMenu.MenuItems
            If topItem.Visible = True Then
                ' A row grants access when its visible column is 'Y' for this item's Tag and the
                ' numeric operator code. For example, Tag "Shift" and user 5 give
                ' ControlCode='Shift' and Oper_Code=5.
                SkDr1 = conset.SKDATA("select * from SecurityMast with (nolock) where isnull(visible,'')='Y' and ControlCode='" & topItem.Tag & "' and Oper_Code=" & Val(StrUserCode), MainCon)
                If SkDr1.Read Then
                    ' The reader is closed before PerformClick because the click handlers run
                    ' their own commands on MainCon.
                    If topItem.Visible = True And topItem.Tag = StrMenuName Then SkDr1.Close() : topItem.PerformClick() : MenuVisibleShow = True : MenuShow = MenuVisibleShow : Exit Function
                Else
                    topItem.Visible = False
                End If
                ' The reader is still open when the row was read but the Tag did not match; it is
                ' closed before the next query on the connection.
                If SkDr1.IsClosed = False Then SkDr1.Close()
                ScanSubItemsShow(topItem, StrUserCode)
                ' MenuShow is True only if a submenu item was clicked during the recursive scan,
                ' so the top-level loop stops here.
                If MenuShow = True Then Exit Function
            End If
        Next
        Exit Function
ERR1:   MsgBox(Err.Description)
    End Function
    ''' <summary>
    ''' Applies the same permission check as the top level, depth-first, to every visible child of
    ''' parentItem.
    ''' </summary>
    Private Sub ScanSubItemsShow(ByVal parentItem As MenuItem, ByVal StrUserCode As Double)
        ' perform on subitem
        On Error GoTo ERR1
        t = t + 1
        Dim SkDr1 As SqlClient.SqlDataReader
        For Each submenuItem As MenuItem In parentItem.MenuItems
            If submenuItem.Visible = True Then
                SkDr1 = conset.SKDATA("select * from SecurityMast with (nolock) where isnull(visible,'')='Y' and ControlCode='" & submenuItem.Tag & "' and Oper_Code=" & Val(StrUserCode), MainCon)
                If SkDr1.Read Then
                    ' MenuShow = True is what makes MenuVisibleShow stop after this call chain
                    ' returns.
                    If submenuItem.Visible = True And submenuItem.Tag = StrMenuName Then SkDr1.Close() : submenuItem.PerformClick() : MenuShow = True : Exit Sub
                Else
                    submenuItem.Visible = False
                End If
                If SkDr1.IsClosed = False Then SkDr1.Close()
                ' recursively call for subitem
                If submenuItem.IsParent = True Then
                    ' Only items that have children are descended into, with the same operator
                    ' code.
                    ScanSubItemsShow(submenuItem, StrUserCode)
                End If
            End If
        Next
        t = t - 1
        Exit Sub
ERR1:   MsgBox(Err.Description)
    End Sub

    Private Sub DataProduct_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataProduct.DoubleClick
        With DataProduct
            ' The target is cleared first, so a press with no current cell leaves no stale menu
            ' name for a later search.
            MenuShow = False : StrMenuName = ""
            If .CurrentCell Is Nothing Then Exit Sub
            StrMenuName = Trim(.Item("ViewName", .CurrentCell.RowIndex).Value & "")
            ' Val turns a blank or non-numeric ViewCode cell into 0.
            ViewCode = Val(Trim(.Item("ViewCode", .CurrentCell.RowIndex).Value & ""))
            ' The label text is converted to the Double parameter. A blank view name skips the
            ' menu search entirely.
            If Trim(StrMenuName) <> "" Then MenuVisibleShow(lblUserCode.Text)
        End With
    End Sub

    ''' <summary>
    ''' Pressing Enter repeats the double-click steps, so the two handlers must be kept in step.
    ''' </summary>
    Private Sub DataProduct_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        ' Enter on a row acts like a double-click.
        If e.KeyCode = Keys.Enter Then
            With DataProduct
                MenuShow = False : StrMenuName = ""
                If .CurrentCell Is Nothing Then Exit Sub
                StrMenuName = Trim(.Item("ViewName", .CurrentCell.RowIndex).Value & "")
                ViewCode = Val(Trim(.Item("ViewCode", .CurrentCell.RowIndex).Value & ""))
                If Trim(StrMenuName) <> "" Then MenuVisibleShow(lblUserCode.Text)
            End With
        End If
    End Sub

    Private Sub MnuCalculator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCalculator.Click
        ' Dir returns an empty string when CALC.EXE is missing from SKCurDir, so Shell is never
        ' reached in that case.
        If Dir(SKCurDir & "\" & "CALC.EXE", FileAttribute.Normal) = "" Then MsgBox("FILE NOT FOUND") : Exit Sub
        ' The calculator opens maximized with focus.
        Shell(SKCurDir & "\" & "CALC.EXE", AppWinStyle.MaximizedFocus)
    End Sub

    Private Sub MnuOperatorLogRelease_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOperatorLogRelease.Click
        ' This handler has no open-form flag. Every click advances the counters, rewrites the row
        ' and closes and reopens the form.
        FormCode = FormCode + 1 : ViewCode = ViewCode + 1
        ' Deleting before inserting keeps one ViewMaster row per node and view name. The ViewCode
        ' column receives FormCode; for example, FormCode 3 before the click stores 4.
        conset.SKCREATE("Delete from ViewMaster where node_Id='" + Trim(Node_Id) + "' and ViewName='" & MnuOperatorLogRelease.Tag & "'", MainCon)
        conset.SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuOperatorLogRelease.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuOperatorLogRelease.Text & "')", MainCon)
        Picture1.Visible = False : VISIBLES()
        FrmOperLogRelease.Close() : FrmOperLogRelease.Show()
    End Sub

    Private Sub MnuWorkHours_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuWorkHours.Click
        ' The open-flag limits the ViewMaster write and the Show call to the first open; later
        ' clicks only restore the window.
        If VFrmWorkHours = False Then
            FormCode = FormCode + 1 : ViewCode = ViewCode + 1
            conset.SKCREATE("Delete from ViewMaster where node_Id='" + Trim(Node_Id) + "' and ViewName='" & MnuWorkHours.Tag & "'", MainCon)
            conset.SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuWorkHours.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuWorkHours.Text & "')", MainCon)
        End If
        Picture1.Visible = False : VISIBLES()
        If VFrmWorkHours = False Then FrmWorkHours.Show()
        ' Setting WindowState to Normal brings back a form that the user has minimized.
        VFrmWorkHours = True : FrmWorkHours.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Private Sub MnuSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSMS.Click
        If VFrmSMS = False Then
            FormCode = FormCode + 1 : ViewCode = ViewCode + 1
            ' These handlers call SKCREATE directly, not through conset, with the same
            ' delete-then-insert pair on MainCon.
            SKCREATE("Delete from ViewMaster where node_Id='" + Trim(Node_Id) + "' and ViewName='" & MnuSMS.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuSMS.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuSMS.Text & "')", MainCon)
        End If
        Picture1.Visible = False : VISIBLES()
        If VFrmSMS = False Then FrmSMS.Show()
        VFrmSMS = True : FrmSMS.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Private Sub MnuAreaMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAreaMaster.Click
        ' On the first open only, the counters are advanced and the view row is replaced, in the
        ' same way as the other flag-guarded handlers.
        If VAreaMaster = False Then
            FormCode = FormCode + 1 : ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" + Trim(Node_Id) + "' and ViewName='" & MnuAreaMaster.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuAreaMaster.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuAreaMaster.Text & "')", MainCon)
        End If
        Picture1.Visible = False : VISIBLES()
        If VAreaMaster = False Then AreaMaster.Show()
        VAreaMaster = True : AreaMaster.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Private Sub MnuAuthentication_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAuthentication.Click
        If VFrmAuthentication = False Then
            FormCode = FormCode + 1 : ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" + Trim(Node_Id) + "' and ViewName='" & MnuAuthentication.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuAuthentication.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuAuthentication.Text & "')", MainCon)
        End If
        Picture1.Visible = False : VISIBLES()
        If VFrmAuthentication = False Then FrmAuthentication.Show()
        VFrmAuthentication = True : FrmAuthentication.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Private Sub MnuShift_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuShift.Click
        If VFrmShift = False Then
            FormCode = FormCode + 1 : ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" + Trim(Node_Id) + "' and ViewName='" & MnuShift.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuShift.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuShift.Text & "')", MainCon)
        End If
        Picture1.Visible = False : VISIBLES()
        If VFrmShift = False Then FrmShift.Show()
        VFrmShift = True : FrmShift.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Private Sub MnuAttendanceTransactions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAttendanceTransactions.Click
        If VFrmAttendanceTran = False Then
            FormCode = FormCode + 1 : ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" + Trim(Node_Id) + "' and ViewName='" & MnuAttendanceTransactions.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuAttendanceTransactions.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuAttendanceTransactions.Text & "')", MainCon)
        End If
        Picture1.Visible = False : VISIBLES()
        If VFrmAttendanceTran = False Then FrmAttendanceTran.Show()
        VFrmAttendanceTran = True : FrmAttendanceTran.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' WaitForExit blocks until SKUPDATE.Exe ends. ALLABEX.EXE is then started minimized, and
        ' End stops this process at once without running form closing events.
        Process.Start(SKCurDir + "/SKUPDATE.Exe", "").WaitForExit()
        Shell(SKCurDir + "\ALLABEX.EXE", AppWinStyle.MinimizedFocus) : End
    End Sub

    Private Sub SKNotificationShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SKNotificationShows()
    End Sub
    ''' <summary>
    ''' On Error sends a failed Close straight to the Show line; otherwise execution falls through
    ''' to it, so Show runs in both cases. Closing first makes the default instance be created again
    ''' when it is shown.
    ''' </summary>
    Private Sub SKNotificationShows()
        On Error GoTo ERR1
        FrmPendingMessages.Close()
ERR1:   FrmPendingMessages.Show()
    End Sub
    ''' <summary>
    ''' Clicking the balloon tip and clicking the icon both open the pending-messages form the same
    ''' way.
    ''' </summary>
    Private Sub LANVALIOMessages_BalloonTipClicked(ByVal sender As Object, ByVal e As EventArgs) Handles LANVALIOMessages.BalloonTipClicked
        SKNotificationShows()
    End Sub
    Private Sub LANVALIOMessages_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LANVALIOMessages.Click
        SKNotificationShows()
    End Sub

    Private Sub MnuDesignation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDesignation.Click
        If VFrmDesignation = False Then
            FormCode = FormCode + 1 : ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" + Trim(Node_Id) + "' and ViewName='" & MnuDesignation.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuDesignation.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuDesignation.Text & "')", MainCon)
        End If
        Picture1.Visible = False : VISIBLES()
        If VFrmDesignation = False Then FrmDesignation.Show()
        VFrmDesignation = True : FrmDesignation.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Private Sub MnuAdvance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAdvance.Click
        ' The flag and form names differ from the menu name here; this handler opens
        ' FrmOutStandingMulty.
        If VFrmOutStandingMulty = False Then
            FormCode = FormCode + 1 : ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" + Trim(Node_Id) + "' and ViewName='" & MnuAdvance.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuAdvance.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuAdvance.Text & "')", MainCon)
        End If
        Picture1.Visible = False : VISIBLES()
        If VFrmOutStandingMulty = False Then FrmOutStandingMulty.Show()
        VFrmOutStandingMulty = True : FrmOutStandingMulty.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Private Sub MnuFine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFine.Click
        If VFrmFine = False Then
            FormCode = FormCode + 1 : ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" + Trim(Node_Id) + "' and ViewName='" & MnuFine.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuFine.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuFine.Text & "')", MainCon)
        End If
        Picture1.Visible = False : VISIBLES()
        If VFrmFine = False Then FrmFine.Show()
        VFrmFine = True : FrmFine.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub

    Private Sub MnuCarToken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCarToken.Click
        ' Unlike the handlers above, this one changes no counters and writes no ViewMaster row; it
        ' only shows the form and restores its window.
        Picture1.Visible = False : VISIBLES()
        If VFrmDriverPayment = False Then FrmDriverPayment.Show()
        VFrmDriverPayment = True : FrmDriverPayment.WindowState = System.Windows.Forms.FormWindowState.Normal
    End Sub
End Class
