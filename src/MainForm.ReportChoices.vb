' Menu handlers that record which report was chosen by writing a numeric code into rep and then
' hiding the Picture1 panel. Each click overwrites rep, so only the last choice is kept. The codes
' set here are 1, 5, 6, 7, 8 and 13.
#Region "Imports"
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
#End Region
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LANVALIOMessages As System.Windows.Forms.NotifyIcon

#End Region
#Region "UDFS"
    ''' <summary>
    ''' Shared, so one value serves every MainForm instance, starting at zero.
    ''' </summary>
    Private Shared r As Integer = 0
    ''' <summary>
    ''' End stops the whole program at once and skips the form closing events.
    ''' </summary>
    Private Sub Command1_Click()
        End
    End Sub
    Public Sub address_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        rep = 5 ' report is rperty seting To do things
        Picture1.Visible = False
    End Sub
    Public Sub address2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        rep = 6 'Double Address Selected
        Picture1.Visible = False
    End Sub
    Public Sub Address3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        rep = 7 ' Double Address With Pop
        Picture1.Visible = False
    End Sub

    Public Sub addressonly_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        rep = 1 ' report is rperty setting to do things
        Picture1.Visible = False
    End Sub
    ''' <summary>
    ''' Sets nothing, so rep keeps whatever an earlier click stored and the panel stays visible.
    ''' </summary>
    Public Sub area_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub
    Public Sub areawise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        rep = 8 'areawise
        Picture1.Visible = False
    End Sub

    ''' <summary>
    ''' Hides the panel before setting rep, the reverse of the other handlers. The order has no
    ''' effect because neither step reads the other.
    ''' </summary>
    Private Sub baddebts_Click()
        Picture1.Visible = False ' TURN AWAY FORM
        rep = 13 ' BADDEBTS STATMENT
    End Sub
#End Region 'FISHGAME

#Region "MAIN MENU UDFS" ' RPT = REPORT PROPERTY
#End Region
End Class
