''' <summary>
''' Declares the payroll report form class and adds no members here.
''' </summary>
Public Class FrmPayRollReport

End Class
