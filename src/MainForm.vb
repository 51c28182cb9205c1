' Declares the application's main Windows Forms window as a designer-managed partial class: menu
' items, date pickers, a product grid, labels, picture boxes, link labels, tooltips, an image list
' and a timer, all held as event-bound fields. It also keeps a set of public ADO.NET objects
' (adapter, command builder, table, row, commands, reader) and several scalar fields that any code
' holding a reference to the form can read or replace. The constructor builds the controls through
' InitializeComponent, and Dispose tears down the designer's component container before the base
' form.
Imports System.Data.SqlClient
Imports System.Management
Imports System.Data.OleDb
Imports Microsoft.Win32

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events with Handles clauses, and assigning a
    ''' new object to a field moves those bindings to it; Friend makes each control reachable from
    ''' any class in the same assembly.
    ''' </summary>
    Friend WithEvents MnuParamControl As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDepartment As System.Windows.Forms.MenuItem
    Friend WithEvents m72 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuBranch As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOperDepartment As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem80 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCashCounter As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem65 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuYearEnd As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Each field stays Nothing until the designer's setup code assigns it, so touching a control
    ''' before InitializeComponent has run throws NullReferenceException.
    ''' </summary>
    Friend WithEvents DataProduct As System.Windows.Forms.DataGridView
    Friend WithEvents DtpServerDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbllicense As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblDateTime As System.Windows.Forms.Label
    Friend WithEvents lblUserCode As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers can update labels such
    ''' as lblDateTime directly without marshalling calls.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents imgFish As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' Together with DtpFinancialYearFrDate further down, this picker forms a from/to pair; code
    ''' comparing the two should use the Date part of Value, since a picker's Value also carries a
    ''' time of day.
    ''' </summary>
    Friend WithEvents DtpFinancialYearToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents MenuItem162 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAreaMaster As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCustomerMaster As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem338 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem349 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSupplierMaster As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuProductMaster As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAccountHead As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSuperMarketOutStandPayment As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSuperMarketOutStandReceipts As System.Windows.Forms.MenuItem
    Friend WithEvents MnuBankReceiptsPayments As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem37 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCylinderType As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem48 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuGasMaster As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem66 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCylinder As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem69 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCylinderRemarks As System.Windows.Forms.MenuItem
    Friend WithEvents MnuRateMaster As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCylinderHistroy As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem71 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem75 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSuperMarketOutStandGeneral As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuPCategory As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDCEntry As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDepositEntry As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuInvoices As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDayBook As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuPartyLedger As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSuperOutstandingReport As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuBulkDC As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuBulkInvoice As System.Windows.Forms.MenuItem
    Friend WithEvents DtpFinancialYearFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAccountsReport As System.Windows.Forms.MenuItem
    Friend WithEvents LblProcess As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuRentalCharges As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuRepairCharges As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuTrialBalance As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuGSTReports As System.Windows.Forms.MenuItem
    Friend WithEvents MnuGSTR1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuGSTR2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuGSTR3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSalesTaxWise As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuPurchase As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuEmptyEntry As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSparesSales As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSales As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDebitNote As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCreditNote As System.Windows.Forms.MenuItem
    Friend WithEvents MnuPurchaseOrder As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuInvoicess As System.Windows.Forms.MenuItem
    Friend WithEvents MnuBulkInvoices As System.Windows.Forms.MenuItem
    Friend WithEvents MnuProformaInvoice As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Class-level Dim declares Private fields, so these four are visible only inside MainForm.
    ''' </summary>
    Dim dria As String
    Dim drib As Integer
    Dim dric As Integer
    Dim t As Integer
    ''' <summary>
    ''' These Public fields are form-wide state: every caller shares one instance, so one routine
    ''' can overwrite an object another routine still expects.
    ''' </summary>
    Public rep As Short
    ''' <summary>
    ''' A SqlCommandBuilder produces insert, update and delete commands only once its DataAdapter
    ''' property points at an adapter whose select command has key columns; constructed empty like
    ''' this, it does nothing yet.
    ''' </summary>
    Public Cmd1 As New SqlCommandBuilder
    Public Ada1 As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Filling this same DataTable again through a SqlDataAdapter adds the new rows to those
    ''' already present (merging them only when the table has a primary key), so rs needs clearing
    ''' between unrelated queries.
    ''' </summary>
    Public rs As New DataTable
    Public Row As DataRow
    Public StrSql As SqlCommand
    Public StrSqlT As SqlCommand
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy, and that connection runs no other command
    ''' until the reader is closed unless multiple active result sets are enabled.
    ''' </summary>
    Public RSS As SqlDataReader
    Public sktran As Short
    Public skcus As String
    ''' <summary>
    ''' As a Double this code keeps whole numbers exactly only up to 2^53, and comparing it against
    ''' a string or Integer relies on VB's implicit conversions.
    ''' </summary>
    Public skcuscode As Double
    Public addr As Short
    Dim pass As String
    Dim StrMnuNameO As String
    Dim MenuShow As Boolean

    ''' <summary>
    ''' The designer-generated InitializeComponent creates and wires every control; any setup code
    ''' added here has to come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form releases its resources even when disposing
        ' the component container throws.
        Try
            ' disposing is False when the call comes from the finalizer, and managed objects such
            ' as components must not be touched then; components is Nothing when the designer
            ' created nothing that needs it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form disposes its child controls and releases the window handle.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
