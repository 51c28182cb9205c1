' The screens that MainForm's menus open and whose code is not part of this source: each is the
' plainest form of its name, titled as its menu item.

Public Class FrmSecurity
    Inherits Form
    ''' <summary>
    ''' Most constructors below only set Text, the title bar caption, and add no controls, so those
    ''' forms open empty apart from the caption; frmarea and FrmOpeningBalance are the only ones
    ''' that also add a control.
    ''' </summary>
    Public Sub New()
        Text = "SECURITY MASTER"
    End Sub
End Class

Public Class frmOperator
    Inherits Form
    Public Sub New()
        Text = "OPERATOR / STAFF"
    End Sub
End Class

Public Class FrmParamControl
    Inherits Form
    Public Sub New()
        Text = "CONTROLS"
    End Sub
End Class

Public Class frmBranch
    Inherits Form
    Public Sub New()
        Text = "BRANCH"
    End Sub
End Class

Public Class frmCashCounter
    Inherits Form
    Public Sub New()
        Text = "CASH COUNTER"
    End Sub
End Class

Public Class FrmJournalTallyMethod
    Inherits Form
    Public Sub New()
        Text = "JOURNAL ENTRY"
    End Sub
End Class

''' <summary>
''' The caption, not the class name, is what the user sees: reportform shows as ADDRESS REPORT.
''' </summary>
Public Class reportform
    Inherits Form
    Public Sub New()
        Text = "ADDRESS REPORT"
    End Sub
End Class

Public Class frmYearEnd
    Inherits Form
    Public Sub New()
        Text = "YEAR END"
    End Sub
End Class

Public Class FrmDepartMent
    Inherits Form
    Public Sub New()
        Text = "DEPARTMENT"
    End Sub
End Class

Public Class FrmOperDepartMent
    Inherits Form
    Public Sub New()
        Text = "OPERATOR / STAFF STATUS"
    End Sub
End Class

Public Class FrmCashChequeReciptsPayments
    Inherits Form
    Public Sub New()
        Text = "RECEIPTS / PAYMENTS"
    End Sub
End Class

Public Class FrmOperLogRelease
    Inherits Form
    Public Sub New()
        Text = "OPERATOR LOG RELEASE"
    End Sub
End Class

''' <summary>
''' AreaMaster and frmarea are distinct classes with the same caption, so the title bar alone does
''' not tell which of the two is open.
''' </summary>
Public Class AreaMaster
    Inherits Form
    Public Sub New()
        Text = "AREA MASTER"
    End Sub
End Class

''' <summary>
''' The CUSTOMER MASTER caption belongs to this class, while frmCustomerForm below is captioned
''' CUSTOMER FORM.
''' </summary>
Public Class FrmCustomerHeadMaster
    Inherits Form
    Public Sub New()
        Text = "CUSTOMER MASTER"
    End Sub
End Class

Public Class FrmSupplierMaster
    Inherits Form
    Public Sub New()
        Text = "SUPPLIER MASTER"
    End Sub
End Class

Public Class FrmAcHeadMaster
    Inherits Form
    Public Sub New()
        Text = "ACCOUNT HEAD"
    End Sub
End Class

Public Class FrmSuperMarketOutStanding
    Inherits Form
    Public Sub New()
        Text = "OUTSTANDING RECEIPTS"
    End Sub
End Class

Public Class FrmOutStandingPayment
    Inherits Form
    Public Sub New()
        Text = "OUTSTANDING PAYMENT"
    End Sub
End Class

Public Class FrmChequeReciptsPayments
    Inherits Form
    Public Sub New()
        Text = "BANK RECEIPTS / PAYMENTS"
    End Sub
End Class

Public Class FrmOutStandingMulty
    Inherits Form
    Public Sub New()
        Text = "OUTSTANDING GENERAL"
    End Sub
End Class

Public Class FrmGasMaster
    Inherits Form
    Public Sub New()
        Text = "GAS"
    End Sub
End Class

Public Class FrmCylinderType
    Inherits Form
    Public Sub New()
        Text = "CYLINDER TYPE"
    End Sub
