Partial Class FrmPurchaseOrder
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CboTaxType As System.Windows.Forms.ComboBox
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Friend WithEvents DtpPODate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtPONo As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents CboTermsOfPayment As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents CboDespatch As System.Windows.Forms.ComboBox
    Friend WithEvents CboVehicle As System.Windows.Forms.ComboBox
    Friend WithEvents CboTermsOfDelivery As System.Windows.Forms.ComboBox
    Friend WithEvents CboFrieght As System.Windows.Forms.ComboBox
    Friend WithEvents CboInsurance As System.Windows.Forms.ComboBox
    Friend WithEvents CboPartQty As System.Windows.Forms.ComboBox
    Friend WithEvents CboPFCharges As System.Windows.Forms.ComboBox
    Friend WithEvents CboInspection As System.Windows.Forms.ComboBox
    Friend WithEvents TxtDiscount As TextBox
    Friend WithEvents TxtRndOff As TextBox
    Friend WithEvents TxtTotal As TextBox
    Friend WithEvents TxtTotTax As TextBox
    Friend WithEvents TxtTotAmount As TextBox
    Friend WithEvents TxtTotQty As TextBox
    Friend WithEvents TxtRno As TextBox
End Class
