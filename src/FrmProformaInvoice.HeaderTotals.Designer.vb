Partial Class FrmProformaInvoice
    Inherits System.Windows.Forms.Form

    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents TxtDCNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtLRNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtTrackNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtTransPorterNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtPONo As System.Windows.Forms.TextBox
    Friend WithEvents TxtInvoiceNo As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboType As System.Windows.Forms.ComboBox
    Friend WithEvents TxtBalance As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtRoundOff As System.Windows.Forms.TextBox
    Friend WithEvents TxtDiscount As System.Windows.Forms.TextBox
    Friend WithEvents TxtDiscPer As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotQty As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TxtTotTax As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents FrameCustomer As System.Windows.Forms.GroupBox
End Class