End Class

Public Class FrmCylinderMaster
    Inherits Form
    Public Sub New()
        Text = "CYLINDER"
    End Sub
End Class

Public Class frmCategory
    Inherits Form
    Public Sub New()
        Text = "CATEGORY"
    End Sub
End Class

Public Class FrmCylinderRemarks
    Inherits Form
    Public Sub New()
        Text = "CYLINDER REMARKS"
    End Sub
End Class

Public Class FrmCylinderRateMaster
    Inherits Form
    Public Sub New()
        Text = "RATE MASTER"
    End Sub
End Class

Public Class FrmSavDayBook
    Inherits Form
    Public Sub New()
        Text = "DAY BOOK"
    End Sub
End Class

Public Class FrmOutStandingReport
    Inherits Form
    Public Sub New()
        Text = "OUTSTANDING REPORT"
    End Sub
End Class

''' <summary>
''' Ledgerfrm is captioned PARTY LEDGER and FrmLedger ACCOUNTS REPORT, so the similar class names do
''' not map to similar titles.
''' </summary>
Public Class Ledgerfrm
    Inherits Form
    Public Sub New()
        Text = "PARTY LEDGER"
    End Sub
End Class

Public Class FrmLedger
    Inherits Form
    Public Sub New()
        Text = "ACCOUNTS REPORT"
    End Sub
End Class

Public Class FrmSavTrialBalance
    Inherits Form
    Public Sub New()
        Text = "TRIAL BALANCE"
    End Sub
End Class

''' <summary>
''' The three GSTR screens differ only in the caption suffix that names the side covered: sales,
''' purchase, or both.
''' </summary>
Public Class FrmGSTR1
    Inherits Form
    Public Sub New()
        Text = "GSTR1 - (SALES)"
    End Sub
End Class

Public Class FrmGSTR2
    Inherits Form
    Public Sub New()
        Text = "GSTR2 - (PURCHASE)"
    End Sub
End Class

Public Class FrmGSTR3
    Inherits Form
    Public Sub New()
        Text = "GSTR3 - (SALES AND PURCHASE)"
    End Sub
End Class

Public Class FrmSalesReportsT
    Inherits Form
    Public Sub New()
        Text = "SALES TAX WISE BREAKUP"
    End Sub
End Class

Public Class FrmCreditNotes
    Inherits Form
    Public Sub New()
        Text = "CREDIT NOTE"
    End Sub
End Class

Public Class FrmDebitNotes
    Inherits Form
    Public Sub New()
        Text = "DEBIT NOTE"
    End Sub
End Class

Public Class frmCustomerForm
    Inherits Form
    Public Sub New()
        Text = "CUSTOMER FORM"
    End Sub
End Class

Public Class FrmAgentMaster
    Inherits Form
    Public Sub New()
        Text = "AGENT MASTER"
    End Sub
End Class

Public Class FrmJournal
    Inherits Form
    Public Sub New()
        Text = "JOURNAL"
    End Sub
End Class

Public Class frmarea
    Inherits Form
    ''' <summary>
    ''' Label1 is Public so code outside the form can set it, and it is added with no text or
    ''' bounds, so it sits empty at the top-left corner at the default label size.
    ''' </summary>
    Public Label1 As New Label
    Public Sub New()
        Text = "AREA MASTER"
        Controls.Add(Label1)
    End Sub
End Class

Public Class FrmOpeningBalance
    Inherits Form
    ''' <summary>
    ''' CmdAdd is Public so code outside the form can reach it; no Click handler is attached in this
    ''' class.
    ''' </summary>
    Public CmdAdd As New Button
    Public Sub New()
        Text = "OPENING BALANCE"
        ' The ampersand makes A the button's mnemonic: the letter shows underlined and Alt+A
        ' presses the button.
        CmdAdd.Text = "&Add"
        ' Added without SetBounds, so the button takes its default size at the form's top-left
        ' corner.
        Controls.Add(CmdAdd)
    End Sub
End Class
