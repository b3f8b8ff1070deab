Imports System.Data.SqlClient

' The module-level values that the other pieces of conset and the forms share.
Partial Module conset
    ' Settings read by consett from jewellers.txt, one per line (see consett).
    Public compcode, COM, add1, add2, city, phone, email, prnport, pat, spat, shortname As String
    Public PortNo, DispSet, SMSPortNo, SqlTimeOut, OFFLINESERVER As String
    Public DepartMentcode, PrintFormat As Double
    Public li As Integer, ap As String
    Public BootYN, DbAttach, HeadOffice, RunOpt As Boolean
    Public FrDate As Date, dirr As String
    ' Database names, connection strings and connections built by consett.
    Public MAINDB, TRANDB, RepTranDB, BACKDB, HeadMainDB, HeadTranDB, HeadBackDB, HOServer, HOCompCode As String
    Public MainStr, HeadMainStr, MastStr, TranStr, RepTranStr, HeadTranStr, BackStr, HeadBackStr As String
    Public BranchMainStr, BranchTranStr, BranchBackStr As String
    Public TranCon As New SqlConnection, RepTranCon As New SqlConnection, BackCon As New SqlConnection
    Public HeadMainCon As New SqlConnection, HeadTranCon As New SqlConnection
    Public ADOMainCon As New ADODB.Connection
    ' Licence key parts built by RetCompany.
    Public SKCompID, MB_serial, GROUPCOMPANY As String
    ' The node, the logged-in operator and the session.
    Public SKCurDir, Node_Id, UserName, upstaff, TimeCaption, DefaultBranchName, StrMenuName, PICTPATH As String
    Public ServerDate As Date
    Public UserCode, DefaultBranch As Long
    Public FormCode, ViewCode, SeleProjectCode As Integer
    Public LicenseValidDays As Long, strwidth, strheight As Integer
    ' Passed as the event arguments when one handler calls another.
    Public SKClick As New EventArgs, E1 As New KeyEventArgs(Keys.Enter)
    Public StrToolTip As New ToolTip
    ' Values handed between a form and the dialog or form it opens.
    Public MsgMessage, MsgTitle, MsgShow, MsgReturn, MsgFocus As String
    Public FindResult, ReturnSet, ReturnText, HELPCONTENT As String
    Public SchemeSelect, DublicateCusNameAllow, MainVisible As Boolean
    ' The licence component (a stand-in that always refuses) and its amount in words.
    Public SKPer As New SKPerLicence
    ' The webcam capture window (avicap32) and its messages.
    Public hCap As Integer
    Public Const WS_CHILD As Integer = &H40000000, WS_VISIBLE As Integer = &H10000000
    Public Const WM_CAP_CONNECT As Integer = &H40A, WM_CAP_DRIVER_CONNECT As Integer = &H40A, WM_CAP_DISCONNECT As Integer = &H40B, WM_CAP_DRIVER_DISCONNECT As Integer = &H40B
    Public Const WM_CAP_SAVEDIB As Integer = &H419, WM_CAP_FILE_SAVEDIB As Integer = &H419, WM_CAP_SET_PREVIEW As Integer = &H432, WM_CAP_SET_PREVIEWRATE As Integer = &H434
    ' Open flags: True while the form is open.
    Public VAreaMaster, vcancelreport, VCustomerform, VFrmAcMaster, VFrmAdd, VfrmAgentMaster As Boolean
    Public VFrmAttendance, VFrmAttendanceTran, VFrmAuthentication, VFrmBankMaster, VfrmBranch, VFrmCashChequeReciptsPayments As Boolean
    Public VfrmCashCounter, VFrmChequeReciptsPayments, VfrmCustomerForm, VFrmDataBaseUtilities, VFrmDepartMent, VfrmDepositBook As Boolean
    Public VFrmDesignation, VFrmDriverMaster, VFrmDriverOutStanding, VFrmDriverPayment, VFrmFinanceNewChit, VFrmFine As Boolean
    Public VFrmGeneralSms, VFrmHolidays, VFrmIncentive, VfrmLoanNew, VfrmNewSavings, VfrmOperator As Boolean
    Public VFrmOperDepartMent, VFrmOutStandingMulty, VFrmOutStandingPayment, VFrmOutStandingReport, VFrmParamControl, VfrmSalary As Boolean
    Public VFrmSalaryFile, VfrmSalaryMaster, VfrmSalaryS, VFrmSecurity, VFrmShift, VFrmSMS As Boolean
    Public VFrmStaffDetails, VFrmStaffPermission, VFrmStaffShifts, VFrmTravelsOrder, VFrmWorkHours, VFrmWorkSchedule As Boolean
    Public VFrmWorkScheduleTran, VfrmYearEnd, VrmCustomerForm As Boolean
    Public StrProduct, CustSearch As String ' the product line ("EC", "SUPERMARKET"); which master frmCustomerForm opens frmarea for

    Public Function capCreateCaptureWindow(ByVal lpszWindowName As String, ByVal dwStyle As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hWndParent As Integer, ByVal nID As Integer) As Integer
        Return SKWEBCAMARA.AviCap.capCreateCaptureWindow(lpszWindowName, dwStyle, x, y, nWidth, nHeight, hWndParent, nID)
    End Function

    Public Function SendMessage(ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Object) As Integer
        Return SKWEBCAMARA.AviCap.SendMessage(hWnd, wMsg, wParam, lParam)
    End Function

    ''' <summary>
    ''' A connection to the database STRDataBase on the server that MainStr names, not yet opened.
    ''' </summary>
    Public Function SKConnection(ByVal STRDataBase As String) As SqlConnection
        Dim Builder As New SqlConnectionStringBuilder(MainStr)
        Builder.InitialCatalog = STRDataBase
        Return New SqlConnection(Builder.ConnectionString)
    End Function

    ''' <summary>
    ''' Closes file number FileNo if it is open.
    ''' </summary>
    Public Sub SKFileClose(ByVal FileNo As Integer)
        Try
            FileClose(FileNo)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Rounds Amount to the nearest multiple of Unit, halves away from zero.
    ''' </summary>
    Public Function SKRoundoff(ByVal Amount As Double, ByVal Unit As Double) As Double
        Return Math.Round(Amount / Unit, MidpointRounding.AwayFromZero) * Unit
    End Function

    ''' <summary>
    ''' Runs STRSTR and returns an open reader on STRDATA. On error it offers a retry. Choosing No,
    ''' or an error with a blank description, returns Nothing.
    ''' </summary>
    Public Function SKDATA(ByVal STRSTR As String, ByVal STRDATA As SqlClient.SqlConnection) As SqlClient.SqlDataReader
L1:
        On Error GoTo ERR1
        Dim CMD As New SqlClient.SqlCommand(STRSTR, STRDATA)
        ' The connection is closed before it is reopened. So each call ends any reader still open
        ' on the same connection, and only one reader per connection is usable at a time.
        If CMD.Connection.State <> ConnectionState.Closed Then CMD.Connection.Close()
        CMD.Connection.Open()
        CMD.ExecuteNonQuery()
        Return CMD.ExecuteReader
ERR1:
        If Trim(Err.Description) <> "" Then
            If MsgBox(Err.Description & " Are You Retry ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Resume L1
            Else
                Exit Function
            End If
        End If

    End Function
End Module
