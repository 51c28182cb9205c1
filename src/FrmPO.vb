' Declares one part of a partial Windows Forms class: the grid, combo box, text box and label
' controls the form works with, and a block of private form-level fields. No methods are declared
' here, so these fields only hold state between calls made on the form. The SqlClient import lets
' the transaction fields use the SqlTransaction type.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmPO
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets methods of this class attach to the grid's events through Handles clauses;
    ''' assigning a new grid to the field moves those handlers to the new instance.
    ''' </summary>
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

#Region "Variable"
    ''' <summary>
    ''' A class-level Dim makes these fields Private, and none has an initializer, so numbers start
    ''' at 0, flags at False, and strings and transactions at Nothing.
    ''' </summary>
    Dim RecTotal As Double
    Dim R As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' The two transaction fields are separate, so each one that is begun needs its own Commit or
    ''' Rollback.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim EntMode As Integer
    Dim EReceiptNo As Long
    Dim EYearNo As String
    Dim CollectionTable As String
    Dim SalesTable As String
    ''' <summary>
    ''' These codes are Double, so whole numbers above 2^53 can round to the same value and compare
    ''' as equal.
    ''' </summary>
    Dim ERefNo As Double
    Dim CreditCode As Double
    Dim TOBECode As Double
    Dim ViewState As Boolean
    Dim AddressShow As Boolean
    Dim ViewDate As Boolean
    Dim ViewShowTF As Boolean
    Dim StrAgainstCode As Double
    Dim Ecuscode As Double
    Dim CusCode As Double
    ''' <summary>
    ''' Unlike the codes above, this one is an Integer, so it only holds whole numbers up to
    ''' 2147483647.
    ''' </summary>
    Dim StrProjectCode As Integer
#End Region

End Class
