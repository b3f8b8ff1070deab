' Account master entry form whose handlers shape the screen and prepare it for a new record.
' Activated fixes the window size and relabels or hides fields depending on whether StrProduct is
' "EC". empt resets the entry controls and reloads the opening-balance type list. CmdAdd_Click
' hides the year frame, sets ad, adfun and g to 1, clears the two credit fields and then calls
' allp.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Data.OleDb
Imports system.Diagnostics
Imports System.Threading.Thread
Imports C1.Win.C1FlexGrid
Partial Public Class FrmAcMaster
    Inherits System.Windows.Forms.Form
    Public WithEvents TxtOpening As System.Windows.Forms.TextBox
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents CboState As System.Windows.Forms.ComboBox
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents TxtSealSearch As System.Windows.Forms.TextBox
    Public WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents LstBranch As System.Windows.Forms.ListView
    Friend WithEvents CusFrame As System.Windows.Forms.GroupBox
    Friend WithEvents LstAlpha As System.Windows.Forms.ListView
    Public WithEvents TxtCreditAmtLimit As System.Windows.Forms.TextBox
    Public WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents DtpLicDate6 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpLicDate5 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpLicDate4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpLicDate3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpLicDate2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpLicDate1 As System.Windows.Forms.DateTimePicker
    Public WithEvents Label38 As System.Windows.Forms.Label
    Public WithEvents TxtTamilName As System.Windows.Forms.TextBox
    Friend WithEvents CmdTamil As System.Windows.Forms.Button
    Public WithEvents TxtAreaOrder As System.Windows.Forms.TextBox
    Public WithEvents Label39 As System.Windows.Forms.Label
    Public WithEvents CmdCopy As System.Windows.Forms.Button
    Friend WithEvents FrameYear As System.Windows.Forms.GroupBox
    Friend WithEvents LSTYEAR As System.Windows.Forms.ListView
    Public WithEvents TxtGSTNo As System.Windows.Forms.TextBox
    Public WithEvents Label41 As System.Windows.Forms.Label
    Public WithEvents TxtAdharNo As System.Windows.Forms.TextBox
    Public WithEvents Label40 As System.Windows.Forms.Label
    Public WithEvents TxtITCPercentage As System.Windows.Forms.TextBox
    Public WithEvents ChkITC As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Public WithEvents Label42 As System.Windows.Forms.Label
    ''' <summary>
    ''' Component One flex grid for bank details, declared WithEvents so handlers can attach to its
    ''' events with Handles clauses.
    ''' </summary>
    Friend WithEvents MsfBankDetails As C1.Win.C1FlexGrid.C1FlexGrid
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents ChkWOActive As System.Windows.Forms.CheckBox
    Public WithEvents ChkAllParty As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Activated fires on every return of focus to the form, not only on first display, so the size
    ''' and product-specific labels are reapplied each time.
    ''' </summary>
    Private Sub FrmAcMaster_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1020
        Me.Height = 685
        ' With KeyPreview on, the form receives key events before the focused control does, so
        ' form-level key handlers see keys typed into any field.
        Me.KeyPreview = True
        ' Only the exact value "EC" selects the first layout; any other value, including an empty
        ' one, shows the PHONE, CELL NO and AGENT NAME captions and keeps the purity and
        ' dealer-seal fields visible.
        If StrProduct = "EC" Then
            LblPhone.Text = "CONTACT NO"
            LblCellNo.Text = "EC NO"
            Label7.Text = "DSE NAME"
            TxtPurity.Visible = False
            TxtDealerSeal.Visible = False
            LblDealearSeal.Visible = False
            Label5.Visible = False
        Else
            LblPhone.Text = "PHONE"
            LblCellNo.Text = "CELL NO"
            Label7.Text = "AGENT NAME"
            TxtPurity.Visible = True
            TxtDealerSeal.Visible = True
            LblDealearSeal.Visible = True
            Label5.Visible = True
        End If
    End Sub
    Private Sub CboSalutation_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSalutation.Enter
        BackColorSk(sender, 1)
    End Sub


    ''' <summary>
    ''' Pressing Enter in the salutation combo moves focus to the name box, letting entry continue
    ''' from the keyboard.
    ''' </summary>
    Private Sub CboSalutation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSalutation.KeyDown
        If e.KeyCode = Keys.Enter Then TxtName.Focus()
    End Sub
    ''' <summary>
    ''' empt does not touch TxtCreditDays or TxtCreditAmtLimit, so a caller that needs those blank
    ''' clears them separately, as CmdAdd_Click does.
    ''' </summary>
    Private Sub empt()
        TxtOpening.Text = ""
        With CboOpeningType
            ' The list is cleared before the two entries are added, so repeated calls do not build
            ' up duplicate items.
            .Items.Clear()
            .Items.Add("CREDIT")
            .Items.Add("DEBIT")
            ' Items(0) is "CREDIT", so after every reset the opening type defaults to credit.
            .Text = .Items(0)
        End With
        CboSubGroup.Text = ""
        CboArea.Text = ""
        CboCity.Text = ""
        CboState.Text = ""
        CboAreaMaster.Text = ""
        TxtAreaOrder.Text = ""
        CboCategory.Text = ""
        TxtTnGstNo.Text = ""
        TxtPurity.Text = ""
        TxtITCPercentage.Text = ""
        ChkITC.Checked = False
        TxtLicenseName1.Text = ""
        TxtLicenseName2.Text = ""
        TxtLicenseNo1.Text = ""
        TxtLicenseNo2.Text = ""
        TxtLicenseNo3.Text = ""
        TxtLicenseNo4.Text = ""
        TxtLicenseNo5.Text = ""
        TxtLicenseNo6.Text = ""
        CboLocal.Text = ""
        ' Assigning Nothing to a TextBox's Text leaves it empty in the same way as assigning "",
        ' so the mixed styles in this method give the same result.
        TxtName.Text = Nothing
        CboSubLedger.Text = ""
        CboSalutation.Text = Nothing
        TxtCo.Text = Nothing
        TxtTamilName.Text = Nothing
        TxtDoorNo.Text = Nothing
        TxtAddress1.Text = Nothing
        TxtAddress2.Text = Nothing
        TxtAddress3.Text = Nothing
        TxtPincode.Text = Nothing
        TxtPhone.Text = Nothing
        TxtCellNo.Text = Nothing
        TxtContactNo.Text = ""
        TxtContactPerson.Text = ""
        TxtEmail.Text = Nothing
        TxtPanNo.Text = ""
        TxtTinNo.Text = ""
        TxtIFSCCode.Text = ""
        TxtBankAcNo.Text = ""
        CboBank.Text = ""
        TxtDealerSeal.Text = ""
        TxtServiceTaxNo.Text = ""
        TxtCSTNo.Text = ""
        TxtAdharNo.Text = ""
        TxtGSTNo.Text = ""
    End Sub
    Public Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAdd.Click

        ' The year frame is hidden so it does not remain on screen while a new account is being
        ' added.
        FrameYear.Visible = False
        ad = 1
        adfun = 1
        g = 1
        TxtCreditDays.Text = ""
        TxtCreditAmtLimit.Text = ""
        ' allp is called only after the flags are set and the credit fields are blanked, so that
        ' code runs with those values already in place.
        allp()

    End Sub
End Class
