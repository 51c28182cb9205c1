Partial Class FrmSales
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        LstAddCopy.Name = "LstAddCopy"
        LstAddCopy.Size = New System.Drawing.Size(10, 195)
        LstAddCopy.TabIndex = 110
        LstAddCopy.UseCompatibleStateImageBehavior = False
        LstAddCopy.View = System.Windows.Forms.View.Details
        LstAddCopy.Visible = False
        '
        'Label136
        '
        Label136.AutoSize = True
        Label136.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label136.ForeColor = System.Drawing.Color.Blue
        Label136.Location = New System.Drawing.Point(387, 16)
        Label136.Name = "Label136"
        Label136.Size = New System.Drawing.Size(43, 13)
        Label136.TabIndex = 205
        Label136.Text = "LR_NO"
        '
        'TxtTotTotal
        '
        TxtTotTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTotTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTotTotal.ForeColor = System.Drawing.Color.Black
        TxtTotTotal.Location = New System.Drawing.Point(825, 316)
        TxtTotTotal.Name = "TxtTotTotal"
        TxtTotTotal.Size = New System.Drawing.Size(155, 29)
        TxtTotTotal.TabIndex = 78
        TxtTotTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LstAddLess
        '
        LstAddLess.AllowColumnReorder = True
        LstAddLess.AllowDrop = True
        LstAddLess.AutoArrange = False
        LstAddLess.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        LstAddLess.BackgroundImageTiled = True
        LstAddLess.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LstAddLess.ForeColor = System.Drawing.Color.Black
        LstAddLess.FullRowSelect = True
        LstAddLess.GridLines = True
        LstAddLess.LabelEdit = True
        LstAddLess.Location = New System.Drawing.Point(416, 474)
        LstAddLess.MultiSelect = False
        LstAddLess.Name = "LstAddLess"
        LstAddLess.Size = New System.Drawing.Size(330, 34)
        LstAddLess.TabIndex = 58
        LstAddLess.UseCompatibleStateImageBehavior = False
        LstAddLess.View = System.Windows.Forms.View.Details
        '
        'Label31
        '
        Label31.AutoSize = True
        Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label31.ForeColor = System.Drawing.Color.Blue
        Label31.Location = New System.Drawing.Point(0, 111)
        Label31.Name = "Label31"
        Label31.Size = New System.Drawing.Size(58, 13)
        Label31.TabIndex = 57
        Label31.Text = "NET_AMT"
        '
        'TxtTotTax
        '
        TxtTotTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTotTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTotTax.ForeColor = System.Drawing.Color.Black
        TxtTotTax.Location = New System.Drawing.Point(720, 316)
        TxtTotTax.Name = "TxtTotTax"
        TxtTotTax.Size = New System.Drawing.Size(105, 29)
        TxtTotTax.TabIndex = 77
        TxtTotTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotNetAmt
        '
        TxtTotNetAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTotNetAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTotNetAmt.ForeColor = System.Drawing.Color.Black
        TxtTotNetAmt.Location = New System.Drawing.Point(576, 316)
        TxtTotNetAmt.Name = "TxtTotNetAmt"
        TxtTotNetAmt.Size = New System.Drawing.Size(146, 29)
        TxtTotNetAmt.TabIndex = 76
        TxtTotNetAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtTotNetAmt.Visible = False
        '
        'CmbSubProduct
        '
        CmbSubProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CmbSubProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CmbSubProduct.FormattingEnabled = True
        CmbSubProduct.Location = New System.Drawing.Point(56, 49)
        CmbSubProduct.Name = "CmbSubProduct"
        CmbSubProduct.Size = New System.Drawing.Size(408, 24)
        CmbSubProduct.TabIndex = 599
        '
        'CboTransport
        '
        CboTransport.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboTransport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboTransport.FormattingEnabled = True
        CboTransport.Location = New System.Drawing.Point(78, 10)
        CboTransport.Name = "CboTransport"
        CboTransport.Size = New System.Drawing.Size(294, 24)
        CboTransport.TabIndex = 207
        '
        'TxtNetAmt
        '
        TxtNetAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtNetAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        TxtNetAmt.Location = New System.Drawing.Point(56, 105)
        TxtNetAmt.Name = "TxtNetAmt"
        TxtNetAmt.Size = New System.Drawing.Size(118, 24)
        TxtNetAmt.TabIndex = 56
        TxtNetAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label137
        '
        Label137.AutoSize = True
        Label137.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label137.ForeColor = System.Drawing.Color.Blue
        Label137.Location = New System.Drawing.Point(608, 16)
        Label137.Name = "Label137"
        Label137.Size = New System.Drawing.Size(56, 13)
        Label137.TabIndex = 206
        Label137.Text = "LR_DATE"
        '
        'TxtTaxPer
        '
        TxtTaxPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTaxPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTaxPer.Location = New System.Drawing.Point(210, 105)
        TxtTaxPer.Name = "TxtTaxPer"
        TxtTaxPer.Size = New System.Drawing.Size(51, 24)
        TxtTaxPer.TabIndex = 55
        TxtTaxPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBaseWholeSale5
        '
        TxtBaseWholeSale5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtBaseWholeSale5.ForeColor = System.Drawing.Color.Red
        TxtBaseWholeSale5.Location = New System.Drawing.Point(883, 54)
        TxtBaseWholeSale5.Name = "TxtBaseWholeSale5"
        TxtBaseWholeSale5.Size = New System.Drawing.Size(126, 26)
        TxtBaseWholeSale5.TabIndex = 46
        TxtBaseWholeSale5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblproname
        '
        lblproname.AutoSize = True
        lblproname.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblproname.Location = New System.Drawing.Point(4, 79)
        lblproname.Name = "lblproname"
        lblproname.Size = New System.Drawing.Size(129, 13)
        lblproname.TabIndex = 39
        lblproname.Text = "THOOR DAL PRE 1 KGS"
        '
        'TextBox24
        '
        TextBox24.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox24.Location = New System.Drawing.Point(269, 58)
        TextBox24.Name = "TextBox24"
        TextBox24.Size = New System.Drawing.Size(129, 26)
        TextBox24.TabIndex = 37
        '
        'lbltax
        '
        lbltax.AutoSize = True
        lbltax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbltax.Location = New System.Drawing.Point(112, 62)
        lbltax.Name = "lbltax"
        lbltax.Size = New System.Drawing.Size(91, 13)
        lbltax.TabIndex = 38
        lbltax.Text = "INCL OF TAXS"
        '
        'TxtNo_Tags
        '
        TxtNo_Tags.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtNo_Tags.Location = New System.Drawing.Point(269, 122)
        TxtNo_Tags.Name = "TxtNo_Tags"
        TxtNo_Tags.Size = New System.Drawing.Size(129, 26)
        TxtNo_Tags.TabIndex = 39
        '
        'lblMRP
        '
        lblMRP.AutoSize = True
        lblMRP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblMRP.Location = New System.Drawing.Point(24, 22)
        lblMRP.Name = "lblMRP"
        lblMRP.Size = New System.Drawing.Size(34, 13)
        lblMRP.TabIndex = 36
        lblMRP.Text = "MRP"
        lblMRP.Visible = False
        '
        'lblRs
        '
        lblRs.AutoSize = True
        lblRs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblRs.Location = New System.Drawing.Point(112, 97)
        lblRs.Name = "lblRs"
        lblRs.Size = New System.Drawing.Size(67, 16)
        lblRs.TabIndex = 37
        lblRs.Text = "Rs.82.00"
        '
        'lblPKD
        '
        lblPKD.AutoSize = True
        lblPKD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblPKD.Location = New System.Drawing.Point(113, 22)
        lblPKD.Name = "lblPKD"
        lblPKD.Size = New System.Drawing.Size(90, 13)
        lblPKD.TabIndex = 35
        lblPKD.Text = "PKD 15/10/12"
        '
        'Label124
        '
        Label124.AutoSize = True
        Label124.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label124.Location = New System.Drawing.Point(209, 129)
        Label124.Name = "Label124"
        Label124.Size = New System.Drawing.Size(58, 13)
        Label124.TabIndex = 38
        Label124.Text = "No_Tags"
        '
        'Label125
        '
        Label125.AutoSize = True
        Label125.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label125.Location = New System.Drawing.Point(217, 66)
        Label125.Name = "Label125"
        Label125.Size = New System.Drawing.Size(34, 13)
        Label125.TabIndex = 36
        Label125.Text = "Rate"
        '
        '_c1BarCode
        '
        _c1BarCode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        _c1BarCode.BarHeight = 30
        _c1BarCode.Font = New Font("Bodoni MT Poster Compressed", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _c1BarCode.Location = New System.Drawing.Point(8, 44)
        _c1BarCode.Name = "_c1BarCode"
        _c1BarCode.Size = New System.Drawing.Size(106, 31)
        _c1BarCode.TabIndex = 255
        _c1BarCode.Text = "123456"
        _c1BarCode.Visible = False
        '
        'TxtBaseWholeSale4
        '
        TxtBaseWholeSale4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtBaseWholeSale4.ForeColor = System.Drawing.Color.Red
        TxtBaseWholeSale4.Location = New System.Drawing.Point(757, 54)
        TxtBaseWholeSale4.Name = "TxtBaseWholeSale4"
        TxtBaseWholeSale4.Size = New System.Drawing.Size(126, 26)
        TxtBaseWholeSale4.TabIndex = 45
        TxtBaseWholeSale4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label126
        '
        Label126.AutoSize = True
        Label126.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label126.Location = New System.Drawing.Point(5, 64)
        Label126.Name = "Label126"
        Label126.Size = New System.Drawing.Size(63, 13)
        Label126.TabIndex = 35
        Label126.Text = "BKD Date"
        '
        'lblcompname
        '
        lblcompname.AutoSize = True
        lblcompname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblcompname.Location = New System.Drawing.Point(3, 4)
        lblcompname.Name = "lblcompname"
        lblcompname.Size = New System.Drawing.Size(156, 15)
        lblcompname.TabIndex = 33
        lblcompname.Text = "DEMO RETAIL STORE"
        '
        'DateTimePicker1
        '
        DateTimePicker1.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        DateTimePicker1.CustomFormat = "dd/MMM/yyyy"
        DateTimePicker1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        DateTimePicker1.Location = New System.Drawing.Point(69, 58)
        DateTimePicker1.Name = "DateTimePicker1"
        DateTimePicker1.ShowCheckBox = True
        DateTimePicker1.Size = New System.Drawing.Size(142, 26)
        DateTimePicker1.TabIndex = 34
        '
        'lbladdress
        '
        lbladdress.AutoSize = True
        lbladdress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbladdress.Location = New System.Drawing.Point(8, 18)
        lbladdress.Name = "lbladdress"
        lbladdress.Size = New System.Drawing.Size(10, 15)
        lbladdress.TabIndex = 34
        lbladdress.Text = " "
        '
        'Panel6
        '
        Panel6.BackColor = System.Drawing.Color.White
        Panel6.Controls.Add(Me.LblExpDate)
        Panel6.Controls.Add(Me.lblprocode)
        Panel6.Controls.Add(Me._c1BarCode)
        Panel6.Controls.Add(Me.lblproname)
        Panel6.Controls.Add(Me.lbltax)
        Panel6.Controls.Add(Me.lblRs)
        Panel6.Controls.Add(Me.lblMRP)
        Panel6.Controls.Add(Me.lblPKD)
        Panel6.Controls.Add(Me.lbladdress)
        Panel6.Controls.Add(Me.lblcompname)
        Panel6.Location = New System.Drawing.Point(625, 14)
        Panel6.Name = "Panel6"
        Panel6.Size = New System.Drawing.Size(206, 116)
        Panel6.TabIndex = 33
        '
        'LblExpDate
        '
        Me.LblExpDate.AutoSize = True
        Me.LblExpDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblExpDate.Location = New System.Drawing.Point(114, 42)
        Me.LblExpDate.Name = "LblExpDate"
        Me.LblExpDate.Size = New System.Drawing.Size(89, 13)
        Me.LblExpDate.TabIndex = 257
        Me.LblExpDate.Text = "EXP 15/10/12"
        '
        'lblprocode
        '
        Me.lblprocode.AutoSize = True
        Me.lblprocode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblprocode.Location = New System.Drawing.Point(6, 97)
        Me.lblprocode.Name = "lblprocode"
        Me.lblprocode.Size = New System.Drawing.Size(49, 15)
        Me.lblprocode.TabIndex = 256
        Me.lblprocode.Text = "123456"
        '
        'Label121
        '
        Label121.AutoSize = True
        Label121.BackColor = System.Drawing.Color.Transparent
        Label121.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label121.ForeColor = System.Drawing.Color.Black
        Label121.Location = New System.Drawing.Point(40, 51)
        Label121.Name = "Label121"
        Label121.Size = New System.Drawing.Size(69, 13)
        Label121.TabIndex = 159
        Label121.Text = "ReSolution"
        '
        'Label122
        '
        Label122.AutoSize = True
        Label122.BackColor = System.Drawing.Color.Transparent
        Label122.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label122.ForeColor = System.Drawing.Color.Black
        Label122.Location = New System.Drawing.Point(39, 76)
        Label122.Name = "Label122"
        Label122.Size = New System.Drawing.Size(47, 13)
        Label122.TabIndex = 160
        Label122.Text = "Source"
        '
        'comboPrintResolution
        '
        comboPrintResolution.FormattingEnabled = True
        comboPrintResolution.Location = New System.Drawing.Point(111, 47)
        comboPrintResolution.Name = "comboPrintResolution"
        comboPrintResolution.Size = New System.Drawing.Size(241, 21)
        comboPrintResolution.TabIndex = 155
        '
        'Panel4
        '
        Panel4.BackColor = System.Drawing.Color.Transparent
        Panel4.Controls.Add(Me.Label120)
        Panel4.Controls.Add(Me.DtpExpDate)
        Panel4.Controls.Add(Me.Panel5)
        Panel4.Controls.Add(Me.cmdPrint)
        Panel4.Controls.Add(Me.TxtNo_Tags)
        Panel4.Controls.Add(Me.Label124)
        Panel4.Controls.Add(Me.TextBox24)
        Panel4.Controls.Add(Me.Label125)
        Panel4.Controls.Add(Me.Label126)
        Panel4.Controls.Add(Me.DateTimePicker1)
        Panel4.Controls.Add(Me.Panel6)
        Panel4.Controls.Add(Me.ComboBox2)
        Panel4.Controls.Add(Me.Label127)
        Panel4.Location = New System.Drawing.Point(8, 529)
        Panel4.Name = "Panel4"
        Panel4.Size = New System.Drawing.Size(37, 16)
        Panel4.TabIndex = 667
        Panel4.Visible = False
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label120.Location = New System.Drawing.Point(5, 130)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(59, 13)
        Me.Label120.TabIndex = 164
        Me.Label120.Text = "Exp Date"
        '
        'DtpExpDate
        '
        Me.DtpExpDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpExpDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpExpDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpExpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpExpDate.Location = New System.Drawing.Point(69, 124)
        Me.DtpExpDate.Name = "DtpExpDate"
        Me.DtpExpDate.ShowCheckBox = True
        Me.DtpExpDate.Size = New System.Drawing.Size(142, 26)
        Me.DtpExpDate.TabIndex = 163
        '
        'Panel5
        '
        Panel5.Controls.Add(Me.comboPaperSize)
        Panel5.Controls.Add(Me.Label121)
        Panel5.Controls.Add(Me.Label122)
        Panel5.Controls.Add(Me.comboPrintResolution)
        Panel5.Controls.Add(Me.Label123)
        Panel5.Controls.Add(Me.comboPaperSource)
        Panel5.Controls.Add(Me.cmdPrintSettings)
        Panel5.Location = New System.Drawing.Point(92, 242)
        Panel5.Name = "Panel5"
        Panel5.Size = New System.Drawing.Size(412, 155)
        Panel5.TabIndex = 162
        Panel5.Visible = False
        '
        'comboPaperSize
        '
        comboPaperSize.FormattingEnabled = True
        comboPaperSize.Location = New System.Drawing.Point(111, 24)
        comboPaperSize.Name = "comboPaperSize"
        comboPaperSize.Size = New System.Drawing.Size(241, 21)
        comboPaperSize.TabIndex = 154
        '
        'Label123
        '
        Label123.AutoSize = True
        Label123.BackColor = System.Drawing.Color.Transparent
        Label123.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label123.ForeColor = System.Drawing.Color.Black
        Label123.Location = New System.Drawing.Point(41, 26)
        Label123.Name = "Label123"
        Label123.Size = New System.Drawing.Size(68, 13)
        Label123.TabIndex = 158
        Label123.Text = "Paper Size"
        '
        'comboPaperSource
        '
        comboPaperSource.FormattingEnabled = True
        comboPaperSource.Location = New System.Drawing.Point(111, 72)
        comboPaperSource.Name = "comboPaperSource"
        comboPaperSource.Size = New System.Drawing.Size(241, 21)
        comboPaperSource.TabIndex = 156
        '
        'cmdPrintSettings
        '
        cmdPrintSettings.BackColor = System.Drawing.Color.Transparent
        cmdPrintSettings.Location = New System.Drawing.Point(111, 98)
        cmdPrintSettings.Name = "cmdPrintSettings"
        cmdPrintSettings.Size = New System.Drawing.Size(239, 23)
        cmdPrintSettings.TabIndex = 157
        cmdPrintSettings.Text = "Printer Settings"
        cmdPrintSettings.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        cmdPrint.BackColor = System.Drawing.Color.Transparent
        cmdPrint.Location = New System.Drawing.Point(415, 58)
        cmdPrint.Name = "cmdPrint"
        cmdPrint.Size = New System.Drawing.Size(114, 91)
        cmdPrint.TabIndex = 161
        cmdPrint.Text = "Print"
        cmdPrint.UseVisualStyleBackColor = False
        '
        'ComboBox2
        '
        ComboBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        ComboBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ComboBox2.FormattingEnabled = True
        ComboBox2.Location = New System.Drawing.Point(69, 14)
        ComboBox2.Name = "ComboBox2"
        ComboBox2.Size = New System.Drawing.Size(521, 28)
        ComboBox2.TabIndex = 31
        '
        'Label127
        '
        Label127.AutoSize = True
        Label127.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label127.Location = New System.Drawing.Point(9, 24)
        Label127.Name = "Label127"
        Label127.Size = New System.Drawing.Size(62, 13)
        Label127.TabIndex = 32
        Label127.Text = "Pro Name"
        '
        'TxtBaseWholeSale3
        '
        TxtBaseWholeSale3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtBaseWholeSale3.ForeColor = System.Drawing.Color.Red
        TxtBaseWholeSale3.Location = New System.Drawing.Point(631, 54)
        TxtBaseWholeSale3.Name = "TxtBaseWholeSale3"
        TxtBaseWholeSale3.Size = New System.Drawing.Size(126, 26)
        TxtBaseWholeSale3.TabIndex = 44
        TxtBaseWholeSale3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CboFreeSearch
        '
        CboFreeSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboFreeSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboFreeSearch.FormattingEnabled = True
        CboFreeSearch.Location = New System.Drawing.Point(6, 17)
        CboFreeSearch.Name = "CboFreeSearch"
        CboFreeSearch.Size = New System.Drawing.Size(39, 21)
        CboFreeSearch.TabIndex = 7
        '
        'DataGridView1
        '
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView1.Location = New System.Drawing.Point(29, 166)
        DataGridView1.Name = "DataGridView1"
        DataGridView1.ReadOnly = True
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle1
        DataGridView1.Size = New System.Drawing.Size(32, 91)
        DataGridView1.TabIndex = 666
        DataGridView1.Visible = False
        '
        'TxtBaseWholeSale2
        '
        TxtBaseWholeSale2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtBaseWholeSale2.ForeColor = System.Drawing.Color.Red
        TxtBaseWholeSale2.Location = New System.Drawing.Point(505, 54)
        TxtBaseWholeSale2.Name = "TxtBaseWholeSale2"
        TxtBaseWholeSale2.Size = New System.Drawing.Size(126, 26)
        TxtBaseWholeSale2.TabIndex = 43
        TxtBaseWholeSale2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FrameFree
        '
        FrameFree.BackColor = System.Drawing.Color.LightGray
        FrameFree.Controls.Add(Me.Label132)
        FrameFree.Controls.Add(Me.TxtOfferTotalPcs)
        FrameFree.Controls.Add(Me.TxtStock)
        FrameFree.Controls.Add(Me.Label131)
        FrameFree.Controls.Add(Me.CboFreeEanCode)
        FrameFree.Controls.Add(Me.TxtFreePiece)
        FrameFree.Controls.Add(Me.LstFree)
        FrameFree.Controls.Add(Me.TxtStartPieces)
        FrameFree.Controls.Add(Me.CboFreeSubProduct)
        FrameFree.Controls.Add(Me.CboFreeSearch)
        FrameFree.Controls.Add(Me.Label52)
        FrameFree.Controls.Add(Me.Label15)
        FrameFree.Controls.Add(Me.Label56)
        FrameFree.Controls.Add(Me.Label49)
        FrameFree.Controls.Add(Me.Label53)
        FrameFree.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(8, Byte), Integer))
        FrameFree.Location = New System.Drawing.Point(5, 285)
        FrameFree.Name = "FrameFree"
        FrameFree.Size = New System.Drawing.Size(20, 186)
        FrameFree.TabIndex = 651
        FrameFree.TabStop = False
        FrameFree.Visible = False
        '
        'TxtStartPieces
        '
        TxtStartPieces.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtStartPieces.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtStartPieces.Location = New System.Drawing.Point(660, 17)
        TxtStartPieces.Name = "TxtStartPieces"
        TxtStartPieces.Size = New System.Drawing.Size(79, 20)
        TxtStartPieces.TabIndex = 10
        TxtStartPieces.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboFreeSubProduct
        '
        CboFreeSubProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboFreeSubProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboFreeSubProduct.FormattingEnabled = True
        CboFreeSubProduct.Location = New System.Drawing.Point(46, 17)
        CboFreeSubProduct.Name = "CboFreeSubProduct"
        CboFreeSubProduct.Size = New System.Drawing.Size(381, 21)
        CboFreeSubProduct.TabIndex = 8
        '
        'Label52
        '
        Label52.AutoSize = True
        Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label52.ForeColor = System.Drawing.Color.Blue
        Label52.Location = New System.Drawing.Point(185, 1)
        Label52.Name = "Label52"
        Label52.Size = New System.Drawing.Size(65, 13)
        Label52.TabIndex = 30
        Label52.Text = "FreeProduct"
        '
        'Label15
        '
        Label15.AutoSize = True
        Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label15.ForeColor = System.Drawing.Color.Blue
        Label15.Location = New System.Drawing.Point(515, 1)
        Label15.Name = "Label15"
        Label15.Size = New System.Drawing.Size(72, 13)
        Label15.TabIndex = 95
        Label15.Text = "FreeEanCode"
        '
        'Label56
        '
        Label56.AutoSize = True
        Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label56.ForeColor = System.Drawing.Color.Blue
        Label56.Location = New System.Drawing.Point(680, 1)
        Label56.Name = "Label56"
        Label56.Size = New System.Drawing.Size(39, 13)
        Label56.TabIndex = 12
        Label56.Text = "Pieces"
        '
        'Label49
        '
        Label49.AutoSize = True
        Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label49.ForeColor = System.Drawing.Color.Blue
        Label49.Location = New System.Drawing.Point(763, 1)
        Label49.Name = "Label49"
        Label49.Size = New System.Drawing.Size(28, 13)
        Label49.TabIndex = 43
        Label49.Text = "Free"
        '
        'Label53
        '
        Label53.AutoSize = True
        Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label53.ForeColor = System.Drawing.Color.Blue
        Label53.Location = New System.Drawing.Point(8, 1)
        Label53.Name = "Label53"
        Label53.Size = New System.Drawing.Size(41, 13)
        Label53.TabIndex = 29
        Label53.Text = "Search"
        '
        'Panel2
        '
        Panel2.BackColor = System.Drawing.Color.Transparent
        Panel2.Controls.Add(Me.Label69)
        Panel2.Controls.Add(Me.Label70)
        Panel2.Controls.Add(Me.Label71)
        Panel2.Controls.Add(Me.TxtBPurRate)
        Panel2.Controls.Add(Me.TxtBSalRate)
        Panel2.Controls.Add(Me.TxtBMRP)
        Panel2.Controls.Add(Me.Label72)
        Panel2.Controls.Add(Me.Label73)
        Panel2.Controls.Add(Me.Label74)
        Panel2.Controls.Add(Me.Label75)
        Panel2.Controls.Add(Me.Label76)
        Panel2.Controls.Add(Me.Label77)
        Panel2.Controls.Add(Me.TxtBaseWholeSale1)
        Panel2.Controls.Add(Me.TxtBaseWholeSale2)
        Panel2.Controls.Add(Me.TxtBaseWholeSale3)
        Panel2.Controls.Add(Me.TxtBaseWholeSale4)
        Panel2.Controls.Add(Me.TxtBaseWholeSale5)
        Panel2.Location = New System.Drawing.Point(9, 257)
        Panel2.Name = "Panel2"
        Panel2.Size = New System.Drawing.Size(41, 42)
        Panel2.TabIndex = 663
        Panel2.Visible = False
        '
        'Label69
        '
        Label69.AutoSize = True
        Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label69.ForeColor = System.Drawing.Color.Black
        Label69.Location = New System.Drawing.Point(148, 30)
        Label69.Name = "Label69"
        Label69.Size = New System.Drawing.Size(80, 20)
        Label69.TabIndex = 60
        Label69.Text = "Pur Rate"
        '
        'Label70
        '
        Label70.AutoSize = True
        Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label70.ForeColor = System.Drawing.Color.Black
        Label70.Location = New System.Drawing.Point(280, 30)
        Label70.Name = "Label70"
        Label70.Size = New System.Drawing.Size(79, 20)
        Label70.TabIndex = 59
        Label70.Text = "Sal Rate"
        '
        'Label71
        '
        Label71.AutoSize = True
        Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label71.ForeColor = System.Drawing.Color.Black
        Label71.Location = New System.Drawing.Point(43, 30)
        Label71.Name = "Label71"
        Label71.Size = New System.Drawing.Size(47, 20)
        Label71.TabIndex = 58
        Label71.Text = "MRP"
        '
        'TxtBPurRate
        '
        TxtBPurRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtBPurRate.ForeColor = System.Drawing.Color.Red
        TxtBPurRate.Location = New System.Drawing.Point(127, 54)
        TxtBPurRate.Name = "TxtBPurRate"
        TxtBPurRate.Size = New System.Drawing.Size(126, 26)
        TxtBPurRate.TabIndex = 57
        TxtBPurRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtBSalRate
        '
        TxtBSalRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtBSalRate.ForeColor = System.Drawing.Color.Red
        TxtBSalRate.Location = New System.Drawing.Point(253, 54)
        TxtBSalRate.Name = "TxtBSalRate"
        TxtBSalRate.Size = New System.Drawing.Size(126, 26)
        TxtBSalRate.TabIndex = 56
        TxtBSalRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtBMRP
        '
        TxtBMRP.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtBMRP.ForeColor = System.Drawing.Color.Red
        TxtBMRP.Location = New System.Drawing.Point(1, 54)
        TxtBMRP.Name = "TxtBMRP"
        TxtBMRP.Size = New System.Drawing.Size(126, 26)
        TxtBMRP.TabIndex = 55
        TxtBMRP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label72
        '
        Label72.BackColor = System.Drawing.Color.Yellow
        Label72.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label72.ForeColor = System.Drawing.Color.Red
        Label72.Location = New System.Drawing.Point(-1, -4)
        Label72.Name = "Label72"
        Label72.Size = New System.Drawing.Size(1012, 29)
        Label72.TabIndex = 54
        Label72.Text = "Base Rate"
        Label72.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label73
        '
        Label73.AutoSize = True
        Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label73.ForeColor = System.Drawing.Color.Black
        Label73.Location = New System.Drawing.Point(762, 30)
        Label73.Name = "Label73"
        Label73.Size = New System.Drawing.Size(115, 20)
        Label73.TabIndex = 53
        Label73.Text = "Whole Sale 4"
        '
        'Label74
        '
        Label74.AutoSize = True
        Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label74.ForeColor = System.Drawing.Color.Black
        Label74.Location = New System.Drawing.Point(511, 30)
        Label74.Name = "Label74"
        Label74.Size = New System.Drawing.Size(115, 20)
        Label74.TabIndex = 52
        Label74.Text = "Whole Sale 2"
        '
        'Label75
        '
        Label75.AutoSize = True
        Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label75.ForeColor = System.Drawing.Color.Black
        Label75.Location = New System.Drawing.Point(889, 30)
        Label75.Name = "Label75"
        Label75.Size = New System.Drawing.Size(115, 20)
        Label75.TabIndex = 51
        Label75.Text = "Whole Sale 5"
        '
        'Label76
        '
        Label76.AutoSize = True
        Label76.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label76.ForeColor = System.Drawing.Color.Black
        Label76.Location = New System.Drawing.Point(638, 30)
        Label76.Name = "Label76"
        Label76.Size = New System.Drawing.Size(115, 20)
        Label76.TabIndex = 50
        Label76.Text = "Whole Sale 3"
        '
        'Label77
        '
        Label77.AutoSize = True
        Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label77.ForeColor = System.Drawing.Color.Black
        Label77.Location = New System.Drawing.Point(387, 30)
        Label77.Name = "Label77"
        Label77.Size = New System.Drawing.Size(115, 20)
        Label77.TabIndex = 49
        Label77.Text = "Whole Sale 1"
        '
        'TxtBaseWholeSale1
        '
        TxtBaseWholeSale1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtBaseWholeSale1.ForeColor = System.Drawing.Color.Red
        TxtBaseWholeSale1.Location = New System.Drawing.Point(379, 54)
        TxtBaseWholeSale1.Name = "TxtBaseWholeSale1"
        TxtBaseWholeSale1.Size = New System.Drawing.Size(126, 26)
        TxtBaseWholeSale1.TabIndex = 42
        TxtBaseWholeSale1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LstAdd
        '
        LstAdd.AllowColumnReorder = True
        LstAdd.AllowDrop = True
        LstAdd.AutoArrange = False
        LstAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        LstAdd.BackgroundImageTiled = True
        LstAdd.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LstAdd.ForeColor = System.Drawing.Color.Black
        LstAdd.FullRowSelect = True
        LstAdd.GridLines = True
        LstAdd.LabelEdit = True
        LstAdd.Location = New System.Drawing.Point(6, 77)
        LstAdd.MultiSelect = False
        LstAdd.Name = "LstAdd"
        LstAdd.Size = New System.Drawing.Size(974, 236)
        LstAdd.TabIndex = 36
        LstAdd.UseCompatibleStateImageBehavior = False
        LstAdd.View = System.Windows.Forms.View.Details
        '
        'TxtTotFreePcs
        '
        TxtTotFreePcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTotFreePcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTotFreePcs.ForeColor = System.Drawing.Color.Black
        TxtTotFreePcs.Location = New System.Drawing.Point(78, 241)
        TxtTotFreePcs.Name = "TxtTotFreePcs"
        TxtTotFreePcs.Size = New System.Drawing.Size(67, 20)
        TxtTotFreePcs.TabIndex = 27
        TxtTotFreePcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtTotFreePcs.Visible = False
        '
        'TxtTotDisc
        '
        TxtTotDisc.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTotDisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTotDisc.ForeColor = System.Drawing.Color.Black
        TxtTotDisc.Location = New System.Drawing.Point(475, 316)
        TxtTotDisc.Name = "TxtTotDisc"
        TxtTotDisc.Size = New System.Drawing.Size(101, 29)
        TxtTotDisc.TabIndex = 26
        TxtTotDisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtTotDisc.Visible = False
        '
        'TxtTagNo
        '
        TxtTagNo.BackColor = System.Drawing.Color.White
        TxtTagNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTagNo.Location = New System.Drawing.Point(89, 144)
        TxtTagNo.Name = "TxtTagNo"
        TxtTagNo.Size = New System.Drawing.Size(106, 26)
        TxtTagNo.TabIndex = 619
        TxtTagNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtTagNo.Visible = False
        '
        'TxtTotDisc1
        '
        TxtTotDisc1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTotDisc1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTotDisc1.ForeColor = System.Drawing.Color.Black
        TxtTotDisc1.Location = New System.Drawing.Point(433, 208)
        TxtTotDisc1.Name = "TxtTotDisc1"
        TxtTotDisc1.Size = New System.Drawing.Size(67, 20)
        TxtTotDisc1.TabIndex = 25
        TxtTotDisc1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtTotDisc1.Visible = False
        '
        'TxtTotActPcs
        '
        TxtTotActPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTotActPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTotActPcs.ForeColor = System.Drawing.Color.Black
        TxtTotActPcs.Location = New System.Drawing.Point(134, 238)
        TxtTotActPcs.Name = "TxtTotActPcs"
        TxtTotActPcs.Size = New System.Drawing.Size(67, 20)
        TxtTotActPcs.TabIndex = 23
        TxtTotActPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtTotActPcs.Visible = False
        '
        'Label14
        '
        Label14.AutoSize = True
        Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label14.ForeColor = System.Drawing.Color.Blue
        Label14.Location = New System.Drawing.Point(806, 55)
        Label14.Name = "Label14"
        Label14.Size = New System.Drawing.Size(54, 13)
        Label14.TabIndex = 20
        Label14.Text = "AMOUNT"
        '
        'cboUnLoading
        '
        cboUnLoading.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        cboUnLoading.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cboUnLoading.FormattingEnabled = True
        cboUnLoading.Location = New System.Drawing.Point(445, -52)
        cboUnLoading.Name = "cboUnLoading"
        cboUnLoading.Size = New System.Drawing.Size(371, 24)
        cboUnLoading.TabIndex = 210
        cboUnLoading.Visible = False
        '
        'TxtTotAmt
        '
        TxtTotAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTotAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTotAmt.ForeColor = System.Drawing.Color.Black
        TxtTotAmt.Location = New System.Drawing.Point(576, 316)
        TxtTotAmt.Name = "TxtTotAmt"
        TxtTotAmt.Size = New System.Drawing.Size(146, 29)
        TxtTotAmt.TabIndex = 24
        TxtTotAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Label9.AutoSize = True
        Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label9.ForeColor = System.Drawing.Color.Blue
        Label9.Location = New System.Drawing.Point(695, 55)
        Label9.Name = "Label9"
        Label9.Size = New System.Drawing.Size(36, 13)
        Label9.TabIndex = 15
        Label9.Text = "RATE"
        '
        'Label6
        '
        Label6.AutoSize = True
        Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label6.ForeColor = System.Drawing.Color.Blue
        Label6.Location = New System.Drawing.Point(467, 55)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(29, 13)
        Label6.TabIndex = 12
        Label6.Text = "QTY"
        '
        'TxtAmount
        '
        TxtAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtAmount.Location = New System.Drawing.Point(861, 49)
        TxtAmount.Name = "TxtAmount"
        TxtAmount.Size = New System.Drawing.Size(118, 24)
        TxtAmount.TabIndex = 16
        TxtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DtpTranDate
        '
        DtpTranDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        DtpTranDate.CustomFormat = "dd/MMM/yyyy"
        DtpTranDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DtpTranDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        DtpTranDate.Location = New System.Drawing.Point(305, 53)
        DtpTranDate.Name = "DtpTranDate"
        DtpTranDate.Size = New System.Drawing.Size(140, 24)
        DtpTranDate.TabIndex = 650
        '
        'TxtRate
        '
        TxtRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtRate.Location = New System.Drawing.Point(733, 49)
        TxtRate.Name = "TxtRate"
        TxtRate.Size = New System.Drawing.Size(76, 24)
        TxtRate.TabIndex = 13
        TxtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPieces
        '
        TxtPieces.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtPieces.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtPieces.Location = New System.Drawing.Point(510, 49)
        TxtPieces.Name = "TxtPieces"
        TxtPieces.Size = New System.Drawing.Size(73, 24)
        TxtPieces.TabIndex = 10
        TxtPieces.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CmbParty1
        '
        CmbParty1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CmbParty1.FormattingEnabled = True
        CmbParty1.Location = New System.Drawing.Point(40, 9)
        CmbParty1.Name = "CmbParty1"
        CmbParty1.Size = New System.Drawing.Size(249, 24)
        CmbParty1.TabIndex = 208
        '
        'Label37
        '
        Label37.AutoSize = True
        Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label37.ForeColor = System.Drawing.Color.Blue
        Label37.Location = New System.Drawing.Point(13, 150)
        Label37.Name = "Label37"
        Label37.Size = New System.Drawing.Size(65, 13)
        Label37.TabIndex = 63
        Label37.Text = "PUR_RATE"
        Label37.Visible = False
        '
        'Label36
        '
        Label36.AutoSize = True
        Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label36.ForeColor = System.Drawing.Color.Blue
        Label36.Location = New System.Drawing.Point(201, 154)
        Label36.Name = "Label36"
        Label36.Size = New System.Drawing.Size(69, 13)
        Label36.TabIndex = 65
        Label36.Text = "SALE_RATE"
        Label36.Visible = False
        '
        'Label27
        '
        Label27.AutoSize = True
        Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label27.ForeColor = System.Drawing.Color.Blue
    End Sub

End Class
