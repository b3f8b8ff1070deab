Partial Class frmCustomerForm
    Inherits System.Windows.Forms.Form

    Public WithEvents LblEmail As System.Windows.Forms.Label
    Public WithEvents CboCity As System.Windows.Forms.ComboBox
    Public WithEvents CboArea As System.Windows.Forms.ComboBox
    Public WithEvents TxtAddress1 As System.Windows.Forms.TextBox
    Public WithEvents TxtSo As System.Windows.Forms.TextBox
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents TxtDoorNo As System.Windows.Forms.TextBox
    Public WithEvents TxtCo As System.Windows.Forms.TextBox
    Public WithEvents TxtName As System.Windows.Forms.TextBox
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents chkBadDebts As System.Windows.Forms.CheckBox
    Public WithEvents TxtAddress2 As System.Windows.Forms.TextBox
    Public WithEvents fraCustomer As System.Windows.Forms.GroupBox
    Friend WithEvents cusflx As System.Windows.Forms.ListView
    Public WithEvents ChkDelete As System.Windows.Forms.CheckBox
    Friend WithEvents GBPersonal As System.Windows.Forms.GroupBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents cbomember As System.Windows.Forms.ComboBox
    Public WithEvents lblMember As System.Windows.Forms.Label
    Friend WithEvents ChildBirth As System.Windows.Forms.ListView
    Public WithEvents CboOccupation As System.Windows.Forms.ComboBox
    Public WithEvents CboBloodGroup As System.Windows.Forms.ComboBox
    Public WithEvents LblBloodGroup As System.Windows.Forms.Label
    Public WithEvents LblOccupation As System.Windows.Forms.Label
    Friend WithEvents DtpChildDob As System.Windows.Forms.MaskedTextBox
    Friend WithEvents DtpWeddingDate As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents TxtChildName As System.Windows.Forms.TextBox
    Public WithEvents LblChildName As System.Windows.Forms.Label
    Public WithEvents LblChildBirthDate As System.Windows.Forms.Label
    Public WithEvents LblWeddingDate As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboAgent As System.Windows.Forms.ComboBox
    Friend WithEvents ChkCredit As System.Windows.Forms.CheckBox
    Public WithEvents cbowholesalerate As System.Windows.Forms.ComboBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents CboSalutation As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

    'Creates the controls the code uses: the customer's fields in two columns of fraCustomer (in
    'the order Enter walks them), the family-member box GBPersonal and the buttons above.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.fraCustomer = New System.Windows.Forms.GroupBox
        Me.cusflx = New System.Windows.Forms.ListView
        Me.GBPersonal = New System.Windows.Forms.GroupBox
        Me.CboSalutation = New System.Windows.Forms.ComboBox
        Me.TxtName = New System.Windows.Forms.TextBox
        Me.TxtSo = New System.Windows.Forms.TextBox
        Me.TxtCo = New System.Windows.Forms.TextBox
        Me.TxtDoorNo = New System.Windows.Forms.TextBox
        Me.TxtAddress1 = New System.Windows.Forms.TextBox
        Me.TxtAddress2 = New System.Windows.Forms.TextBox
        Me.TxtAddress3 = New System.Windows.Forms.TextBox
        Me.CboArea = New System.Windows.Forms.ComboBox
        Me.CboCity = New System.Windows.Forms.ComboBox
        Me.CboState = New System.Windows.Forms.ComboBox
        Me.TxtPincode = New System.Windows.Forms.TextBox
        Me.TxtPhone = New System.Windows.Forms.TextBox
        Me.TxtCellNo = New System.Windows.Forms.TextBox
        Me.TxtEmail = New System.Windows.Forms.TextBox
        Me.CboCategory = New System.Windows.Forms.ComboBox
        Me.CboReligion = New System.Windows.Forms.ComboBox
        Me.cboAgent = New System.Windows.Forms.ComboBox
        Me.CboAreaMaster = New System.Windows.Forms.ComboBox
        Me.TxtPanNo = New System.Windows.Forms.TextBox
        Me.cbowholesalerate = New System.Windows.Forms.ComboBox
        Me.chkBadDebts = New System.Windows.Forms.CheckBox
        Me.chkSms = New System.Windows.Forms.CheckBox
        Me.ChkCredit = New System.Windows.Forms.CheckBox
        Me.ChkDelete = New System.Windows.Forms.CheckBox
        Me.cbomember = New System.Windows.Forms.ComboBox
        Me.TxtChildName = New System.Windows.Forms.TextBox
        Me.DtpChildDob = New System.Windows.Forms.MaskedTextBox
        Me.CboBloodGroup = New System.Windows.Forms.ComboBox
        Me.CboOccupation = New System.Windows.Forms.ComboBox
        Me.DtpWeddingDate = New System.Windows.Forms.MaskedTextBox
        Me.ChildBirth = New System.Windows.Forms.ListView
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'fraCustomer; cusflx (the search list) and GBPersonal open over its fields
        '
        Me.fraCustomer.Location = New System.Drawing.Point(5, 35)
        Me.fraCustomer.Size = New System.Drawing.Size(1000, 610)
        For Each Lst As System.Windows.Forms.ListView In New System.Windows.Forms.ListView() {Me.cusflx, Me.ChildBirth}
            Lst.View = System.Windows.Forms.View.Details
            Lst.FullRowSelect = True
            Lst.GridLines = True
            Lst.MultiSelect = False
            Lst.HideSelection = False
        Next
        Me.cusflx.Visible = False
        Me.fraCustomer.Controls.Add(Me.cusflx)
        Me.GBPersonal.Text = "Personal Details"
        Me.GBPersonal.Visible = False
        Me.fraCustomer.Controls.Add(Me.GBPersonal)
        PlaceField(Me.fraCustomer, "SALUTATION", Me.CboSalutation, 8, 20, 190)
        PlaceField(Me.fraCustomer, "NAME", Me.TxtName, 8, 50, 450)
        PlaceField(Me.fraCustomer, "S/D/H/W/O", Me.TxtSo, 8, 80, 190)
        PlaceField(Me.fraCustomer, "C/O", Me.TxtCo, 8, 110, 190)
        PlaceField(Me.fraCustomer, "DOOR NO", Me.TxtDoorNo, 8, 140, 190)
        PlaceField(Me.fraCustomer, "ADDRESS", Me.TxtAddress1, 8, 170, 190)
        PlaceField(Me.fraCustomer, "", Me.TxtAddress2, 8, 200, 190)
        PlaceField(Me.fraCustomer, "", Me.TxtAddress3, 8, 230, 190)
        PlaceField(Me.fraCustomer, "AREA", Me.CboArea, 8, 260, 190)
        PlaceField(Me.fraCustomer, "CITY", Me.CboCity, 8, 290, 190)
        PlaceField(Me.fraCustomer, "STATE", Me.CboState, 8, 320, 190)
        PlaceField(Me.fraCustomer, "PINCODE", Me.TxtPincode, 8, 350, 190)
        PlaceField(Me.fraCustomer, "PHONE", Me.TxtPhone, 8, 380, 190)
        PlaceField(Me.fraCustomer, "CELL NO", Me.TxtCellNo, 8, 410, 190)
        PlaceField(Me.fraCustomer, "EMAIL", Me.TxtEmail, 8, 440, 190)
        PlaceField(Me.fraCustomer, "CATEGORY", Me.CboCategory, 8, 470, 190)
        PlaceField(Me.fraCustomer, "RELIGION", Me.CboReligion, 620, 20, 270)
        PlaceField(Me.fraCustomer, "AGENT", Me.cboAgent, 620, 50, 270)
        PlaceField(Me.fraCustomer, "AREA MASTER", Me.CboAreaMaster, 620, 80, 270)
        PlaceField(Me.fraCustomer, "PAN NO", Me.TxtPanNo, 620, 110, 270)
        PlaceField(Me.fraCustomer, "RATE", Me.cbowholesalerate, 620, 140, 270)
        PlaceField(Me.fraCustomer, "", Me.chkBadDebts, 620, 170, 270)
        PlaceField(Me.fraCustomer, "", Me.chkSms, 620, 200, 270)
        PlaceField(Me.fraCustomer, "", Me.ChkCredit, 620, 230, 270)
        PlaceField(Me.fraCustomer, "", Me.ChkDelete, 620, 260, 270)
        Me.chkBadDebts.Text = "BAD DEBTS"
        Me.chkSms.Text = "SMS"
        Me.ChkCredit.Text = "CREDIT ALLOW"
        Me.ChkDelete.Text = "LIST DELETED TOO"
        Me.cbowholesalerate.Visible = False
        Me.ChkCredit.Visible = False
        '
        'GBPersonal: one family member's fields above the list of members
        '
        PlaceField(Me.GBPersonal, "MEMBER", Me.cbomember, 8, 20, 200)
        PlaceField(Me.GBPersonal, "NAME", Me.TxtChildName, 8, 50, 200)
        PlaceField(Me.GBPersonal, "BIRTH DATE", Me.DtpChildDob, 8, 80, 100)
        PlaceField(Me.GBPersonal, "BLOOD GROUP", Me.CboBloodGroup, 8, 110, 200)
        PlaceField(Me.GBPersonal, "OCCUPATION", Me.CboOccupation, 8, 140, 200)
        PlaceField(Me.GBPersonal, "WEDDING DATE", Me.DtpWeddingDate, 8, 170, 100)
        Me.DtpChildDob.Mask = "##-##-####"
        Me.DtpWeddingDate.Mask = "##-##-####"
        Me.ChildBirth.Location = New System.Drawing.Point(8, 205)
        Me.ChildBirth.Size = New System.Drawing.Size(316, 220)
        Me.GBPersonal.Controls.Add(Me.ChildBirth)
        Me.Controls.Add(Me.fraCustomer)
        '
        'Buttons
        '
        PlaceButton(Me.CmdAdd, "&NEW", 5)
        PlaceButton(Me.CmdSave, "&SAVE", 100)
        PlaceButton(Me.CmdView, "&VIEW", 195)
        PlaceButton(Me.CmdEdit, "&EDIT", 290)
        PlaceButton(Me.CmdDelete, "&DELETE", 385)
        PlaceButton(Me.CmdExit, "E&XIT", 480)
        Me.SkTimer.Interval = 1000
        '
        'frmCustomerForm
        '
        Me.ClientSize = New System.Drawing.Size(1012, 651)
        Me.Text = "CUSTOMER"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub PlaceField(ByVal Box As System.Windows.Forms.Control, ByVal Caption As String, ByVal Fld As System.Windows.Forms.Control, ByVal X As Integer, ByVal Y As Integer, ByVal W As Integer)
        Dim Lbl As New System.Windows.Forms.Label
        Lbl.Text = Caption : Lbl.AutoSize = True : Lbl.Location = New System.Drawing.Point(X, Y + 3)
        Fld.Location = New System.Drawing.Point(X + 100, Y) : Fld.Size = New System.Drawing.Size(W, 22)
        Box.Controls.Add(Lbl) : Box.Controls.Add(Fld)
    End Sub

    Private Sub PlaceButton(ByVal Btn As System.Windows.Forms.Button, ByVal Caption As String, ByVal X As Integer)
        Btn.Text = Caption : Btn.Location = New System.Drawing.Point(X, 5) : Btn.Size = New System.Drawing.Size(90, 25)
        Me.Controls.Add(Btn)
    End Sub
End Class
