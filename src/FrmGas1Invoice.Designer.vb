Partial Class FrmGas1Invoice
    Inherits System.Windows.Forms.Form

    ' The screen's layout: its controls (the fields below, in FrmGas1Invoice.vb and .2.vb) with captions.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components) : Me.SkTimer.Interval = 1000
        Me.SKPrint = New System.Drawing.Printing.PrintDocument()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.GroupBox2 = New GroupBox() : Me.FrameView = New Panel()
        Me.CmdAdd = New Button() : Me.CmdSave = New Button() : Me.CmdEdit = New Button() : Me.CmdDelete = New Button()
        Me.CmdView = New Button() : Me.CmdImport = New Button() : Me.CmdExit = New Button() : Me.cmdMain = New Button()
        Me.CboTaxType = New ComboBox() : Me.CboBillType = New ComboBox() : Me.CboDcType = New ComboBox()
        Me.CboBranch = New ComboBox() : Me.CboCashCounter = New ComboBox() : Me.CmbParty = New ComboBox()
        Me.CmbEParty = New ComboBox() : Me.CboBranchV = New ComboBox()
        Me.DtpDcDate = New DateTimePicker() : Me.DtpFrDate = New DateTimePicker() : Me.DtpToDate = New DateTimePicker()
        Me.TxtDcNo = New TextBox() : Me.TxtSLNo = New TextBox() : Me.TxtRefNo = New TextBox() : Me.TxtRemarks = New TextBox()
        Me.TxtRno = New TextBox() : Me.TxtTotQty = New TextBox() : Me.TxtTotAmount = New TextBox() : Me.TxtTotTax = New TextBox()
        Me.TxtDiscount = New TextBox() : Me.TxtRndOff = New TextBox() : Me.TxtTotal = New TextBox()
        Me.TxtVDCNo = New TextBox() : Me.TxtVRefNo = New TextBox() : Me.TxtVSLNo = New TextBox() : Me.TxtVVehicle = New TextBox()
        Me.ChkAutoBill = New CheckBox() : Me.ChkNil = New CheckBox()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid() : Me.MsfView = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfPrint = New C1.Win.C1FlexGrid.C1FlexGrid() : Me.DataSearch = New DataGridView()
        Me.PhotoLogo = New PictureBox() : Me.PhotoSign = New PictureBox()
        Me.SuspendLayout()

        Caption("INVOICE", Me, 470, 6)
        Place(Me.GroupBox2, Me, 3, 27, 1000, 34)
        Dim B As Integer = 8
        For Each Btn As Button In {Me.cmdMain, Me.CmdImport, Me.CmdAdd, Me.CmdSave, Me.CmdEdit, Me.CmdDelete, Me.CmdView, Me.CmdExit}
            Place(Btn, Me.GroupBox2, B, 6, 92, 26) : B += 96
        Next
        Me.cmdMain.Text = "Main" : Me.CmdImport.Text = "&IMPORT" : Me.CmdAdd.Text = "&ADD" : Me.CmdSave.Text = "&SAVE"
        Me.CmdEdit.Text = "&EDIT" : Me.CmdDelete.Text = "&DELETE" : Me.CmdView.Text = "&VIEW" : Me.CmdExit.Text = "E&XIT"
        Me.CboTaxType.DropDownStyle = ComboBoxStyle.DropDownList : Place(Me.CboTaxType, Me.GroupBox2, 799, 7, 195, 21)

        Caption("INV_DATE", Me, 9, 74) : Place(Me.DtpDcDate, Me, 87, 70, 139, 21)
        Caption("PARTY NAME", Me, 232, 74) : Place(Me.CmbParty, Me, 331, 70, 576, 21)
        Me.ChkAutoBill.Text = "Auto Bill No" : Me.ChkAutoBill.Checked = True : Place(Me.ChkAutoBill, Me, 913, 72, 90, 17)
        Caption("BILL_TYPE", Me, 9, 113) : Me.CboBillType.DropDownStyle = ComboBoxStyle.DropDownList : Place(Me.CboBillType, Me, 87, 108, 139, 21)
        Caption("DC_TYPE", Me, 232, 113) : Me.CboDcType.DropDownStyle = ComboBoxStyle.DropDownList : Place(Me.CboDcType, Me, 331, 108, 177, 21)
        Caption("BRANCH", Me, 514, 113) : Me.CboBranch.DropDownStyle = ComboBoxStyle.DropDownList : Place(Me.CboBranch, Me, 569, 108, 227, 21)
        Caption("DC_NO", Me, 802, 113) : Place(Me.TxtDcNo, Me, 855, 108, 139, 21)
        Place(Me.TxtSLNo, Me, 58, 165, 365, 21) : Place(Me.TxtRefNo, Me, 490, 165, 142, 21) : Place(Me.CboCashCounter, Me, 640, 165, 247, 21)
        Me.TxtSLNo.Visible = False : Me.TxtRefNo.Visible = False : Me.CboCashCounter.Visible = False
        Place(Me.Msf, Me, 3, 142, 994, 434)
        Me.DataSearch.RowHeadersVisible = False : Me.DataSearch.Visible = False : Place(Me.DataSearch, Me, 249, 239, 510, 175)

        Dim X As Integer = 3
        For Each Pair As Object() In {New Object() {"ITEMS", Me.TxtRno, 109}, New Object() {"QTY", Me.TxtTotQty, 139}, New Object() {"AMOUNT", Me.TxtTotAmount, 214},
                                      New Object() {"TAX", Me.TxtTotTax, 139}, New Object() {"DISCOUNT", Me.TxtDiscount, 91}, New Object() {"RND OFF", Me.TxtRndOff, 91}, New Object() {"TOTAL", Me.TxtTotal, 214}}
            Caption(Pair(0), Me, X + 4, 584)
            Place(Pair(1), Me, X, 604, Pair(2), 21) : Pair(1).TextAlign = HorizontalAlignment.Right : X += Pair(2)
        Next
        Caption("REMARKS", Me, 4, 650) : Place(Me.TxtRemarks, Me, 113, 645, 887, 21)

        Me.FrameView.Visible = False : Me.FrameView.BorderStyle = BorderStyle.FixedSingle : Place(Me.FrameView, Me, 4, 66, 994, 620)
        Caption("PARTY NAME", Me.FrameView, 17, 17) : Place(Me.CmbEParty, Me.FrameView, 116, 13, 557, 21)
        Caption("BRANCH", Me.FrameView, 676, 17) : Place(Me.CboBranchV, Me.FrameView, 743, 13, 230, 21)
        Caption("FROM DATE", Me.FrameView, 17, 60) : Place(Me.DtpFrDate, Me.FrameView, 116, 56, 240, 21)
        Caption("TO DATE", Me.FrameView, 362, 60) : Place(Me.DtpToDate, Me.FrameView, 433, 56, 240, 21)
        Caption("DC_NO", Me.FrameView, 676, 60) : Place(Me.TxtVDCNo, Me.FrameView, 743, 56, 230, 21)
        Place(Me.TxtVSLNo, Me.FrameView, 116, 96, 200, 21) : Place(Me.TxtVVehicle, Me.FrameView, 400, 96, 200, 21)
        Place(Me.TxtVRefNo, Me.FrameView, 680, 96, 100, 21) : Place(Me.ChkNil, Me.FrameView, 800, 96, 141, 20)
        Me.TxtVSLNo.Visible = False : Me.TxtVVehicle.Visible = False : Me.TxtVRefNo.Visible = False : Me.ChkNil.Visible = False
        Me.MsfView.AllowEditing = False : Me.MsfView.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Place(Me.MsfView, Me.FrameView, 3, 91, 986, 523)

        Me.MsfPrint.Visible = False : Place(Me.MsfPrint, Me, 455, 303, 99, 46)
        Me.PhotoLogo.Visible = False : Place(Me.PhotoLogo, Me, 446, 260, 132, 148)
        Me.PhotoSign.Visible = False : Place(Me.PhotoSign, Me, 438, 252, 132, 148)
        Me.FrameView.BringToFront()

        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Name = "FrmGas1Invoice"
        Me.Text = "INVOICES"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub

    ' Puts a control on its container at the given place and size.
    Private Sub Place(ByVal Ctl As Control, ByVal Parent As Control, ByVal X As Integer, ByVal Y As Integer, ByVal W As Integer, ByVal H As Integer)
        Ctl.SetBounds(X, Y, W, H)
        Parent.Controls.Add(Ctl)
    End Sub

    ' A blue caption at the given place.
    Private Sub Caption(ByVal Text As String, ByVal Parent As Control, ByVal X As Integer, ByVal Y As Integer)
        Parent.Controls.Add(New Label With {.Text = Text, .AutoSize = True, .ForeColor = Color.Blue, .BackColor = Color.Transparent, .Location = New Point(X, Y)})
    End Sub

    Friend WithEvents TxtVRefNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtVSLNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtVDCNo As System.Windows.Forms.TextBox
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents TxtVVehicle As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents FrameView As System.Windows.Forms.Panel
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents CmbEParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ChkNil As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents TxtDcNo As System.Windows.Forms.TextBox
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents TxtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents TxtSLNo As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Friend WithEvents DtpDcDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboBillType As System.Windows.Forms.ComboBox
    Friend WithEvents CboDcType As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents DataSearch As System.Windows.Forms.DataGridView
    Friend WithEvents TxtRno As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
End Class
