Partial Class FrmPO
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPO))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.CboCashCounter = New System.Windows.Forms.ComboBox
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.DtpTranDate = New System.Windows.Forms.DateTimePicker
        Me.CmdSave = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cusflx = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TxtDiscountDetail = New System.Windows.Forms.TextBox
        Me.TxtAdvanceDetail = New System.Windows.Forms.TextBox
        Me.TxtPacingInstructions = New System.Windows.Forms.TextBox
        Me.TxtFrieght = New System.Windows.Forms.TextBox
        Me.TxtOthers = New System.Windows.Forms.TextBox
        Me.TxtInsurance = New System.Windows.Forms.TextBox
        Me.TxtExciseDuty = New System.Windows.Forms.TextBox
        Me.TxtWords = New System.Windows.Forms.TextBox
        Me.TxtPaymentTerms = New System.Windows.Forms.TextBox
        Me.TxtPackingForwarding = New System.Windows.Forms.TextBox
        Me.TxtDispatchMode = New System.Windows.Forms.TextBox
        Me.TxtDelInstruction = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.MsfAdvance = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.FrameCreditCard = New System.Windows.Forms.GroupBox
        Me.TxtCreditCardCharge = New System.Windows.Forms.TextBox
        Me.TxtCreditCardCharges = New System.Windows.Forms.TextBox
        Me.TxtCreditCardTotNos = New System.Windows.Forms.TextBox
        Me.Label81 = New System.Windows.Forms.Label
        Me.TxtCreditCardTotAmt = New System.Windows.Forms.TextBox
        Me.Label82 = New System.Windows.Forms.Label
        Me.Label83 = New System.Windows.Forms.Label
        Me.ListView3 = New System.Windows.Forms.ListView
        Me.LstCreditCard = New System.Windows.Forms.ListView
        Me.Label84 = New System.Windows.Forms.Label
        Me.TxtCreditCardNo = New System.Windows.Forms.TextBox
        Me.TxtCreditCardAmt = New System.Windows.Forms.TextBox
        Me.CboCreditCard = New System.Windows.Forms.ComboBox
        Me.Label85 = New System.Windows.Forms.Label
        Me.Label86 = New System.Windows.Forms.Label
        Me.Label87 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.FrameChit = New System.Windows.Forms.GroupBox
        Me.TxtSavNo = New System.Windows.Forms.TextBox
        Me.TxtChitTotNos = New System.Windows.Forms.TextBox
        Me.Label78 = New System.Windows.Forms.Label
        Me.LstChit = New System.Windows.Forms.ListView
        Me.TxtSlipNo = New System.Windows.Forms.TextBox
        Me.TxtChitTotAmt = New System.Windows.Forms.TextBox
        Me.Label79 = New System.Windows.Forms.Label
        Me.Label88 = New System.Windows.Forms.Label
        Me.Label89 = New System.Windows.Forms.Label
        Me.Label90 = New System.Windows.Forms.Label
        Me.FrameBank = New System.Windows.Forms.GroupBox
        Me.CboChequeBank = New System.Windows.Forms.ComboBox
        Me.LstSales = New System.Windows.Forms.ListView
        Me.LstPurStone = New System.Windows.Forms.ListView
        Me.LstPurchase = New System.Windows.Forms.ListView
        Me.LstCollection = New System.Windows.Forms.ListView
        Me.DtpChqDate = New System.Windows.Forms.DateTimePicker
        Me.TxtBankCharges = New System.Windows.Forms.TextBox
        Me.TxtBankTotNos = New System.Windows.Forms.TextBox
        Me.Label109 = New System.Windows.Forms.Label
        Me.TxtBankTotAmt = New System.Windows.Forms.TextBox
        Me.Label110 = New System.Windows.Forms.Label
        Me.LstBank = New System.Windows.Forms.ListView
        Me.Label111 = New System.Windows.Forms.Label
        Me.TxtChqNo = New System.Windows.Forms.TextBox
        Me.TxtChqAmt = New System.Windows.Forms.TextBox
        Me.CboBank = New System.Windows.Forms.ComboBox
        Me.Label112 = New System.Windows.Forms.Label
        Me.Label113 = New System.Windows.Forms.Label
        Me.TxtBankCharge = New System.Windows.Forms.TextBox
        Me.Label114 = New System.Windows.Forms.Label
        Me.Label115 = New System.Windows.Forms.Label
        Me.Label217 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TxtDeliveryDate = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.CboTaxType = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtVoucherNo = New System.Windows.Forms.TextBox
        Me.TxtToBeBalance = New System.Windows.Forms.TextBox
        Me.Label216 = New System.Windows.Forms.Label
        Me.TxtCreditBalance = New System.Windows.Forms.TextBox
        Me.TxtAdvance = New System.Windows.Forms.TextBox
        Me.Label77 = New System.Windows.Forms.Label
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.Label71 = New System.Windows.Forms.Label
        Me.TxtCheque = New System.Windows.Forms.TextBox
        Me.TxtCreditCard = New System.Windows.Forms.TextBox
        Me.TxtChitCard = New System.Windows.Forms.TextBox
        Me.Label72 = New System.Windows.Forms.Label
        Me.TxtCash = New System.Windows.Forms.TextBox
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.CboType = New System.Windows.Forms.ComboBox
        Me.TxtDCNo = New System.Windows.Forms.TextBox
        Me.TxtLRNo = New System.Windows.Forms.TextBox
        Me.TxtTrackNo = New System.Windows.Forms.TextBox
        Me.TxtTransPorterNo = New System.Windows.Forms.TextBox
        Me.TxtPONo = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxtInvoiceNo = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.FrameCustomer = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.TxtPanNo = New System.Windows.Forms.TextBox
        Me.TxtCusCode = New System.Windows.Forms.TextBox
        Me.LblCity = New System.Windows.Forms.Label
        Me.TxtPhone = New System.Windows.Forms.TextBox
        Me.TxtAddress3 = New System.Windows.Forms.TextBox
        Me.TxtAddress2 = New System.Windows.Forms.TextBox
        Me.CboCity = New System.Windows.Forms.ComboBox
        Me.CboArea = New System.Windows.Forms.ComboBox
        Me.TxtAddress1 = New System.Windows.Forms.TextBox
        Me.TxtDoorNo = New System.Windows.Forms.TextBox
        Me.TxtCo = New System.Windows.Forms.TextBox
        Me.TxtName = New System.Windows.Forms.TextBox
        Me.TxtPincode = New System.Windows.Forms.TextBox
        Me.TxtCellNo = New System.Windows.Forms.TextBox
        Me.LblArea = New System.Windows.Forms.Label
        Me.LblDoorNo = New System.Windows.Forms.Label
        Me.LblCo = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.TxtGstNo = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.LblCellNo = New System.Windows.Forms.Label
        Me.LblPincode = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.LblAddress = New System.Windows.Forms.Label
        Me.TxtFont10 = New System.Windows.Forms.TextBox
        Me.TxtFont12 = New System.Windows.Forms.TextBox
        Me.TxtFont10N = New System.Windows.Forms.TextBox
        Me.TxtTotTax = New System.Windows.Forms.TextBox
        Me.TxtBalance = New System.Windows.Forms.TextBox
        Me.TxtTotal = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.TxtRoundOff = New System.Windows.Forms.TextBox
        Me.TxtDiscount = New System.Windows.Forms.TextBox
        Me.TxtDiscPer = New System.Windows.Forms.TextBox
        Me.TxtTotQty = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.TxtKeyPress = New System.Windows.Forms.TextBox
        Me.CboDetails = New System.Windows.Forms.ComboBox
        Me.cmdMain = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.CmdExit = New System.Windows.Forms.Button
        Me.CmdClose = New System.Windows.Forms.Button
        Me.FrameView = New System.Windows.Forms.Panel
        Me.LstAddress = New System.Windows.Forms.ListView
        Me.TxtVCusCode = New System.Windows.Forms.TextBox
        Me.CboVType = New System.Windows.Forms.ComboBox
        Me.cbosubProductv = New System.Windows.Forms.ComboBox
        Me.CmbParty1 = New System.Windows.Forms.ComboBox
        Me.Label59 = New System.Windows.Forms.Label
        Me.TxtSearchBillNoTo = New System.Windows.Forms.TextBox
        Me.DtpViewTo = New System.Windows.Forms.DateTimePicker
        Me.TxtToAmt = New System.Windows.Forms.TextBox
        Me.TxtFrAmt = New System.Windows.Forms.TextBox
        Me.TxtSearchBillNo = New System.Windows.Forms.TextBox
        Me.Label58 = New System.Windows.Forms.Label
        Me.FrameColl = New System.Windows.Forms.Panel
        Me.DataColl = New System.Windows.Forms.DataGridView
        Me.C1FlexGrid2 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.cbouser = New System.Windows.Forms.ComboBox
        Me.CboNode = New System.Windows.Forms.ComboBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.DtpView = New System.Windows.Forms.DateTimePicker
        Me.DataView = New System.Windows.Forms.DataGridView
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog
        Me.SKSaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.SKPrint = New System.Drawing.Printing.PrintDocument
        Me.cboProject = New System.Windows.Forms.ComboBox
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.GroupBox2.SuspendLayout()
        CType(Me.cusflx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfAdvance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameCreditCard.SuspendLayout()
        Me.FrameChit.SuspendLayout()
        Me.FrameBank.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameCustomer.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.FrameView.SuspendLayout()
        Me.FrameColl.SuspendLayout()
        CType(Me.DataColl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(42, 2)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(507, 28)
        Me.CboCashCounter.TabIndex = 47
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImage = CType(resources.GetObject("CmdView.BackgroundImage"), System.Drawing.Image)
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(328, -1)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(81, 25)
        Me.CmdView.TabIndex = 5
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'CmdAdd
        '
        Me.CmdAdd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdAdd.AutoEllipsis = True
        Me.CmdAdd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdAdd.BackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdAdd.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdAdd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.ForeColor = System.Drawing.Color.Blue
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(0, -1)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(81, 25)
        Me.CmdAdd.TabIndex = 1
        Me.CmdAdd.Text = "&ADD"
        Me.CmdAdd.UseVisualStyleBackColor = False
        '
        'CmdEdit
        '
        Me.CmdEdit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdEdit.AutoEllipsis = True
        Me.CmdEdit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdEdit.BackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.BackgroundImage = CType(resources.GetObject("CmdEdit.BackgroundImage"), System.Drawing.Image)
        Me.CmdEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.ForeColor = System.Drawing.Color.Blue
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(164, -1)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(81, 25)
        Me.CmdEdit.TabIndex = 3
        Me.CmdEdit.Text = "&EDIT"
        Me.CmdEdit.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(4, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "PO.DATE"
        '
        'DtpTranDate
        '
        Me.DtpTranDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpTranDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpTranDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTranDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTranDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTranDate.Location = New System.Drawing.Point(115, 5)
        Me.DtpTranDate.Name = "DtpTranDate"
        Me.DtpTranDate.ShowCheckBox = True
        Me.DtpTranDate.Size = New System.Drawing.Size(328, 23)
        Me.DtpTranDate.TabIndex = 8
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSave.AutoEllipsis = True
        Me.CmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdSave.BackgroundImage = CType(resources.GetObject("CmdSave.BackgroundImage"), System.Drawing.Image)
        Me.CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(82, -1)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(81, 25)
        Me.CmdSave.TabIndex = 2
        Me.CmdSave.Text = "&SAVE"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.cusflx)
        Me.GroupBox2.Controls.Add(Me.TxtDiscountDetail)
        Me.GroupBox2.Controls.Add(Me.TxtAdvanceDetail)
        Me.GroupBox2.Controls.Add(Me.TxtPacingInstructions)
        Me.GroupBox2.Controls.Add(Me.TxtFrieght)
        Me.GroupBox2.Controls.Add(Me.TxtOthers)
        Me.GroupBox2.Controls.Add(Me.TxtInsurance)
        Me.GroupBox2.Controls.Add(Me.TxtExciseDuty)
        Me.GroupBox2.Controls.Add(Me.TxtWords)
        Me.GroupBox2.Controls.Add(Me.TxtPaymentTerms)
        Me.GroupBox2.Controls.Add(Me.TxtPackingForwarding)
        Me.GroupBox2.Controls.Add(Me.TxtDispatchMode)
        Me.GroupBox2.Controls.Add(Me.TxtDelInstruction)
        Me.GroupBox2.Controls.Add(Me.Label34)
        Me.GroupBox2.Controls.Add(Me.Label35)
        Me.GroupBox2.Controls.Add(Me.Label36)
        Me.GroupBox2.Controls.Add(Me.Label37)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.Label32)
        Me.GroupBox2.Controls.Add(Me.Label33)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.MsfAdvance)
        Me.GroupBox2.Controls.Add(Me.FrameCreditCard)
        Me.GroupBox2.Controls.Add(Me.FrameChit)
        Me.GroupBox2.Controls.Add(Me.FrameBank)
        Me.GroupBox2.Controls.Add(Me.Panel1)
        Me.GroupBox2.Controls.Add(Me.Msf)
        Me.GroupBox2.Controls.Add(Me.FrameCustomer)
        Me.GroupBox2.Controls.Add(Me.TxtTotTax)
        Me.GroupBox2.Controls.Add(Me.TxtBalance)
        Me.GroupBox2.Controls.Add(Me.TxtTotal)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.TxtRoundOff)
        Me.GroupBox2.Controls.Add(Me.TxtDiscount)
        Me.GroupBox2.Controls.Add(Me.TxtDiscPer)
        Me.GroupBox2.Controls.Add(Me.TxtTotQty)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.CboCashCounter)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.TxtKeyPress)
        Me.GroupBox2.Controls.Add(Me.CboDetails)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 47)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1008, 666)
        Me.GroupBox2.TabIndex = 214
        Me.GroupBox2.TabStop = False
        '
        'cusflx
        '
        Me.cusflx.AllowEditing = False
        Me.cusflx.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.cusflx.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cusflx.Location = New System.Drawing.Point(6, 39)
        Me.cusflx.Name = "cusflx"
        Me.cusflx.Rows.DefaultSize = 19
        Me.cusflx.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.cusflx.Size = New System.Drawing.Size(10, 70)
        Me.cusflx.StyleInfo = resources.GetString("cusflx.StyleInfo")
        Me.cusflx.TabIndex = 200
        Me.cusflx.Visible = False
        '
        'TxtDiscountDetail
        '
        Me.TxtDiscountDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDiscountDetail.Location = New System.Drawing.Point(786, 333)
        Me.TxtDiscountDetail.Name = "TxtDiscountDetail"
        Me.TxtDiscountDetail.Size = New System.Drawing.Size(218, 23)
        Me.TxtDiscountDetail.TabIndex = 804
        '
        'TxtAdvanceDetail
        '
        Me.TxtAdvanceDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdvanceDetail.Location = New System.Drawing.Point(786, 307)
        Me.TxtAdvanceDetail.Name = "TxtAdvanceDetail"
        Me.TxtAdvanceDetail.Size = New System.Drawing.Size(218, 23)
        Me.TxtAdvanceDetail.TabIndex = 803
        '
        'TxtPacingInstructions
        '
        Me.TxtPacingInstructions.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPacingInstructions.Location = New System.Drawing.Point(786, 281)
        Me.TxtPacingInstructions.Name = "TxtPacingInstructions"
        Me.TxtPacingInstructions.Size = New System.Drawing.Size(218, 23)
        Me.TxtPacingInstructions.TabIndex = 802
        '
        'TxtFrieght
        '
        Me.TxtFrieght.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFrieght.Location = New System.Drawing.Point(786, 255)
        Me.TxtFrieght.Name = "TxtFrieght"
        Me.TxtFrieght.Size = New System.Drawing.Size(218, 23)
        Me.TxtFrieght.TabIndex = 801
        '
        'TxtOthers
        '
        Me.TxtOthers.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOthers.Location = New System.Drawing.Point(433, 333)
        Me.TxtOthers.Name = "TxtOthers"
        Me.TxtOthers.Size = New System.Drawing.Size(218, 23)
        Me.TxtOthers.TabIndex = 800
        '
        'TxtInsurance
        '
        Me.TxtInsurance.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInsurance.Location = New System.Drawing.Point(433, 307)
        Me.TxtInsurance.Name = "TxtInsurance"
        Me.TxtInsurance.Size = New System.Drawing.Size(218, 23)
        Me.TxtInsurance.TabIndex = 799
        '
        'TxtExciseDuty
        '
        Me.TxtExciseDuty.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExciseDuty.Location = New System.Drawing.Point(433, 281)
        Me.TxtExciseDuty.Name = "TxtExciseDuty"
        Me.TxtExciseDuty.Size = New System.Drawing.Size(218, 23)
        Me.TxtExciseDuty.TabIndex = 798
        '
        'TxtWords
        '
        Me.TxtWords.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWords.Location = New System.Drawing.Point(433, 255)
        Me.TxtWords.Name = "TxtWords"
        Me.TxtWords.Size = New System.Drawing.Size(218, 23)
        Me.TxtWords.TabIndex = 797
        '
        'TxtPaymentTerms
        '
        Me.TxtPaymentTerms.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPaymentTerms.Location = New System.Drawing.Point(140, 333)
        Me.TxtPaymentTerms.Name = "TxtPaymentTerms"
        Me.TxtPaymentTerms.Size = New System.Drawing.Size(218, 23)
        Me.TxtPaymentTerms.TabIndex = 796
        '
        'TxtPackingForwarding
        '
        Me.TxtPackingForwarding.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPackingForwarding.Location = New System.Drawing.Point(140, 307)
        Me.TxtPackingForwarding.Name = "TxtPackingForwarding"
        Me.TxtPackingForwarding.Size = New System.Drawing.Size(218, 23)
        Me.TxtPackingForwarding.TabIndex = 795
        '
        'TxtDispatchMode
        '
        Me.TxtDispatchMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDispatchMode.Location = New System.Drawing.Point(140, 281)
        Me.TxtDispatchMode.Name = "TxtDispatchMode"
        Me.TxtDispatchMode.Size = New System.Drawing.Size(218, 23)
        Me.TxtDispatchMode.TabIndex = 794
        '
        'TxtDelInstruction
        '
        Me.TxtDelInstruction.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDelInstruction.Location = New System.Drawing.Point(140, 255)
        Me.TxtDelInstruction.Name = "TxtDelInstruction"
        Me.TxtDelInstruction.Size = New System.Drawing.Size(218, 23)
        Me.TxtDelInstruction.TabIndex = 793
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(649, 338)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(104, 13)
        Me.Label34.TabIndex = 790
        Me.Label34.Text = "DISCOUNT DETAIL"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Blue
        Me.Label35.Location = New System.Drawing.Point(649, 312)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(99, 13)
        Me.Label35.TabIndex = 789
        Me.Label35.Text = "ADVANCE DETAIL"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Blue
        Me.Label36.Location = New System.Drawing.Point(649, 286)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(138, 13)
        Me.Label36.TabIndex = 788
        Me.Label36.Text = "PACKING INSTRUCTIONS"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Blue
        Me.Label37.Location = New System.Drawing.Point(649, 260)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(54, 13)
        Me.Label37.TabIndex = 787
        Me.Label37.Text = "FRIEGHT"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(358, 338)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(52, 13)
        Me.Label27.TabIndex = 786
        Me.Label27.Text = "OTHERS"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(358, 312)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(70, 13)
        Me.Label30.TabIndex = 785
        Me.Label30.Text = "INSURANCE"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(358, 286)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(78, 13)
        Me.Label32.TabIndex = 784
        Me.Label32.Text = "EXCISE DUTY"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Location = New System.Drawing.Point(358, 260)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(49, 13)
        Me.Label33.TabIndex = 783
        Me.Label33.Text = "WORDS"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(-1, 338)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(100, 13)
        Me.Label25.TabIndex = 782
        Me.Label25.Text = "PAYMENT TERMS"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(-1, 312)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(135, 13)
        Me.Label24.TabIndex = 781
        Me.Label24.Text = "PACKING_FORWARDING"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(-1, 286)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(96, 13)
        Me.Label23.TabIndex = 780
        Me.Label23.Text = "DISPATCH MODE"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(-1, 260)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(144, 13)
        Me.Label9.TabIndex = 779
        Me.Label9.Text = "DELIVERY INSTRUCTIONS"
        '
        'MsfAdvance
        '
        Me.MsfAdvance.BackColor = System.Drawing.Color.PowderBlue
        Me.MsfAdvance.ColumnInfo = "7,1,0,0,0,115,Columns:"
        Me.MsfAdvance.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfAdvance.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfAdvance.Location = New System.Drawing.Point(129, 206)
        Me.MsfAdvance.Name = "MsfAdvance"
        Me.MsfAdvance.Rows.DefaultSize = 23
        Me.MsfAdvance.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfAdvance.Size = New System.Drawing.Size(47, 26)
        Me.MsfAdvance.StyleInfo = resources.GetString("MsfAdvance.StyleInfo")
        Me.MsfAdvance.TabIndex = 741
        Me.MsfAdvance.Visible = False
        '
        'FrameCreditCard
        '
        Me.FrameCreditCard.Controls.Add(Me.TxtCreditCardCharge)
        Me.FrameCreditCard.Controls.Add(Me.TxtCreditCardCharges)
        Me.FrameCreditCard.Controls.Add(Me.TxtCreditCardTotNos)
        Me.FrameCreditCard.Controls.Add(Me.Label81)
        Me.FrameCreditCard.Controls.Add(Me.TxtCreditCardTotAmt)
        Me.FrameCreditCard.Controls.Add(Me.Label82)
        Me.FrameCreditCard.Controls.Add(Me.Label83)
        Me.FrameCreditCard.Controls.Add(Me.ListView3)
        Me.FrameCreditCard.Controls.Add(Me.LstCreditCard)
        Me.FrameCreditCard.Controls.Add(Me.Label84)
        Me.FrameCreditCard.Controls.Add(Me.TxtCreditCardNo)
        Me.FrameCreditCard.Controls.Add(Me.TxtCreditCardAmt)
        Me.FrameCreditCard.Controls.Add(Me.CboCreditCard)
        Me.FrameCreditCard.Controls.Add(Me.Label85)
        Me.FrameCreditCard.Controls.Add(Me.Label86)
        Me.FrameCreditCard.Controls.Add(Me.Label87)
        Me.FrameCreditCard.Controls.Add(Me.TextBox1)
        Me.FrameCreditCard.Location = New System.Drawing.Point(562, 41)
        Me.FrameCreditCard.Name = "FrameCreditCard"
        Me.FrameCreditCard.Size = New System.Drawing.Size(4, 21)
        Me.FrameCreditCard.TabIndex = 700
        Me.FrameCreditCard.TabStop = False
        Me.FrameCreditCard.Visible = False
        '
        'TxtCreditCardCharge
        '
        Me.TxtCreditCardCharge.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardCharge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardCharge.Location = New System.Drawing.Point(198, 45)
        Me.TxtCreditCardCharge.Name = "TxtCreditCardCharge"
        Me.TxtCreditCardCharge.Size = New System.Drawing.Size(56, 20)
        Me.TxtCreditCardCharge.TabIndex = 526
        Me.TxtCreditCardCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditCardCharges
        '
        Me.TxtCreditCardCharges.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardCharges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardCharges.Location = New System.Drawing.Point(154, 185)
        Me.TxtCreditCardCharges.Name = "TxtCreditCardCharges"
        Me.TxtCreditCardCharges.Size = New System.Drawing.Size(99, 20)
        Me.TxtCreditCardCharges.TabIndex = 524
        Me.TxtCreditCardCharges.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditCardTotNos
        '
        Me.TxtCreditCardTotNos.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardTotNos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardTotNos.Location = New System.Drawing.Point(64, 185)
        Me.TxtCreditCardTotNos.Name = "TxtCreditCardTotNos"
        Me.TxtCreditCardTotNos.Size = New System.Drawing.Size(50, 20)
        Me.TxtCreditCardTotNos.TabIndex = 522
        Me.TxtCreditCardTotNos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.ForeColor = System.Drawing.Color.Blue
        Me.Label81.Location = New System.Drawing.Point(5, 188)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(53, 13)
        Me.Label81.TabIndex = 523
        Me.Label81.Text = "Total Nos"
        '
        'TxtCreditCardTotAmt
        '
        Me.TxtCreditCardTotAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardTotAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardTotAmt.Location = New System.Drawing.Point(292, 185)
        Me.TxtCreditCardTotAmt.Name = "TxtCreditCardTotAmt"
        Me.TxtCreditCardTotAmt.Size = New System.Drawing.Size(149, 20)
        Me.TxtCreditCardTotAmt.TabIndex = 520
        Me.TxtCreditCardTotAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.ForeColor = System.Drawing.Color.Blue
        Me.Label82.Location = New System.Drawing.Point(252, 188)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(43, 13)
        Me.Label82.TabIndex = 521
        Me.Label82.Text = "Amount"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.Color.Blue
        Me.Label83.Location = New System.Drawing.Point(111, 188)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(46, 13)
        Me.Label83.TabIndex = 525
        Me.Label83.Text = "Charges"
        '
        'ListView3
        '
        Me.ListView3.AllowColumnReorder = True
        Me.ListView3.AllowDrop = True
        Me.ListView3.AutoArrange = False
        Me.ListView3.BackColor = System.Drawing.Color.White
        Me.ListView3.BackgroundImageTiled = True
        Me.ListView3.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView3.ForeColor = System.Drawing.Color.Black
        Me.ListView3.FullRowSelect = True
        Me.ListView3.GridLines = True
        Me.ListView3.LabelEdit = True
        Me.ListView3.Location = New System.Drawing.Point(-187, 20)
        Me.ListView3.MultiSelect = False
        Me.ListView3.Name = "ListView3"
        Me.ListView3.Size = New System.Drawing.Size(96, 105)
        Me.ListView3.TabIndex = 63
        Me.ListView3.UseCompatibleStateImageBehavior = False
        Me.ListView3.View = System.Windows.Forms.View.Details
        Me.ListView3.Visible = False
        '
        'LstCreditCard
        '
        Me.LstCreditCard.AllowColumnReorder = True
        Me.LstCreditCard.AllowDrop = True
        Me.LstCreditCard.AutoArrange = False
        Me.LstCreditCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstCreditCard.BackgroundImageTiled = True
        Me.LstCreditCard.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstCreditCard.ForeColor = System.Drawing.Color.Black
        Me.LstCreditCard.FullRowSelect = True
        Me.LstCreditCard.GridLines = True
        Me.LstCreditCard.LabelEdit = True
        Me.LstCreditCard.Location = New System.Drawing.Point(5, 71)
        Me.LstCreditCard.MultiSelect = False
        Me.LstCreditCard.Name = "LstCreditCard"
        Me.LstCreditCard.Size = New System.Drawing.Size(436, 109)
        Me.LstCreditCard.TabIndex = 58
        Me.LstCreditCard.UseCompatibleStateImageBehavior = False
        Me.LstCreditCard.View = System.Windows.Forms.View.Details
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.Color.Blue
        Me.Label84.Location = New System.Drawing.Point(5, 47)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(43, 13)
        Me.Label84.TabIndex = 57
        Me.Label84.Text = "CardNo"
        '
        'TxtCreditCardNo
        '
        Me.TxtCreditCardNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardNo.Location = New System.Drawing.Point(64, 45)
        Me.TxtCreditCardNo.Name = "TxtCreditCardNo"
        Me.TxtCreditCardNo.Size = New System.Drawing.Size(103, 20)
        Me.TxtCreditCardNo.TabIndex = 54
        Me.TxtCreditCardNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditCardAmt
        '
        Me.TxtCreditCardAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardAmt.Location = New System.Drawing.Point(292, 45)
        Me.TxtCreditCardAmt.Name = "TxtCreditCardAmt"
        Me.TxtCreditCardAmt.Size = New System.Drawing.Size(149, 20)
        Me.TxtCreditCardAmt.TabIndex = 51
        Me.TxtCreditCardAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboCreditCard
        '
        Me.CboCreditCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCreditCard.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCreditCard.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCreditCard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCreditCard.FormattingEnabled = True
        Me.CboCreditCard.Location = New System.Drawing.Point(64, 13)
        Me.CboCreditCard.Name = "CboCreditCard"
        Me.CboCreditCard.Size = New System.Drawing.Size(377, 21)
        Me.CboCreditCard.TabIndex = 49
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.Blue
        Me.Label85.Location = New System.Drawing.Point(252, 48)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(43, 13)
        Me.Label85.TabIndex = 55
        Me.Label85.Text = "Amount"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.Color.Blue
        Me.Label86.Location = New System.Drawing.Point(5, 17)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(60, 13)
        Me.Label86.TabIndex = 56
        Me.Label86.Text = "Card Name"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.ForeColor = System.Drawing.Color.Blue
        Me.Label87.Location = New System.Drawing.Point(166, 48)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(36, 13)
        Me.Label87.TabIndex = 527
        Me.Label87.Text = "Comm"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(116, 150)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(138, 29)
        Me.TextBox1.TabIndex = 519
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox1.Visible = False
        '
        'FrameChit
        '
        Me.FrameChit.BackColor = System.Drawing.Color.Transparent
        Me.FrameChit.Controls.Add(Me.TxtSavNo)
        Me.FrameChit.Controls.Add(Me.TxtChitTotNos)
        Me.FrameChit.Controls.Add(Me.Label78)
        Me.FrameChit.Controls.Add(Me.LstChit)
        Me.FrameChit.Controls.Add(Me.TxtSlipNo)
        Me.FrameChit.Controls.Add(Me.TxtChitTotAmt)
        Me.FrameChit.Controls.Add(Me.Label79)
        Me.FrameChit.Controls.Add(Me.Label88)
        Me.FrameChit.Controls.Add(Me.Label89)
        Me.FrameChit.Controls.Add(Me.Label90)
        Me.FrameChit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameChit.Location = New System.Drawing.Point(667, 44)
        Me.FrameChit.Name = "FrameChit"
        Me.FrameChit.Size = New System.Drawing.Size(2, 21)
        Me.FrameChit.TabIndex = 702
        Me.FrameChit.TabStop = False
        Me.FrameChit.Visible = False
        '
        'TxtSavNo
        '
        Me.TxtSavNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSavNo.Location = New System.Drawing.Point(130, 24)
        Me.TxtSavNo.Name = "TxtSavNo"
        Me.TxtSavNo.Size = New System.Drawing.Size(101, 20)
        Me.TxtSavNo.TabIndex = 61
        Me.TxtSavNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtChitTotNos
        '
        Me.TxtChitTotNos.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChitTotNos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChitTotNos.Location = New System.Drawing.Point(46, 181)
        Me.TxtChitTotNos.Name = "TxtChitTotNos"
        Me.TxtChitTotNos.Size = New System.Drawing.Size(48, 20)
        Me.TxtChitTotNos.TabIndex = 59
        Me.TxtChitTotNos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.Color.Blue
        Me.Label78.Location = New System.Drawing.Point(-2, 184)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(53, 13)
        Me.Label78.TabIndex = 60
        Me.Label78.Text = "Total Nos"
        '
        'LstChit
        '
        Me.LstChit.AllowColumnReorder = True
        Me.LstChit.AllowDrop = True
        Me.LstChit.AutoArrange = False
        Me.LstChit.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstChit.BackgroundImageTiled = True
        Me.LstChit.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstChit.ForeColor = System.Drawing.Color.Black
        Me.LstChit.FullRowSelect = True
        Me.LstChit.GridLines = True
        Me.LstChit.LabelEdit = True
        Me.LstChit.Location = New System.Drawing.Point(3, 47)
        Me.LstChit.MultiSelect = False
        Me.LstChit.Name = "LstChit"
        Me.LstChit.Size = New System.Drawing.Size(228, 130)
        Me.LstChit.TabIndex = 58
        Me.LstChit.UseCompatibleStateImageBehavior = False
        Me.LstChit.View = System.Windows.Forms.View.Details
        '
        'TxtSlipNo
        '
        Me.TxtSlipNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSlipNo.Location = New System.Drawing.Point(28, 24)
        Me.TxtSlipNo.Name = "TxtSlipNo"
        Me.TxtSlipNo.Size = New System.Drawing.Size(66, 20)
        Me.TxtSlipNo.TabIndex = 54
        Me.TxtSlipNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtChitTotAmt
        '
        Me.TxtChitTotAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChitTotAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChitTotAmt.Location = New System.Drawing.Point(130, 181)
        Me.TxtChitTotAmt.Name = "TxtChitTotAmt"
        Me.TxtChitTotAmt.Size = New System.Drawing.Size(101, 20)
        Me.TxtChitTotAmt.TabIndex = 51
        Me.TxtChitTotAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.ForeColor = System.Drawing.Color.Blue
        Me.Label79.Location = New System.Drawing.Point(92, 184)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(43, 13)
        Me.Label79.TabIndex = 55
        Me.Label79.Text = "Amount"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.ForeColor = System.Drawing.Color.Blue
        Me.Label88.Location = New System.Drawing.Point(-2, 27)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(35, 13)
        Me.Label88.TabIndex = 57
        Me.Label88.Text = "R_No"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.ForeColor = System.Drawing.Color.Blue
        Me.Label89.Location = New System.Drawing.Point(90, 27)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(46, 13)
        Me.Label89.TabIndex = 62
        Me.Label89.Text = "Sav_No"
        '
        'Label90
        '
        Me.Label90.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.ForeColor = System.Drawing.Color.Blue
        Me.Label90.Location = New System.Drawing.Point(-3, 7)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(235, 16)
        Me.Label90.TabIndex = 63
        Me.Label90.Text = "CHIT DETAILS"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrameBank
        '
        Me.FrameBank.Controls.Add(Me.CboChequeBank)
        Me.FrameBank.Controls.Add(Me.LstSales)
        Me.FrameBank.Controls.Add(Me.LstPurStone)
        Me.FrameBank.Controls.Add(Me.LstPurchase)
        Me.FrameBank.Controls.Add(Me.LstCollection)
        Me.FrameBank.Controls.Add(Me.DtpChqDate)
        Me.FrameBank.Controls.Add(Me.TxtBankCharges)
        Me.FrameBank.Controls.Add(Me.TxtBankTotNos)
        Me.FrameBank.Controls.Add(Me.Label109)
        Me.FrameBank.Controls.Add(Me.TxtBankTotAmt)
        Me.FrameBank.Controls.Add(Me.Label110)
        Me.FrameBank.Controls.Add(Me.LstBank)
        Me.FrameBank.Controls.Add(Me.Label111)
        Me.FrameBank.Controls.Add(Me.TxtChqNo)
        Me.FrameBank.Controls.Add(Me.TxtChqAmt)
        Me.FrameBank.Controls.Add(Me.CboBank)
        Me.FrameBank.Controls.Add(Me.Label112)
        Me.FrameBank.Controls.Add(Me.Label113)
        Me.FrameBank.Controls.Add(Me.TxtBankCharge)
        Me.FrameBank.Controls.Add(Me.Label114)
        Me.FrameBank.Controls.Add(Me.Label115)
        Me.FrameBank.Controls.Add(Me.Label217)
        Me.FrameBank.Location = New System.Drawing.Point(562, 43)
        Me.FrameBank.Name = "FrameBank"
        Me.FrameBank.Size = New System.Drawing.Size(4, 21)
        Me.FrameBank.TabIndex = 740
        Me.FrameBank.TabStop = False
        Me.FrameBank.Visible = False
        '
        'CboChequeBank
        '
        Me.CboChequeBank.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboChequeBank.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboChequeBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboChequeBank.FormattingEnabled = True
        Me.CboChequeBank.Location = New System.Drawing.Point(71, 11)
        Me.CboChequeBank.Name = "CboChequeBank"
        Me.CboChequeBank.Size = New System.Drawing.Size(371, 21)
        Me.CboChequeBank.TabIndex = 692
        '
        'LstSales
        '
        Me.LstSales.AllowColumnReorder = True
        Me.LstSales.AllowDrop = True
        Me.LstSales.AutoArrange = False
        Me.LstSales.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LstSales.BackgroundImageTiled = True
        Me.LstSales.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstSales.ForeColor = System.Drawing.Color.Black
        Me.LstSales.FullRowSelect = True
        Me.LstSales.GridLines = True
        Me.LstSales.LabelEdit = True
        Me.LstSales.Location = New System.Drawing.Point(204, 109)
        Me.LstSales.MultiSelect = False
        Me.LstSales.Name = "LstSales"
        Me.LstSales.Size = New System.Drawing.Size(20, 20)
        Me.LstSales.TabIndex = 691
        Me.LstSales.UseCompatibleStateImageBehavior = False
        Me.LstSales.View = System.Windows.Forms.View.Details
        Me.LstSales.Visible = False
        '
        'LstPurStone
        '
        Me.LstPurStone.AllowColumnReorder = True
        Me.LstPurStone.AllowDrop = True
        Me.LstPurStone.AutoArrange = False
        Me.LstPurStone.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LstPurStone.BackgroundImageTiled = True
        Me.LstPurStone.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstPurStone.ForeColor = System.Drawing.Color.Black
        Me.LstPurStone.FullRowSelect = True
        Me.LstPurStone.GridLines = True
        Me.LstPurStone.LabelEdit = True
        Me.LstPurStone.Location = New System.Drawing.Point(196, 101)
        Me.LstPurStone.MultiSelect = False
        Me.LstPurStone.Name = "LstPurStone"
        Me.LstPurStone.Size = New System.Drawing.Size(20, 20)
        Me.LstPurStone.TabIndex = 690
        Me.LstPurStone.UseCompatibleStateImageBehavior = False
        Me.LstPurStone.View = System.Windows.Forms.View.Details
        Me.LstPurStone.Visible = False
        '
        'LstPurchase
        '
        Me.LstPurchase.AllowColumnReorder = True
        Me.LstPurchase.AllowDrop = True
        Me.LstPurchase.AutoArrange = False
        Me.LstPurchase.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LstPurchase.BackgroundImageTiled = True
        Me.LstPurchase.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstPurchase.ForeColor = System.Drawing.Color.Black
        Me.LstPurchase.FullRowSelect = True
        Me.LstPurchase.GridLines = True
        Me.LstPurchase.LabelEdit = True
        Me.LstPurchase.Location = New System.Drawing.Point(188, 93)
        Me.LstPurchase.MultiSelect = False
        Me.LstPurchase.Name = "LstPurchase"
        Me.LstPurchase.Size = New System.Drawing.Size(20, 20)
        Me.LstPurchase.TabIndex = 688
        Me.LstPurchase.UseCompatibleStateImageBehavior = False
        Me.LstPurchase.View = System.Windows.Forms.View.Details
        Me.LstPurchase.Visible = False
        '
        'LstCollection
        '
        Me.LstCollection.AllowColumnReorder = True
        Me.LstCollection.AllowDrop = True
        Me.LstCollection.AutoArrange = False
        Me.LstCollection.BackColor = System.Drawing.Color.White
        Me.LstCollection.BackgroundImageTiled = True
        Me.LstCollection.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstCollection.ForeColor = System.Drawing.Color.Black
        Me.LstCollection.FullRowSelect = True
        Me.LstCollection.GridLines = True
        Me.LstCollection.LabelEdit = True
        Me.LstCollection.Location = New System.Drawing.Point(214, 121)
        Me.LstCollection.MultiSelect = False
        Me.LstCollection.Name = "LstCollection"
        Me.LstCollection.Size = New System.Drawing.Size(32, 35)
        Me.LstCollection.TabIndex = 531
        Me.LstCollection.UseCompatibleStateImageBehavior = False
        Me.LstCollection.View = System.Windows.Forms.View.Details
        Me.LstCollection.Visible = False
        '
        'DtpChqDate
        '
        Me.DtpChqDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpChqDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpChqDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpChqDate.Location = New System.Drawing.Point(292, 40)
        Me.DtpChqDate.Name = "DtpChqDate"
        Me.DtpChqDate.Size = New System.Drawing.Size(150, 21)
        Me.DtpChqDate.TabIndex = 530
        '
        'TxtBankCharges
        '
        Me.TxtBankCharges.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBankCharges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankCharges.Location = New System.Drawing.Point(154, 183)
        Me.TxtBankCharges.Name = "TxtBankCharges"
        Me.TxtBankCharges.Size = New System.Drawing.Size(99, 20)
        Me.TxtBankCharges.TabIndex = 65
        Me.TxtBankCharges.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBankTotNos
        '
        Me.TxtBankTotNos.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBankTotNos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankTotNos.Location = New System.Drawing.Point(64, 183)
        Me.TxtBankTotNos.Name = "TxtBankTotNos"
        Me.TxtBankTotNos.Size = New System.Drawing.Size(50, 20)
        Me.TxtBankTotNos.TabIndex = 63
        Me.TxtBankTotNos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label109.ForeColor = System.Drawing.Color.Blue
        Me.Label109.Location = New System.Drawing.Point(5, 186)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(53, 13)
        Me.Label109.TabIndex = 64
        Me.Label109.Text = "Total Nos"
        '
        'TxtBankTotAmt
        '
        Me.TxtBankTotAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBankTotAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankTotAmt.Location = New System.Drawing.Point(292, 183)
        Me.TxtBankTotAmt.Name = "TxtBankTotAmt"
        Me.TxtBankTotAmt.Size = New System.Drawing.Size(149, 20)
        Me.TxtBankTotAmt.TabIndex = 61
        Me.TxtBankTotAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label110.ForeColor = System.Drawing.Color.Blue
        Me.Label110.Location = New System.Drawing.Point(252, 186)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(43, 13)
        Me.Label110.TabIndex = 62
        Me.Label110.Text = "Amount"
        '
        'LstBank
        '
        Me.LstBank.AllowColumnReorder = True
        Me.LstBank.AllowDrop = True
        Me.LstBank.AutoArrange = False
        Me.LstBank.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstBank.BackgroundImageTiled = True
        Me.LstBank.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstBank.ForeColor = System.Drawing.Color.Black
        Me.LstBank.FullRowSelect = True
        Me.LstBank.GridLines = True
        Me.LstBank.LabelEdit = True
        Me.LstBank.Location = New System.Drawing.Point(5, 94)
        Me.LstBank.MultiSelect = False
        Me.LstBank.Name = "LstBank"
        Me.LstBank.Size = New System.Drawing.Size(436, 86)
        Me.LstBank.TabIndex = 58
        Me.LstBank.UseCompatibleStateImageBehavior = False
        Me.LstBank.View = System.Windows.Forms.View.Details
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label111.ForeColor = System.Drawing.Color.Blue
        Me.Label111.Location = New System.Drawing.Point(2, 73)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(40, 13)
        Me.Label111.TabIndex = 57
        Me.Label111.Text = "ChqNo"
        '
        'TxtChqNo
        '
        Me.TxtChqNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChqNo.Location = New System.Drawing.Point(71, 69)
        Me.TxtChqNo.Name = "TxtChqNo"
        Me.TxtChqNo.Size = New System.Drawing.Size(96, 20)
        Me.TxtChqNo.TabIndex = 54
        Me.TxtChqNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtChqAmt
        '
        Me.TxtChqAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChqAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChqAmt.Location = New System.Drawing.Point(292, 69)
        Me.TxtChqAmt.Name = "TxtChqAmt"
        Me.TxtChqAmt.Size = New System.Drawing.Size(149, 20)
        Me.TxtChqAmt.TabIndex = 51
        Me.TxtChqAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboBank
        '
        Me.CboBank.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBank.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBank.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBank.FormattingEnabled = True
        Me.CboBank.Location = New System.Drawing.Point(71, 40)
        Me.CboBank.Name = "CboBank"
        Me.CboBank.Size = New System.Drawing.Size(218, 21)
        Me.CboBank.TabIndex = 49
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label112.ForeColor = System.Drawing.Color.Blue
        Me.Label112.Location = New System.Drawing.Point(2, 44)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(63, 13)
        Me.Label112.TabIndex = 56
        Me.Label112.Text = "Bank Name"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label113.ForeColor = System.Drawing.Color.Blue
        Me.Label113.Location = New System.Drawing.Point(113, 185)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(46, 13)
        Me.Label113.TabIndex = 66
        Me.Label113.Text = "Charges"
        '
        'TxtBankCharge
        '
        Me.TxtBankCharge.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBankCharge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankCharge.Location = New System.Drawing.Point(198, 69)
        Me.TxtBankCharge.Name = "TxtBankCharge"
        Me.TxtBankCharge.Size = New System.Drawing.Size(56, 20)
        Me.TxtBankCharge.TabIndex = 528
        Me.TxtBankCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label114.ForeColor = System.Drawing.Color.Blue
        Me.Label114.Location = New System.Drawing.Point(166, 73)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(36, 13)
        Me.Label114.TabIndex = 529
        Me.Label114.Text = "Comm"
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label115.ForeColor = System.Drawing.Color.Blue
        Me.Label115.Location = New System.Drawing.Point(252, 73)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(43, 13)
        Me.Label115.TabIndex = 55
        Me.Label115.Text = "Amount"
        '
        'Label217
        '
        Me.Label217.AutoSize = True
        Me.Label217.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label217.ForeColor = System.Drawing.Color.Blue
        Me.Label217.Location = New System.Drawing.Point(2, 15)
        Me.Label217.Name = "Label217"
        Me.Label217.Size = New System.Drawing.Size(72, 13)
        Me.Label217.TabIndex = 693
        Me.Label217.Text = "Cheque Bank"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TxtDeliveryDate)
        Me.Panel1.Controls.Add(Me.Label38)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.CboTaxType)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.TxtVoucherNo)
        Me.Panel1.Controls.Add(Me.TxtToBeBalance)
        Me.Panel1.Controls.Add(Me.Label216)
        Me.Panel1.Controls.Add(Me.TxtCreditBalance)
        Me.Panel1.Controls.Add(Me.TxtAdvance)
        Me.Panel1.Controls.Add(Me.Label77)
        Me.Panel1.Controls.Add(Me.Label76)
        Me.Panel1.Controls.Add(Me.Label70)
        Me.Panel1.Controls.Add(Me.Label71)
        Me.Panel1.Controls.Add(Me.TxtCheque)
        Me.Panel1.Controls.Add(Me.TxtCreditCard)
        Me.Panel1.Controls.Add(Me.TxtChitCard)
        Me.Panel1.Controls.Add(Me.Label72)
        Me.Panel1.Controls.Add(Me.TxtCash)
        Me.Panel1.Controls.Add(Me.Label73)
        Me.Panel1.Controls.Add(Me.Label75)
        Me.Panel1.Controls.Add(Me.CboType)
        Me.Panel1.Controls.Add(Me.TxtDCNo)
        Me.Panel1.Controls.Add(Me.TxtLRNo)
        Me.Panel1.Controls.Add(Me.TxtTrackNo)
        Me.Panel1.Controls.Add(Me.TxtTransPorterNo)
        Me.Panel1.Controls.Add(Me.TxtPONo)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.TxtInvoiceNo)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.DtpTranDate)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Location = New System.Drawing.Point(559, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(447, 252)
        Me.Panel1.TabIndex = 738
        '
        'TxtDeliveryDate
        '
        Me.TxtDeliveryDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDeliveryDate.Location = New System.Drawing.Point(115, 37)
        Me.TxtDeliveryDate.Name = "TxtDeliveryDate"
        Me.TxtDeliveryDate.Size = New System.Drawing.Size(328, 26)
        Me.TxtDeliveryDate.TabIndex = 792
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Blue
        Me.Label38.Location = New System.Drawing.Point(4, 44)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(92, 13)
        Me.Label38.TabIndex = 791
        Me.Label38.Text = "DELIVERY DATE"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(2, 218)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 13)
        Me.Label4.TabIndex = 765
        Me.Label4.Text = "TAX TYPE"
        '
        'CboTaxType
        '
        Me.CboTaxType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTaxType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTaxType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboTaxType.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.CboTaxType.FormattingEnabled = True
        Me.CboTaxType.Location = New System.Drawing.Point(115, 212)
        Me.CboTaxType.Name = "CboTaxType"
        Me.CboTaxType.Size = New System.Drawing.Size(328, 25)
        Me.CboTaxType.TabIndex = 764
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(2, -99)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 738
        Me.Label1.Text = "TYPE"
        Me.Label1.Visible = False
        '
        'TxtVoucherNo
        '
        Me.TxtVoucherNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtVoucherNo.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtVoucherNo.Location = New System.Drawing.Point(311, 356)
        Me.TxtVoucherNo.Name = "TxtVoucherNo"
        Me.TxtVoucherNo.Size = New System.Drawing.Size(134, 24)
        Me.TxtVoucherNo.TabIndex = 737
        Me.TxtVoucherNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtVoucherNo.Visible = False
        '
        'TxtToBeBalance
        '
        Me.TxtToBeBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtToBeBalance.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtToBeBalance.Location = New System.Drawing.Point(311, 294)
        Me.TxtToBeBalance.Name = "TxtToBeBalance"
        Me.TxtToBeBalance.Size = New System.Drawing.Size(134, 24)
        Me.TxtToBeBalance.TabIndex = 733
        Me.TxtToBeBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtToBeBalance.Visible = False
        '
        'Label216
        '
        Me.Label216.AutoSize = True
        Me.Label216.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label216.ForeColor = System.Drawing.Color.Blue
        Me.Label216.Location = New System.Drawing.Point(243, 362)
        Me.Label216.Name = "Label216"
        Me.Label216.Size = New System.Drawing.Size(60, 13)
        Me.Label216.TabIndex = 736
        Me.Label216.Text = "VOUCHER"
        Me.Label216.Visible = False
        '
        'TxtCreditBalance
        '
        Me.TxtCreditBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditBalance.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCreditBalance.Location = New System.Drawing.Point(311, 263)
        Me.TxtCreditBalance.Name = "TxtCreditBalance"
        Me.TxtCreditBalance.Size = New System.Drawing.Size(134, 24)
        Me.TxtCreditBalance.TabIndex = 727
        Me.TxtCreditBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtCreditBalance.Visible = False
        '
        'TxtAdvance
        '
        Me.TxtAdvance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAdvance.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtAdvance.Location = New System.Drawing.Point(311, 325)
        Me.TxtAdvance.Name = "TxtAdvance"
        Me.TxtAdvance.Size = New System.Drawing.Size(134, 24)
        Me.TxtAdvance.TabIndex = 735
        Me.TxtAdvance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtAdvance.Visible = False
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label77.ForeColor = System.Drawing.Color.Blue
        Me.Label77.Location = New System.Drawing.Point(2, 331)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(80, 13)
        Me.Label77.TabIndex = 731
        Me.Label77.Text = "CREDIT CARD"
        Me.Label77.Visible = False
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label76.ForeColor = System.Drawing.Color.Blue
        Me.Label76.Location = New System.Drawing.Point(2, 300)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(65, 13)
        Me.Label76.TabIndex = 723
        Me.Label76.Text = "CHIT CARD"
        Me.Label76.Visible = False
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label70.ForeColor = System.Drawing.Color.Blue
        Me.Label70.Location = New System.Drawing.Point(243, 331)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(58, 13)
        Me.Label70.TabIndex = 734
        Me.Label70.Text = "ADVANCE"
        Me.Label70.Visible = False
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label71.ForeColor = System.Drawing.Color.Blue
        Me.Label71.Location = New System.Drawing.Point(243, 300)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(36, 13)
        Me.Label71.TabIndex = 732
        Me.Label71.Text = "TOBE"
        Me.Label71.Visible = False
        '
        'TxtCheque
        '
        Me.TxtCheque.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCheque.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCheque.Location = New System.Drawing.Point(109, 356)
        Me.TxtCheque.Name = "TxtCheque"
        Me.TxtCheque.Size = New System.Drawing.Size(134, 24)
        Me.TxtCheque.TabIndex = 730
        Me.TxtCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtCheque.Visible = False
        '
        'TxtCreditCard
        '
        Me.TxtCreditCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCard.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCreditCard.Location = New System.Drawing.Point(109, 325)
        Me.TxtCreditCard.Name = "TxtCreditCard"
        Me.TxtCreditCard.Size = New System.Drawing.Size(134, 24)
        Me.TxtCreditCard.TabIndex = 729
        Me.TxtCreditCard.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtCreditCard.Visible = False
        '
        'TxtChitCard
        '
        Me.TxtChitCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChitCard.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtChitCard.Location = New System.Drawing.Point(109, 294)
        Me.TxtChitCard.Name = "TxtChitCard"
        Me.TxtChitCard.Size = New System.Drawing.Size(134, 24)
        Me.TxtChitCard.TabIndex = 728
        Me.TxtChitCard.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtChitCard.Visible = False
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label72.ForeColor = System.Drawing.Color.Blue
        Me.Label72.Location = New System.Drawing.Point(243, 269)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(70, 13)
        Me.Label72.TabIndex = 726
        Me.Label72.Text = "CREDIT BAL"
        Me.Label72.Visible = False
        '
        'TxtCash
        '
        Me.TxtCash.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCash.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCash.Location = New System.Drawing.Point(109, 263)
        Me.TxtCash.Name = "TxtCash"
        Me.TxtCash.Size = New System.Drawing.Size(134, 24)
        Me.TxtCash.TabIndex = 722
        Me.TxtCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtCash.Visible = False
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label73.ForeColor = System.Drawing.Color.Blue
        Me.Label73.Location = New System.Drawing.Point(2, 269)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(36, 13)
        Me.Label73.TabIndex = 725
        Me.Label73.Text = "CASH"
        Me.Label73.Visible = False
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label75.ForeColor = System.Drawing.Color.Blue
        Me.Label75.Location = New System.Drawing.Point(2, 362)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(52, 13)
        Me.Label75.TabIndex = 724
        Me.Label75.Text = "CHEQUE"
        Me.Label75.Visible = False
        '
        'CboType
        '
        Me.CboType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboType.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboType.FormattingEnabled = True
        Me.CboType.Location = New System.Drawing.Point(109, -105)
        Me.CboType.Name = "CboType"
        Me.CboType.Size = New System.Drawing.Size(134, 24)
        Me.CboType.TabIndex = 190
        Me.CboType.Visible = False
        '
        'TxtDCNo
        '
        Me.TxtDCNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDCNo.Location = New System.Drawing.Point(311, -41)
        Me.TxtDCNo.Name = "TxtDCNo"
        Me.TxtDCNo.Size = New System.Drawing.Size(134, 26)
        Me.TxtDCNo.TabIndex = 188
        Me.TxtDCNo.Visible = False
        '
        'TxtLRNo
        '
        Me.TxtLRNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLRNo.Location = New System.Drawing.Point(115, 177)
        Me.TxtLRNo.Name = "TxtLRNo"
        Me.TxtLRNo.Size = New System.Drawing.Size(328, 26)
        Me.TxtLRNo.TabIndex = 187
        '
        'TxtTrackNo
        '
        Me.TxtTrackNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTrackNo.Location = New System.Drawing.Point(115, 107)
        Me.TxtTrackNo.Name = "TxtTrackNo"
        Me.TxtTrackNo.Size = New System.Drawing.Size(328, 26)
        Me.TxtTrackNo.TabIndex = 186
        '
        'TxtTransPorterNo
        '
        Me.TxtTransPorterNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTransPorterNo.Location = New System.Drawing.Point(115, 142)
        Me.TxtTransPorterNo.Name = "TxtTransPorterNo"
        Me.TxtTransPorterNo.Size = New System.Drawing.Size(328, 26)
        Me.TxtTransPorterNo.TabIndex = 185
        '
        'TxtPONo
        '
        Me.TxtPONo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPONo.Location = New System.Drawing.Point(311, 72)
        Me.TxtPONo.Name = "TxtPONo"
        Me.TxtPONo.Size = New System.Drawing.Size(132, 26)
        Me.TxtPONo.TabIndex = 184
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(243, -34)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 13)
        Me.Label10.TabIndex = 182
        Me.Label10.Text = "DC NO"
        Me.Label10.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(4, 114)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(103, 13)
        Me.Label8.TabIndex = 181
        Me.Label8.Text = "SUPPLIER REF.NO"
        '
        'TxtInvoiceNo
        '
        Me.TxtInvoiceNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInvoiceNo.Location = New System.Drawing.Point(115, 72)
        Me.TxtInvoiceNo.Name = "TxtInvoiceNo"
        Me.TxtInvoiceNo.Size = New System.Drawing.Size(127, 26)
        Me.TxtInvoiceNo.TabIndex = 183
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(4, 149)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(106, 13)
        Me.Label7.TabIndex = 180
        Me.Label7.Text = "CONTACT PERSON"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(241, 79)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 179
        Me.Label6.Text = "PORDER NO"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(4, 184)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 13)
        Me.Label5.TabIndex = 178
        Me.Label5.Text = "DOC.THROUGH"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(4, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 176
        Me.Label2.Text = "INVOICE NO"
        '
        'Msf
        '
        Me.Msf.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(6, 362)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(990, 128)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 274
        '
        'FrameCustomer
        '
        Me.FrameCustomer.Controls.Add(Me.Label14)
        Me.FrameCustomer.Controls.Add(Me.TxtPanNo)
        Me.FrameCustomer.Controls.Add(Me.TxtCusCode)
        Me.FrameCustomer.Controls.Add(Me.LblCity)
        Me.FrameCustomer.Controls.Add(Me.TxtPhone)
        Me.FrameCustomer.Controls.Add(Me.TxtAddress3)
        Me.FrameCustomer.Controls.Add(Me.TxtAddress2)
        Me.FrameCustomer.Controls.Add(Me.CboCity)
        Me.FrameCustomer.Controls.Add(Me.CboArea)
        Me.FrameCustomer.Controls.Add(Me.TxtAddress1)
        Me.FrameCustomer.Controls.Add(Me.TxtDoorNo)
        Me.FrameCustomer.Controls.Add(Me.TxtCo)
        Me.FrameCustomer.Controls.Add(Me.TxtName)
        Me.FrameCustomer.Controls.Add(Me.TxtPincode)
        Me.FrameCustomer.Controls.Add(Me.TxtCellNo)
        Me.FrameCustomer.Controls.Add(Me.LblArea)
        Me.FrameCustomer.Controls.Add(Me.LblDoorNo)
        Me.FrameCustomer.Controls.Add(Me.LblCo)
        Me.FrameCustomer.Controls.Add(Me.Label52)
        Me.FrameCustomer.Controls.Add(Me.Label53)
        Me.FrameCustomer.Controls.Add(Me.Label55)
        Me.FrameCustomer.Controls.Add(Me.Label54)
        Me.FrameCustomer.Controls.Add(Me.TxtGstNo)
        Me.FrameCustomer.Controls.Add(Me.Label17)
        Me.FrameCustomer.Controls.Add(Me.LblCellNo)
        Me.FrameCustomer.Controls.Add(Me.LblPincode)
        Me.FrameCustomer.Controls.Add(Me.Label15)
        Me.FrameCustomer.Controls.Add(Me.LblAddress)
        Me.FrameCustomer.Controls.Add(Me.TxtFont10)
        Me.FrameCustomer.Controls.Add(Me.TxtFont12)
        Me.FrameCustomer.Controls.Add(Me.TxtFont10N)
        Me.FrameCustomer.Location = New System.Drawing.Point(6, -2)
        Me.FrameCustomer.Name = "FrameCustomer"
        Me.FrameCustomer.Size = New System.Drawing.Size(552, 256)
        Me.FrameCustomer.TabIndex = 216
        Me.FrameCustomer.TabStop = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(0, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(42, 16)
        Me.Label14.TabIndex = 63
        Me.Label14.Text = "Name"
        '
        'TxtPanNo
        '
        Me.TxtPanNo.AcceptsReturn = True
        Me.TxtPanNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPanNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPanNo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPanNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPanNo.Location = New System.Drawing.Point(375, 226)
        Me.TxtPanNo.MaxLength = 0
        Me.TxtPanNo.Name = "TxtPanNo"
        Me.TxtPanNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPanNo.Size = New System.Drawing.Size(175, 26)
        Me.TxtPanNo.TabIndex = 61
        '
        'TxtCusCode
        '
        Me.TxtCusCode.AcceptsReturn = True
        Me.TxtCusCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCusCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCusCode.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCusCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCusCode.Location = New System.Drawing.Point(460, 2)
        Me.TxtCusCode.MaxLength = 0
        Me.TxtCusCode.Name = "TxtCusCode"
        Me.TxtCusCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCusCode.Size = New System.Drawing.Size(89, 26)
        Me.TxtCusCode.TabIndex = 59
        '
        'LblCity
        '
        Me.LblCity.AutoSize = True
        Me.LblCity.BackColor = System.Drawing.Color.Transparent
        Me.LblCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCity.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCity.ForeColor = System.Drawing.Color.Blue
        Me.LblCity.Location = New System.Drawing.Point(-1, 175)
        Me.LblCity.Name = "LblCity"
        Me.LblCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCity.Size = New System.Drawing.Size(31, 16)
        Me.LblCity.TabIndex = 53
        Me.LblCity.Text = "City"
        '
        'TxtPhone
        '
        Me.TxtPhone.AcceptsReturn = True
        Me.TxtPhone.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPhone.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPhone.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPhone.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPhone.Location = New System.Drawing.Point(60, 198)
        Me.TxtPhone.MaxLength = 0
        Me.TxtPhone.Name = "TxtPhone"
        Me.TxtPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPhone.Size = New System.Drawing.Size(269, 26)
        Me.TxtPhone.TabIndex = 47
        '
        'TxtAddress3
        '
        Me.TxtAddress3.AcceptsReturn = True
        Me.TxtAddress3.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress3.Location = New System.Drawing.Point(60, 114)
        Me.TxtAddress3.MaxLength = 0
        Me.TxtAddress3.Name = "TxtAddress3"
        Me.TxtAddress3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress3.Size = New System.Drawing.Size(489, 26)
        Me.TxtAddress3.TabIndex = 41
        '
        'TxtAddress2
        '
        Me.TxtAddress2.AcceptsReturn = True
        Me.TxtAddress2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress2.Location = New System.Drawing.Point(60, 86)
        Me.TxtAddress2.MaxLength = 0
        Me.TxtAddress2.Name = "TxtAddress2"
        Me.TxtAddress2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress2.Size = New System.Drawing.Size(489, 26)
        Me.TxtAddress2.TabIndex = 40
        '
        'CboCity
        '
        Me.CboCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCity.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCity.Location = New System.Drawing.Point(60, 170)
        Me.CboCity.Name = "CboCity"
        Me.CboCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCity.Size = New System.Drawing.Size(269, 26)
        Me.CboCity.TabIndex = 44
        '
        'CboArea
        '
        Me.CboArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboArea.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboArea.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboArea.Location = New System.Drawing.Point(60, 142)
        Me.CboArea.Name = "CboArea"
        Me.CboArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboArea.Size = New System.Drawing.Size(489, 26)
        Me.CboArea.TabIndex = 43
        '
        'TxtAddress1
        '
        Me.TxtAddress1.AcceptsReturn = True
        Me.TxtAddress1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress1.Location = New System.Drawing.Point(221, 58)
        Me.TxtAddress1.MaxLength = 0
        Me.TxtAddress1.Name = "TxtAddress1"
        Me.TxtAddress1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress1.Size = New System.Drawing.Size(328, 26)
        Me.TxtAddress1.TabIndex = 39
        '
        'TxtDoorNo
        '
        Me.TxtDoorNo.AcceptsReturn = True
        Me.TxtDoorNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDoorNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDoorNo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDoorNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDoorNo.Location = New System.Drawing.Point(60, 58)
        Me.TxtDoorNo.MaxLength = 0
        Me.TxtDoorNo.Name = "TxtDoorNo"
        Me.TxtDoorNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDoorNo.Size = New System.Drawing.Size(110, 26)
        Me.TxtDoorNo.TabIndex = 38
        '
        'TxtCo
        '
        Me.TxtCo.AcceptsReturn = True
        Me.TxtCo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCo.Location = New System.Drawing.Point(60, 30)
        Me.TxtCo.MaxLength = 0
        Me.TxtCo.Name = "TxtCo"
        Me.TxtCo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCo.Size = New System.Drawing.Size(489, 26)
        Me.TxtCo.TabIndex = 37
        '
        'TxtName
        '
        Me.TxtName.AcceptsReturn = True
        Me.TxtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtName.Location = New System.Drawing.Point(60, 2)
        Me.TxtName.MaxLength = 0
        Me.TxtName.Name = "TxtName"
        Me.TxtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtName.Size = New System.Drawing.Size(367, 26)
        Me.TxtName.TabIndex = 36
        '
        'TxtPincode
        '
        Me.TxtPincode.AcceptsReturn = True
        Me.TxtPincode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPincode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPincode.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPincode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPincode.Location = New System.Drawing.Point(375, 170)
        Me.TxtPincode.MaxLength = 0
        Me.TxtPincode.Name = "TxtPincode"
        Me.TxtPincode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPincode.Size = New System.Drawing.Size(175, 26)
        Me.TxtPincode.TabIndex = 45
        '
        'TxtCellNo
        '
        Me.TxtCellNo.AcceptsReturn = True
        Me.TxtCellNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCellNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCellNo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCellNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCellNo.Location = New System.Drawing.Point(375, 198)
        Me.TxtCellNo.MaxLength = 0
        Me.TxtCellNo.Name = "TxtCellNo"
        Me.TxtCellNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCellNo.Size = New System.Drawing.Size(175, 26)
        Me.TxtCellNo.TabIndex = 42
        '
        'LblArea
        '
        Me.LblArea.AutoSize = True
        Me.LblArea.BackColor = System.Drawing.Color.Transparent
        Me.LblArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblArea.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblArea.ForeColor = System.Drawing.Color.Blue
        Me.LblArea.Location = New System.Drawing.Point(-1, 147)
        Me.LblArea.Name = "LblArea"
        Me.LblArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblArea.Size = New System.Drawing.Size(35, 16)
        Me.LblArea.TabIndex = 52
        Me.LblArea.Text = "Area"
        '
        'LblDoorNo
        '
        Me.LblDoorNo.AutoSize = True
        Me.LblDoorNo.BackColor = System.Drawing.Color.Transparent
        Me.LblDoorNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblDoorNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDoorNo.ForeColor = System.Drawing.Color.Blue
        Me.LblDoorNo.Location = New System.Drawing.Point(-1, 63)
        Me.LblDoorNo.Name = "LblDoorNo"
        Me.LblDoorNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblDoorNo.Size = New System.Drawing.Size(55, 16)
        Me.LblDoorNo.TabIndex = 51
        Me.LblDoorNo.Text = "Door No"
        '
        'LblCo
        '
        Me.LblCo.AutoSize = True
        Me.LblCo.BackColor = System.Drawing.Color.Transparent
        Me.LblCo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCo.ForeColor = System.Drawing.Color.Blue
        Me.LblCo.Location = New System.Drawing.Point(-1, 35)
        Me.LblCo.Name = "LblCo"
        Me.LblCo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCo.Size = New System.Drawing.Size(28, 16)
        Me.LblCo.TabIndex = 48
        Me.LblCo.Text = "C/o"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Blue
        Me.Label52.Location = New System.Drawing.Point(-1, 91)
        Me.Label52.Name = "Label52"
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(63, 16)
        Me.Label52.TabIndex = 56
        Me.Label52.Text = "Address1"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Blue
        Me.Label53.Location = New System.Drawing.Point(-1, 119)
        Me.Label53.Name = "Label53"
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(63, 16)
        Me.Label53.TabIndex = 57
        Me.Label53.Text = "Address2"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label55.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.Color.Blue
        Me.Label55.Location = New System.Drawing.Point(426, 7)
        Me.Label55.Name = "Label55"
        Me.Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label55.Size = New System.Drawing.Size(38, 16)
        Me.Label55.TabIndex = 60
        Me.Label55.Text = "Code"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label54.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.Blue
        Me.Label54.Location = New System.Drawing.Point(-1, 203)
        Me.Label54.Name = "Label54"
        Me.Label54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label54.Size = New System.Drawing.Size(45, 16)
        Me.Label54.TabIndex = 58
        Me.Label54.Text = "Phone"
        '
        'TxtGstNo
        '
        Me.TxtGstNo.AcceptsReturn = True
        Me.TxtGstNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtGstNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtGstNo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGstNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtGstNo.Location = New System.Drawing.Point(60, 226)
        Me.TxtGstNo.MaxLength = 0
        Me.TxtGstNo.Name = "TxtGstNo"
        Me.TxtGstNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtGstNo.Size = New System.Drawing.Size(269, 26)
        Me.TxtGstNo.TabIndex = 67
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(-1, 231)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(45, 16)
        Me.Label17.TabIndex = 68
        Me.Label17.Text = "GstNo"
        '
        'LblCellNo
        '
        Me.LblCellNo.AutoSize = True
        Me.LblCellNo.BackColor = System.Drawing.Color.Transparent
        Me.LblCellNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCellNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCellNo.ForeColor = System.Drawing.Color.Blue
        Me.LblCellNo.Location = New System.Drawing.Point(327, 203)
        Me.LblCellNo.Name = "LblCellNo"
        Me.LblCellNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCellNo.Size = New System.Drawing.Size(50, 16)
        Me.LblCellNo.TabIndex = 55
        Me.LblCellNo.Text = "Cell No"
        '
        'LblPincode
        '
        Me.LblPincode.AutoSize = True
        Me.LblPincode.BackColor = System.Drawing.Color.Transparent
        Me.LblPincode.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblPincode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPincode.ForeColor = System.Drawing.Color.Blue
        Me.LblPincode.Location = New System.Drawing.Point(327, 175)
        Me.LblPincode.Name = "LblPincode"
        Me.LblPincode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblPincode.Size = New System.Drawing.Size(55, 16)
        Me.LblPincode.TabIndex = 54
        Me.LblPincode.Text = "Pincode"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(327, 231)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(47, 16)
        Me.Label15.TabIndex = 62
        Me.Label15.Text = "PanNo"
        '
        'LblAddress
        '
        Me.LblAddress.AutoSize = True
        Me.LblAddress.BackColor = System.Drawing.Color.Transparent
        Me.LblAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblAddress.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAddress.ForeColor = System.Drawing.Color.Blue
        Me.LblAddress.Location = New System.Drawing.Point(169, 63)
        Me.LblAddress.Name = "LblAddress"
        Me.LblAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblAddress.Size = New System.Drawing.Size(56, 16)
        Me.LblAddress.TabIndex = 50
        Me.LblAddress.Text = "Address"
        '
        'TxtFont10
        '
        Me.TxtFont10.AcceptsReturn = True
        Me.TxtFont10.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFont10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtFont10.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFont10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtFont10.Location = New System.Drawing.Point(192, 103)
        Me.TxtFont10.MaxLength = 0
        Me.TxtFont10.Name = "TxtFont10"
        Me.TxtFont10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtFont10.Size = New System.Drawing.Size(51, 20)
        Me.TxtFont10.TabIndex = 64
        Me.TxtFont10.Visible = False
        '
        'TxtFont12
        '
        Me.TxtFont12.AcceptsReturn = True
        Me.TxtFont12.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFont12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtFont12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFont12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtFont12.Location = New System.Drawing.Point(282, 106)
        Me.TxtFont12.MaxLength = 0
        Me.TxtFont12.Name = "TxtFont12"
        Me.TxtFont12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtFont12.Size = New System.Drawing.Size(51, 26)
        Me.TxtFont12.TabIndex = 65
        Me.TxtFont12.Visible = False
        '
        'TxtFont10N
        '
        Me.TxtFont10N.AcceptsReturn = True
        Me.TxtFont10N.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFont10N.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtFont10N.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFont10N.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtFont10N.Location = New System.Drawing.Point(282, 131)
        Me.TxtFont10N.MaxLength = 0
        Me.TxtFont10N.Name = "TxtFont10N"
        Me.TxtFont10N.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtFont10N.Size = New System.Drawing.Size(51, 22)
        Me.TxtFont10N.TabIndex = 66
        Me.TxtFont10N.Visible = False
        '
        'TxtTotTax
        '
        Me.TxtTotTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotTax.Location = New System.Drawing.Point(155, 499)
        Me.TxtTotTax.Name = "TxtTotTax"
        Me.TxtTotTax.Size = New System.Drawing.Size(94, 26)
        Me.TxtTotTax.TabIndex = 215
        Me.TxtTotTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBalance
        '
        Me.TxtBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalance.Location = New System.Drawing.Point(881, 499)
        Me.TxtBalance.Name = "TxtBalance"
        Me.TxtBalance.Size = New System.Drawing.Size(115, 26)
        Me.TxtBalance.TabIndex = 213
        Me.TxtBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotal
        '
        Me.TxtTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotal.Location = New System.Drawing.Point(337, 499)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.Size = New System.Drawing.Size(115, 26)
        Me.TxtTotal.TabIndex = 211
        Me.TxtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(247, 503)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(87, 16)
        Me.Label18.TabIndex = 210
        Me.Label18.Text = "Total Amount"
        '
        'TxtRoundOff
        '
        Me.TxtRoundOff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRoundOff.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRoundOff.Location = New System.Drawing.Point(789, 499)
        Me.TxtRoundOff.Name = "TxtRoundOff"
        Me.TxtRoundOff.Size = New System.Drawing.Size(58, 26)
        Me.TxtRoundOff.TabIndex = 208
        Me.TxtRoundOff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtDiscount
        '
        Me.TxtDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDiscount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDiscount.Location = New System.Drawing.Point(641, 499)
        Me.TxtDiscount.Name = "TxtDiscount"
        Me.TxtDiscount.Size = New System.Drawing.Size(94, 26)
        Me.TxtDiscount.TabIndex = 206
        Me.TxtDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtDiscPer
        '
        Me.TxtDiscPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDiscPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDiscPer.Location = New System.Drawing.Point(521, 499)
        Me.TxtDiscPer.Name = "TxtDiscPer"
        Me.TxtDiscPer.Size = New System.Drawing.Size(58, 26)
        Me.TxtDiscPer.TabIndex = 204
        Me.TxtDiscPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotQty
        '
        Me.TxtTotQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotQty.Location = New System.Drawing.Point(69, 499)
        Me.TxtTotQty.Name = "TxtTotQty"
        Me.TxtTotQty.Size = New System.Drawing.Size(58, 26)
        Me.TxtTotQty.TabIndex = 203
        Me.TxtTotQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(7, 503)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(62, 16)
        Me.Label12.TabIndex = 202
        Me.Label12.Text = "Total Qty"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(452, 503)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 16)
        Me.Label11.TabIndex = 205
        Me.Label11.Text = "Discount%"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(734, 503)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(52, 16)
        Me.Label16.TabIndex = 209
        Me.Label16.Text = "Rnd Off"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(581, 503)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(60, 16)
        Me.Label22.TabIndex = 207
        Me.Label22.Text = "Discount"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(846, 503)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(38, 16)
        Me.Label19.TabIndex = 212
        Me.Label19.Text = "Nett :"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(126, 503)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 16)
        Me.Label13.TabIndex = 214
        Me.Label13.Text = "Tax"
        '
        'TxtKeyPress
        '
        Me.TxtKeyPress.BackColor = System.Drawing.Color.White
        Me.TxtKeyPress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtKeyPress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtKeyPress.Location = New System.Drawing.Point(492, 432)
        Me.TxtKeyPress.Name = "TxtKeyPress"
        Me.TxtKeyPress.Size = New System.Drawing.Size(24, 20)
        Me.TxtKeyPress.TabIndex = 739
        Me.TxtKeyPress.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboDetails
        '
        Me.CboDetails.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDetails.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDetails.FormattingEnabled = True
        Me.CboDetails.Location = New System.Drawing.Point(198, 390)
        Me.CboDetails.Name = "CboDetails"
        Me.CboDetails.Size = New System.Drawing.Size(230, 24)
        Me.CboDetails.TabIndex = 742
        '
        'cmdMain
        '
        Me.cmdMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMain.AutoEllipsis = True
        Me.cmdMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdMain.BackColor = System.Drawing.Color.Transparent
        Me.cmdMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMain.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMain.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdMain.FlatAppearance.BorderSize = 0
        Me.cmdMain.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.cmdMain.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdMain.Location = New System.Drawing.Point(85, 3)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(0, 0)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdDelete.AutoEllipsis = True
        Me.CmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.BackgroundImage = CType(resources.GetObject("CmdDelete.BackgroundImage"), System.Drawing.Image)
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.Color.Blue
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(246, -1)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(81, 25)
        Me.CmdDelete.TabIndex = 4
        Me.CmdDelete.Text = "&DELETE"
        Me.CmdDelete.UseVisualStyleBackColor = False
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'GroupBox4
        '
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox4.Controls.Add(Me.CmdSave)
        Me.GroupBox4.Controls.Add(Me.CmdView)
        Me.GroupBox4.Controls.Add(Me.CmdAdd)
        Me.GroupBox4.Controls.Add(Me.CmdEdit)
        Me.GroupBox4.Controls.Add(Me.CmdDelete)
        Me.GroupBox4.Controls.Add(Me.CmdExit)
        Me.GroupBox4.Controls.Add(Me.cmdMain)
        Me.GroupBox4.Controls.Add(Me.CmdClose)
        Me.GroupBox4.Location = New System.Drawing.Point(194, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(575, 33)
        Me.GroupBox4.TabIndex = 213
        Me.GroupBox4.TabStop = False
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImage = CType(resources.GetObject("CmdExit.BackgroundImage"), System.Drawing.Image)
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(410, -1)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(81, 25)
        Me.CmdExit.TabIndex = 6
        Me.CmdExit.Text = "&MINIMIZE"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'CmdClose
        '
        Me.CmdClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdClose.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdClose.ForeColor = System.Drawing.Color.Blue
        Me.CmdClose.Image = CType(resources.GetObject("CmdClose.Image"), System.Drawing.Image)
        Me.CmdClose.Location = New System.Drawing.Point(492, -1)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(81, 25)
        Me.CmdClose.TabIndex = 107
        Me.CmdClose.Text = "CLOSE"
        Me.CmdClose.UseVisualStyleBackColor = True
        '
        'FrameView
        '
        Me.FrameView.BackColor = System.Drawing.Color.Transparent
        Me.FrameView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FrameView.Controls.Add(Me.LstAddress)
        Me.FrameView.Controls.Add(Me.TxtVCusCode)
        Me.FrameView.Controls.Add(Me.CboVType)
        Me.FrameView.Controls.Add(Me.cbosubProductv)
        Me.FrameView.Controls.Add(Me.CmbParty1)
        Me.FrameView.Controls.Add(Me.Label59)
        Me.FrameView.Controls.Add(Me.TxtSearchBillNoTo)
        Me.FrameView.Controls.Add(Me.DtpViewTo)
        Me.FrameView.Controls.Add(Me.TxtToAmt)
        Me.FrameView.Controls.Add(Me.TxtFrAmt)
        Me.FrameView.Controls.Add(Me.TxtSearchBillNo)
        Me.FrameView.Controls.Add(Me.Label58)
        Me.FrameView.Controls.Add(Me.FrameColl)
        Me.FrameView.Controls.Add(Me.C1FlexGrid2)
        Me.FrameView.Controls.Add(Me.Label21)
        Me.FrameView.Controls.Add(Me.Label20)
        Me.FrameView.Controls.Add(Me.Label26)
        Me.FrameView.Controls.Add(Me.cbouser)
        Me.FrameView.Controls.Add(Me.CboNode)
        Me.FrameView.Controls.Add(Me.Label28)
        Me.FrameView.Controls.Add(Me.DtpView)
        Me.FrameView.Controls.Add(Me.DataView)
        Me.FrameView.Controls.Add(Me.Label29)
        Me.FrameView.Controls.Add(Me.Label31)
        Me.FrameView.Controls.Add(Me.Label62)
        Me.FrameView.Controls.Add(Me.Label63)
        Me.FrameView.Controls.Add(Me.Label64)
        Me.FrameView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameView.Location = New System.Drawing.Point(12, 42)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.Size = New System.Drawing.Size(15, 89)
        Me.FrameView.TabIndex = 215
        Me.FrameView.Visible = False
        '
        'LstAddress
        '
        Me.LstAddress.AllowColumnReorder = True
        Me.LstAddress.AllowDrop = True
        Me.LstAddress.AutoArrange = False
        Me.LstAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstAddress.BackgroundImageTiled = True
        Me.LstAddress.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAddress.ForeColor = System.Drawing.Color.Black
        Me.LstAddress.FullRowSelect = True
        Me.LstAddress.GridLines = True
        Me.LstAddress.LabelEdit = True
        Me.LstAddress.Location = New System.Drawing.Point(401, 61)
        Me.LstAddress.MultiSelect = False
        Me.LstAddress.Name = "LstAddress"
        Me.LstAddress.Size = New System.Drawing.Size(392, 174)
        Me.LstAddress.TabIndex = 219
        Me.LstAddress.UseCompatibleStateImageBehavior = False
        Me.LstAddress.View = System.Windows.Forms.View.Details
        Me.LstAddress.Visible = False
        '
        'TxtVCusCode
        '
        Me.TxtVCusCode.Location = New System.Drawing.Point(674, 34)
        Me.TxtVCusCode.Name = "TxtVCusCode"
        Me.TxtVCusCode.Size = New System.Drawing.Size(102, 22)
        Me.TxtVCusCode.TabIndex = 218
        '
        'CboVType
        '
        Me.CboVType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboVType.FormattingEnabled = True
        Me.CboVType.Location = New System.Drawing.Point(819, 34)
        Me.CboVType.Name = "CboVType"
        Me.CboVType.Size = New System.Drawing.Size(145, 24)
        Me.CboVType.TabIndex = 212
        '
        'cbosubProductv
        '
        Me.cbosubProductv.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbosubProductv.FormattingEnabled = True
        Me.cbosubProductv.Location = New System.Drawing.Point(401, 4)
        Me.cbosubProductv.Name = "cbosubProductv"
        Me.cbosubProductv.Size = New System.Drawing.Size(375, 24)
        Me.cbosubProductv.TabIndex = 210
        '
        'CmbParty1
        '
        Me.CmbParty1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty1.FormattingEnabled = True
        Me.CmbParty1.Location = New System.Drawing.Point(401, 34)
        Me.CmbParty1.Name = "CmbParty1"
        Me.CmbParty1.Size = New System.Drawing.Size(272, 24)
        Me.CmbParty1.TabIndex = 209
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.ForeColor = System.Drawing.Color.Blue
        Me.Label59.Location = New System.Drawing.Point(3, 8)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(37, 16)
        Me.Label59.TabIndex = 206
        Me.Label59.Text = "Date"
        '
        'TxtSearchBillNoTo
        '
        Me.TxtSearchBillNoTo.Location = New System.Drawing.Point(209, 34)
        Me.TxtSearchBillNoTo.Name = "TxtSearchBillNoTo"
        Me.TxtSearchBillNoTo.Size = New System.Drawing.Size(126, 22)
        Me.TxtSearchBillNoTo.TabIndex = 205
        '
        'DtpViewTo
        '
        Me.DtpViewTo.CustomFormat = "dd/MMM/yyyy"
        Me.DtpViewTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpViewTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpViewTo.Location = New System.Drawing.Point(209, 4)
        Me.DtpViewTo.Name = "DtpViewTo"
        Me.DtpViewTo.Size = New System.Drawing.Size(126, 24)
        Me.DtpViewTo.TabIndex = 204
        '
        'TxtToAmt
        '
        Me.TxtToAmt.Location = New System.Drawing.Point(209, 64)
        Me.TxtToAmt.Name = "TxtToAmt"
        Me.TxtToAmt.Size = New System.Drawing.Size(126, 22)
        Me.TxtToAmt.TabIndex = 203
        '
        'TxtFrAmt
        '
        Me.TxtFrAmt.Location = New System.Drawing.Point(55, 64)
        Me.TxtFrAmt.Name = "TxtFrAmt"
        Me.TxtFrAmt.Size = New System.Drawing.Size(126, 22)
        Me.TxtFrAmt.TabIndex = 202
        '
        'TxtSearchBillNo
        '
        Me.TxtSearchBillNo.BackColor = System.Drawing.Color.White
        Me.TxtSearchBillNo.Location = New System.Drawing.Point(55, 34)
        Me.TxtSearchBillNo.Name = "TxtSearchBillNo"
        Me.TxtSearchBillNo.Size = New System.Drawing.Size(126, 22)
        Me.TxtSearchBillNo.TabIndex = 201
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.ForeColor = System.Drawing.Color.Blue
        Me.Label58.Location = New System.Drawing.Point(346, 38)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(45, 16)
        Me.Label58.TabIndex = 199
        Me.Label58.Text = "Name"
        '
        'FrameColl
        '
        Me.FrameColl.Controls.Add(Me.DataColl)
        Me.FrameColl.Location = New System.Drawing.Point(452, 70)
        Me.FrameColl.Name = "FrameColl"
        Me.FrameColl.Size = New System.Drawing.Size(453, 205)
        Me.FrameColl.TabIndex = 197
        Me.FrameColl.Visible = False
        '
        'DataColl
        '
        Me.DataColl.AllowUserToDeleteRows = False
        Me.DataColl.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataColl.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataColl.Location = New System.Drawing.Point(7, -3)
        Me.DataColl.MultiSelect = False
        Me.DataColl.Name = "DataColl"
        Me.DataColl.ReadOnly = True
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataColl.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataColl.Size = New System.Drawing.Size(440, 195)
        Me.DataColl.TabIndex = 87
        '
        'C1FlexGrid2
        '
        Me.C1FlexGrid2.AllowEditing = False
        Me.C1FlexGrid2.ColumnInfo = "10,1,0,0,0,115,Columns:"
        Me.C1FlexGrid2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C1FlexGrid2.Location = New System.Drawing.Point(467, 81)
        Me.C1FlexGrid2.Name = "C1FlexGrid2"
        Me.C1FlexGrid2.Rows.DefaultSize = 23
        Me.C1FlexGrid2.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.C1FlexGrid2.Size = New System.Drawing.Size(501, 520)
        Me.C1FlexGrid2.StyleInfo = resources.GetString("C1FlexGrid2.StyleInfo")
        Me.C1FlexGrid2.TabIndex = 195
        Me.C1FlexGrid2.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(184, 66)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(25, 16)
        Me.Label21.TabIndex = 98
        Me.Label21.Text = "To"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(3, 66)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(53, 16)
        Me.Label20.TabIndex = 96
        Me.Label20.Text = "Amount"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(3, 36)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(44, 16)
        Me.Label26.TabIndex = 94
        Me.Label26.Text = "BillNo"
        '
        'cbouser
        '
        Me.cbouser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbouser.FormattingEnabled = True
        Me.cbouser.Location = New System.Drawing.Point(401, 64)
        Me.cbouser.Name = "cbouser"
        Me.cbouser.Size = New System.Drawing.Size(375, 24)
        Me.cbouser.TabIndex = 91
        '
        'CboNode
        '
        Me.CboNode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboNode.FormattingEnabled = True
        Me.CboNode.Location = New System.Drawing.Point(821, 4)
        Me.CboNode.Name = "CboNode"
        Me.CboNode.Size = New System.Drawing.Size(145, 24)
        Me.CboNode.TabIndex = 89
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(776, 8)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(42, 16)
        Me.Label28.TabIndex = 88
        Me.Label28.Text = "Node"
        '
        'DtpView
        '
        Me.DtpView.CustomFormat = "dd/MMM/yyyy"
        Me.DtpView.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpView.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpView.Location = New System.Drawing.Point(55, 4)
        Me.DtpView.Name = "DtpView"
        Me.DtpView.Size = New System.Drawing.Size(126, 24)
        Me.DtpView.TabIndex = 87
        '
        'DataView
        '
        Me.DataView.AllowUserToDeleteRows = False
        Me.DataView.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataView.Location = New System.Drawing.Point(3, 106)
        Me.DataView.Name = "DataView"
        Me.DataView.ReadOnly = True
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataView.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataView.Size = New System.Drawing.Size(970, 400)
        Me.DataView.TabIndex = 86
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(346, 8)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(50, 16)
        Me.Label29.TabIndex = 92
        Me.Label29.Text = "Details"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(346, 67)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(37, 16)
        Me.Label31.TabIndex = 90
        Me.Label31.Text = "User"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.ForeColor = System.Drawing.Color.Blue
        Me.Label62.Location = New System.Drawing.Point(776, 36)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(40, 16)
        Me.Label62.TabIndex = 214
        Me.Label62.Text = "Type"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.ForeColor = System.Drawing.Color.Blue
        Me.Label63.Location = New System.Drawing.Point(184, 8)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(25, 16)
        Me.Label63.TabIndex = 215
        Me.Label63.Text = "To"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.ForeColor = System.Drawing.Color.Blue
        Me.Label64.Location = New System.Drawing.Point(184, 36)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(25, 16)
        Me.Label64.TabIndex = 216
        Me.Label64.Text = "To"
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'cboProject
        '
        Me.cboProject.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboProject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProject.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboProject.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboProject.FormattingEnabled = True
        Me.cboProject.Location = New System.Drawing.Point(775, 2)
        Me.cboProject.Name = "cboProject"
        Me.cboProject.Size = New System.Drawing.Size(230, 24)
        Me.cboProject.TabIndex = 216
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(8, 2)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(180, 24)
        Me.CboBranch.TabIndex = 741
        '
        'FrmPO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1016, 611)
        Me.Controls.Add(Me.FrameView)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.cboProject)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmPO"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PO INVOICE"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.cusflx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfAdvance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameCreditCard.ResumeLayout(False)
        Me.FrameCreditCard.PerformLayout()
        Me.FrameChit.ResumeLayout(False)
        Me.FrameChit.PerformLayout()
        Me.FrameBank.ResumeLayout(False)
        Me.FrameBank.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameCustomer.ResumeLayout(False)
        Me.FrameCustomer.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.FrameView.ResumeLayout(False)
        Me.FrameView.PerformLayout()
        Me.FrameColl.ResumeLayout(False)
        CType(Me.DataColl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
