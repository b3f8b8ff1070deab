''' <summary>
''' Declares the staff details form class, which has no members.
''' </summary>
Public Class FrmStaffDetails

End Class
