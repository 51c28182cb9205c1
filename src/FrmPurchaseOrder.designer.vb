Partial Class FrmPurchaseOrder
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPurchaseOrder))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.cmdMain = New System.Windows.Forms.Button()
        Me.CboTaxType = New System.Windows.Forms.ComboBox()
        Me.DtpPODate = New System.Windows.Forms.DateTimePicker()
        Me.TxtPONo = New System.Windows.Forms.TextBox()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.CboTermsOfPayment = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.CboDespatch = New System.Windows.Forms.ComboBox()
        Me.CboVehicle = New System.Windows.Forms.ComboBox()
        Me.CboTermsOfDelivery = New System.Windows.Forms.ComboBox()
        Me.CboFrieght = New System.Windows.Forms.ComboBox()
        Me.CboInsurance = New System.Windows.Forms.ComboBox()
        Me.CboPartQty = New System.Windows.Forms.ComboBox()
        Me.CboPFCharges = New System.Windows.Forms.ComboBox()
        Me.CboInspection = New System.Windows.Forms.ComboBox()
        Me.TxtDiscount = New System.Windows.Forms.TextBox()
        Me.TxtRndOff = New System.Windows.Forms.TextBox()
        Me.TxtTotal = New System.Windows.Forms.TextBox()
        Me.TxtTotTax = New System.Windows.Forms.TextBox()
        Me.TxtTotAmount = New System.Windows.Forms.TextBox()
        Me.TxtTotQty = New System.Windows.Forms.TextBox()
        Me.TxtRno = New System.Windows.Forms.TextBox()
        Me.CboRemarks = New System.Windows.Forms.ComboBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SKPrint = New System.Drawing.Printing.PrintDocument()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.CboSupplierRefNo = New System.Windows.Forms.ComboBox()
        Me.CboSubProduct = New System.Windows.Forms.ComboBox()
        Me.CboGoodsNarration = New System.Windows.Forms.ComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtPOTotal = New System.Windows.Forms.TextBox()
        Me.ChkAutoBill = New System.Windows.Forms.CheckBox()
        Me.MsfView = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.GroupBox2.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox2.Controls.Add(Me.CmdSave)
        Me.GroupBox2.Controls.Add(Me.CmdView)
        Me.GroupBox2.Controls.Add(Me.CmdAdd)
        Me.GroupBox2.Controls.Add(Me.CmdEdit)
        Me.GroupBox2.Controls.Add(Me.CmdDelete)
        Me.GroupBox2.Controls.Add(Me.CmdExit)
        Me.GroupBox2.Controls.Add(Me.cmdMain)
        Me.GroupBox2.Location = New System.Drawing.Point(273, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1223, 31)
        Me.GroupBox2.TabIndex = 259
        Me.GroupBox2.TabStop = False
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSave.AutoEllipsis = True
        Me.CmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(99, 1)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(96, 28)
        Me.CmdSave.TabIndex = 726
        Me.CmdSave.Text = "&SAVE"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(387, 1)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(96, 28)
        Me.CmdView.TabIndex = 729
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
        Me.CmdAdd.Location = New System.Drawing.Point(3, 1)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(96, 28)
        Me.CmdAdd.TabIndex = 725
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
        Me.CmdEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.ForeColor = System.Drawing.Color.Blue
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(195, 1)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(96, 28)
        Me.CmdEdit.TabIndex = 727
        Me.CmdEdit.Text = "&EDIT"
        Me.CmdEdit.UseVisualStyleBackColor = False
        '
        'CmdDelete
        '
        Me.CmdDelete.AutoEllipsis = True
        Me.CmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.Color.Blue
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(291, 1)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(96, 28)
        Me.CmdDelete.TabIndex = 728
        Me.CmdDelete.Text = "&DELETE"
        Me.CmdDelete.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(483, 1)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(96, 28)
        Me.CmdExit.TabIndex = 730
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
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
        Me.cmdMain.Location = New System.Drawing.Point(75, 30)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(289, 17)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        '
        'CboTaxType
        '
        Me.CboTaxType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTaxType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTaxType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboTaxType.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.CboTaxType.FormattingEnabled = True
        Me.CboTaxType.Location = New System.Drawing.Point(164, 107)
        Me.CboTaxType.Name = "CboTaxType"
        Me.CboTaxType.Size = New System.Drawing.Size(518, 25)
        Me.CboTaxType.TabIndex = 724
        '
        'DtpPODate
        '
        Me.DtpPODate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpPODate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpPODate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpPODate.Location = New System.Drawing.Point(164, 40)
        Me.DtpPODate.Name = "DtpPODate"
        Me.DtpPODate.Size = New System.Drawing.Size(206, 26)
        Me.DtpPODate.TabIndex = 731
        '
        'TxtPONo
        '
        Me.TxtPONo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPONo.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtPONo.Location = New System.Drawing.Point(468, 41)
        Me.TxtPONo.Name = "TxtPONo"
        Me.TxtPONo.Size = New System.Drawing.Size(126, 24)
        Me.TxtPONo.TabIndex = 342
        Me.TxtPONo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CmbParty
        '
        Me.CmbParty.BackColor = System.Drawing.Color.GhostWhite
        Me.CmbParty.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(164, 142)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(518, 25)
        Me.CmbParty.TabIndex = 341
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(12, 146)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 16)
        Me.Label4.TabIndex = 340
        Me.Label4.Text = "PARTY NAME"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(392, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 16)
        Me.Label7.TabIndex = 343
        Me.Label7.Text = "PO_NO"
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(164, 74)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(518, 25)
        Me.CboBranch.TabIndex = 344
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(12, 78)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(65, 16)
        Me.Label21.TabIndex = 345
        Me.Label21.Text = "BRANCH"
        '
        'CboTermsOfPayment
        '
        Me.CboTermsOfPayment.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTermsOfPayment.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboTermsOfPayment.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.CboTermsOfPayment.FormattingEnabled = True
        Me.CboTermsOfPayment.Location = New System.Drawing.Point(164, 177)
        Me.CboTermsOfPayment.Name = "CboTermsOfPayment"
        Me.CboTermsOfPayment.Size = New System.Drawing.Size(518, 25)
        Me.CboTermsOfPayment.TabIndex = 725
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(12, 181)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(146, 16)
        Me.Label1.TabIndex = 726
        Me.Label1.Text = "TERMS OF PAYMENT"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(12, 214)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 16)
        Me.Label2.TabIndex = 727
        Me.Label2.Text = "SUPPLIER'S REFNO"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(12, 247)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 16)
        Me.Label5.TabIndex = 728
        Me.Label5.Text = "DESPATCH"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(690, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 729
        Me.Label6.Text = "VEHICLE"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(690, 78)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(125, 16)
        Me.Label8.TabIndex = 730
        Me.Label8.Text = "DELIVERY TERMS"
        '
        'Msf
        '
        Me.Msf.ColumnInfo = "10,0,0,0,0,100,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(12, 274)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 20
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(1217, 270)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 731
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(690, 111)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(67, 16)
        Me.Label9.TabIndex = 732
        Me.Label9.Text = "FREIGHT"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(690, 146)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(87, 16)
        Me.Label10.TabIndex = 733
        Me.Label10.Text = "INSURANCE"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(690, 181)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(76, 16)
        Me.Label11.TabIndex = 734
        Me.Label11.Text = "PART QTY"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(690, 214)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(101, 16)
        Me.Label12.TabIndex = 735
        Me.Label12.Text = "P_F CHARGES"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(690, 247)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(89, 16)
        Me.Label13.TabIndex = 736
        Me.Label13.Text = "INSPECTION"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(12, 586)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(74, 16)
        Me.Label23.TabIndex = 738
        Me.Label23.Text = "REMARKS"
        '
        'CboDespatch
        '
        Me.CboDespatch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDespatch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboDespatch.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.CboDespatch.FormattingEnabled = True
        Me.CboDespatch.Location = New System.Drawing.Point(164, 243)
        Me.CboDespatch.Name = "CboDespatch"
        Me.CboDespatch.Size = New System.Drawing.Size(518, 25)
        Me.CboDespatch.TabIndex = 740
        '
        'CboVehicle
        '
        Me.CboVehicle.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboVehicle.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboVehicle.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.CboVehicle.FormattingEnabled = True
        Me.CboVehicle.Location = New System.Drawing.Point(815, 41)
        Me.CboVehicle.Name = "CboVehicle"
        Me.CboVehicle.Size = New System.Drawing.Size(414, 25)
        Me.CboVehicle.TabIndex = 741
        '
        'CboTermsOfDelivery
        '
        Me.CboTermsOfDelivery.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTermsOfDelivery.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboTermsOfDelivery.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.CboTermsOfDelivery.FormattingEnabled = True
        Me.CboTermsOfDelivery.Location = New System.Drawing.Point(815, 74)
        Me.CboTermsOfDelivery.Name = "CboTermsOfDelivery"
        Me.CboTermsOfDelivery.Size = New System.Drawing.Size(414, 25)
        Me.CboTermsOfDelivery.TabIndex = 742
        '
        'CboFrieght
        '
        Me.CboFrieght.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboFrieght.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboFrieght.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.CboFrieght.FormattingEnabled = True
        Me.CboFrieght.Location = New System.Drawing.Point(815, 107)
        Me.CboFrieght.Name = "CboFrieght"
        Me.CboFrieght.Size = New System.Drawing.Size(414, 25)
        Me.CboFrieght.TabIndex = 743
        '
        'CboInsurance
        '
        Me.CboInsurance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboInsurance.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboInsurance.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.CboInsurance.FormattingEnabled = True
        Me.CboInsurance.Location = New System.Drawing.Point(815, 142)
        Me.CboInsurance.Name = "CboInsurance"
        Me.CboInsurance.Size = New System.Drawing.Size(414, 25)
        Me.CboInsurance.TabIndex = 744
        '
        'CboPartQty
        '
        Me.CboPartQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPartQty.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboPartQty.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.CboPartQty.FormattingEnabled = True
        Me.CboPartQty.Location = New System.Drawing.Point(815, 177)
        Me.CboPartQty.Name = "CboPartQty"
        Me.CboPartQty.Size = New System.Drawing.Size(414, 25)
        Me.CboPartQty.TabIndex = 745
        '
        'CboPFCharges
        '
        Me.CboPFCharges.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPFCharges.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboPFCharges.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.CboPFCharges.FormattingEnabled = True
        Me.CboPFCharges.Location = New System.Drawing.Point(815, 210)
        Me.CboPFCharges.Name = "CboPFCharges"
        Me.CboPFCharges.Size = New System.Drawing.Size(414, 25)
        Me.CboPFCharges.TabIndex = 746
        '
        'CboInspection
        '
        Me.CboInspection.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboInspection.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboInspection.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.CboInspection.FormattingEnabled = True
        Me.CboInspection.Location = New System.Drawing.Point(815, 243)
        Me.CboInspection.Name = "CboInspection"
        Me.CboInspection.Size = New System.Drawing.Size(414, 25)
        Me.CboInspection.TabIndex = 747
        '
        'TxtDiscount
        '
        Me.TxtDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDiscount.Enabled = False
        Me.TxtDiscount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtDiscount.Location = New System.Drawing.Point(657, 549)
        Me.TxtDiscount.Name = "TxtDiscount"
        Me.TxtDiscount.Size = New System.Drawing.Size(260, 26)
        Me.TxtDiscount.TabIndex = 760
        Me.TxtDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtRndOff
        '
        Me.TxtRndOff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRndOff.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtRndOff.Location = New System.Drawing.Point(917, 581)
        Me.TxtRndOff.Name = "TxtRndOff"
        Me.TxtRndOff.Size = New System.Drawing.Size(100, 26)
        Me.TxtRndOff.TabIndex = 758
        Me.TxtRndOff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotal
        '
        Me.TxtTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotal.Enabled = False
        Me.TxtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtTotal.Location = New System.Drawing.Point(1092, 549)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.Size = New System.Drawing.Size(115, 26)
        Me.TxtTotal.TabIndex = 756
        Me.TxtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotTax
        '
        Me.TxtTotTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotTax.Enabled = False
        Me.TxtTotTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtTotTax.Location = New System.Drawing.Point(1017, 549)
        Me.TxtTotTax.Name = "TxtTotTax"
        Me.TxtTotTax.Size = New System.Drawing.Size(75, 26)
        Me.TxtTotTax.TabIndex = 754
        Me.TxtTotTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotAmount
        '
        Me.TxtTotAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotAmount.Enabled = False
        Me.TxtTotAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtTotAmount.Location = New System.Drawing.Point(917, 549)
        Me.TxtTotAmount.Name = "TxtTotAmount"
        Me.TxtTotAmount.Size = New System.Drawing.Size(100, 26)
        Me.TxtTotAmount.TabIndex = 752
        Me.TxtTotAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotQty
        '
        Me.TxtTotQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotQty.Enabled = False
        Me.TxtTotQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtTotQty.Location = New System.Drawing.Point(332, 549)
        Me.TxtTotQty.Name = "TxtTotQty"
        Me.TxtTotQty.Size = New System.Drawing.Size(325, 26)
        Me.TxtTotQty.TabIndex = 750
        Me.TxtTotQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtRno
        '
        Me.TxtRno.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRno.Enabled = False
        Me.TxtRno.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtRno.Location = New System.Drawing.Point(12, 549)
        Me.TxtRno.Name = "TxtRno"
        Me.TxtRno.Size = New System.Drawing.Size(45, 26)
        Me.TxtRno.TabIndex = 748
        Me.TxtRno.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboRemarks
        '
        Me.CboRemarks.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboRemarks.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboRemarks.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.CboRemarks.FormattingEnabled = True
        Me.CboRemarks.Location = New System.Drawing.Point(86, 582)
        Me.CboRemarks.Name = "CboRemarks"
        Me.CboRemarks.Size = New System.Drawing.Size(744, 25)
        Me.CboRemarks.TabIndex = 761
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox2.Enabled = False
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TextBox2.Location = New System.Drawing.Point(57, 549)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(275, 26)
        Me.TextBox2.TabIndex = 762
        Me.TextBox2.Text = "       TOTAL"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(12, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 16)
        Me.Label3.TabIndex = 732
        Me.Label3.Text = "PO DATE"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(12, 111)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(73, 16)
        Me.Label14.TabIndex = 763
        Me.Label14.Text = "TAX TYPE"
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(499, 301)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(247, 21)
        Me.CboCashCounter.TabIndex = 764
        Me.CboCashCounter.Visible = False
        '
        'CboSupplierRefNo
        '
        Me.CboSupplierRefNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSupplierRefNo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboSupplierRefNo.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.CboSupplierRefNo.FormattingEnabled = True
        Me.CboSupplierRefNo.Location = New System.Drawing.Point(164, 210)
        Me.CboSupplierRefNo.Name = "CboSupplierRefNo"
        Me.CboSupplierRefNo.Size = New System.Drawing.Size(518, 25)
        Me.CboSupplierRefNo.TabIndex = 765
        '
        'CboSubProduct
        '
        Me.CboSubProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSubProduct.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboSubProduct.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.CboSubProduct.FormattingEnabled = True
        Me.CboSubProduct.Location = New System.Drawing.Point(385, 299)
        Me.CboSubProduct.Name = "CboSubProduct"
        Me.CboSubProduct.Size = New System.Drawing.Size(475, 25)
        Me.CboSubProduct.TabIndex = 766
        '
        'CboGoodsNarration
        '
        Me.CboGoodsNarration.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboGoodsNarration.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboGoodsNarration.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.CboGoodsNarration.FormattingEnabled = True
        Me.CboGoodsNarration.Location = New System.Drawing.Point(393, 307)
        Me.CboGoodsNarration.Name = "CboGoodsNarration"
        Me.CboGoodsNarration.Size = New System.Drawing.Size(475, 25)
        Me.CboGoodsNarration.TabIndex = 767
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox1.Enabled = False
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TextBox1.Location = New System.Drawing.Point(1206, 549)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(23, 26)
        Me.TextBox1.TabIndex = 768
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(830, 586)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(87, 16)
        Me.Label15.TabIndex = 769
        Me.Label15.Text = "ROUND OFF"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(1021, 586)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(74, 16)
        Me.Label16.TabIndex = 771
        Me.Label16.Text = "PO TOTAL"
        '
        'TxtPOTotal
        '
        Me.TxtPOTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPOTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtPOTotal.Location = New System.Drawing.Point(1092, 581)
        Me.TxtPOTotal.Name = "TxtPOTotal"
        Me.TxtPOTotal.Size = New System.Drawing.Size(137, 26)
        Me.TxtPOTotal.TabIndex = 770
        Me.TxtPOTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ChkAutoBill
        '
        Me.ChkAutoBill.AutoSize = True
        Me.ChkAutoBill.BackColor = System.Drawing.Color.Transparent
        Me.ChkAutoBill.Checked = True
        Me.ChkAutoBill.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkAutoBill.ForeColor = System.Drawing.Color.Blue
        Me.ChkAutoBill.Location = New System.Drawing.Point(601, 44)
        Me.ChkAutoBill.Name = "ChkAutoBill"
        Me.ChkAutoBill.Size = New System.Drawing.Size(81, 17)
        Me.ChkAutoBill.TabIndex = 772
        Me.ChkAutoBill.Text = "Auto Bill No"
        Me.ChkAutoBill.UseVisualStyleBackColor = False
        '
        'MsfView
        '
        Me.MsfView.AllowEditing = False
        Me.MsfView.ColumnInfo = "10,0,0,0,0,100,Columns:"
        Me.MsfView.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfView.ForeColor = System.Drawing.Color.Black
        Me.MsfView.Location = New System.Drawing.Point(12, 39)
        Me.MsfView.Name = "MsfView"
        Me.MsfView.Rows.DefaultSize = 20
        Me.MsfView.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfView.Size = New System.Drawing.Size(45, 36)
        Me.MsfView.StyleInfo = resources.GetString("MsfView.StyleInfo")
        Me.MsfView.TabIndex = 773
        '
        'FrmPurchaseOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.MsfView)
        Me.Controls.Add(Me.ChkAutoBill)
        Me.Controls.Add(Me.TxtPOTotal)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.CboSupplierRefNo)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TxtPONo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.DtpPODate)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CboRemarks)
        Me.Controls.Add(Me.TxtDiscount)
        Me.Controls.Add(Me.TxtRndOff)
        Me.Controls.Add(Me.TxtTotal)
        Me.Controls.Add(Me.TxtTotTax)
        Me.Controls.Add(Me.TxtTotAmount)
        Me.Controls.Add(Me.CboTaxType)
        Me.Controls.Add(Me.TxtTotQty)
        Me.Controls.Add(Me.TxtRno)
        Me.Controls.Add(Me.CboInspection)
        Me.Controls.Add(Me.CboPFCharges)
        Me.Controls.Add(Me.CboPartQty)
        Me.Controls.Add(Me.CboInsurance)
        Me.Controls.Add(Me.CboFrieght)
        Me.Controls.Add(Me.CboTermsOfDelivery)
        Me.Controls.Add(Me.CboVehicle)
        Me.Controls.Add(Me.CboDespatch)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CboTermsOfPayment)
        Me.Controls.Add(Me.CmbParty)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.CboCashCounter)
        Me.Controls.Add(Me.CboGoodsNarration)
        Me.Controls.Add(Me.CboSubProduct)
        Me.Controls.Add(Me.Label16)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmPurchaseOrder"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PURCHASE ORDER"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
