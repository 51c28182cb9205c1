Partial Class FrmProformaInvoice
    Inherits System.Windows.Forms.Form

    Friend WithEvents MsfAdvance As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboDetails As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CboTaxType As System.Windows.Forms.ComboBox
    Friend WithEvents TxtDiscountDetail As System.Windows.Forms.TextBox
    Friend WithEvents TxtAdvanceDetail As System.Windows.Forms.TextBox
    Friend WithEvents TxtPacingInstructions As System.Windows.Forms.TextBox
    Friend WithEvents TxtFrieght As System.Windows.Forms.TextBox
    Friend WithEvents TxtOthers As System.Windows.Forms.TextBox
    Friend WithEvents TxtInsurance As System.Windows.Forms.TextBox
    Friend WithEvents TxtExciseDuty As System.Windows.Forms.TextBox
    Friend WithEvents TxtWords As System.Windows.Forms.TextBox
    Friend WithEvents TxtPaymentTerms As System.Windows.Forms.TextBox
    Friend WithEvents TxtPackingForwarding As System.Windows.Forms.TextBox
    Friend WithEvents TxtDispatchMode As System.Windows.Forms.TextBox
    Friend WithEvents TxtDelInstruction As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtDeliveryDate As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Public WithEvents Label44 As System.Windows.Forms.Label
    Public WithEvents TxtShipAdd5 As System.Windows.Forms.TextBox
    Public WithEvents Label43 As System.Windows.Forms.Label
End Class
