Partial Class FrmSales
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSales))
        Me.Label27.Location = New System.Drawing.Point(485, 202)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(81, 13)
        Me.Label27.TabIndex = 18
        Me.Label27.Text = "PRO_BRANCH"
        '
        'TxtDummy
        '
        Me.TxtDummy.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDummy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDummy.ForeColor = System.Drawing.Color.Black
        Me.TxtDummy.Location = New System.Drawing.Point(221, 237)
        Me.TxtDummy.Name = "TxtDummy"
        Me.TxtDummy.Size = New System.Drawing.Size(67, 20)
        Me.TxtDummy.TabIndex = 32
        Me.TxtDummy.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtDummy.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.TxtDisc)
        Me.GroupBox1.Controls.Add(Me.Label135)
        Me.GroupBox1.Controls.Add(Me.LstAddCopy)
        Me.GroupBox1.Controls.Add(Me.TxtTotTotal)
        Me.GroupBox1.Controls.Add(Me.TxtTotTax)
        Me.GroupBox1.Controls.Add(Me.TxtTotNetAmt)
        Me.GroupBox1.Controls.Add(Me.LstAddLess)
        Me.GroupBox1.Controls.Add(Me.CmbSubProduct)
        Me.GroupBox1.Controls.Add(Me.LstAdd)
        Me.GroupBox1.Controls.Add(Me.TxtDummy)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.TxtTotPieces)
        Me.GroupBox1.Controls.Add(Me.FrameCharges)
        Me.GroupBox1.Controls.Add(Me.TxtTotFreePcs)
        Me.GroupBox1.Controls.Add(Me.TxtTotDisc)
        Me.GroupBox1.Controls.Add(Me.TxtTagNo)
        Me.GroupBox1.Controls.Add(Me.TxtTotDisc1)
        Me.GroupBox1.Controls.Add(Me.TxtTotAmt)
        Me.GroupBox1.Controls.Add(Me.TxtTotActPcs)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.TxtAmount)
        Me.GroupBox1.Controls.Add(Me.TxtRate)
        Me.GroupBox1.Controls.Add(Me.TxtPieces)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.CboPBranch)
        Me.GroupBox1.Controls.Add(Me.Label133)
        Me.GroupBox1.Controls.Add(Me.Label119)
        Me.GroupBox1.Controls.Add(Me.TxtBarcode)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.LstAddPR)
        Me.GroupBox1.Controls.Add(Me.TextBox11)
        Me.GroupBox1.Controls.Add(Me.TxtTotTotalPR)
        Me.GroupBox1.Controls.Add(Me.TxtTotTaxPR)
        Me.GroupBox1.Controls.Add(Me.TxtTotNetAmtPR)
        Me.GroupBox1.Controls.Add(Me.TextBox18)
        Me.GroupBox1.Controls.Add(Me.TxtTotPiecesPR)
        Me.GroupBox1.Controls.Add(Me.TxtTotFreePcsPR)
        Me.GroupBox1.Controls.Add(Me.TxtTotDiscPR)
        Me.GroupBox1.Controls.Add(Me.TextBox22)
        Me.GroupBox1.Controls.Add(Me.TxtTotAmtPR)
        Me.GroupBox1.Controls.Add(Me.TxtTotActPcsPR)
        Me.GroupBox1.Controls.Add(Me.TxtSalPer)
        Me.GroupBox1.Controls.Add(Me.TxtWhole1Amt)
        Me.GroupBox1.Controls.Add(Me.TxtWhole1Per)
        Me.GroupBox1.Controls.Add(Me.TxtMRPR)
        Me.GroupBox1.Controls.Add(Me.TxtMRPAmt)
        Me.GroupBox1.Controls.Add(Me.TxtEanCode)
        Me.GroupBox1.Controls.Add(Me.TxtWhole5Per)
        Me.GroupBox1.Controls.Add(Me.TxtWhole3Per)
        Me.GroupBox1.Controls.Add(Me.Label32)
        Me.GroupBox1.Controls.Add(Me.TxtWhole2Per)
        Me.GroupBox1.Controls.Add(Me.TxtWhole2Amt)
        Me.GroupBox1.Controls.Add(Me.TxtWholeSaleRate2)
        Me.GroupBox1.Controls.Add(Me.TxtWholeSaleRate3)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.TxtWholeSaleRate4)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.TxtWhole3Amt)
        Me.GroupBox1.Controls.Add(Me.TxtWholeSaleRate5)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.GroupBox1.Controls.Add(Me.TxtWhole5Amt)
        Me.GroupBox1.Controls.Add(Me.TxtWhole4Per)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.TxtWhole4Amt)
        Me.GroupBox1.Controls.Add(Me.TxtSalAmt)
        Me.GroupBox1.Controls.Add(Me.TxtMRPPer)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.TxtActPcs)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TxtFreePcs)
        Me.GroupBox1.Controls.Add(Me.ChkPR)
        Me.GroupBox1.Controls.Add(Me.TxtWholeSaleRate1)
        Me.GroupBox1.Controls.Add(Me.TxtSalRateR)
        Me.GroupBox1.Controls.Add(Me.TxtPurRateR)
        Me.GroupBox1.Controls.Add(Me.Label39)
        Me.GroupBox1.Controls.Add(Me.TxtTagRemarks)
        Me.GroupBox1.Controls.Add(Me.TxtRemarks)
        Me.GroupBox1.Controls.Add(Me.TxtSearch)
        Me.GroupBox1.Controls.Add(Me.TextBox9)
        Me.GroupBox1.Controls.Add(Me.TxtCollAmtBal)
        Me.GroupBox1.Controls.Add(Me.TxtCollAmt)
        Me.GroupBox1.Controls.Add(Me.Label141)
        Me.GroupBox1.Controls.Add(Me.Label142)
        Me.GroupBox1.Controls.Add(Me.Label143)
        Me.GroupBox1.Controls.Add(Me.Label146)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.CboRemarks)
        Me.GroupBox1.Controls.Add(Me.Label164)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.TxtDiscount)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.TxtDiscPer)
        Me.GroupBox1.Controls.Add(Me.CboProPurTaxAc)
        Me.GroupBox1.Controls.Add(Me.CboProPurAc)
        Me.GroupBox1.Controls.Add(Me.TxtTotal)
        Me.GroupBox1.Controls.Add(Me.TxtTax)
        Me.GroupBox1.Controls.Add(Me.TxtTaxPer)
        Me.GroupBox1.Controls.Add(Me.TxtNetAmt)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label165)
        Me.GroupBox1.Controls.Add(Me.TxtWeight)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(8, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(9, 220)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(985, 423)
        Me.GroupBox1.TabIndex = 657
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "`"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Transparent
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Blue
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(53, 19)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(0, 0)
        Me.Button2.TabIndex = 629
        Me.Button2.Text = "&Product"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'TxtDisc
        '
        Me.TxtDisc.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDisc.Location = New System.Drawing.Point(476, 199)
        Me.TxtDisc.Name = "TxtDisc"
        Me.TxtDisc.Size = New System.Drawing.Size(32, 24)
        Me.TxtDisc.TabIndex = 628
        Me.TxtDisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtDisc.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(12, 142)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(41, 13)
        Me.Label20.TabIndex = 29
        Me.Label20.Text = "Search"
        Me.Label20.Visible = False
        '
        'TxtTotPieces
        '
        Me.TxtTotPieces.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotPieces.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotPieces.ForeColor = System.Drawing.Color.Black
        Me.TxtTotPieces.Location = New System.Drawing.Point(475, 316)
        Me.TxtTotPieces.Name = "TxtTotPieces"
        Me.TxtTotPieces.Size = New System.Drawing.Size(101, 29)
        Me.TxtTotPieces.TabIndex = 28
        Me.TxtTotPieces.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FrameCharges
        '
        Me.FrameCharges.BackColor = System.Drawing.Color.Transparent
        Me.FrameCharges.Controls.Add(Me.Label151)
        Me.FrameCharges.Controls.Add(Me.Label149)
        Me.FrameCharges.Controls.Add(Me.Label150)
        Me.FrameCharges.Controls.Add(Me.TxtDiscountPer)
        Me.FrameCharges.Controls.Add(Me.Label148)
        Me.FrameCharges.Controls.Add(Me.Label147)
        Me.FrameCharges.Controls.Add(Me.TxtTotalDisc)
        Me.FrameCharges.Controls.Add(Me.CboOthers)
        Me.FrameCharges.Controls.Add(Me.ChkUnLoad)
        Me.FrameCharges.Controls.Add(Me.ChkFreight)
        Me.FrameCharges.Controls.Add(Me.TxtUnLoadAmt)
        Me.FrameCharges.Controls.Add(Me.cboUnLoading)
        Me.FrameCharges.Controls.Add(Me.TxtBags)
        Me.FrameCharges.Controls.Add(Me.CboTransport)
        Me.FrameCharges.Controls.Add(Me.Label137)
        Me.FrameCharges.Controls.Add(Me.Label136)
        Me.FrameCharges.Controls.Add(Me.DtpLRDate)
        Me.FrameCharges.Controls.Add(Me.TxtLRNO)
        Me.FrameCharges.Controls.Add(Me.TxtTotBal)
        Me.FrameCharges.Controls.Add(Me.Msf)
        Me.FrameCharges.Controls.Add(Me.Label67)
        Me.FrameCharges.Controls.Add(Me.TxtFreightAmt)
        Me.FrameCharges.Controls.Add(Me.CboFrieght)
        Me.FrameCharges.Controls.Add(Me.Label68)
        Me.FrameCharges.Controls.Add(Me.Label139)
        Me.FrameCharges.Controls.Add(Me.Label138)
        Me.FrameCharges.Controls.Add(Me.Label140)
        Me.FrameCharges.Location = New System.Drawing.Point(11, 401)
        Me.FrameCharges.Name = "FrameCharges"
        Me.FrameCharges.Size = New System.Drawing.Size(968, 74)
        Me.FrameCharges.TabIndex = 610
        Me.FrameCharges.TabStop = False
        Me.FrameCharges.Visible = False
        '
        'Label151
        '
        Me.Label151.AutoSize = True
        Me.Label151.Enabled = False
        Me.Label151.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label151.ForeColor = System.Drawing.Color.Blue
        Me.Label151.Location = New System.Drawing.Point(612, 49)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(43, 13)
        Me.Label151.TabIndex = 223
        Me.Label151.Text = "DISC %"
        '
        'Label149
        '
        Me.Label149.AutoSize = True
        Me.Label149.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label149.ForeColor = System.Drawing.Color.Blue
        Me.Label149.Location = New System.Drawing.Point(371, 51)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(71, 13)
        Me.Label149.TabIndex = 222
        Me.Label149.Text = "UNLOADING"
        '
        'Label150
        '
        Me.Label150.AutoSize = True
        Me.Label150.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label150.ForeColor = System.Drawing.Color.Blue
        Me.Label150.Location = New System.Drawing.Point(6, 51)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(54, 13)
        Me.Label150.TabIndex = 221
        Me.Label150.Text = "FREIGHT"
        '
        'TxtDiscountPer
        '
        Me.TxtDiscountPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDiscountPer.Enabled = False
        Me.TxtDiscountPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDiscountPer.Location = New System.Drawing.Point(665, 44)
        Me.TxtDiscountPer.Name = "TxtDiscountPer"
        Me.TxtDiscountPer.Size = New System.Drawing.Size(128, 24)
        Me.TxtDiscountPer.TabIndex = 220
        Me.TxtDiscountPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label148
        '
        Me.Label148.AutoSize = True
        Me.Label148.Enabled = False
        Me.Label148.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label148.ForeColor = System.Drawing.Color.Blue
        Me.Label148.Location = New System.Drawing.Point(793, 49)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(32, 13)
        Me.Label148.TabIndex = 219
        Me.Label148.Text = "DISC"
        '
        'Label147
        '
        Me.Label147.AutoSize = True
        Me.Label147.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label147.ForeColor = System.Drawing.Color.Blue
        Me.Label147.Location = New System.Drawing.Point(379, 53)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(43, 13)
        Me.Label147.TabIndex = 218
        Me.Label147.Text = "DISC %"
        '
        'TxtTotalDisc
        '
        Me.TxtTotalDisc.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotalDisc.Enabled = False
        Me.TxtTotalDisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalDisc.Location = New System.Drawing.Point(828, 44)
        Me.TxtTotalDisc.Name = "TxtTotalDisc"
        Me.TxtTotalDisc.Size = New System.Drawing.Size(137, 24)
        Me.TxtTotalDisc.TabIndex = 216
        Me.TxtTotalDisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboOthers
        '
        Me.CboOthers.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboOthers.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboOthers.FormattingEnabled = True
        Me.CboOthers.Location = New System.Drawing.Point(445, -22)
        Me.CboOthers.Name = "CboOthers"
        Me.CboOthers.Size = New System.Drawing.Size(371, 24)
        Me.CboOthers.TabIndex = 215
        Me.CboOthers.Visible = False
        '
        'ChkUnLoad
        '
        Me.ChkUnLoad.AutoSize = True
        Me.ChkUnLoad.Checked = True
        Me.ChkUnLoad.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkUnLoad.ForeColor = System.Drawing.Color.Blue
        Me.ChkUnLoad.Location = New System.Drawing.Point(552, 49)
        Me.ChkUnLoad.Name = "ChkUnLoad"
        Me.ChkUnLoad.Size = New System.Drawing.Size(53, 17)
        Me.ChkUnLoad.TabIndex = 214
        Me.ChkUnLoad.Text = "OWN"
        Me.ChkUnLoad.UseVisualStyleBackColor = True
        '
        'TxtLRNO
        '
        Me.TxtLRNO.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLRNO.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLRNO.ForeColor = System.Drawing.Color.Black
        Me.TxtLRNO.Location = New System.Drawing.Point(444, 9)
        Me.TxtLRNO.Name = "TxtLRNO"
        Me.TxtLRNO.Size = New System.Drawing.Size(163, 26)
        Me.TxtLRNO.TabIndex = 203
        Me.TxtLRNO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotBal
        '
        Me.TxtTotBal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotBal.Enabled = False
        Me.TxtTotBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotBal.ForeColor = System.Drawing.Color.Red
        Me.TxtTotBal.Location = New System.Drawing.Point(750, 109)
        Me.TxtTotBal.Name = "TxtTotBal"
        Me.TxtTotBal.Size = New System.Drawing.Size(133, 29)
        Me.TxtTotBal.TabIndex = 202
        Me.TxtTotBal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotBal.Visible = False
        '
        'Msf
        '
        Me.Msf.BackColor = System.Drawing.Color.PowderBlue
        Me.Msf.ColumnInfo = "7,1,0,0,0,95,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(339, 154)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.Msf.Size = New System.Drawing.Size(630, 72)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 196
        Me.Msf.Visible = False
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.Color.Blue
        Me.Label67.Location = New System.Drawing.Point(6, 16)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(74, 13)
        Me.Label67.TabIndex = 56
        Me.Label67.Text = "TRANSPORT"
        '
        'TxtFreightAmt
        '
        Me.TxtFreightAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFreightAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFreightAmt.Location = New System.Drawing.Point(78, 45)
        Me.TxtFreightAmt.Name = "TxtFreightAmt"
        Me.TxtFreightAmt.Size = New System.Drawing.Size(239, 24)
        Me.TxtFreightAmt.TabIndex = 51
        Me.TxtFreightAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboFrieght
        '
        Me.CboFrieght.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboFrieght.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboFrieght.FormattingEnabled = True
        Me.CboFrieght.Location = New System.Drawing.Point(445, -82)
        Me.CboFrieght.Name = "CboFrieght"
        Me.CboFrieght.Size = New System.Drawing.Size(371, 24)
        Me.CboFrieght.TabIndex = 49
        Me.CboFrieght.Visible = False
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.Color.Blue
        Me.Label68.Location = New System.Drawing.Point(793, 16)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(36, 13)
        Me.Label68.TabIndex = 55
        Me.Label68.Text = "BAGS"
        '
        'Label139
        '
        Me.Label139.AutoSize = True
        Me.Label139.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label139.ForeColor = System.Drawing.Color.Blue
        Me.Label139.Location = New System.Drawing.Point(373, -46)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(71, 13)
        Me.Label139.TabIndex = 212
        Me.Label139.Text = "UNLOADING"
        Me.Label139.Visible = False
        '
        'Label138
        '
        Me.Label138.AutoSize = True
        Me.Label138.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label138.ForeColor = System.Drawing.Color.Blue
        Me.Label138.Location = New System.Drawing.Point(373, -76)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(54, 13)
        Me.Label138.TabIndex = 208
        Me.Label138.Text = "FREIGHT"
        Me.Label138.Visible = False
        '
        'Label140
        '
        Me.Label140.AutoSize = True
        Me.Label140.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label140.ForeColor = System.Drawing.Color.Blue
        Me.Label140.Location = New System.Drawing.Point(373, -17)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(63, 13)
        Me.Label140.TabIndex = 217
        Me.Label140.Text = "DISCOUNT"
        Me.Label140.Visible = False
        '
        'CboPBranch
        '
        Me.CboPBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPBranch.FormattingEnabled = True
        Me.CboPBranch.Location = New System.Drawing.Point(489, 149)
        Me.CboPBranch.Name = "CboPBranch"
        Me.CboPBranch.Size = New System.Drawing.Size(17, 28)
        Me.CboPBranch.TabIndex = 3
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label133.ForeColor = System.Drawing.Color.Blue
        Me.Label133.Location = New System.Drawing.Point(754, 163)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(60, 13)
        Me.Label133.TabIndex = 596
        Me.Label133.Text = "REMARKS"
        Me.Label133.Visible = False
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label119.ForeColor = System.Drawing.Color.Blue
        Me.Label119.Location = New System.Drawing.Point(872, 149)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(47, 13)
        Me.Label119.TabIndex = 109
        Me.Label119.Text = "Barcode"
        '
        'TxtBarcode
        '
        Me.TxtBarcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBarcode.Location = New System.Drawing.Point(874, 144)
        Me.TxtBarcode.Name = "TxtBarcode"
        Me.TxtBarcode.Size = New System.Drawing.Size(45, 22)
        Me.TxtBarcode.TabIndex = 108
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.TxtPurRetBal)
        Me.GroupBox3.Controls.Add(Me.TxtBalance)
        Me.GroupBox3.Controls.Add(Me.TxtPurchase)
        Me.GroupBox3.Controls.Add(Me.Label66)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.TxtRoundOff)
        Me.GroupBox3.Controls.Add(Me.TxtSchDiscount)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.TxtSchDiscPer)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.TxtOpAmt)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Location = New System.Drawing.Point(-1, 368)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(985, 44)
        Me.GroupBox3.TabIndex = 658
        Me.GroupBox3.TabStop = False
        '
        'TxtPurRetBal
        '
        Me.TxtPurRetBal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurRetBal.Enabled = False
        Me.TxtPurRetBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurRetBal.ForeColor = System.Drawing.Color.Black
        Me.TxtPurRetBal.Location = New System.Drawing.Point(866, 11)
        Me.TxtPurRetBal.Name = "TxtPurRetBal"
        Me.TxtPurRetBal.Size = New System.Drawing.Size(114, 26)
        Me.TxtPurRetBal.TabIndex = 92
        Me.TxtPurRetBal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtPurRetBal.Visible = False
        '
        'TxtBalance
        '
        Me.TxtBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalance.Location = New System.Drawing.Point(838, 11)
        Me.TxtBalance.Name = "TxtBalance"
        Me.TxtBalance.Size = New System.Drawing.Size(137, 26)
        Me.TxtBalance.TabIndex = 63
        Me.TxtBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPurchase
        '
        Me.TxtPurchase.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurchase.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurchase.Location = New System.Drawing.Point(455, 11)
        Me.TxtPurchase.Name = "TxtPurchase"
        Me.TxtPurchase.Size = New System.Drawing.Size(163, 26)
        Me.TxtPurchase.TabIndex = 61
        Me.TxtPurchase.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtPurchase.Visible = False
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ForeColor = System.Drawing.Color.Blue
        Me.Label66.Location = New System.Drawing.Point(100, 40)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(34, 13)
        Me.Label66.TabIndex = 57
        Me.Label66.Text = "Per %"
        Me.Label66.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(396, 15)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(43, 16)
        Me.Label18.TabIndex = 60
        Me.Label18.Text = "Sales"
        Me.Label18.Visible = False
        '
        'TxtRoundOff
        '
        Me.TxtRoundOff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRoundOff.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRoundOff.Location = New System.Drawing.Point(677, 11)
        Me.TxtRoundOff.Name = "TxtRoundOff"
        Me.TxtRoundOff.Size = New System.Drawing.Size(128, 26)
        Me.TxtRoundOff.TabIndex = 58
        Me.TxtRoundOff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSchDiscount
        '
        Me.TxtSchDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSchDiscount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSchDiscount.Location = New System.Drawing.Point(475, 51)
        Me.TxtSchDiscount.Name = "TxtSchDiscount"
        Me.TxtSchDiscount.Size = New System.Drawing.Size(127, 26)
        Me.TxtSchDiscount.TabIndex = 56
        Me.TxtSchDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtSchDiscount.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(223, 9)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(85, 13)
        Me.Label23.TabIndex = 36
        Me.Label23.Text = "Balance Amount"
        Me.Label23.Visible = False
        '
        'TxtSchDiscPer
        '
        Me.TxtSchDiscPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSchDiscPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSchDiscPer.Location = New System.Drawing.Point(373, 51)
        Me.TxtSchDiscPer.Name = "TxtSchDiscPer"
        Me.TxtSchDiscPer.Size = New System.Drawing.Size(59, 26)
        Me.TxtSchDiscPer.TabIndex = 54
        Me.TxtSchDiscPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtSchDiscPer.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(26, 9)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(83, 13)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "Receipt Amount"
        Me.Label13.Visible = False
        '
        'TxtOpAmt
        '
        Me.TxtOpAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOpAmt.Location = New System.Drawing.Point(90, 11)
        Me.TxtOpAmt.Name = "TxtOpAmt"
        Me.TxtOpAmt.Size = New System.Drawing.Size(294, 26)
        Me.TxtOpAmt.TabIndex = 31
        Me.TxtOpAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtOpAmt.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(17, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 16)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "Opening"
        Me.Label12.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(317, 55)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 16)
        Me.Label11.TabIndex = 55
        Me.Label11.Text = "Others%"
        Me.Label11.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(622, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(52, 16)
        Me.Label16.TabIndex = 59
        Me.Label16.Text = "Rnd Off"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(430, 56)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(47, 16)
        Me.Label22.TabIndex = 57
        Me.Label22.Text = "Others"
        Me.Label22.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(802, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(39, 16)
        Me.Label19.TabIndex = 62
        Me.Label19.Text = "Total"
        '
        'LstAddPR
        '
        Me.LstAddPR.AllowColumnReorder = True
        Me.LstAddPR.AllowDrop = True
        Me.LstAddPR.AutoArrange = False
        Me.LstAddPR.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstAddPR.BackgroundImageTiled = True
        Me.LstAddPR.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAddPR.ForeColor = System.Drawing.Color.Black
        Me.LstAddPR.FullRowSelect = True
        Me.LstAddPR.GridLines = True
        Me.LstAddPR.LabelEdit = True
        Me.LstAddPR.Location = New System.Drawing.Point(-8, 170)
        Me.LstAddPR.MultiSelect = False
        Me.LstAddPR.Name = "LstAddPR"
        Me.LstAddPR.Size = New System.Drawing.Size(978, 89)
        Me.LstAddPR.TabIndex = 88
        Me.LstAddPR.UseCompatibleStateImageBehavior = False
        Me.LstAddPR.View = System.Windows.Forms.View.Details
        Me.LstAddPR.Visible = False
        '
        'TextBox11
        '
        Me.TextBox11.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox11.ForeColor = System.Drawing.Color.Black
        Me.TextBox11.Location = New System.Drawing.Point(634, 232)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(67, 20)
        Me.TextBox11.TabIndex = 92
        Me.TextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox11.Visible = False
        '
        'TxtTotTotalPR
        '
        Me.TxtTotTotalPR.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotTotalPR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotTotalPR.ForeColor = System.Drawing.Color.Black
        Me.TxtTotTotalPR.Location = New System.Drawing.Point(776, 227)
        Me.TxtTotTotalPR.Name = "TxtTotTotalPR"
        Me.TxtTotTotalPR.Size = New System.Drawing.Size(114, 20)
        Me.TxtTotTotalPR.TabIndex = 91
        Me.TxtTotTotalPR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotTotalPR.Visible = False
        '
        'TxtTotTaxPR
        '
        Me.TxtTotTaxPR.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotTaxPR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotTaxPR.ForeColor = System.Drawing.Color.Black
        Me.TxtTotTaxPR.Location = New System.Drawing.Point(776, 246)
        Me.TxtTotTaxPR.Name = "TxtTotTaxPR"
        Me.TxtTotTaxPR.Size = New System.Drawing.Size(67, 20)
        Me.TxtTotTaxPR.TabIndex = 90
        Me.TxtTotTaxPR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotTaxPR.Visible = False
        '
        'TxtTotNetAmtPR
        '
        Me.TxtTotNetAmtPR.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotNetAmtPR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotNetAmtPR.ForeColor = System.Drawing.Color.Black
        Me.TxtTotNetAmtPR.Location = New System.Drawing.Point(565, 225)
        Me.TxtTotNetAmtPR.Name = "TxtTotNetAmtPR"
        Me.TxtTotNetAmtPR.Size = New System.Drawing.Size(114, 20)
        Me.TxtTotNetAmtPR.TabIndex = 89
        Me.TxtTotNetAmtPR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotNetAmtPR.Visible = False
        '
        'TextBox18
        '
        Me.TextBox18.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox18.ForeColor = System.Drawing.Color.Black
        Me.TextBox18.Location = New System.Drawing.Point(154, 224)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(67, 20)
        Me.TextBox18.TabIndex = 87
        Me.TextBox18.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox18.Visible = False
        '
        'TxtTotPiecesPR
        '
        Me.TxtTotPiecesPR.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotPiecesPR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotPiecesPR.ForeColor = System.Drawing.Color.Black
        Me.TxtTotPiecesPR.Location = New System.Drawing.Point(-1, 248)
        Me.TxtTotPiecesPR.Name = "TxtTotPiecesPR"
        Me.TxtTotPiecesPR.Size = New System.Drawing.Size(67, 20)
        Me.TxtTotPiecesPR.TabIndex = 86
        Me.TxtTotPiecesPR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotPiecesPR.Visible = False
        '
        'TxtTotFreePcsPR
        '
        Me.TxtTotFreePcsPR.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotFreePcsPR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotFreePcsPR.ForeColor = System.Drawing.Color.Black
        Me.TxtTotFreePcsPR.Location = New System.Drawing.Point(17, 219)
        Me.TxtTotFreePcsPR.Name = "TxtTotFreePcsPR"
        Me.TxtTotFreePcsPR.Size = New System.Drawing.Size(67, 20)
        Me.TxtTotFreePcsPR.TabIndex = 85
        Me.TxtTotFreePcsPR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotFreePcsPR.Visible = False
        '
        'TxtTotDiscPR
        '
        Me.TxtTotDiscPR.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDiscPR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDiscPR.ForeColor = System.Drawing.Color.Black
        Me.TxtTotDiscPR.Location = New System.Drawing.Point(495, 243)
        Me.TxtTotDiscPR.Name = "TxtTotDiscPR"
        Me.TxtTotDiscPR.Size = New System.Drawing.Size(67, 20)
        Me.TxtTotDiscPR.TabIndex = 84
        Me.TxtTotDiscPR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotDiscPR.Visible = False
        '
        'TextBox22
        '
        Me.TextBox22.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox22.ForeColor = System.Drawing.Color.Black
        Me.TextBox22.Location = New System.Drawing.Point(421, 237)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(67, 20)
        Me.TextBox22.TabIndex = 83
        Me.TextBox22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox22.Visible = False
        '
        'TxtTotAmtPR
        '
        Me.TxtTotAmtPR.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotAmtPR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotAmtPR.ForeColor = System.Drawing.Color.Black
        Me.TxtTotAmtPR.Location = New System.Drawing.Point(290, 241)
        Me.TxtTotAmtPR.Name = "TxtTotAmtPR"
        Me.TxtTotAmtPR.Size = New System.Drawing.Size(114, 20)
        Me.TxtTotAmtPR.TabIndex = 82
        Me.TxtTotAmtPR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotAmtPR.Visible = False
        '
        'TxtTotActPcsPR
        '
        Me.TxtTotActPcsPR.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotActPcsPR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotActPcsPR.ForeColor = System.Drawing.Color.Black
        Me.TxtTotActPcsPR.Location = New System.Drawing.Point(79, 218)
        Me.TxtTotActPcsPR.Name = "TxtTotActPcsPR"
        Me.TxtTotActPcsPR.Size = New System.Drawing.Size(67, 20)
        Me.TxtTotActPcsPR.TabIndex = 81
        Me.TxtTotActPcsPR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotActPcsPR.Visible = False
        '
        'TxtSalPer
        '
        Me.TxtSalPer.Location = New System.Drawing.Point(279, 146)
        Me.TxtSalPer.Name = "TxtSalPer"
        Me.TxtSalPer.Size = New System.Drawing.Size(67, 20)
        Me.TxtSalPer.TabIndex = 95
        Me.TxtSalPer.Visible = False
        '
        'TxtWhole1Amt
        '
        Me.TxtWhole1Amt.Location = New System.Drawing.Point(376, 169)
        Me.TxtWhole1Amt.Name = "TxtWhole1Amt"
        Me.TxtWhole1Amt.Size = New System.Drawing.Size(67, 20)
        Me.TxtWhole1Amt.TabIndex = 103
        Me.TxtWhole1Amt.Visible = False
        '
        'TxtWhole1Per
        '
        Me.TxtWhole1Per.Location = New System.Drawing.Point(373, 143)
        Me.TxtWhole1Per.Name = "TxtWhole1Per"
        Me.TxtWhole1Per.Size = New System.Drawing.Size(67, 20)
        Me.TxtWhole1Per.TabIndex = 96
        Me.TxtWhole1Per.Visible = False
        '
        'TxtMRPR
        '
        Me.TxtMRPR.BackColor = System.Drawing.Color.White
        Me.TxtMRPR.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMRPR.Location = New System.Drawing.Point(205, 143)
        Me.TxtMRPR.Name = "TxtMRPR"
        Me.TxtMRPR.Size = New System.Drawing.Size(111, 29)
        Me.TxtMRPR.TabIndex = 62
        Me.TxtMRPR.Visible = False
        '
        'TxtMRPAmt
        '
        Me.TxtMRPAmt.Location = New System.Drawing.Point(242, 155)
        Me.TxtMRPAmt.Name = "TxtMRPAmt"
        Me.TxtMRPAmt.Size = New System.Drawing.Size(67, 20)
        Me.TxtMRPAmt.TabIndex = 101
        Me.TxtMRPAmt.Visible = False
        '
        'TxtEanCode
        '
        Me.TxtEanCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtEanCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEanCode.Location = New System.Drawing.Point(731, 149)
        Me.TxtEanCode.Name = "TxtEanCode"
        Me.TxtEanCode.Size = New System.Drawing.Size(152, 22)
        Me.TxtEanCode.TabIndex = 60
        Me.TxtEanCode.Visible = False
        '
        'TxtWhole5Per
        '
        Me.TxtWhole5Per.Location = New System.Drawing.Point(692, 137)
        Me.TxtWhole5Per.Name = "TxtWhole5Per"
        Me.TxtWhole5Per.Size = New System.Drawing.Size(114, 20)
        Me.TxtWhole5Per.TabIndex = 100
        Me.TxtWhole5Per.Visible = False
        '
        'TxtWhole3Per
        '
        Me.TxtWhole3Per.Location = New System.Drawing.Point(583, 144)
        Me.TxtWhole3Per.Name = "TxtWhole3Per"
        Me.TxtWhole3Per.Size = New System.Drawing.Size(67, 20)
        Me.TxtWhole3Per.TabIndex = 98
        Me.TxtWhole3Per.Visible = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(557, 135)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(40, 13)
        Me.Label32.TabIndex = 75
        Me.Label32.Text = "STAFF"
        Me.Label32.Visible = False
        '
        'TxtWhole2Per
        '
        Me.TxtWhole2Per.Location = New System.Drawing.Point(429, 145)
        Me.TxtWhole2Per.Name = "TxtWhole2Per"
        Me.TxtWhole2Per.Size = New System.Drawing.Size(114, 20)
        Me.TxtWhole2Per.TabIndex = 97
        Me.TxtWhole2Per.Visible = False
        '
        'TxtWhole2Amt
        '
        Me.TxtWhole2Amt.Location = New System.Drawing.Point(444, 139)
        Me.TxtWhole2Amt.Name = "TxtWhole2Amt"
        Me.TxtWhole2Amt.Size = New System.Drawing.Size(114, 20)
        Me.TxtWhole2Amt.TabIndex = 104
        Me.TxtWhole2Amt.Visible = False
        '
        'TxtWholeSaleRate2
        '
        Me.TxtWholeSaleRate2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtWholeSaleRate2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWholeSaleRate2.Location = New System.Drawing.Point(367, 138)
        Me.TxtWholeSaleRate2.Name = "TxtWholeSaleRate2"
        Me.TxtWholeSaleRate2.Size = New System.Drawing.Size(123, 22)
        Me.TxtWholeSaleRate2.TabIndex = 70
        Me.TxtWholeSaleRate2.Visible = False
        '
        'TxtWholeSaleRate3
        '
        Me.TxtWholeSaleRate3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtWholeSaleRate3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWholeSaleRate3.Location = New System.Drawing.Point(475, 147)
        Me.TxtWholeSaleRate3.Name = "TxtWholeSaleRate3"
        Me.TxtWholeSaleRate3.Size = New System.Drawing.Size(76, 22)
        Me.TxtWholeSaleRate3.TabIndex = 71
        Me.TxtWholeSaleRate3.Visible = False
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Blue
        Me.Label35.Location = New System.Drawing.Point(492, 136)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(62, 13)
        Me.Label35.TabIndex = 67
        Me.Label35.Text = "FUNCTION"
        Me.Label35.Visible = False
        '
        'TxtWholeSaleRate4
        '
        Me.TxtWholeSaleRate4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtWholeSaleRate4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWholeSaleRate4.Location = New System.Drawing.Point(521, 135)
        Me.TxtWholeSaleRate4.Name = "TxtWholeSaleRate4"
        Me.TxtWholeSaleRate4.Size = New System.Drawing.Size(76, 22)
        Me.TxtWholeSaleRate4.TabIndex = 72
        Me.TxtWholeSaleRate4.Visible = False
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Blue
    End Sub
End Class
