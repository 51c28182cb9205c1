Partial Class FrmDepositNew
    Inherits System.Windows.Forms.Form

    Friend WithEvents ChkNil As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents TxtToAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtFrAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents FrameView As System.Windows.Forms.Panel
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents CmbEParty As System.Windows.Forms.ComboBox
    Friend WithEvents CboEType As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboIdProof As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtRemarks2 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtRemarks1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents DtpDepDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtDepNo As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents CboType As System.Windows.Forms.ComboBox
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblSubcode As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ' The screen's layout: the entry fields in the order their Enter keys move through, the party's
    ' details beside them, the buttons, and the view with its filters and grid below.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SKPrint = New System.Drawing.Printing.PrintDocument()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.PhotoLogo = New System.Windows.Forms.PictureBox()
        Me.PhotoSign = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox With {.Text = "Deposit Entry", .Location = New Point(5, 5), .Size = New Size(560, 305)}
        Me.CboBranch = New System.Windows.Forms.ComboBox With {.Location = New Point(110, 20), .Size = New Size(170, 21)}
        Me.CboCashCounter = New System.Windows.Forms.ComboBox With {.Location = New Point(370, 20), .Size = New Size(170, 21)}
        Me.TxtDepNo = New System.Windows.Forms.TextBox With {.Location = New Point(110, 48), .Size = New Size(170, 20)}
        Me.DtpDepDate = New System.Windows.Forms.DateTimePicker With {.Location = New Point(370, 48), .Size = New Size(170, 20), .Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MMM/yyyy"}
        Me.CmbParty = New System.Windows.Forms.ComboBox With {.Location = New Point(110, 76), .Size = New Size(430, 21)}
        Me.CboIdProof = New System.Windows.Forms.ComboBox With {.Location = New Point(110, 104), .Size = New Size(430, 21)}
        Me.TxtRemarks1 = New System.Windows.Forms.TextBox With {.Location = New Point(110, 132), .Size = New Size(430, 20)}
        Me.CboType = New System.Windows.Forms.ComboBox With {.Location = New Point(110, 160), .Size = New Size(170, 21)}
        Me.TxtAmount = New System.Windows.Forms.TextBox With {.Location = New Point(370, 160), .Size = New Size(170, 20)}
        Me.TxtRemarks2 = New System.Windows.Forms.TextBox With {.Location = New Point(110, 188), .Size = New Size(430, 20)}
        Me.TxtPatientName = New System.Windows.Forms.TextBox With {.Location = New Point(110, 216), .Size = New Size(430, 20)}
        Me.TxtDoctor = New System.Windows.Forms.TextBox With {.Location = New Point(110, 244), .Size = New Size(430, 20)}
        Me.Label26 = New System.Windows.Forms.Label With {.Text = "Branch", .Location = New Point(10, 23), .AutoSize = True}
        Me.Label11 = New System.Windows.Forms.Label With {.Text = "Cash Counter", .Location = New Point(290, 23), .AutoSize = True}
        Me.Label47 = New System.Windows.Forms.Label With {.Text = "Deposit No", .Location = New Point(10, 51), .AutoSize = True}
        Me.Label1 = New System.Windows.Forms.Label With {.Text = "Date", .Location = New Point(290, 51), .AutoSize = True}
        Me.Label4 = New System.Windows.Forms.Label With {.Text = "Party (F1)", .Location = New Point(10, 79), .AutoSize = True}
        Me.Label2 = New System.Windows.Forms.Label With {.Text = "ID Proof (F1)", .Location = New Point(10, 107), .AutoSize = True}
        Me.Label3 = New System.Windows.Forms.Label With {.Text = "Remarks", .Location = New Point(10, 135), .AutoSize = True}
        Me.Label6 = New System.Windows.Forms.Label With {.Text = "Type", .Location = New Point(10, 163), .AutoSize = True}
        Me.Label13 = New System.Windows.Forms.Label With {.Text = "Amount", .Location = New Point(290, 163), .AutoSize = True}
        Me.Label12 = New System.Windows.Forms.Label With {.Text = "Terms", .Location = New Point(10, 191), .AutoSize = True}
        Me.Label15 = New System.Windows.Forms.Label With {.Text = "Patient Name", .Location = New Point(10, 219), .AutoSize = True}
        Me.Label16 = New System.Windows.Forms.Label With {.Text = "Doctor Ref", .Location = New Point(10, 247), .AutoSize = True}
        Me.GroupBox1.Controls.AddRange(New Control() {Me.Label26, Me.CboBranch, Me.Label11, Me.CboCashCounter, Me.Label47, Me.TxtDepNo, Me.Label1, Me.DtpDepDate, Me.Label4, Me.CmbParty, Me.Label2, Me.CboIdProof, Me.Label3, Me.TxtRemarks1, Me.Label6, Me.CboType, Me.Label13, Me.TxtAmount, Me.Label12, Me.TxtRemarks2, Me.Label15, Me.TxtPatientName, Me.Label16, Me.TxtDoctor})
        Me.GroupBox5 = New System.Windows.Forms.GroupBox With {.Text = "Party", .Location = New Point(570, 5), .Size = New Size(440, 305)}
        Me.LstAddress = New System.Windows.Forms.ListView With {.Dock = DockStyle.Fill, .View = View.Details}
        Me.GroupBox5.Controls.Add(Me.LstAddress)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox With {.Location = New Point(5, 312), .Size = New Size(1005, 45)}
        Me.CmdAdd = New System.Windows.Forms.Button With {.Text = "&Add", .Location = New Point(10, 14), .Size = New Size(90, 25)}
        Me.CmdView = New System.Windows.Forms.Button With {.Text = "&View", .Location = New Point(110, 14), .Size = New Size(90, 25)}
        Me.GroupBox2.Controls.AddRange(New Control() {Me.CmdAdd, Me.CmdView})
        Me.FrameView = New System.Windows.Forms.Panel With {.Location = New Point(5, 360), .Size = New Size(1005, 365)}
        Me.Label7 = New System.Windows.Forms.Label With {.Text = "From", .Location = New Point(5, 8), .AutoSize = True}
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker With {.Location = New Point(45, 5), .Size = New Size(110, 20), .Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MMM/yyyy"}
        Me.Label8 = New System.Windows.Forms.Label With {.Text = "To", .Location = New Point(165, 8), .AutoSize = True}
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker With {.Location = New Point(190, 5), .Size = New Size(110, 20), .Format = DateTimePickerFormat.Custom, .CustomFormat = "dd/MMM/yyyy"}
        Me.Label28 = New System.Windows.Forms.Label With {.Text = "Type", .Location = New Point(310, 8), .AutoSize = True}
        Me.CboEType = New System.Windows.Forms.ComboBox With {.Location = New Point(345, 5), .Size = New Size(95, 21)}
        Me.Label51 = New System.Windows.Forms.Label With {.Text = "Party (F1)", .Location = New Point(450, 8), .AutoSize = True}
        Me.CmbEParty = New System.Windows.Forms.ComboBox With {.Location = New Point(515, 5), .Size = New Size(200, 21)}
        Me.Label9 = New System.Windows.Forms.Label With {.Text = "Amount", .Location = New Point(725, 8), .AutoSize = True}
        Me.TxtFrAmt = New System.Windows.Forms.TextBox With {.Location = New Point(775, 5), .Size = New Size(70, 20)}
        Me.Label10 = New System.Windows.Forms.Label With {.Text = "to", .Location = New Point(850, 8), .AutoSize = True}
        Me.TxtToAmt = New System.Windows.Forms.TextBox With {.Location = New Point(870, 5), .Size = New Size(70, 20)}
        Me.ChkNil = New System.Windows.Forms.CheckBox With {.Text = "Nil", .Location = New Point(950, 5), .Size = New Size(50, 20)}
        Me.DataProduct = New System.Windows.Forms.DataGridView With {.Location = New Point(5, 32), .Size = New Size(995, 328)}
        Me.FrameView.Controls.AddRange(New Control() {Me.Label7, Me.DtpFrDate, Me.Label8, Me.DtpToDate, Me.Label28, Me.CboEType, Me.Label51, Me.CmbEParty, Me.Label9, Me.TxtFrAmt, Me.Label10, Me.TxtToAmt, Me.ChkNil, Me.DataProduct})
        Me.Controls.AddRange(New Control() {Me.GroupBox1, Me.GroupBox5, Me.GroupBox2, Me.FrameView})
        Me.Text = "DEPOSIT ENTRY"
        Me.ClientSize = New Size(1016, 730)
    End Sub
End Class
