Partial Class FrmGasInvoice
    Inherits System.Windows.Forms.Form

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

    ' The layout the screen's code reads: the entry fields over the item grid, the totals, the
    ' view panel (hidden until VIEW), the DC list (hidden until a DC_NO Enter) and the hidden
    ' print grid and pictures the laser bill uses.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        SkTimer = New Timer(Me.components) With {.Interval = 1000}
        SKPrint = New System.Drawing.Printing.PrintDocument
        SKPrintDialog = New PrintDialog : SKOpenFileDialog = New OpenFileDialog : SKSaveFileDialog = New SaveFileDialog
        Me.SuspendLayout()
        Label2 = Put(Me, New Label, 0, 4, 1008, 20, "INVOICE ENTRY")
        GroupBox2 = Put(Me, New GroupBox, 3, 27, 1013, 31)
        cmdMain = Put(GroupBox2, New Button, 20, 8, 79, 17, "Main")
        CmdImport = Put(GroupBox2, New Button, 121, 1, 96, 28, "&IMPORT")
        CmdAdd = Put(GroupBox2, New Button, 217, 1, 96, 28, "&ADD")
        CmdSave = Put(GroupBox2, New Button, 313, 1, 96, 28, "&SAVE")
        CmdEdit = Put(GroupBox2, New Button, 409, 1, 96, 28, "&EDIT")
        CmdDelete = Put(GroupBox2, New Button, 505, 1, 96, 28, "&DELETE")
        CmdView = Put(GroupBox2, New Button, 601, 1, 96, 28, "&VIEW")
        CmdExit = Put(GroupBox2, New Button, 697, 1, 96, 28, "E&XIT")
        CboTaxType = Put(GroupBox2, New ComboBox, 799, 3, 195, 25)
        Label3 = Put(Me, New Label, 9, 74, 74, 16, "INV_DATE")
        DtpDcDate = Put(Me, New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MMM/yyyy"}, 87, 68, 139, 26)
        Label4 = Put(Me, New Label, 232, 74, 96, 16, "PARTY NAME")
        CmbParty = Put(Me, New ComboBox, 331, 68, 576, 28)
        ChkAutoBill = Put(Me, New CheckBox, 913, 74, 81, 17, "Auto Bill No")
        Label6 = Put(Me, New Label, 9, 113, 77, 16, "BILL_TYPE")
        CboBillType = Put(Me, New ComboBox, 87, 106, 142, 28)
        Label13 = Put(Me, New Label, 233, 113, 70, 16, "DC_TYPE")
        CboDcType = Put(Me, New ComboBox, 331, 106, 177, 28)
        Label21 = Put(Me, New Label, 506, 112, 65, 16, "BRANCH")
        CboBranch = Put(Me, New ComboBox, 569, 106, 227, 28)
        Label7 = Put(Me, New Label, 800, 112, 54, 16, "DC_NO")
        TxtDcNo = Put(Me, New TextBox, 855, 106, 139, 29)
        CboCashCounter = Put(Me, New ComboBox, 381, 315, 247, 21, , False)
        Label5 = Put(Me, New Label, 4, 170, 51, 16, "SL_NO", False)
        TxtSLNo = Put(Me, New TextBox, 58, 165, 365, 26, , False)
        Label1 = Put(Me, New Label, 301, 175, 57, 16, "INV_NO", False)
        TxtRefNo = Put(Me, New TextBox, 355, 182, 142, 26, , False)
        DataSearch = Put(Me, New DataGridView, 249, 239, 510, 175, , False)
        Msf = Put(Me, New C1.Win.C1FlexGrid.C1FlexGrid With {.AllowEditing = False, .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row}, 3, 142, 994, 434)
        Label14 = Put(Me, New Label, 3, 584, 109, 16, "ITEMS") : TxtRno = Put(Me, New TextBox, 3, 608, 109, 29)
        Label15 = Put(Me, New Label, 113, 584, 139, 16, "QTY") : TxtTotQty = Put(Me, New TextBox, 113, 608, 139, 29)
        Label16 = Put(Me, New Label, 252, 584, 214, 16, "AMOUNT") : TxtTotAmount = Put(Me, New TextBox, 252, 608, 214, 29)
        Label17 = Put(Me, New Label, 466, 584, 139, 16, "TAX") : TxtTotTax = Put(Me, New TextBox, 466, 608, 139, 29)
        Label20 = Put(Me, New Label, 605, 584, 91, 16, "DISCOUNT") : TxtDiscount = Put(Me, New TextBox, 605, 608, 91, 29)
        Label19 = Put(Me, New Label, 696, 584, 90, 16, "RND OFF") : TxtRndOff = Put(Me, New TextBox, 696, 608, 90, 29)
        Label18 = Put(Me, New Label, 786, 584, 214, 16, "TOTAL") : TxtTotal = Put(Me, New TextBox, 786, 608, 214, 29)
        Label23 = Put(Me, New Label, 4, 650, 80, 16, "REMARKS") : TxtRemarks = Put(Me, New TextBox, 113, 645, 887, 26)
        L1 = Put(Me, New TextBox, 0, 0, 10, 10, , False) : T1 = Put(Me, New TextBox, 0, 0, 10, 10, , False)
        B1 = Put(Me, New TextBox, 0, 0, 10, 10, , False) : R1 = Put(Me, New TextBox, 0, 0, 10, 10, , False)
        MsfPrint = Put(Me, New C1.Win.C1FlexGrid.C1FlexGrid, 455, 303, 99, 46, , False)
        PhotoSign = Put(Me, New PictureBox, 438, 252, 132, 148, , False)
        PhotoLogo = Put(Me, New PictureBox, 446, 260, 132, 148, , False)
        FrameView = Put(Me, New Panel, 4, 66, 994, 617, , False)
        Label51 = Put(FrameView, New Label, 17, 17, 96, 16, "PARTY NAME")
        CmbEParty = Put(FrameView, New ComboBox, 116, 11, 557, 28)
        ChkNil = Put(FrameView, New CheckBox, 456, 16, 141, 20, "With Nil Balance", False)
        Label22 = Put(FrameView, New Label, 676, 17, 65, 16, "BRANCH")
        CboBranchV = Put(FrameView, New ComboBox, 743, 11, 230, 28)
        Label8 = Put(FrameView, New Label, 17, 60, 87, 16, "FROM DATE")
        DtpFrDate = Put(FrameView, New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MMM/yyyy"}, 116, 54, 240, 29)
        Label11 = Put(FrameView, New Label, 362, 60, 67, 16, "TO DATE")
        DtpToDate = Put(FrameView, New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MMM/yyyy"}, 433, 54, 240, 29)
        Label28 = Put(FrameView, New Label, 676, 60, 54, 16, "DC_NO")
        TxtVDCNo = Put(FrameView, New TextBox, 743, 56, 230, 26)
        Label9 = Put(FrameView, New Label, 690, 105, 51, 16, "SL_NO", False)
        TxtVSLNo = Put(FrameView, New TextBox, 739, 101, 250, 26, , False)
        Label10 = Put(FrameView, New Label, 560, 121, 64, 16, "VEHICLE", False)
        TxtVVehicle = Put(FrameView, New TextBox, 622, 92, 219, 26, , False)
        Label12 = Put(FrameView, New Label, 841, 101, 62, 16, "REF_NO", False)
        TxtVRefNo = Put(FrameView, New TextBox, 900, 115, 89, 26, , False)
        MsfView = Put(FrameView, New C1.Win.C1FlexGrid.C1FlexGrid With {.AllowEditing = False, .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row}, 3, 91, 986, 523)
        FrameView.BringToFront()
        DataSearch.BringToFront()
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.StartPosition = FormStartPosition.Manual
        Me.Text = "INVOICE ENTRY"
        Me.ResumeLayout(False)
    End Sub

    ' Places a new control on its container and gives it back for its field.
    Private Function Put(ByVal Parent As Control, ByVal C As Control, ByVal X As Integer, ByVal Y As Integer, ByVal W As Integer, ByVal H As Integer, Optional ByVal Text As String = "", Optional ByVal Shown As Boolean = True) As Control
        C.SetBounds(X, Y, W, H)
        If Text <> "" Then C.Text = Text
        C.Visible = Shown
        Parent.Controls.Add(C)
        Return C
    End Function
End Class
