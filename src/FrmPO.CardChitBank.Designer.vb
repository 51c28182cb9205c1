Partial Class FrmPO
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Friend WithEvents TxtCreditCardCharge As System.Windows.Forms.TextBox
    Friend WithEvents TxtCreditCardCharges As System.Windows.Forms.TextBox
    Friend WithEvents TxtCreditCardTotNos As System.Windows.Forms.TextBox
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents TxtCreditCardTotAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    Friend WithEvents LstCreditCard As System.Windows.Forms.ListView
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents TxtCreditCardNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtCreditCardAmt As System.Windows.Forms.TextBox
    Friend WithEvents CboCreditCard As System.Windows.Forms.ComboBox
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents FrameChit As System.Windows.Forms.GroupBox
    Friend WithEvents TxtSavNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtChitTotNos As System.Windows.Forms.TextBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents LstChit As System.Windows.Forms.ListView
    Friend WithEvents TxtSlipNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtChitTotAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents FrameBank As System.Windows.Forms.GroupBox
    Friend WithEvents CboChequeBank As System.Windows.Forms.ComboBox
    Friend WithEvents LstSales As System.Windows.Forms.ListView
    Friend WithEvents LstPurStone As System.Windows.Forms.ListView
    Friend WithEvents LstPurchase As System.Windows.Forms.ListView
    Friend WithEvents LstCollection As System.Windows.Forms.ListView
    Friend WithEvents DtpChqDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtBankCharges As System.Windows.Forms.TextBox
    Friend WithEvents TxtBankTotNos As System.Windows.Forms.TextBox
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents TxtBankTotAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents LstBank As System.Windows.Forms.ListView
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents TxtChqNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtChqAmt As System.Windows.Forms.TextBox
    Friend WithEvents CboBank As System.Windows.Forms.ComboBox
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents TxtBankCharge As System.Windows.Forms.TextBox
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents Label217 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
#End Region
End Class
