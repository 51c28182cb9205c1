Partial Class FrmProformaInvoice
    Inherits System.Windows.Forms.Form

    Public WithEvents TxtPanNo As System.Windows.Forms.TextBox
    Public WithEvents TxtCusCode As System.Windows.Forms.TextBox
    Public WithEvents LblCity As System.Windows.Forms.Label
    Public WithEvents LblAddress As System.Windows.Forms.Label
    Public WithEvents TxtPhone As System.Windows.Forms.TextBox
    Public WithEvents TxtAddress3 As System.Windows.Forms.TextBox
    Public WithEvents TxtAddress2 As System.Windows.Forms.TextBox
    Public WithEvents CboCity As System.Windows.Forms.ComboBox
    Public WithEvents CboArea As System.Windows.Forms.ComboBox
    Public WithEvents TxtAddress1 As System.Windows.Forms.TextBox
    Public WithEvents TxtDoorNo As System.Windows.Forms.TextBox
    Public WithEvents TxtCo As System.Windows.Forms.TextBox
    Public WithEvents TxtName As System.Windows.Forms.TextBox
    Public WithEvents TxtPincode As System.Windows.Forms.TextBox
    Public WithEvents TxtCellNo As System.Windows.Forms.TextBox
    Public WithEvents LblCellNo As System.Windows.Forms.Label
    Public WithEvents LblPincode As System.Windows.Forms.Label
    Public WithEvents LblArea As System.Windows.Forms.Label
    Public WithEvents LblDoorNo As System.Windows.Forms.Label
    Public WithEvents LblCo As System.Windows.Forms.Label
    Public WithEvents Label52 As System.Windows.Forms.Label
    Public WithEvents Label53 As System.Windows.Forms.Label
    Public WithEvents Label55 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents cusflx As C1.Win.C1FlexGrid.C1FlexGrid
    Public WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents FrameView As System.Windows.Forms.Panel

    Friend WithEvents LstAddress As System.Windows.Forms.ListView
    Friend WithEvents TxtVCusCode As System.Windows.Forms.TextBox
    Friend WithEvents CboVType As System.Windows.Forms.ComboBox
    Friend WithEvents cbosubProductv As System.Windows.Forms.ComboBox
    Friend WithEvents CmbParty1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents TxtSearchBillNoTo As System.Windows.Forms.TextBox
    Friend WithEvents DtpViewTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtToAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtFrAmt As System.Windows.Forms.TextBox
End Class
