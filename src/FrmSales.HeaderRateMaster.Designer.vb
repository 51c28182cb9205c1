Partial Class FrmSales
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSales))
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        '
        'CboNode
        '
        Me.CboNode.FormattingEnabled = True
        Me.CboNode.Location = New System.Drawing.Point(620, 7)
        Me.CboNode.Name = "CboNode"
        Me.CboNode.Size = New System.Drawing.Size(145, 24)
        Me.CboNode.TabIndex = 89
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.ForeColor = System.Drawing.Color.Blue
        Me.Label63.Location = New System.Drawing.Point(574, 10)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(42, 16)
        Me.Label63.TabIndex = 88
        Me.Label63.Text = "Node"
        '
        'DtpView
        '
        Me.DtpView.CustomFormat = "dd/MMM/yyyy"
        Me.DtpView.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpView.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpView.Location = New System.Drawing.Point(324, 9)
        Me.DtpView.Name = "DtpView"
        Me.DtpView.Size = New System.Drawing.Size(126, 24)
        Me.DtpView.TabIndex = 87
        '
        'DataView
        '
        Me.DataView.AllowUserToDeleteRows = False
        Me.DataView.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataView.Location = New System.Drawing.Point(3, 90)
        Me.DataView.Name = "DataView"
        Me.DataView.ReadOnly = True
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataView.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.DataView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataView.Size = New System.Drawing.Size(970, 221)
        Me.DataView.TabIndex = 86
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.ForeColor = System.Drawing.Color.Blue
        Me.Label64.Location = New System.Drawing.Point(578, 48)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(54, 16)
        Me.Label64.TabIndex = 92
        Me.Label64.Text = "Product"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.ForeColor = System.Drawing.Color.Blue
        Me.Label59.Location = New System.Drawing.Point(288, 12)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(37, 16)
        Me.Label59.TabIndex = 206
        Me.Label59.Text = "Date"
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label114.ForeColor = System.Drawing.Color.Black
        Me.Label114.Location = New System.Drawing.Point(7, 313)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(79, 13)
        Me.Label114.TabIndex = 40
        Me.Label114.Text = "Whole Sale 3%"
        '
        'TxtTotCr
        '
        Me.TxtTotCr.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotCr.Enabled = False
        Me.TxtTotCr.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotCr.ForeColor = System.Drawing.Color.Black
        Me.TxtTotCr.Location = New System.Drawing.Point(422, 701)
        Me.TxtTotCr.Name = "TxtTotCr"
        Me.TxtTotCr.Size = New System.Drawing.Size(133, 29)
        Me.TxtTotCr.TabIndex = 648
        Me.TxtTotCr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotCr.Visible = False
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label113.ForeColor = System.Drawing.Color.Black
        Me.Label113.Location = New System.Drawing.Point(7, 377)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(79, 13)
        Me.Label113.TabIndex = 41
        Me.Label113.Text = "Whole Sale 5%"
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label130.ForeColor = System.Drawing.Color.Blue
        Me.Label130.Location = New System.Drawing.Point(607, 708)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(131, 13)
        Me.Label130.TabIndex = 647
        Me.Label130.Text = "VENDOR SCHEME ADJT"
        Me.Label130.Visible = False
        '
        'TxtVendorSchAmnount
        '
        Me.TxtVendorSchAmnount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtVendorSchAmnount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVendorSchAmnount.Location = New System.Drawing.Point(848, 724)
        Me.TxtVendorSchAmnount.Name = "TxtVendorSchAmnount"
        Me.TxtVendorSchAmnount.Size = New System.Drawing.Size(102, 20)
        Me.TxtVendorSchAmnount.TabIndex = 646
        Me.TxtVendorSchAmnount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtVendorSchAmnount.Visible = False
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label129.ForeColor = System.Drawing.Color.Blue
        Me.Label129.Location = New System.Drawing.Point(792, 708)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(54, 13)
        Me.Label129.TabIndex = 645
        Me.Label129.Text = "AMOUNT"
        Me.Label129.Visible = False
        '
        'TxtWholeSaleRate4R
        '
        Me.TxtWholeSaleRate4R.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWholeSaleRate4R.Location = New System.Drawing.Point(421, 224)
        Me.TxtWholeSaleRate4R.Name = "TxtWholeSaleRate4R"
        Me.TxtWholeSaleRate4R.Size = New System.Drawing.Size(189, 26)
        Me.TxtWholeSaleRate4R.TabIndex = 45
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label112.ForeColor = System.Drawing.Color.Black
        Me.Label112.Location = New System.Drawing.Point(7, 281)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(79, 13)
        Me.Label112.TabIndex = 47
        Me.Label112.Text = "Whole Sale 2%"
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label116.ForeColor = System.Drawing.Color.Black
        Me.Label116.Location = New System.Drawing.Point(284, 121)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(57, 13)
        Me.Label116.TabIndex = 31
        Me.Label116.Text = "Ean_Code"
        '
        'TxtCurAmount
        '
        Me.TxtCurAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCurAmount.Location = New System.Drawing.Point(204, 701)
        Me.TxtCurAmount.Name = "TxtCurAmount"
        Me.TxtCurAmount.Size = New System.Drawing.Size(94, 20)
        Me.TxtCurAmount.TabIndex = 653
        Me.TxtCurAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtCurAmount.Visible = False
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(380, 118)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(189, 20)
        Me.TextBox23.TabIndex = 33
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label115.ForeColor = System.Drawing.Color.Black
        Me.Label115.Location = New System.Drawing.Point(7, 249)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(79, 13)
        Me.Label115.TabIndex = 32
        Me.Label115.Text = "Whole Sale 1%"
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label107.ForeColor = System.Drawing.Color.Black
        Me.Label107.Location = New System.Drawing.Point(284, 153)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(75, 13)
        Me.Label107.TabIndex = 59
        Me.Label107.Text = "MRP Amt (+/-)"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(85, 150)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(189, 20)
        Me.TextBox21.TabIndex = 58
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label108.ForeColor = System.Drawing.Color.Black
        Me.Label108.Location = New System.Drawing.Point(7, 153)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(62, 13)
        Me.Label108.TabIndex = 57
        Me.Label108.Text = "MRP% (+/-)"
        '
        'CboBaseSubProduct
        '
        Me.CboBaseSubProduct.BackColor = System.Drawing.Color.GhostWhite
        Me.CboBaseSubProduct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBaseSubProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBaseSubProduct.FormattingEnabled = True
        Me.CboBaseSubProduct.Location = New System.Drawing.Point(85, 85)
        Me.CboBaseSubProduct.Name = "CboBaseSubProduct"
        Me.CboBaseSubProduct.Size = New System.Drawing.Size(484, 21)
        Me.CboBaseSubProduct.TabIndex = 55
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label109.ForeColor = System.Drawing.Color.Black
        Me.Label109.Location = New System.Drawing.Point(7, 89)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(57, 13)
        Me.Label109.TabIndex = 56
        Me.Label109.Text = "Base Rate"
        '
        'TxtPercentage
        '
        Me.TxtPercentage.Location = New System.Drawing.Point(85, 118)
        Me.TxtPercentage.Name = "TxtPercentage"
        Me.TxtPercentage.Size = New System.Drawing.Size(189, 20)
        Me.TxtPercentage.TabIndex = 52
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label110.ForeColor = System.Drawing.Color.Black
        Me.Label110.Location = New System.Drawing.Point(7, 121)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(62, 13)
        Me.Label110.TabIndex = 51
        Me.Label110.Text = "Percentage"
        '
        'ChkActive
        '
        Me.ChkActive.AutoSize = True
        Me.ChkActive.Location = New System.Drawing.Point(85, 406)
        Me.ChkActive.Name = "ChkActive"
        Me.ChkActive.Size = New System.Drawing.Size(56, 17)
        Me.ChkActive.TabIndex = 50
        Me.ChkActive.Text = "Active"
        Me.ChkActive.UseVisualStyleBackColor = True
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label111.ForeColor = System.Drawing.Color.Black
        Me.Label111.Location = New System.Drawing.Point(7, 346)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(79, 13)
        Me.Label111.TabIndex = 48
        Me.Label111.Text = "Whole Sale 4%"
        '
        'Label144
        '
        Me.Label144.AutoSize = True
        Me.Label144.BackColor = System.Drawing.Color.Transparent
        Me.Label144.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label144.ForeColor = System.Drawing.Color.Blue
        Me.Label144.Location = New System.Drawing.Point(1, -3)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(50, 13)
        Me.Label144.TabIndex = 624
        Me.Label144.Text = "TAX A/C"
        Me.Label144.Visible = False
        '
        'CboPurTaxAc
        '
        Me.CboPurTaxAc.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPurTaxAc.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPurTaxAc.FormattingEnabled = True
        Me.CboPurTaxAc.Location = New System.Drawing.Point(56, -9)
        Me.CboPurTaxAc.Name = "CboPurTaxAc"
        Me.CboPurTaxAc.Size = New System.Drawing.Size(389, 26)
        Me.CboPurTaxAc.TabIndex = 623
        Me.CboPurTaxAc.Visible = False
        '
        'CboPurAc
        '
        Me.CboPurAc.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPurAc.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPurAc.FormattingEnabled = True
        Me.CboPurAc.Location = New System.Drawing.Point(56, -39)
        Me.CboPurAc.Name = "CboPurAc"
        Me.CboPurAc.Size = New System.Drawing.Size(391, 26)
        Me.CboPurAc.TabIndex = 622
        Me.CboPurAc.Visible = False
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.ForeColor = System.Drawing.Color.Black
        Me.Label88.Location = New System.Drawing.Point(316, 190)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(100, 16)
        Me.Label88.TabIndex = 47
        Me.Label88.Text = "Whole Sale 2"
        '
        'TxtCreditDays
        '
        Me.TxtCreditDays.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditDays.ForeColor = System.Drawing.Color.Black
        Me.TxtCreditDays.Location = New System.Drawing.Point(503, 53)
        Me.TxtCreditDays.Name = "TxtCreditDays"
        Me.TxtCreditDays.Size = New System.Drawing.Size(69, 24)
        Me.TxtCreditDays.TabIndex = 19
        Me.TxtCreditDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtCreditDays.Visible = False
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(56, 94)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(514, 26)
        Me.CboBranch.TabIndex = 2
        '
        'LinklblEdit
        '
        Me.LinklblEdit.BackColor = System.Drawing.Color.Transparent
        Me.LinklblEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinklblEdit.Image = CType(resources.GetObject("LinklblEdit.Image"), System.Drawing.Image)
        Me.LinklblEdit.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinklblEdit.LinkColor = System.Drawing.Color.Blue
        Me.LinklblEdit.Location = New System.Drawing.Point(124, 81)
        Me.LinklblEdit.Name = "LinklblEdit"
        Me.LinklblEdit.Size = New System.Drawing.Size(49, 18)
        Me.LinklblEdit.TabIndex = 198
        Me.LinklblEdit.TabStop = True
        Me.LinklblEdit.Text = "&Edit"
        Me.LinklblEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LinklblEdit.Visible = False
        Me.LinklblEdit.VisitedLinkColor = System.Drawing.Color.Red
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(1, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "PARTY"
        '
        'TxtBillNo
        '
        Me.TxtBillNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBillNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBillNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBillNo.Location = New System.Drawing.Point(503, 95)
        Me.TxtBillNo.Name = "TxtBillNo"
        Me.TxtBillNo.Size = New System.Drawing.Size(69, 24)
        Me.TxtBillNo.TabIndex = 6
        Me.TxtBillNo.Visible = False
        '
        'DtpBillDate
        '
        Me.DtpBillDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpBillDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpBillDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpBillDate.Location = New System.Drawing.Point(308, 73)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.ShowCheckBox = True
        Me.DtpBillDate.Size = New System.Drawing.Size(139, 22)
        Me.DtpBillDate.TabIndex = 5
        Me.DtpBillDate.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.TxtRecIssNo)
        Me.GroupBox2.Controls.Add(Me.CboBillType)
        Me.GroupBox2.Controls.Add(Me.Label144)
        Me.GroupBox2.Controls.Add(Me.CboTaxType)
        Me.GroupBox2.Controls.Add(Me.CboPurTaxAc)
        Me.GroupBox2.Controls.Add(Me.CboPurAc)
        Me.GroupBox2.Controls.Add(Me.TxtCreditDays)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.TxtBillNo)
        Me.GroupBox2.Controls.Add(Me.CmbParty)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.DtpBillDate)
        Me.GroupBox2.Controls.Add(Me.DtpTranDate)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label134)
        Me.GroupBox2.Controls.Add(Me.Label152)
        Me.GroupBox2.Controls.Add(Me.ComboBox3)
        Me.GroupBox2.Controls.Add(Me.CboReg)
        Me.GroupBox2.Controls.Add(Me.Label153)
        Me.GroupBox2.Controls.Add(Me.CboBranch)
        Me.GroupBox2.Controls.Add(Me.Label145)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Enabled = False
        Me.GroupBox2.Location = New System.Drawing.Point(11, 59)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(577, 169)
        Me.GroupBox2.TabIndex = 656
        Me.GroupBox2.TabStop = False
        '
        'TxtRecIssNo
        '
        Me.TxtRecIssNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRecIssNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRecIssNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRecIssNo.Location = New System.Drawing.Point(503, 53)
        Me.TxtRecIssNo.Name = "TxtRecIssNo"
        Me.TxtRecIssNo.Size = New System.Drawing.Size(69, 24)
        Me.TxtRecIssNo.TabIndex = 652
        '
        'CboBillType
        '
        Me.CboBillType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBillType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBillType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBillType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBillType.FormattingEnabled = True
        Me.CboBillType.Location = New System.Drawing.Point(56, 12)
        Me.CboBillType.Name = "CboBillType"
        Me.CboBillType.Size = New System.Drawing.Size(126, 24)
        Me.CboBillType.TabIndex = 625
        '
        'CmbParty
        '
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(182, 11)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(390, 26)
        Me.CmbParty.Sorted = True
        Me.CmbParty.TabIndex = 0
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(1, 101)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(52, 13)
        Me.Label26.TabIndex = 16
        Me.Label26.Text = "BRANCH"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(444, 101)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "BOOK_NO"
        Me.Label2.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(1, -33)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(56, 13)
        Me.Label21.TabIndex = 602
        Me.Label21.Text = "SALE A/C"
        Me.Label21.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(248, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "INV_DATE"
        '
        'Label152
        '
        Me.Label152.AutoSize = True
        Me.Label152.BackColor = System.Drawing.Color.Transparent
        Me.Label152.Enabled = False
        Me.Label152.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label152.ForeColor = System.Drawing.Color.Blue
        Me.Label152.Location = New System.Drawing.Point(1, 144)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(41, 13)
        Me.Label152.TabIndex = 656
        Me.Label152.Text = "PLACE"
        Me.Label152.Visible = False
        '
        'ComboBox3
        '
        Me.ComboBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ComboBox3.Enabled = False
        Me.ComboBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(54, 127)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(518, 26)
        Me.ComboBox3.TabIndex = 654
        Me.ComboBox3.Visible = False
        '
        'CboReg
        '
        Me.CboReg.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboReg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboReg.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboReg.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboReg.FormattingEnabled = True
        Me.CboReg.Location = New System.Drawing.Point(56, 94)
        Me.CboReg.Name = "CboReg"
        Me.CboReg.Size = New System.Drawing.Size(389, 26)
        Me.CboReg.TabIndex = 653
        Me.CboReg.Visible = False
        '
        'Label153
        '
        Me.Label153.AutoSize = True
        Me.Label153.BackColor = System.Drawing.Color.Transparent
        Me.Label153.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label153.ForeColor = System.Drawing.Color.Blue
        Me.Label153.Location = New System.Drawing.Point(1, 101)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(50, 13)
        Me.Label153.TabIndex = 655
        Me.Label153.Text = "DEALER"
        Me.Label153.Visible = False
        '
        'Label145
        '
        Me.Label145.AutoSize = True
        Me.Label145.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label145.ForeColor = System.Drawing.Color.Blue
        Me.Label145.Location = New System.Drawing.Point(444, 59)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(51, 13)
        Me.Label145.TabIndex = 651
        Me.Label145.Text = "BILL_NO"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(446, 59)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(57, 13)
        Me.Label17.TabIndex = 10
        Me.Label17.Text = "CR_DAYS"
        Me.Label17.Visible = False
        '
        'TxtWholeSaleRate5R
        '
        Me.TxtWholeSaleRate5R.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWholeSaleRate5R.Location = New System.Drawing.Point(110, 264)
        Me.TxtWholeSaleRate5R.Name = "TxtWholeSaleRate5R"
        Me.TxtWholeSaleRate5R.Size = New System.Drawing.Size(189, 26)
        Me.TxtWholeSaleRate5R.TabIndex = 46
        '
        'TextBox10
        '
        Me.TextBox10.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox10.ForeColor = System.Drawing.Color.Black
        Me.TextBox10.Location = New System.Drawing.Point(502, 11)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(68, 21)
        Me.TextBox10.TabIndex = 1
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox10.Visible = False
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdDelete.AutoEllipsis = True
        Me.CmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.Enabled = False
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdDelete.FlatAppearance.BorderSize = 0
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdDelete.ForeColor = System.Drawing.Color.Black
        Me.CmdDelete.Location = New System.Drawing.Point(289, 5)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(0, 35)
        Me.CmdDelete.TabIndex = 3
        Me.CmdDelete.Text = "&Delete"
        Me.CmdDelete.UseVisualStyleBackColor = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(455, 14)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(41, 13)
        Me.Label46.TabIndex = 10
        Me.Label46.Text = "Weight"
        Me.Label46.Visible = False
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
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdExit.FlatAppearance.BorderSize = 0
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.CmdExit.ForeColor = System.Drawing.Color.Black
        Me.CmdExit.Location = New System.Drawing.Point(478, 5)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(0, 35)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label117.ForeColor = System.Drawing.Color.Black
        Me.Label117.Location = New System.Drawing.Point(7, 21)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(75, 13)
        Me.Label117.TabIndex = 29
        Me.Label117.Text = "Product Name"
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.Color.GhostWhite
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(85, 52)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(484, 21)
        Me.ComboBox1.TabIndex = 8
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(142, 89)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(67, 20)
        Me.TextBox13.TabIndex = 103
        Me.TextBox13.Visible = False
        '
        'TxtSalRatePerR
        '
        Me.TxtSalRatePerR.Location = New System.Drawing.Point(66, 89)
        Me.TxtSalRatePerR.Name = "TxtSalRatePerR"
        Me.TxtSalRatePerR.Size = New System.Drawing.Size(67, 20)
        Me.TxtSalRatePerR.TabIndex = 102
        Me.TxtSalRatePerR.Visible = False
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
        Me.cmdMain.Location = New System.Drawing.Point(53, 8)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(0, 27)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        '
        'CmbProduct
        '
        Me.CmbProduct.BackColor = System.Drawing.Color.GhostWhite
        Me.CmbProduct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbProduct.FormattingEnabled = True
        Me.CmbProduct.Location = New System.Drawing.Point(85, 19)
        Me.CmbProduct.Name = "CmbProduct"
        Me.CmbProduct.Size = New System.Drawing.Size(484, 21)
        Me.CmbProduct.TabIndex = 7
        '
        'TxtMRPPerR
        '
        Me.TxtMRPPerR.Location = New System.Drawing.Point(-10, 89)
        Me.TxtMRPPerR.Name = "TxtMRPPerR"
        Me.TxtMRPPerR.Size = New System.Drawing.Size(67, 20)
        Me.TxtMRPPerR.TabIndex = 101
        Me.TxtMRPPerR.Visible = False
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label118.ForeColor = System.Drawing.Color.Black
        Me.Label118.Location = New System.Drawing.Point(7, 57)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(63, 13)
        Me.Label118.TabIndex = 30
        Me.Label118.Text = "SubProduct"
        '
        'ChkActiveR
        '
        Me.ChkActiveR.AutoSize = True
        Me.ChkActiveR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkActiveR.Location = New System.Drawing.Point(423, 270)
        Me.ChkActiveR.Name = "ChkActiveR"
        Me.ChkActiveR.Size = New System.Drawing.Size(70, 20)
        Me.ChkActiveR.TabIndex = 50
        Me.ChkActiveR.Text = "Active"
        Me.ChkActiveR.UseVisualStyleBackColor = True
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
        Me.LstAddress.Location = New System.Drawing.Point(6, 0)
        Me.LstAddress.MultiSelect = False
        Me.LstAddress.Name = "LstAddress"
        Me.LstAddress.Size = New System.Drawing.Size(392, 223)
        Me.LstAddress.TabIndex = 139
        Me.LstAddress.UseCompatibleStateImageBehavior = False
        Me.LstAddress.View = System.Windows.Forms.View.Details
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.ForeColor = System.Drawing.Color.Black
        Me.Label87.Location = New System.Drawing.Point(316, 228)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(100, 16)
        Me.Label87.TabIndex = 48
        Me.Label87.Text = "Whole Sale 4"
        '
        'ChkOfferRate
        '
        Me.ChkOfferRate.BackColor = System.Drawing.Color.Transparent
        Me.ChkOfferRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkOfferRate.ForeColor = System.Drawing.Color.Blue
        Me.ChkOfferRate.Location = New System.Drawing.Point(325, 153)
        Me.ChkOfferRate.Name = "ChkOfferRate"
        Me.ChkOfferRate.Size = New System.Drawing.Size(49, 33)
        Me.ChkOfferRate.TabIndex = 110
        Me.ChkOfferRate.Text = "Spl Rate"
        Me.ChkOfferRate.UseVisualStyleBackColor = False
        Me.ChkOfferRate.Visible = False
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(341, 89)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(67, 20)
        Me.TextBox8.TabIndex = 105
        Me.TextBox8.Visible = False
        '
        'CmdSales
        '
        Me.CmdSales.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSales.AutoEllipsis = True
        Me.CmdSales.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSales.BackColor = System.Drawing.Color.PowderBlue
        Me.CmdSales.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSales.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSales.Enabled = False
        Me.CmdSales.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSales.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSales.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.CmdSales.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSales.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSales.ForeColor = System.Drawing.Color.Blue
        Me.CmdSales.Image = My.Resources.Resources.GodLostFocusButtonNew
        Me.CmdSales.Location = New System.Drawing.Point(111, 43)
        Me.CmdSales.Name = "CmdSales"
        Me.CmdSales.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSales.Size = New System.Drawing.Size(105, 66)
        Me.CmdSales.TabIndex = 1
        Me.CmdSales.Text = "Go Sales"
        Me.CmdSales.UseVisualStyleBackColor = False
        Me.CmdSales.Visible = False
        '
        'LinkLabel2
        '
        Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel2.LinkColor = System.Drawing.Color.Blue
        Me.LinkLabel2.Location = New System.Drawing.Point(13, 56)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(53, 18)
        Me.LinkLabel2.TabIndex = 549
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "PO_NO"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LinkLabel2.Visible = False
        Me.LinkLabel2.VisitedLinkColor = System.Drawing.Color.Red
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(218, 89)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(114, 20)
        Me.TextBox12.TabIndex = 104
        Me.TextBox12.Visible = False
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(417, 89)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(67, 20)
        Me.TextBox7.TabIndex = 106
        Me.TextBox7.Visible = False
        '
        'TxtTotDr
        '
        Me.TxtTotDr.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDr.Enabled = False
        Me.TxtTotDr.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDr.ForeColor = System.Drawing.Color.Black
        Me.TxtTotDr.Location = New System.Drawing.Point(497, 715)
        Me.TxtTotDr.Name = "TxtTotDr"
        Me.TxtTotDr.Size = New System.Drawing.Size(133, 29)
        Me.TxtTotDr.TabIndex = 649
        Me.TxtTotDr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotDr.Visible = False
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(493, 89)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(114, 20)
        Me.TextBox6.TabIndex = 107
        Me.TextBox6.Visible = False
        '
        'TxtWholeSalePer5
        '
        Me.TxtWholeSalePer5.Location = New System.Drawing.Point(85, 374)
        Me.TxtWholeSalePer5.Name = "TxtWholeSalePer5"
        Me.TxtWholeSalePer5.Size = New System.Drawing.Size(189, 20)
        Me.TxtWholeSalePer5.TabIndex = 83
        '
        'TxtWholeSalePer4
        '
        Me.TxtWholeSalePer4.Location = New System.Drawing.Point(85, 342)
        Me.TxtWholeSalePer4.Name = "TxtWholeSalePer4"
        Me.TxtWholeSalePer4.Size = New System.Drawing.Size(189, 20)
        Me.TxtWholeSalePer4.TabIndex = 82
        '
        'TxtWholeSalePer3
        '
        Me.TxtWholeSalePer3.Location = New System.Drawing.Point(85, 310)
        Me.TxtWholeSalePer3.Name = "TxtWholeSalePer3"
        Me.TxtWholeSalePer3.Size = New System.Drawing.Size(189, 20)
        Me.TxtWholeSalePer3.TabIndex = 81
        '
        'TxtWholeSalePer2
        '
        Me.TxtWholeSalePer2.Location = New System.Drawing.Point(85, 278)
        Me.TxtWholeSalePer2.Name = "TxtWholeSalePer2"
        Me.TxtWholeSalePer2.Size = New System.Drawing.Size(189, 20)
        Me.TxtWholeSalePer2.TabIndex = 80
        '
        'TxtWholeSalePer1
        '
        Me.TxtWholeSalePer1.Location = New System.Drawing.Point(85, 246)
        Me.TxtWholeSalePer1.Name = "TxtWholeSalePer1"
        Me.TxtWholeSalePer1.Size = New System.Drawing.Size(189, 20)
        Me.TxtWholeSalePer1.TabIndex = 79
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label98.ForeColor = System.Drawing.Color.Black
        Me.Label98.Location = New System.Drawing.Point(284, 346)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(92, 13)
        Me.Label98.TabIndex = 78
        Me.Label98.Text = "Whole Sale 4 Amt"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label99.ForeColor = System.Drawing.Color.Black
        Me.Label99.Location = New System.Drawing.Point(284, 281)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(92, 13)
        Me.Label99.TabIndex = 77
        Me.Label99.Text = "Whole Sale 2 Amt"
        '
        'TxtWholeSaleAmt5
        '
        Me.TxtWholeSaleAmt5.Location = New System.Drawing.Point(380, 374)
        Me.TxtWholeSaleAmt5.Name = "TxtWholeSaleAmt5"
        Me.TxtWholeSaleAmt5.Size = New System.Drawing.Size(189, 20)
        Me.TxtWholeSaleAmt5.TabIndex = 76
        '
        'TxtWholeSaleAmt4
        '
        Me.TxtWholeSaleAmt4.Location = New System.Drawing.Point(380, 342)
        Me.TxtWholeSaleAmt4.Name = "TxtWholeSaleAmt4"
        Me.TxtWholeSaleAmt4.Size = New System.Drawing.Size(189, 20)
        Me.TxtWholeSaleAmt4.TabIndex = 75
        '
        'TxtWholeSaleAmt3
        '
        Me.TxtWholeSaleAmt3.Location = New System.Drawing.Point(380, 310)
        Me.TxtWholeSaleAmt3.Name = "TxtWholeSaleAmt3"
        Me.TxtWholeSaleAmt3.Size = New System.Drawing.Size(189, 20)
        Me.TxtWholeSaleAmt3.TabIndex = 74
        '
        'TxtWholeSaleAmt1
        '
        Me.TxtWholeSaleAmt1.Location = New System.Drawing.Point(380, 246)
        Me.TxtWholeSaleAmt1.Name = "TxtWholeSaleAmt1"
        Me.TxtWholeSaleAmt1.Size = New System.Drawing.Size(189, 20)
        Me.TxtWholeSaleAmt1.TabIndex = 72
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label100.ForeColor = System.Drawing.Color.Black
        Me.Label100.Location = New System.Drawing.Point(284, 377)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(92, 13)
        Me.Label100.TabIndex = 71
        Me.Label100.Text = "Whole Sale 5 Amt"
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox7.Controls.Add(Me.TxtWholeSalePer5)
        Me.GroupBox7.Controls.Add(Me.TxtWholeSalePer4)
        Me.GroupBox7.Controls.Add(Me.TxtWholeSalePer3)
        Me.GroupBox7.Controls.Add(Me.TxtWholeSalePer2)
        Me.GroupBox7.Controls.Add(Me.TxtWholeSalePer1)
        Me.GroupBox7.Controls.Add(Me.Label98)
        Me.GroupBox7.Controls.Add(Me.Label99)
        Me.GroupBox7.Controls.Add(Me.TxtWholeSaleAmt5)
        Me.GroupBox7.Controls.Add(Me.TxtWholeSaleAmt4)
        Me.GroupBox7.Controls.Add(Me.TxtWholeSaleAmt3)
        Me.GroupBox7.Controls.Add(Me.TxtWholeSaleAmt2)
        Me.GroupBox7.Controls.Add(Me.TxtWholeSaleAmt1)
        Me.GroupBox7.Controls.Add(Me.Label100)
        Me.GroupBox7.Controls.Add(Me.Label101)
        Me.GroupBox7.Controls.Add(Me.Label102)
        Me.GroupBox7.Controls.Add(Me.TextBox17)
        Me.GroupBox7.Controls.Add(Me.Label103)
        Me.GroupBox7.Controls.Add(Me.TextBox19)
        Me.GroupBox7.Controls.Add(Me.Label104)
        Me.GroupBox7.Controls.Add(Me.TxtPurAmt)
        Me.GroupBox7.Controls.Add(Me.Label105)
        Me.GroupBox7.Controls.Add(Me.TxtPurPer)
        Me.GroupBox7.Controls.Add(Me.Label106)
        Me.GroupBox7.Controls.Add(Me.TextBox20)
        Me.GroupBox7.Controls.Add(Me.Label107)
        Me.GroupBox7.Controls.Add(Me.TextBox21)
        Me.GroupBox7.Controls.Add(Me.Label108)
        Me.GroupBox7.Controls.Add(Me.CboBaseSubProduct)
        Me.GroupBox7.Controls.Add(Me.Label109)
        Me.GroupBox7.Controls.Add(Me.TxtPercentage)
        Me.GroupBox7.Controls.Add(Me.Label110)
        Me.GroupBox7.Controls.Add(Me.ChkActive)
        Me.GroupBox7.Controls.Add(Me.Label111)
        Me.GroupBox7.Controls.Add(Me.Label112)
        Me.GroupBox7.Controls.Add(Me.Label113)
        Me.GroupBox7.Controls.Add(Me.Label114)
        Me.GroupBox7.Controls.Add(Me.TextBox23)
    End Sub

End Class
