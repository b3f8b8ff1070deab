' Records the chosen address-report view for the current node in the ViewMaster table, then opens
' the matching report window. Every report handler runs the same steps in the same order: it
' advances FormCode and ViewCode, deletes any ViewMaster row for this node and the item's Tag, and
' inserts a fresh row carrying the new FormCode. It then sets rep, hides Picture1, calls VISIBLES,
' and closes and reshows reportform. Each text value passes through SqlQuoteText before it goes
' into the SQL strings. The year-end item is the exception: it uses the VfrmYearEnd flag so the
' row is written and frmYearEnd shown only while that flag is False.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL string literal; a Tag of
    ''' Kid's List becomes Kid''s List, which the database reads back as Kid's List. The parameter
    ''' is Object because menu Tag properties are Object, and CStr converts it before the replace.
    ''' </summary>
    Private Function SqlQuoteText(ByVal value As Object) As String
        Return Replace(CStr(value), "'", "''")
    End Function

    Private Sub MnuSofWise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSofWise.Click
        ' FormCode is advanced before the insert below because the new value is what gets stored
        ' as ViewCode; if FormCode is 4 on entry, the row is written with 5.
        FormCode = FormCode + 1
        ViewCode = ViewCode + 1
        ' Deleting first means repeated clicks on the same item replace this node's row for the
        ' view name rather than adding another one. Node_Id is trimmed in both statements so the
        ' delete matches what the insert writes.
        SKCREATE("Delete from ViewMaster where node_Id='" & SqlQuoteText(Trim(Node_Id)) & "' and ViewName='" & SqlQuoteText(MnuSofWise.Tag) & "'", MainCon)
        ' ViewName takes the menu item's Tag and ViewName1 its visible Text, while Val(FormCode)
        ' is written as an unquoted number, so a FormCode of 5 appears in the SQL as 5.
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlQuoteText(MnuSofWise.Tag) & "'," & Val(FormCode) & ",'" & SqlQuoteText(Trim(Node_Id)) & "','" & SqlQuoteText(MnuSofWise.Text) & "')", MainCon)
        ' Each report item assigns its own rep value, and the handlers in this file use distinct
        ' values, so rep identifies which menu item opened the report.
        rep = 2
        Picture1.Visible = False
        VISIBLES()
        ' Close comes before Show, so the report form is opened again with the rep value just
        ' assigned, even if it was already on screen.
        reportform.Close()
        reportform.Show()
    End Sub

    Private Sub MnuCofWise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCofWise.Click
        FormCode = FormCode + 1
        ViewCode = ViewCode + 1
        ' Same sequence as the SofWise handler, with this item's Tag and Text.
        SKCREATE("Delete from ViewMaster where node_Id='" & SqlQuoteText(Trim(Node_Id)) & "' and ViewName='" & SqlQuoteText(MnuCofWise.Tag) & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlQuoteText(MnuCofWise.Tag) & "'," & Val(FormCode) & ",'" & SqlQuoteText(Trim(Node_Id)) & "','" & SqlQuoteText(MnuCofWise.Text) & "')", MainCon)
        ' rep 3 marks this item.
        rep = 3
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub

    Private Sub MnuDoorNoWise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDoorNoWise.Click
        FormCode = FormCode + 1
        ViewCode = ViewCode + 1
        ' Same delete-then-insert pair keyed on this item's Tag.
        SKCREATE("Delete from ViewMaster where node_Id='" & SqlQuoteText(Trim(Node_Id)) & "' and ViewName='" & SqlQuoteText(MnuDoorNoWise.Tag) & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlQuoteText(MnuDoorNoWise.Tag) & "'," & Val(FormCode) & ",'" & SqlQuoteText(Trim(Node_Id)) & "','" & SqlQuoteText(MnuDoorNoWise.Text) & "')", MainCon)
        ' rep 4 marks this item.
        rep = 4
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub

    Private Sub MnuAddress1Wise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuAddress1Wise.Click
        FormCode = FormCode + 1
        ViewCode = ViewCode + 1
        SKCREATE("Delete from ViewMaster where node_Id='" & SqlQuoteText(Trim(Node_Id)) & "' and ViewName='" & SqlQuoteText(MnuAddress1Wise.Tag) & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlQuoteText(MnuAddress1Wise.Tag) & "'," & Val(FormCode) & ",'" & SqlQuoteText(Trim(Node_Id)) & "','" & SqlQuoteText(MnuAddress1Wise.Text) & "')", MainCon)
        ' rep 5 marks this item; the three address items use consecutive values 5, 6 and 7.
        rep = 5
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub

    Private Sub MnuAddress2Wise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuAddress2Wise.Click
        FormCode = FormCode + 1
        ViewCode = ViewCode + 1
        SKCREATE("Delete from ViewMaster where node_Id='" & SqlQuoteText(Trim(Node_Id)) & "' and ViewName='" & SqlQuoteText(MnuAddress2Wise.Tag) & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlQuoteText(MnuAddress2Wise.Tag) & "'," & Val(FormCode) & ",'" & SqlQuoteText(Trim(Node_Id)) & "','" & SqlQuoteText(MnuAddress2Wise.Text) & "')", MainCon)
        ' rep 6 marks this item.
        rep = 6
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub

    Private Sub MnuAddress3Wise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuAddress3Wise.Click
        FormCode = FormCode + 1
        ViewCode = ViewCode + 1
        SKCREATE("Delete from ViewMaster where node_Id='" & SqlQuoteText(Trim(Node_Id)) & "' and ViewName='" & SqlQuoteText(MnuAddress3Wise.Tag) & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlQuoteText(MnuAddress3Wise.Tag) & "'," & Val(FormCode) & ",'" & SqlQuoteText(Trim(Node_Id)) & "','" & SqlQuoteText(MnuAddress3Wise.Text) & "')", MainCon)
        ' rep 7 marks this item.
        rep = 7
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub

    Private Sub MnuAreaWise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuAreaWise.Click
        FormCode = FormCode + 1
        ViewCode = ViewCode + 1
        SKCREATE("Delete from ViewMaster where node_Id='" & SqlQuoteText(Trim(Node_Id)) & "' and ViewName='" & SqlQuoteText(MnuAreaWise.Tag) & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlQuoteText(MnuAreaWise.Tag) & "'," & Val(FormCode) & ",'" & SqlQuoteText(Trim(Node_Id)) & "','" & SqlQuoteText(MnuAreaWise.Text) & "')", MainCon)
        ' rep 8 marks this item.
        rep = 8
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub

    Private Sub MnuCityWise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCityWise.Click
        FormCode = FormCode + 1
        ViewCode = ViewCode + 1
        SKCREATE("Delete from ViewMaster where node_Id='" & SqlQuoteText(Trim(Node_Id)) & "' and ViewName='" & SqlQuoteText(MnuCityWise.Tag) & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlQuoteText(MnuCityWise.Tag) & "'," & Val(FormCode) & ",'" & SqlQuoteText(Trim(Node_Id)) & "','" & SqlQuoteText(MnuCityWise.Text) & "')", MainCon)
        ' rep 9 marks this item.
        rep = 9
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub

    Private Sub MnuPhoneNoWise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuPhoneNoWise.Click
        FormCode = FormCode + 1
        ViewCode = ViewCode + 1
        SKCREATE("Delete from ViewMaster where node_Id='" & SqlQuoteText(Trim(Node_Id)) & "' and ViewName='" & SqlQuoteText(MnuPhoneNoWise.Tag) & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlQuoteText(MnuPhoneNoWise.Tag) & "'," & Val(FormCode) & ",'" & SqlQuoteText(Trim(Node_Id)) & "','" & SqlQuoteText(MnuPhoneNoWise.Text) & "')", MainCon)
        ' rep 10 marks this item.
        rep = 10
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub

    Private Sub MnuCellNoWise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCellNoWise.Click
        FormCode = FormCode + 1
        ViewCode = ViewCode + 1
        SKCREATE("Delete from ViewMaster where node_Id='" & SqlQuoteText(Trim(Node_Id)) & "' and ViewName='" & SqlQuoteText(MnuCellNoWise.Tag) & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlQuoteText(MnuCellNoWise.Tag) & "'," & Val(FormCode) & ",'" & SqlQuoteText(Trim(Node_Id)) & "','" & SqlQuoteText(MnuCellNoWise.Text) & "')", MainCon)
        ' rep 11 marks this item.
        rep = 11
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub

    Private Sub MnuCategoryWise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCategoryWise.Click
        FormCode = FormCode + 1
        ViewCode = ViewCode + 1
        SKCREATE("Delete from ViewMaster where node_Id='" & SqlQuoteText(Trim(Node_Id)) & "' and ViewName='" & SqlQuoteText(MnuCategoryWise.Tag) & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlQuoteText(MnuCategoryWise.Tag) & "'," & Val(FormCode) & ",'" & SqlQuoteText(Trim(Node_Id)) & "','" & SqlQuoteText(MnuCategoryWise.Text) & "')", MainCon)
        ' rep 12 marks this item.
        rep = 12
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub

    Private Sub MnuWeddingDateWise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuWeddingDateWise.Click
        FormCode = FormCode + 1
        ViewCode = ViewCode + 1
        SKCREATE("Delete from ViewMaster where node_Id='" & SqlQuoteText(Trim(Node_Id)) & "' and ViewName='" & SqlQuoteText(MnuWeddingDateWise.Tag) & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlQuoteText(MnuWeddingDateWise.Tag) & "'," & Val(FormCode) & ",'" & SqlQuoteText(Trim(Node_Id)) & "','" & SqlQuoteText(MnuWeddingDateWise.Text) & "')", MainCon)
        ' rep is 14 here and 13 for the birth-date item, so these values do not follow menu order.
        rep = 14
        Picture1.Visible = False
        VISIBLES()
        ' Close disposes the report form, so the heading is assigned after Close, on the new form
        ' that Show opens.
        reportform.Close()
        reportform.LblMain.Text = "WeddingDateWise Report"
        reportform.Show()
    End Sub

    Private Sub MnuBirthDateWise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuBirthDateWise.Click
        FormCode = FormCode + 1
        ViewCode = ViewCode + 1
        SKCREATE("Delete from ViewMaster where node_Id='" & SqlQuoteText(Trim(Node_Id)) & "' and ViewName='" & SqlQuoteText(MnuBirthDateWise.Tag) & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlQuoteText(MnuBirthDateWise.Tag) & "'," & Val(FormCode) & ",'" & SqlQuoteText(Trim(Node_Id)) & "','" & SqlQuoteText(MnuBirthDateWise.Text) & "')", MainCon)
        rep = 13
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        ' As in the wedding-date handler, the heading is set between Close and Show so that it is
        ' on the form that gets shown.
        reportform.LblMain.Text = "BirthDateWise Report"
        reportform.Show()
    End Sub

    Private Sub MnuPersonalDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuPersonalDetails.Click
        FormCode = FormCode + 1
        ViewCode = ViewCode + 1
        SKCREATE("Delete from ViewMaster where node_Id='" & SqlQuoteText(Trim(Node_Id)) & "' and ViewName='" & SqlQuoteText(MnuPersonalDetails.Tag) & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlQuoteText(MnuPersonalDetails.Tag) & "'," & Val(FormCode) & ",'" & SqlQuoteText(Trim(Node_Id)) & "','" & SqlQuoteText(MnuPersonalDetails.Text) & "')", MainCon)
        ' rep 18 marks this item, well above the 2 to 14 range of the other report items.
        rep = 18
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()
    End Sub

    Private Sub MnuYearEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuYearEnd.Click
        ' VfrmYearEnd guards the first opening. While it is False, the ViewMaster row is replaced
        ' and the counters advance. Once it is set True below, later clicks skip that step.
        If VfrmYearEnd = False Then
            FormCode = FormCode + 1
            ViewCode = ViewCode + 1
            SKCREATE("Delete from ViewMaster where node_Id='" & SqlQuoteText(Trim(Node_Id)) & "' and ViewName='" & SqlQuoteText(MnuYearEnd.Tag) & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlQuoteText(MnuYearEnd.Tag) & "'," & Val(FormCode) & ",'" & SqlQuoteText(Trim(Node_Id)) & "','" & SqlQuoteText(MnuYearEnd.Text) & "')", MainCon)
        End If
        ' These two steps run on every click, whether or not the year-end form is already open.
        Picture1.Visible = False
        VISIBLES()
        ' Show runs only while the flag is still False, and nothing in this handler sets it back
        ' to False.
        If VfrmYearEnd = False Then
            frmYearEnd.Show()
        End If
        ' The flag is set after Show, so the check above and this assignment see the same state
        ' within one click.
        VfrmYearEnd = True
        ' Setting WindowState to Normal runs on every click, including the first, so a minimized
        ' or maximized year-end form returns to its normal size.
        frmYearEnd.WindowState = FormWindowState.Normal
    End Sub
End Class
