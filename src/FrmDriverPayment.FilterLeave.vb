' Leave handlers for the driver payment form's search, bill-number, amount and user filters hand
' the control losing focus, plus 0, to BackColorSk. One shared helper thus serves text boxes and
' the user combo alike, with no per-control logic here. DtpViewTo has a Leave handler too, but it
' stays empty.
Imports System.Data.SqlClient
Partial Public Class FrmDriverPayment
    Inherits System.Windows.Forms.Form

#Region "ENTER PART"

    Private Sub TxtSearch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.Leave
        ' The sender is passed through unchanged, so the same call works whichever control type
        ' fired the event.
        Call BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Empty on purpose as written: leaving the date picker makes no BackColorSk call.
    ''' </summary>
    Private Sub DtpViewTo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpViewTo.Leave
    End Sub

    Private Sub cbouser_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSearchBillNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtSearchBillNoTo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNoTo.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtToAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtFrAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub

#End Region
End Class
