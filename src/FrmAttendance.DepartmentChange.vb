' Hooks the department combo box's selection change event to a handler whose body is empty.
Imports System.Data.SqlClient
Partial Public Class FrmAttendance
    Inherits System.Windows.Forms.Form

    Private Sub CboDepartment_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboDepartment.SelectedIndexChanged
    End Sub
End Class
