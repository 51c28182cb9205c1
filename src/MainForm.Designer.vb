Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MnuTransaction = New System.Windows.Forms.MenuItem
        Me.MnuDCEntry = New System.Windows.Forms.MenuItem
        Me.MenuItem27 = New System.Windows.Forms.MenuItem
        Me.MnuEmptyEntry = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MnuInvoices = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MnuOpeningBalance = New System.Windows.Forms.MenuItem
        Me.m15 = New System.Windows.Forms.MenuItem
        Me.MnuCashBankEntry = New System.Windows.Forms.MenuItem
        Me.MenuItem44 = New System.Windows.Forms.MenuItem
        Me.MnuCashReceiptsPayments = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.MnuBankReceiptsPayments = New System.Windows.Forms.MenuItem
        Me.MenuItem37 = New System.Windows.Forms.MenuItem
        Me.MnuSuperMarketOutStandPayment = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.MnuSuperMarketOutStandReceipts = New System.Windows.Forms.MenuItem
        Me.MenuItem75 = New System.Windows.Forms.MenuItem
        Me.MnuSuperMarketOutStandGeneral = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MnuDepositEntry = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MnuBulkDC = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MnuBulkInvoice = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.MnuRentalCharges = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MnuRepairCharges = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.MnuPurchaseOrder = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.MnuPurchase = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.MnuSparesSales = New System.Windows.Forms.MenuItem
        Me.MenuItem28 = New System.Windows.Forms.MenuItem
        Me.MnuSales = New System.Windows.Forms.MenuItem
        Me.MnuDebitNote = New System.Windows.Forms.MenuItem
        Me.MnuCreditNote = New System.Windows.Forms.MenuItem
        Me.MnuInvoicess = New System.Windows.Forms.MenuItem
        Me.MnuBulkInvoices = New System.Windows.Forms.MenuItem
        Me.MnuProformaInvoice = New System.Windows.Forms.MenuItem
        Me.MnuReport = New System.Windows.Forms.MenuItem
        Me.MnuDayBook = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MnuPartyLedger = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MnuAccountsReport = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MnuSuperOutstandingReport = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MnuCylinderHistroy = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MnuTrialBalance = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.MnuGSTReports = New System.Windows.Forms.MenuItem
        Me.MnuGSTR1 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MnuGSTR2 = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.MnuGSTR3 = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.MnuSalesTaxWise = New System.Windows.Forms.MenuItem
        Me.MnuCellNoWise = New System.Windows.Forms.MenuItem
        Me.MnuCategoryWise = New System.Windows.Forms.MenuItem
        Me.m68 = New System.Windows.Forms.MenuItem
        Me.MnuAddressReport = New System.Windows.Forms.MenuItem
        Me.MnuNameWise = New System.Windows.Forms.MenuItem
        Me.m58 = New System.Windows.Forms.MenuItem
        Me.MnuSofWise = New System.Windows.Forms.MenuItem
        Me.m59 = New System.Windows.Forms.MenuItem
        Me.MnuCofWise = New System.Windows.Forms.MenuItem
        Me.m60 = New System.Windows.Forms.MenuItem
        Me.MnuDoorNoWise = New System.Windows.Forms.MenuItem
        Me.m61 = New System.Windows.Forms.MenuItem
        Me.MnuAddress1Wise = New System.Windows.Forms.MenuItem
        Me.m62 = New System.Windows.Forms.MenuItem
        Me.MnuAddress2Wise = New System.Windows.Forms.MenuItem
        Me.m63 = New System.Windows.Forms.MenuItem
        Me.MnuAddress3Wise = New System.Windows.Forms.MenuItem
        Me.m64 = New System.Windows.Forms.MenuItem
        Me.MnuAreaWise = New System.Windows.Forms.MenuItem
        Me.m65 = New System.Windows.Forms.MenuItem
        Me.MnuCityWise = New System.Windows.Forms.MenuItem
        Me.m66 = New System.Windows.Forms.MenuItem
        Me.MnuPhoneNoWise = New System.Windows.Forms.MenuItem
        Me.m67 = New System.Windows.Forms.MenuItem
        Me.MnuAddress = New System.Windows.Forms.MenuItem
        Me.MnuAddressMaster = New System.Windows.Forms.MenuItem
        Me.MnuArea = New System.Windows.Forms.MenuItem
        Me.m52 = New System.Windows.Forms.MenuItem
        Me.MnuCity = New System.Windows.Forms.MenuItem
        Me.m53 = New System.Windows.Forms.MenuItem
        Me.MnuCategory = New System.Windows.Forms.MenuItem
        Me.m36 = New System.Windows.Forms.MenuItem
        Me.SKMainMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.MnuFile = New System.Windows.Forms.MenuItem
        Me.MnuClear = New System.Windows.Forms.MenuItem
        Me.m1 = New System.Windows.Forms.MenuItem
        Me.MnuLogin = New System.Windows.Forms.MenuItem
        Me.m2 = New System.Windows.Forms.MenuItem
        Me.MnuYearSelect = New System.Windows.Forms.MenuItem
        Me.m3 = New System.Windows.Forms.MenuItem
        Me.MnuDataBaseUtility = New System.Windows.Forms.MenuItem
        Me.m4 = New System.Windows.Forms.MenuItem
        Me.MnuOperatorLogRelease = New System.Windows.Forms.MenuItem
        Me.MenuItem113 = New System.Windows.Forms.MenuItem
        Me.MnuSetup = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MnuExit = New System.Windows.Forms.MenuItem
        Me.MnuGeneralMaster = New System.Windows.Forms.MenuItem
        Me.MnuGeneral = New System.Windows.Forms.MenuItem
        Me.MnuSecurityMaster = New System.Windows.Forms.MenuItem
        Me.m41 = New System.Windows.Forms.MenuItem
        Me.MnuOperator = New System.Windows.Forms.MenuItem
        Me.m42 = New System.Windows.Forms.MenuItem
        Me.MnuParamControl = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MnuDepartment = New System.Windows.Forms.MenuItem
        Me.m72 = New System.Windows.Forms.MenuItem
        Me.MnuBranch = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MnuOperDepartment = New System.Windows.Forms.MenuItem
        Me.MenuItem80 = New System.Windows.Forms.MenuItem
        Me.MnuCashCounter = New System.Windows.Forms.MenuItem
        Me.MenuItem162 = New System.Windows.Forms.MenuItem
        Me.MnuAreaMaster = New System.Windows.Forms.MenuItem
        Me.MenuItem30 = New System.Windows.Forms.MenuItem
        Me.MnuProductMaster = New System.Windows.Forms.MenuItem
        Me.MnuGasMaster = New System.Windows.Forms.MenuItem
        Me.MenuItem48 = New System.Windows.Forms.MenuItem
        Me.MnuCylinderType = New System.Windows.Forms.MenuItem
        Me.MenuItem66 = New System.Windows.Forms.MenuItem
        Me.MnuCylinder = New System.Windows.Forms.MenuItem
        Me.MenuItem69 = New System.Windows.Forms.MenuItem
        Me.MnuCylinderRemarks = New System.Windows.Forms.MenuItem
        Me.MenuItem71 = New System.Windows.Forms.MenuItem
        Me.MnuRateMaster = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MnuPCategory = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MnuAccountHead = New System.Windows.Forms.MenuItem
        Me.MenuItem65 = New System.Windows.Forms.MenuItem
        Me.MnuCustomerMaster = New System.Windows.Forms.MenuItem
        Me.MenuItem349 = New System.Windows.Forms.MenuItem
        Me.MnuSupplierMaster = New System.Windows.Forms.MenuItem
        Me.MenuItem338 = New System.Windows.Forms.MenuItem
        Me.MnuYearEnd = New System.Windows.Forms.MenuItem
        Me.DataProduct = New System.Windows.Forms.DataGridView
        Me.DtpServerDate = New System.Windows.Forms.DateTimePicker
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.lbllicense = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.lblDateTime = New System.Windows.Forms.Label
        Me.lblUserCode = New System.Windows.Forms.Label
        Me.lblUserName = New System.Windows.Forms.Label
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.LblProcess = New System.Windows.Forms.Label
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.DtpFinancialYearFrDate = New System.Windows.Forms.DateTimePicker
        Me.DtpFinancialYearToDate = New System.Windows.Forms.DateTimePicker
        Me.imgFish = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label6 = New System.Windows.Forms.Label
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture1.SuspendLayout()
        CType(Me.imgFish, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MnuTransaction
        '
        Me.MnuTransaction.Index = 2
        Me.MnuTransaction.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuDCEntry, Me.MenuItem27, Me.MnuEmptyEntry, Me.MenuItem3, Me.MnuInvoices, Me.MenuItem2, Me.MnuOpeningBalance, Me.m15, Me.MnuCashBankEntry, Me.MenuItem44, Me.MnuCashReceiptsPayments, Me.MenuItem20, Me.MnuBankReceiptsPayments, Me.MenuItem37, Me.MnuSuperMarketOutStandPayment, Me.MenuItem21, Me.MnuSuperMarketOutStandReceipts, Me.MenuItem75, Me.MnuSuperMarketOutStandGeneral, Me.MenuItem4, Me.MnuDepositEntry, Me.MenuItem14, Me.MnuBulkDC, Me.MenuItem13, Me.MnuBulkInvoice, Me.MenuItem17, Me.MnuRentalCharges, Me.MenuItem18, Me.MnuRepairCharges, Me.MenuItem25, Me.MnuPurchaseOrder, Me.MenuItem29, Me.MnuPurchase, Me.MenuItem26, Me.MnuSparesSales, Me.MenuItem28, Me.MnuSales, Me.MnuDebitNote, Me.MnuCreditNote, Me.MnuInvoicess, Me.MnuBulkInvoices, Me.MnuProformaInvoice})
        Me.MnuTransaction.Tag = "MnuTransaction"
        Me.MnuTransaction.Text = "TRANSACTION"
        '
        'MnuDCEntry
        '
        Me.MnuDCEntry.Index = 0
        Me.MnuDCEntry.Tag = "MnuDCEntry"
        Me.MnuDCEntry.Text = "DC ENTRY"
        '
        'MenuItem27
        '
        Me.MenuItem27.Index = 1
        Me.MenuItem27.Tag = "MenuItem27"
        Me.MenuItem27.Text = "-"
        '
        'MnuEmptyEntry
        '
        Me.MnuEmptyEntry.Index = 2
        Me.MnuEmptyEntry.Tag = "MnuEmptyEntry"
        Me.MnuEmptyEntry.Text = "EMPTY ENTRY"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 3
        Me.MenuItem3.Tag = "MenuItem3"
        Me.MenuItem3.Text = "-"
        '
        'MnuInvoices
        '
        Me.MnuInvoices.Index = 4
        Me.MnuInvoices.Tag = "MnuInvoices"
        Me.MnuInvoices.Text = "INVOICE ENTRY"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 5
        Me.MenuItem2.Tag = "MenuItem2"
        Me.MenuItem2.Text = "-"
        '
        'MnuOpeningBalance
        '
        Me.MnuOpeningBalance.Index = 6
        Me.MnuOpeningBalance.Tag = "MnuOpeningBalance"
        Me.MnuOpeningBalance.Text = "OPENING BALANCE"
        '
        'm15
        '
        Me.m15.Index = 7
        Me.m15.Tag = "m15"
        Me.m15.Text = "-"
        '
        'MnuCashBankEntry
        '
        Me.MnuCashBankEntry.Index = 8
        Me.MnuCashBankEntry.Tag = "MnuCashBankEntry"
        Me.MnuCashBankEntry.Text = "JOURNAL ENTRY"
        '
        'MenuItem44
        '
        Me.MenuItem44.Index = 9
        Me.MenuItem44.Tag = "MenuItem44"
        Me.MenuItem44.Text = "-"
        '
        'MnuCashReceiptsPayments
        '
        Me.MnuCashReceiptsPayments.Index = 10
        Me.MnuCashReceiptsPayments.Tag = "MnuCashReceiptsPayments"
        Me.MnuCashReceiptsPayments.Text = "RECEIPTS / PAYMENTS"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 11
        Me.MenuItem20.Tag = "MenuItem20"
        Me.MenuItem20.Text = "-"
        '
        'MnuBankReceiptsPayments
        '
        Me.MnuBankReceiptsPayments.Index = 12
        Me.MnuBankReceiptsPayments.Tag = "MnuBankReceiptsPayments"
        Me.MnuBankReceiptsPayments.Text = "BANK RECEIPTS / PAYMENTS"
        '
        'MenuItem37
        '
        Me.MenuItem37.Index = 13
        Me.MenuItem37.Tag = "MenuItem37"
        Me.MenuItem37.Text = "-"
        '
        'MnuSuperMarketOutStandPayment
        '
        Me.MnuSuperMarketOutStandPayment.Index = 14
        Me.MnuSuperMarketOutStandPayment.Tag = "MnuSuperMarketOutStandPayment"
        Me.MnuSuperMarketOutStandPayment.Text = "OUTSTANDING PAYMENT"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 15
        Me.MenuItem21.Tag = "MenuItem21"
        Me.MenuItem21.Text = "-"
        '
        'MnuSuperMarketOutStandReceipts
        '
        Me.MnuSuperMarketOutStandReceipts.Index = 16
        Me.MnuSuperMarketOutStandReceipts.Tag = "MnuSuperMarketOutStandReceipts"
        Me.MnuSuperMarketOutStandReceipts.Text = "OUTSTANDING RECEIPTS"
        '
        'MenuItem75
        '
        Me.MenuItem75.Index = 17
        Me.MenuItem75.Tag = "MenuItem75"
        Me.MenuItem75.Text = "-"
        '
        'MnuSuperMarketOutStandGeneral
        '
        Me.MnuSuperMarketOutStandGeneral.Index = 18
        Me.MnuSuperMarketOutStandGeneral.Tag = "MnuSuperMarketOutStandGeneral"
        Me.MnuSuperMarketOutStandGeneral.Text = "OUTSTANDING GENERAL"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 19
        Me.MenuItem4.Tag = "MenuItem4"
        Me.MenuItem4.Text = "-"
        '
        'MnuDepositEntry
        '
        Me.MnuDepositEntry.Index = 20
        Me.MnuDepositEntry.Tag = "MnuDepositEntry"
        Me.MnuDepositEntry.Text = "DEPOSIT ENTRY"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 21
        Me.MenuItem14.Tag = "MenuItem14"
        Me.MenuItem14.Text = "-"
        '
        'MnuBulkDC
        '
        Me.MnuBulkDC.Index = 22
        Me.MnuBulkDC.Tag = "MnuBulkDC"
        Me.MnuBulkDC.Text = "BULK DC"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 23
        Me.MenuItem13.Tag = "MenuItem13"
        Me.MenuItem13.Text = "-"
        '
        'MnuBulkInvoice
        '
        Me.MnuBulkInvoice.Index = 24
        Me.MnuBulkInvoice.Tag = "MnuBulkInvoice"
        Me.MnuBulkInvoice.Text = "BULK INVOICE"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 25
        Me.MenuItem17.Tag = "MenuItem17"
        Me.MenuItem17.Text = "-"
        '
        'MnuRentalCharges
        '
        Me.MnuRentalCharges.Index = 26
        Me.MnuRentalCharges.Tag = "MnuRentalCharges"
        Me.MnuRentalCharges.Text = "RENTAL CHARGES"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 27
        Me.MenuItem18.Tag = "MenuItem18"
        Me.MenuItem18.Text = "-"
        '
        'MnuRepairCharges
        '
        Me.MnuRepairCharges.Index = 28
        Me.MnuRepairCharges.Tag = "MnuRepairCharges"
        Me.MnuRepairCharges.Text = "REPAIR CHARGES"
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 29
        Me.MenuItem25.Tag = "MenuItem25"
        Me.MenuItem25.Text = "-"
        '
        'MnuPurchaseOrder
        '
        Me.MnuPurchaseOrder.Index = 30
        Me.MnuPurchaseOrder.Tag = "MnuPurchaseOrder"
        Me.MnuPurchaseOrder.Text = "PURCHASE ORDER"
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 31
        Me.MenuItem29.Tag = "MenuItem29"
        Me.MenuItem29.Text = "-"
        '
        'MnuPurchase
        '
        Me.MnuPurchase.Index = 32
        Me.MnuPurchase.Tag = "MnuPurchase"
        Me.MnuPurchase.Text = "PURCHASE"
        '
        'MenuItem26
        '
        Me.MenuItem26.Index = 33
        Me.MenuItem26.Tag = "MenuItem26"
        Me.MenuItem26.Text = "-"
        '
        'MnuSparesSales
        '
        Me.MnuSparesSales.Index = 34
        Me.MnuSparesSales.Tag = "MnuSparesSales"
        Me.MnuSparesSales.Text = "SPARES SALES"
        '
        'MenuItem28
        '
        Me.MenuItem28.Index = 35
        Me.MenuItem28.Tag = "MenuItem28"
        Me.MenuItem28.Text = "-"
        '
        'MnuSales
        '
        Me.MnuSales.Index = 36
        Me.MnuSales.Tag = "MnuSales"
        Me.MnuSales.Text = "SALES"
        '
        'MnuDebitNote
        '
        Me.MnuDebitNote.Index = 37
        Me.MnuDebitNote.Tag = "MnuDebitNote"
        Me.MnuDebitNote.Text = "DEBIT NOTE"
        '
        'MnuCreditNote
        '
        Me.MnuCreditNote.Index = 38
        Me.MnuCreditNote.Tag = "MnuCreditNote"
        Me.MnuCreditNote.Text = "CREDIT NOTE"
        '
        'MnuInvoicess
        '
        Me.MnuInvoicess.Index = 39
        Me.MnuInvoicess.Tag = "MnuInvoicess"
        Me.MnuInvoicess.Text = "INVOICES"
        '
        'MnuBulkInvoices
        '
        Me.MnuBulkInvoices.Index = 40
        Me.MnuBulkInvoices.Tag = "MnuBulkInvoices"
        Me.MnuBulkInvoices.Text = "BULK INVOICES"
        '
        'MnuProformaInvoice
        '
        Me.MnuProformaInvoice.Index = 41
        Me.MnuProformaInvoice.Tag = "MnuProformaInvoice"
        Me.MnuProformaInvoice.Text = "PROFORMA INVOICE"
        '
        'MnuReport
        '
        Me.MnuReport.Index = 3
        Me.MnuReport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuDayBook, Me.MenuItem5, Me.MnuPartyLedger, Me.MenuItem11, Me.MnuAccountsReport, Me.MenuItem6, Me.MnuSuperOutstandingReport, Me.MenuItem7, Me.MnuCylinderHistroy, Me.MenuItem15, Me.MnuTrialBalance, Me.MenuItem19, Me.MnuGSTReports})
        Me.MnuReport.Tag = "MnuReport"
        Me.MnuReport.Text = "REPORT"
        '
        'MnuDayBook
        '
        Me.MnuDayBook.Index = 0
        Me.MnuDayBook.Tag = "MnuDayBook"
        Me.MnuDayBook.Text = "DAY BOOK"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 1
        Me.MenuItem5.Tag = "MenuItem5"
        Me.MenuItem5.Text = "-"
        '
        'MnuPartyLedger
        '
        Me.MnuPartyLedger.Index = 2
        Me.MnuPartyLedger.Tag = "MnuPartyLedger"
        Me.MnuPartyLedger.Text = "PARTY LEDGER"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 3
        Me.MenuItem11.Tag = "MenuItem11"
        Me.MenuItem11.Text = "-"
        '
        'MnuAccountsReport
        '
        Me.MnuAccountsReport.Index = 4
        Me.MnuAccountsReport.Tag = "MnuAccountsReport"
        Me.MnuAccountsReport.Text = "ACCOUNTS REPORT"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 5
        Me.MenuItem6.Tag = "MenuItem6"
        Me.MenuItem6.Text = "-"
        '
        'MnuSuperOutstandingReport
        '
        Me.MnuSuperOutstandingReport.Index = 6
        Me.MnuSuperOutstandingReport.Tag = "MnuSuperOutstandingReport"
        Me.MnuSuperOutstandingReport.Text = "OUTSTANDING REPORT"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 7
        Me.MenuItem7.Tag = "MenuItem7"
        Me.MenuItem7.Text = "-"
        '
        'MnuCylinderHistroy
        '
        Me.MnuCylinderHistroy.Index = 8
        Me.MnuCylinderHistroy.Tag = "MnuCylinderHistroy"
        Me.MnuCylinderHistroy.Text = "CYLINDER HISTROY"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 9
        Me.MenuItem15.Tag = "MenuItem15"
        Me.MenuItem15.Text = "-"
        '
        'MnuTrialBalance
        '
        Me.MnuTrialBalance.Index = 10
        Me.MnuTrialBalance.Tag = "MnuTrialBalance"
        Me.MnuTrialBalance.Text = "TRIAL BALANCE"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 11
        Me.MenuItem19.Tag = "MenuItem19"
        Me.MenuItem19.Text = "-"
        '
        'MnuGSTReports
        '
        Me.MnuGSTReports.Index = 12
        Me.MnuGSTReports.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuGSTR1, Me.MenuItem12, Me.MnuGSTR2, Me.MenuItem23, Me.MnuGSTR3, Me.MenuItem24, Me.MnuSalesTaxWise})
        Me.MnuGSTReports.Tag = "MnuGSTReports"
        Me.MnuGSTReports.Text = "GST REPORTS"
        '
        'MnuGSTR1
        '
        Me.MnuGSTR1.Index = 0
        Me.MnuGSTR1.Tag = "MnuGSTR1"
        Me.MnuGSTR1.Text = "GSTR1 - (SALES)"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 1
        Me.MenuItem12.Tag = "MenuItem12"
        Me.MenuItem12.Text = "-"
        '
        'MnuGSTR2
        '
        Me.MnuGSTR2.Index = 2
        Me.MnuGSTR2.Tag = "MnuGSTR2"
        Me.MnuGSTR2.Text = "GSTR2 - (PURCHASE)"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 3
        Me.MenuItem23.Tag = "MenuItem23"
        Me.MenuItem23.Text = "-"
        '
        'MnuGSTR3
        '
        Me.MnuGSTR3.Index = 4
        Me.MnuGSTR3.Tag = "MnuGSTR3"
        Me.MnuGSTR3.Text = "GSTR3 - (SALES AND PURCHASE)"
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 5
        Me.MenuItem24.Tag = "MenuItem24"
        Me.MenuItem24.Text = "-"
        '
        'MnuSalesTaxWise
        '
        Me.MnuSalesTaxWise.Index = 6
        Me.MnuSalesTaxWise.Tag = "MnuSalesTaxWise"
        Me.MnuSalesTaxWise.Text = "SALES TAX WISE BREAKUP"
        '
        'MnuCellNoWise
        '
        Me.MnuCellNoWise.Index = 20
        Me.MnuCellNoWise.Tag = "MnuCellNoWise"
        Me.MnuCellNoWise.Text = "CELL NO WISE"
        '
        'MnuCategoryWise
        '
        Me.MnuCategoryWise.Index = 22
        Me.MnuCategoryWise.Tag = "MnuCategoryWise"
        Me.MnuCategoryWise.Text = "CATEGORY WISE"
        '
        'm68
        '
        Me.m68.Index = 21
        Me.m68.Tag = "m68"
        Me.m68.Text = "-"
        '
        'MnuAddressReport
        '
        Me.MnuAddressReport.Index = 2
        Me.MnuAddressReport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuNameWise, Me.m58, Me.MnuSofWise, Me.m59, Me.MnuCofWise, Me.m60, Me.MnuDoorNoWise, Me.m61, Me.MnuAddress1Wise, Me.m62, Me.MnuAddress2Wise, Me.m63, Me.MnuAddress3Wise, Me.m64, Me.MnuAreaWise, Me.m65, Me.MnuCityWise, Me.m66, Me.MnuPhoneNoWise, Me.m67, Me.MnuCellNoWise, Me.m68, Me.MnuCategoryWise})
        Me.MnuAddressReport.Tag = "MnuAddressReport"
        Me.MnuAddressReport.Text = "REPORT"
        '
        'MnuNameWise
        '
        Me.MnuNameWise.Index = 0
        Me.MnuNameWise.Tag = "MnuNameWise"
        Me.MnuNameWise.Text = "NAME WISE"
        '
        'm58
        '
        Me.m58.Index = 1
        Me.m58.Tag = "m58"
        Me.m58.Text = "-"
        '
        'MnuSofWise
        '
        Me.MnuSofWise.Index = 2
        Me.MnuSofWise.Tag = "MnuSofWise"
        Me.MnuSofWise.Text = "SOF WISE"
        '
        'm59
        '
        Me.m59.Index = 3
        Me.m59.Tag = "m59"
        Me.m59.Text = "-"
        '
        'MnuCofWise
        '
        Me.MnuCofWise.Index = 4
        Me.MnuCofWise.Tag = "MnuCofWise"
        Me.MnuCofWise.Text = "COF WISE"
        '
        'm60
        '
        Me.m60.Index = 5
        Me.m60.Tag = "m60"
        Me.m60.Text = "-"
        '
        'MnuDoorNoWise
        '
        Me.MnuDoorNoWise.Index = 6
        Me.MnuDoorNoWise.Tag = "MnuDoorNoWise"
        Me.MnuDoorNoWise.Text = "DOOR NO WISE"
        '
        'm61
        '
        Me.m61.Index = 7
        Me.m61.Tag = "m61"
        Me.m61.Text = "-"
        '
        'MnuAddress1Wise
        '
        Me.MnuAddress1Wise.Index = 8
        Me.MnuAddress1Wise.Tag = "MnuAddress1Wise"
        Me.MnuAddress1Wise.Text = "ADDRESS1 WISE"
        '
        'm62
        '
        Me.m62.Index = 9
        Me.m62.Tag = "m62"
        Me.m62.Text = "-"
        '
        'MnuAddress2Wise
        '
        Me.MnuAddress2Wise.Index = 10
        Me.MnuAddress2Wise.Tag = "MnuAddress2Wise"
        Me.MnuAddress2Wise.Text = "ADDRESS2 WISE"
        '
        'm63
        '
        Me.m63.Index = 11
        Me.m63.Tag = "m63"
        Me.m63.Text = "-"
        '
        'MnuAddress3Wise
        '
        Me.MnuAddress3Wise.Index = 12
        Me.MnuAddress3Wise.Tag = "MnuAddress3Wise"
        Me.MnuAddress3Wise.Text = "ADDRESS3 WISE"
        '
        'm64
        '
        Me.m64.Index = 13
        Me.m64.Tag = "m64"
        Me.m64.Text = "-"
        '
        'MnuAreaWise
        '
        Me.MnuAreaWise.Index = 14
        Me.MnuAreaWise.Tag = "MnuAreaWise"
        Me.MnuAreaWise.Text = "AREA WISE"
        '
        'm65
        '
        Me.m65.Index = 15
        Me.m65.Tag = "m65"
        Me.m65.Text = "-"
        '
        'MnuCityWise
        '
        Me.MnuCityWise.Index = 16
        Me.MnuCityWise.Tag = "MnuCityWise"
        Me.MnuCityWise.Text = "CITY WISE"
        '
        'm66
        '
        Me.m66.Index = 17
        Me.m66.Tag = "m66"
        Me.m66.Text = "-"
        '
        'MnuPhoneNoWise
        '
        Me.MnuPhoneNoWise.Index = 18
        Me.MnuPhoneNoWise.Tag = "MnuPhoneNoWise"
        Me.MnuPhoneNoWise.Text = "PHONE NO WISE"
        '
        'm67
        '
        Me.m67.Index = 19
        Me.m67.Tag = "m67"
        Me.m67.Text = "-"
        '
        'MnuAddress
        '
        Me.MnuAddress.Index = 4
        Me.MnuAddress.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuAddressMaster, Me.m36, Me.MnuAddressReport})
        Me.MnuAddress.Tag = "MnuAddress"
        Me.MnuAddress.Text = "ADDRESS"
        '
        'MnuAddressMaster
        '
        Me.MnuAddressMaster.Index = 0
        Me.MnuAddressMaster.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuArea, Me.m52, Me.MnuCity, Me.m53, Me.MnuCategory})
        Me.MnuAddressMaster.Tag = "MnuAddressMaster"
        Me.MnuAddressMaster.Text = "MASTER"
        '
        'MnuArea
        '
        Me.MnuArea.Index = 0
        Me.MnuArea.Tag = "MnuArea"
        Me.MnuArea.Text = "AREA"
        '
        'm52
        '
        Me.m52.Index = 1
        Me.m52.Tag = "m52"
        Me.m52.Text = "-"
        '
        'MnuCity
        '
        Me.MnuCity.Index = 2
        Me.MnuCity.Tag = "MnuCity"
        Me.MnuCity.Text = "CITY"
        '
        'm53
        '
        Me.m53.Index = 3
        Me.m53.Tag = "m53"
        Me.m53.Text = "-"
        '
        'MnuCategory
        '
        Me.MnuCategory.Index = 4
        Me.MnuCategory.Tag = "MnuCategory"
        Me.MnuCategory.Text = "CATEGORY"
        '
        'm36
        '
        Me.m36.Index = 1
        Me.m36.Tag = "m36"
        Me.m36.Text = "-"
        '
        'SKMainMenu
        '
        Me.SKMainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuFile, Me.MnuGeneralMaster, Me.MnuTransaction, Me.MnuReport, Me.MnuAddress})
        Me.SKMainMenu.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'MnuFile
        '
        Me.MnuFile.Index = 0
        Me.MnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuClear, Me.m1, Me.MnuLogin, Me.m2, Me.MnuYearSelect, Me.m3, Me.MnuDataBaseUtility, Me.m4, Me.MnuOperatorLogRelease, Me.MenuItem113, Me.MnuSetup, Me.MenuItem16, Me.MnuExit})
        Me.MnuFile.Tag = "MnuFile"
        Me.MnuFile.Text = "FILE"
        '
        'MnuClear
        '
        Me.MnuClear.Index = 0
        Me.MnuClear.Tag = "MnuClear"
        Me.MnuClear.Text = "CLEAR"
        '
        'm1
        '
        Me.m1.Index = 1
        Me.m1.Tag = "m1"
        Me.m1.Text = "-"
        '
        'MnuLogin
        '
        Me.MnuLogin.Index = 2
        Me.MnuLogin.Tag = "MnuLogin"
        Me.MnuLogin.Text = "LOGIN"
        '
        'm2
        '
        Me.m2.Index = 3
        Me.m2.Tag = "m2"
        Me.m2.Text = "-"
        '
        'MnuYearSelect
        '
        Me.MnuYearSelect.Index = 4
        Me.MnuYearSelect.Tag = "MnuYearSelect"
        Me.MnuYearSelect.Text = "YEAR SELECTION"
        '
        'm3
        '
        Me.m3.Index = 5
        Me.m3.Tag = "m3"
        Me.m3.Text = "-"
        '
        'MnuDataBaseUtility
        '
        Me.MnuDataBaseUtility.Index = 6
        Me.MnuDataBaseUtility.Tag = "MnuDataBaseUtility"
        Me.MnuDataBaseUtility.Text = "UTILITY"
        '
        'm4
        '
        Me.m4.Index = 7
        Me.m4.Tag = "m4"
        Me.m4.Text = "-"
        '
        'MnuOperatorLogRelease
        '
        Me.MnuOperatorLogRelease.Index = 8
        Me.MnuOperatorLogRelease.Tag = "MnuOperatorLogRelease"
        Me.MnuOperatorLogRelease.Text = "OPERATOR LOG RELEASE"
        '
        'MenuItem113
        '
        Me.MenuItem113.Index = 9
        Me.MenuItem113.Tag = "MenuItem113"
        Me.MenuItem113.Text = "-"
        '
        'MnuSetup
        '
        Me.MnuSetup.Index = 10
        Me.MnuSetup.Tag = "MnuSetup"
        Me.MnuSetup.Text = "SETUP"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 11
        Me.MenuItem16.Tag = "MenuItem16"
        Me.MenuItem16.Text = "-"
        '
        'MnuExit
        '
        Me.MnuExit.Index = 12
        Me.MnuExit.Tag = "MnuExit"
        Me.MnuExit.Text = "EXIT"
        '
        'MnuGeneralMaster
        '
        Me.MnuGeneralMaster.Index = 1
        Me.MnuGeneralMaster.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuGeneral, Me.MenuItem30, Me.MnuProductMaster, Me.MenuItem8, Me.MnuAccountHead, Me.MenuItem65, Me.MnuCustomerMaster, Me.MenuItem349, Me.MnuSupplierMaster, Me.MenuItem338, Me.MnuYearEnd})
        Me.MnuGeneralMaster.Tag = "MnuGeneralMaster"
        Me.MnuGeneralMaster.Text = "MASTER"
        '
        'MnuGeneral
        '
        Me.MnuGeneral.Index = 0
        Me.MnuGeneral.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuSecurityMaster, Me.m41, Me.MnuOperator, Me.m42, Me.MnuParamControl, Me.MenuItem9, Me.MnuDepartment, Me.m72, Me.MnuBranch, Me.MenuItem10, Me.MnuOperDepartment, Me.MenuItem80, Me.MnuCashCounter, Me.MenuItem162, Me.MnuAreaMaster})
        Me.MnuGeneral.Tag = "MnuGeneral"
        Me.MnuGeneral.Text = "GENERAL"
        '
        'MnuSecurityMaster
        '
        Me.MnuSecurityMaster.Index = 0
        Me.MnuSecurityMaster.Tag = "MnuSecurityMaster"
        Me.MnuSecurityMaster.Text = "SECURITY MASTER"
        '
        'm41
        '
        Me.m41.Index = 1
        Me.m41.Tag = "m41"
        Me.m41.Text = "-"
        '
        'MnuOperator
        '
        Me.MnuOperator.Index = 2
        Me.MnuOperator.Tag = "MnuOperator"
        Me.MnuOperator.Text = "OPERATOR / STAFF"
        '
        'm42
        '
        Me.m42.Index = 3
        Me.m42.Tag = "m42"
        Me.m42.Text = "-"
        '
        'MnuParamControl
        '
        Me.MnuParamControl.Index = 4
        Me.MnuParamControl.Tag = "MnuParamControl"
        Me.MnuParamControl.Text = "CONTROLS"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 5
        Me.MenuItem9.Tag = "MenuItem9"
        Me.MenuItem9.Text = "-"
        '
        'MnuDepartment
        '
        Me.MnuDepartment.Index = 6
        Me.MnuDepartment.Tag = "MnuDepartment"
        Me.MnuDepartment.Text = "DEPARTMENT"
        '
        'm72
        '
        Me.m72.Index = 7
        Me.m72.Tag = "m72"
        Me.m72.Text = "-"
        '
        'MnuBranch
        '
        Me.MnuBranch.Index = 8
        Me.MnuBranch.Tag = "MnuBranch"
        Me.MnuBranch.Text = "BRANCH"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 9
        Me.MenuItem10.Tag = "MenuItem10"
        Me.MenuItem10.Text = "-"
        '
        'MnuOperDepartment
        '
        Me.MnuOperDepartment.Index = 10
        Me.MnuOperDepartment.Tag = "MnuOperDepartment"
        Me.MnuOperDepartment.Text = "OPERATOR / STAFF STATUS"
        '
        'MenuItem80
        '
        Me.MenuItem80.Index = 11
        Me.MenuItem80.Tag = "MenuItem80"
        Me.MenuItem80.Text = "-"
        '
        'MnuCashCounter
        '
        Me.MnuCashCounter.Index = 12
        Me.MnuCashCounter.Tag = "MnuCashCounter"
        Me.MnuCashCounter.Text = "CASH COUNTER"
        '
        'MenuItem162
        '
        Me.MenuItem162.Index = 13
        Me.MenuItem162.Tag = "MenuItem162"
        Me.MenuItem162.Text = "-"
        '
        'MnuAreaMaster
        '
        Me.MnuAreaMaster.Index = 14
        Me.MnuAreaMaster.Tag = "MnuAreaMaster"
        Me.MnuAreaMaster.Text = "AREA MASTER"
        '
        'MenuItem30
        '
        Me.MenuItem30.Index = 1
        Me.MenuItem30.Tag = "MenuItem30"
        Me.MenuItem30.Text = "-"
        '
        'MnuProductMaster
        '
        Me.MnuProductMaster.Index = 2
        Me.MnuProductMaster.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuGasMaster, Me.MenuItem48, Me.MnuCylinderType, Me.MenuItem66, Me.MnuCylinder, Me.MenuItem69, Me.MnuCylinderRemarks, Me.MenuItem71, Me.MnuRateMaster, Me.MenuItem1, Me.MnuPCategory})
        Me.MnuProductMaster.Tag = "MnuProductMaster"
        Me.MnuProductMaster.Text = "PRODUCT MASTER"
        '
        'MnuGasMaster
        '
        Me.MnuGasMaster.Index = 0
        Me.MnuGasMaster.Tag = "MnuGasMaster"
        Me.MnuGasMaster.Text = "GAS"
        '
        'MenuItem48
        '
        Me.MenuItem48.Index = 1
        Me.MenuItem48.Tag = "MenuItem48"
        Me.MenuItem48.Text = "-"
        '
        'MnuCylinderType
        '
        Me.MnuCylinderType.Index = 2
        Me.MnuCylinderType.Tag = "MnuCylinderType"
        Me.MnuCylinderType.Text = "CYLINDER TYPE"
        '
        'MenuItem66
        '
        Me.MenuItem66.Index = 3
        Me.MenuItem66.Tag = "MenuItem66"
        Me.MenuItem66.Text = "-"
        '
        'MnuCylinder
        '
        Me.MnuCylinder.Index = 4
        Me.MnuCylinder.Tag = "MnuCylinder"
        Me.MnuCylinder.Text = "CYLINDER"
        '
        'MenuItem69
        '
        Me.MenuItem69.Index = 5
        Me.MenuItem69.Tag = "MenuItem69"
        Me.MenuItem69.Text = "-"
        Me.MenuItem69.Visible = False
        '
        'MnuCylinderRemarks
        '
        Me.MnuCylinderRemarks.Index = 6
        Me.MnuCylinderRemarks.Tag = "MnuCylinderRemarks"
        Me.MnuCylinderRemarks.Text = "CYLINDER REMARKS"
        Me.MnuCylinderRemarks.Visible = False
        '
        'MenuItem71
        '
        Me.MenuItem71.Index = 7
        Me.MenuItem71.Tag = "MenuItem71"
        Me.MenuItem71.Text = "-"
        '
        'MnuRateMaster
        '
        Me.MnuRateMaster.Index = 8
        Me.MnuRateMaster.Tag = "MnuRateMaster"
        Me.MnuRateMaster.Text = "RATE MASTER"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 9
        Me.MenuItem1.Tag = "MenuItem1"
        Me.MenuItem1.Text = "-"
        '
        'MnuPCategory
        '
        Me.MnuPCategory.Index = 10
        Me.MnuPCategory.Tag = "MnuPCategory"
        Me.MnuPCategory.Text = "CATEGORY"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 3
        Me.MenuItem8.Tag = "MenuItem8"
        Me.MenuItem8.Text = "-"
        '
        'MnuAccountHead
        '
        Me.MnuAccountHead.Index = 4
        Me.MnuAccountHead.Tag = "MnuAccountHead"
        Me.MnuAccountHead.Text = "ACCOUNT HEAD"
        '
        'MenuItem65
        '
        Me.MenuItem65.Index = 5
        Me.MenuItem65.Tag = "MenuItem65"
        Me.MenuItem65.Text = "-"
        '
        'MnuCustomerMaster
        '
        Me.MnuCustomerMaster.Index = 6
        Me.MnuCustomerMaster.Tag = "MnuCustomerMaster"
        Me.MnuCustomerMaster.Text = "CUSTOMER MASTER"
        '
        'MenuItem349
        '
        Me.MenuItem349.Index = 7
        Me.MenuItem349.Tag = "MenuItem349"
        Me.MenuItem349.Text = "-"
        '
        'MnuSupplierMaster
        '
        Me.MnuSupplierMaster.Index = 8
        Me.MnuSupplierMaster.Tag = "MnuSupplierMaster"
        Me.MnuSupplierMaster.Text = "SUPPLIER MASTER"
        '
        'MenuItem338
        '
        Me.MenuItem338.Index = 9
        Me.MenuItem338.Tag = "MenuItem338"
        Me.MenuItem338.Text = "-"
        '
        'MnuYearEnd
        '
        Me.MnuYearEnd.Index = 10
        Me.MnuYearEnd.Tag = "MnuYearEnd"
        Me.MnuYearEnd.Text = "YEAR END"
        '
        'DataProduct
        '
        Me.DataProduct.AllowUserToDeleteRows = False
        Me.DataProduct.AllowUserToResizeColumns = False
        Me.DataProduct.AllowUserToResizeRows = False
        Me.DataProduct.BackgroundColor = System.Drawing.Color.LightSteelBlue
        Me.DataProduct.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataProduct.Location = New System.Drawing.Point(713, 152)
        Me.DataProduct.Name = "DataProduct"
        Me.DataProduct.ReadOnly = True
        Me.DataProduct.RowHeadersVisible = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataProduct.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataProduct.Size = New System.Drawing.Size(372, 614)
        Me.DataProduct.TabIndex = 86
        '
        'DtpServerDate
        '
        Me.DtpServerDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpServerDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpServerDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpServerDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpServerDate.Location = New System.Drawing.Point(679, 490)
        Me.DtpServerDate.Name = "DtpServerDate"
        Me.DtpServerDate.Size = New System.Drawing.Size(90, 20)
        Me.DtpServerDate.TabIndex = 87
        Me.DtpServerDate.Visible = False
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(94, 233)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(90, 20)
        Me.DtpFrDate.TabIndex = 37
        Me.DtpFrDate.Visible = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(190, 233)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(90, 20)
        Me.DtpToDate.TabIndex = 38
        Me.DtpToDate.Visible = False
        '
        'lbllicense
        '
        Me.lbllicense.AutoSize = True
        Me.lbllicense.BackColor = System.Drawing.Color.Transparent
        Me.lbllicense.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllicense.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbllicense.Location = New System.Drawing.Point(87, 119)
        Me.lbllicense.Name = "lbllicense"
        Me.lbllicense.Size = New System.Drawing.Size(87, 22)
        Me.lbllicense.TabIndex = 35
        Me.lbllicense.Text = "License : "
        Me.lbllicense.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(596, 108)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(146, 125)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 34
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'lblDateTime
        '
        Me.lblDateTime.AutoSize = True
        Me.lblDateTime.BackColor = System.Drawing.Color.Transparent
        Me.lblDateTime.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateTime.ForeColor = System.Drawing.Color.Blue
        Me.lblDateTime.Location = New System.Drawing.Point(88, 104)
        Me.lblDateTime.Name = "lblDateTime"
        Me.lblDateTime.Size = New System.Drawing.Size(0, 22)
        Me.lblDateTime.TabIndex = 33
        Me.lblDateTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUserCode
        '
        Me.lblUserCode.BackColor = System.Drawing.Color.Transparent
        Me.lblUserCode.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserCode.ForeColor = System.Drawing.Color.Blue
        Me.lblUserCode.Location = New System.Drawing.Point(88, 79)
        Me.lblUserCode.Name = "lblUserCode"
        Me.lblUserCode.Size = New System.Drawing.Size(121, 23)
        Me.lblUserCode.TabIndex = 32
        Me.lblUserCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblUserCode.Visible = False
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.ForeColor = System.Drawing.Color.Blue
        Me.lblUserName.Location = New System.Drawing.Point(88, 104)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(0, 22)
        Me.lblUserName.TabIndex = 31
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "1627.ico")
        Me.ImageList1.Images.SetKeyName(1, "FACE03.ICO")
        Me.ImageList1.Images.SetKeyName(2, "TRFFC19B.ICO")
        Me.ImageList1.Images.SetKeyName(3, "MSGBOX01.ICO")
        Me.ImageList1.Images.SetKeyName(4, "groupH.ico")
        Me.ImageList1.Images.SetKeyName(5, "close.ico")
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = -1
        Me.MenuItem22.Text = ""
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 50
        '
        'Picture1
        '
        Me.Picture1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BackgroundImage = CType(resources.GetObject("Picture1.BackgroundImage"), System.Drawing.Image)
        Me.Picture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Controls.Add(Me.LblProcess)
        Me.Picture1.Controls.Add(Me.LinkLabel2)
        Me.Picture1.Controls.Add(Me.LinkLabel1)
        Me.Picture1.Controls.Add(Me.DtpFinancialYearFrDate)
        Me.Picture1.Controls.Add(Me.DtpFinancialYearToDate)
        Me.Picture1.Controls.Add(Me.DataProduct)
        Me.Picture1.Controls.Add(Me.DtpToDate)
        Me.Picture1.Controls.Add(Me.DtpFrDate)
        Me.Picture1.Controls.Add(Me.lbllicense)
        Me.Picture1.Controls.Add(Me.PictureBox2)
        Me.Picture1.Controls.Add(Me.lblDateTime)
        Me.Picture1.Controls.Add(Me.lblUserCode)
        Me.Picture1.Controls.Add(Me.lblUserName)
        Me.Picture1.Controls.Add(Me.imgFish)
        Me.Picture1.Controls.Add(Me.Label3)
        Me.Picture1.Controls.Add(Me.PictureBox1)
        Me.Picture1.Controls.Add(Me.Label6)
        Me.Picture1.Controls.Add(Me.DtpServerDate)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(-80, -59)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(1515, 685)
        Me.Picture1.TabIndex = 1
        Me.Picture1.TabStop = True
        '
        'LblProcess
        '
        Me.LblProcess.AutoSize = True
        Me.LblProcess.BackColor = System.Drawing.Color.Transparent
        Me.LblProcess.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProcess.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblProcess.Location = New System.Drawing.Point(382, 65)
        Me.LblProcess.Name = "LblProcess"
        Me.LblProcess.Size = New System.Drawing.Size(0, 15)
        Me.LblProcess.TabIndex = 96
        Me.LblProcess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LblProcess.Visible = False
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel2.Location = New System.Drawing.Point(236, 65)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(109, 14)
        Me.LinkLabel2.TabIndex = 95
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "SRR ONLINE UPDATE"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Location = New System.Drawing.Point(91, 65)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(114, 14)
        Me.LinkLabel1.TabIndex = 94
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "SRR OFFLINE UPDATE"
        '
        'DtpFinancialYearFrDate
        '
        Me.DtpFinancialYearFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFinancialYearFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFinancialYearFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFinancialYearFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFinancialYearFrDate.Location = New System.Drawing.Point(710, 341)
        Me.DtpFinancialYearFrDate.Name = "DtpFinancialYearFrDate"
        Me.DtpFinancialYearFrDate.Size = New System.Drawing.Size(90, 20)
        Me.DtpFinancialYearFrDate.TabIndex = 89
        Me.DtpFinancialYearFrDate.Visible = False
        '
        'DtpFinancialYearToDate
        '
        Me.DtpFinancialYearToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFinancialYearToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFinancialYearToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFinancialYearToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFinancialYearToDate.Location = New System.Drawing.Point(609, 225)
        Me.DtpFinancialYearToDate.Name = "DtpFinancialYearToDate"
        Me.DtpFinancialYearToDate.Size = New System.Drawing.Size(90, 20)
        Me.DtpFinancialYearToDate.TabIndex = 88
        Me.DtpFinancialYearToDate.Visible = False
        '
        'imgFish
        '
        Me.imgFish.BackColor = System.Drawing.Color.Transparent
        Me.imgFish.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.imgFish.Image = CType(resources.GetObject("imgFish.Image"), System.Drawing.Image)
        Me.imgFish.Location = New System.Drawing.Point(215, 108)
        Me.imgFish.Name = "imgFish"
        Me.imgFish.Size = New System.Drawing.Size(146, 125)
        Me.imgFish.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgFish.TabIndex = 30
        Me.imgFish.TabStop = False
        Me.imgFish.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial Black", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(352, 351)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(243, 32)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "ACCOUNTS"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(351, 108)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(249, 240)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(59, 213)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(10, 10)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Label1"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1214, 409)
        Me.Controls.Add(Me.Picture1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Menu = Me.SKMainMenu
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "mainform"
        Me.Text = "ACCOUNTS"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture1.ResumeLayout(False)
        Me.Picture1.PerformLayout()
        CType(Me.imgFish, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
