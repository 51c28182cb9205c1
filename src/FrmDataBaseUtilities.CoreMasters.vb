' Brings a set of master tables in the database behind MainCon up to a fixed column layout, one
' private routine per table. Each routine first shows the database name and the table name in two
' labels and repaints the form. It then sends a CREATE TABLE with only an identity column Rno,
' followed by one ALTER TABLE per column, each through SKCREATE1 on the same connection. The order
' matters: the create must come first so that on a new database every later ALTER has a table to
' act on. On an older table, the ALTERs add whichever columns it lacks.
Imports System.Data.SqlClient
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lays out PCounter as an identity Rno plus a name, an int code, an Active flag, the update
    ''' audit columns and ProjectCode.
    ''' </summary>
    Private Sub PCounter()

        ' Control.Refresh repaints at once, so the labels show the current database and table
        ' while the ALTER calls below run back to back on the UI thread without a paint cycle in
        ' between.
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "PCounter"
        LblTableName.Refresh()
        Me.Refresh()
        ' identity(1,1) makes SQL Server number Rno from 1 upward in steps of 1 for each inserted
        ' row. A new table therefore starts with 1, 2, 3 and so on.
        SKCREATE1("create table PCounter (Rno int identity(1,1))", MainCon)
        ' Each column is its own statement rather than one CREATE listing every column. In SQL
        ' Server, adding a column the table already has fails only that one statement, so the
        ' other columns are still sent separately.
        SKCREATE1("Alter table PCOUNTER Add Counter varchar(30)", MainCon)
        SKCREATE1("Alter table PCOUNTER Add Countercode int", MainCon)
        SKCREATE1("Alter table PCOUNTER Add Active varchar(1)", MainCon)
        ' UpDated is smalldatetime, which SQL Server rounds to the minute, while UpTime is
        ' datetime and keeps seconds and fractions. The time of an update is therefore stored
        ' precisely only in UpTime.
        SKCREATE1("Alter table PCOUNTER Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table PCOUNTER Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table PCOUNTER Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table PCOUNTER Add ProjectCode int", MainCon)

    End Sub
    ''' <summary>
    ''' Lays out BankMaster: a name, two account-code columns stored as decimal(20,5), a commission
    ''' amount, the update audit columns, and flag/staff/date/time groups for Edi and De. It ends
    ''' with an int CODE column.
    ''' </summary>
    Private Sub BankMaster()

        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "BankMaster"
        LblTableName.Refresh()
        Me.Refresh()
        SKCREATE1("create table BankMaster (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table BankMaster Add BankName varchar(30)", MainCon)
        SKCREATE1("Alter table BankMaster Add BankAcCode decimal(20,5)", MainCon)
        ' The ADD gives a new table decimal(20,5) straight away, and this ALTER COLUMN then leaves
        ' the type unchanged. On a table whose BankAcCode already exists with another type, the
        ' ADD fails and this statement converts the column to decimal(20,5), which holds 15 digits
        ' before the point and 5 after.
        SKCREATE1("Alter table BankMaster Alter column BankAcCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table BankMaster Add Commission Decimal(15,2)", MainCon)
        ' Same two-step as BankAcCode: add the column as decimal(20,5), then force that type in
        ' case it already existed with a different one.
        SKCREATE1("Alter table BankMaster Add CommissionAcCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table BankMaster Alter column CommissionAcCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table BankMaster Add Active varchar(1)", MainCon)
        SKCREATE1("Alter table BankMaster Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table BankMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table BankMaster Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table BankMaster Add ProjectCode int", MainCon)
        SKCREATE1("Alter table BankMaster Add bckup char(1)", MainCon)
        ' Edi and De each get a one-character column, a smalldatetime date, a datetime time and a
        ' staff name. In this table both staff columns are varchar(50), matching upStaff.
        SKCREATE1("Alter table BankMaster Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table BankMaster Add EDIDated smalldatetime", MainCon)
        SKCREATE1("Alter table BankMaster Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table BankMaster Add De varchar(1)", MainCon)
        SKCREATE1("Alter table BankMaster Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table BankMaster Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table BankMaster Add EdiStaff varchar(50)", MainCon)
        SKCREATE1("Alter table BankMaster Add deStaff varchar(50)", MainCon)
        ' CODE is added last as int, separate from BankAcCode and CommissionAcCode, which are
        ' decimal.
        SKCREATE1("Alter table BankMaster Add CODE INT", MainCon)

    End Sub
    ''' <summary>
    ''' Lays out VendorVisit: a decimal(20,5) CusCode, a one-character WeekDayDate with an int Days,
    ''' a VisitDate, Remarks of up to 200 characters, and the audit and Transfered column groups.
    ''' </summary>
    Private Sub VendorVisit()

        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "VendorVisit"
        LblTableName.Refresh()
        Me.Refresh()
        SKCREATE1("create table VendorVisit (Rno int identity(1,1))", MainCon)
        ' CheckIdentity is called with the column name "Rno" between creating the table and adding
        ' its columns. It is the only routine here that makes this call.
        CheckIdentity("Rno")
        ' SQL Server rejects this when VendorVisit already has an Rno column, because column names
        ' must be unique and a table may hold only one identity column. It takes effect only on a
        ' VendorVisit table that exists without Rno.
        SKCREATE1("Alter table VendorVisit Add Rno int identity(1,1)", MainCon)
        SKCREATE1("Alter table VendorVisit Add CusCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table VendorVisit Add WeekDayDate char(1)", MainCon)
        SKCREATE1("Alter table VendorVisit Add Days int", MainCon)
        SKCREATE1("Alter table VendorVisit Add Active varchar(1)", MainCon)
        SKCREATE1("Alter table VendorVisit Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table VendorVisit Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table VendorVisit Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table VendorVisit Add De varchar(1)", MainCon)
        ' DeStaff is varchar(30) here, narrower than upStaff's varchar(50). A name of 40
        ' characters fits the update column but not this one.
        SKCREATE1("Alter table VendorVisit Add DeStaff varchar(30)", MainCon)
        SKCREATE1("Alter table VendorVisit Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table VendorVisit Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table VendorVisit Add VisitDate DateTime", MainCon)
        ' Transfered is a one-character flag, paired with a smalldatetime date and a datetime
        ' time, the same layout as the Edi and De groups.
        SKCREATE1("Alter table VendorVisit Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table VendorVisit Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table VendorVisit Add TransferedTime DateTime", MainCon)
        SKCREATE1("Alter table VendorVisit Add Remarks varchar(200)", MainCon)

    End Sub
    ''' <summary>
    ''' Lays out VendorProduct, which links a decimal(20,5) CusCode to an int ProCode and SubCode,
    ''' plus Active, update and De audit columns.
    ''' </summary>
    Private Sub VendorProduct()

        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "VendorProduct"
        LblTableName.Refresh()
        Me.Refresh()
        SKCREATE1("create table VendorProduct (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table VendorProduct Add CusCode decimal(20,5)", MainCon)
        ' Repeats the add-then-alter pattern, so an existing CusCode of another type becomes
        ' decimal(20,5). That keeps it the same type as CusCode in VendorVisit and
        ' CylinderRateMaster.
        SKCREATE1("Alter table VendorProduct Alter column CusCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table VendorProduct Add ProCode int", MainCon)
        SKCREATE1("Alter table VendorProduct Add SubCode int", MainCon)
        SKCREATE1("Alter table VendorProduct Add Active varchar(1)", MainCon)
        SKCREATE1("Alter table VendorProduct Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table VendorProduct Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table VendorProduct Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table VendorProduct Add De varchar(1)", MainCon)
        SKCREATE1("Alter table VendorProduct Add DeStaff varchar(30)", MainCon)
        SKCREATE1("Alter table VendorProduct Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table VendorProduct Add DeTime DateTime", MainCon)

    End Sub
    ''' <summary>
    ''' Lays out RateMaster, the widest table here: product and subproduct codes, an EanCode, a
    ''' price, a percentage and an amount for MRP, the sale rate and five wholesale levels, plus
    ''' Branch, transfer, reference and audit columns.
    ''' </summary>
    Private Sub RateMaster()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "RateMaster"
        LblTableName.Refresh()
        Me.Refresh()
        SKCREATE1("create table RateMaster (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table RateMaster Add ProCode int", MainCon)
        SKCREATE1("Alter table RateMaster Add SubCode int", MainCon)
        SKCREATE1("Alter table RateMaster Add Active varchar(1)", MainCon)
        ' EanCode is char(20), so SQL Server pads shorter values with spaces to 20 characters. A
        ' 13-character code comes back with 7 trailing spaces.
        SKCREATE1("Alter table RateMaster Add EanCode char(20)", MainCon)
        ' decimal(15,2) keeps 13 digits before the point and 2 after, so the largest value it
        ' holds is 9999999999999.99, and 12.345 is stored as 12.35.
        SKCREATE1("Alter table RateMaster Add MRP decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add SalRate decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add PurRate decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add WholeSale1 decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add WholeSale2 decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add WholeSale3 decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add WholeSale4 decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add WholeSale5 decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table RateMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table RateMaster Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table RateMaster Add De varchar(1)", MainCon)
        SKCREATE1("Alter table RateMaster Add DeStaff varchar(30)", MainCon)
        SKCREATE1("Alter table RateMaster Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table RateMaster Add DeTime DateTime", MainCon)
        ' The Per columns repeat the MRP, SalRate and WholeSale1 to WholeSale5 set as
        ' decimal(15,2). Each rate column gets a matching Per column, though there is no
        ' PurRatePer.
        SKCREATE1("Alter table RateMaster Add MRPPer decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add SalRatePer decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add WholeSale1Per decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add WholeSale2Per decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add WholeSale3Per decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add WholeSale4Per decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add WholeSale5Per decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add Branch int", MainCon)
        SKCREATE1("Alter table RateMaster Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table RateMaster Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table RateMaster Add TransferedTime DateTime", MainCon)
        SKCREATE1("Alter table RateMaster Add IntLineSet int", MainCon)
        ' RefNo uses the same add-then-alter pair, so an older RefNo of another type is converted
        ' to decimal(20,5).
        SKCREATE1("Alter table RateMaster Add RefNo decimal(20,5)", MainCon)
        SKCREATE1("Alter table RateMaster Alter Column RefNo decimal(20,5)", MainCon)
        SKCREATE1("Alter table RateMaster Add RecIssNo int", MainCon)
        ' YearControl and Node_Id are both varchar(4). Node_Id has the same width in CashCounter.
        SKCREATE1("Alter table RateMaster Add YearControl Varchar(4)", MainCon)
        SKCREATE1("Alter table RateMaster Add Billno Varchar(20)", MainCon)
        SKCREATE1("Alter table RateMaster Add InvoiceNo Varchar(20)", MainCon)
        SKCREATE1("Alter table RateMaster Add Node_Id Varchar(4)", MainCon)
        SKCREATE1("Alter table RateMaster Add Rate decimal(15,2)", MainCon)
        ' The Amt columns mirror the rate and Per sets, again as decimal(15,2), for MRP, SalRate
        ' and the five wholesale levels.
        SKCREATE1("Alter table RateMaster Add MRPAmt decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add SalRateAmt decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add WholeSale1Amt decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add WholeSale2Amt decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add WholeSale3Amt decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add WholeSale4Amt decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateMaster Add WholeSale5Amt decimal(15,2)", MainCon)
    End Sub

    ''' <summary>
    ''' Lays out CylinderRateMaster: a Rate per ProCode and CusCode with an int TagType, plus
    ''' Branch, Active, update, De, Transfered and Edi column groups.
    ''' </summary>
    Private Sub CylinderRateMaster()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "CylinderRateMaster"
        LblTableName.Refresh()
        Me.Refresh()
        SKCREATE1("create table CylinderRateMaster (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table CylinderRateMaster Add ProCode int", MainCon)
        SKCREATE1("Alter table CylinderRateMaster Add Active varchar(1)", MainCon)
        SKCREATE1("Alter table CylinderRateMaster Add Rate decimal(15,2)", MainCon)
        ' CusCode is decimal(20,5) here as in VendorProduct and VendorVisit, so a value from one
        ' table fits the others without conversion.
        SKCREATE1("Alter table CylinderRateMaster Add CusCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table CylinderRateMaster Add TagType int", MainCon)
        SKCREATE1("Alter table CylinderRateMaster Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table CylinderRateMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table CylinderRateMaster Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table CylinderRateMaster Add De varchar(1)", MainCon)
        SKCREATE1("Alter table CylinderRateMaster Add DeStaff varchar(30)", MainCon)
        SKCREATE1("Alter table CylinderRateMaster Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table CylinderRateMaster Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table CylinderRateMaster Add Branch int", MainCon)
        SKCREATE1("Alter table CylinderRateMaster Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table CylinderRateMaster Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table CylinderRateMaster Add TransferedTime DateTime", MainCon)
        SKCREATE1("Alter table CylinderRateMaster Add Edi varchar(1)", MainCon)
        ' EdiStaff is varchar(30) in this table, whereas BankMaster and Staff give it varchar(50).
        SKCREATE1("Alter table CylinderRateMaster Add EdiStaff varchar(30)", MainCon)
        SKCREATE1("Alter table CylinderRateMaster Add EdiDated smalldatetime", MainCon)
        SKCREATE1("Alter table CylinderRateMaster Add EdiTime DateTime", MainCon)
    End Sub
    ''' <summary>
    ''' Lays out PDepartment: a name, an int code, a five-character Category, Active, update columns
    ''' and ProjectCode.
    ''' </summary>
    Private Sub PDepartMent()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "PDepartment"
        LblTableName.Refresh()
        Me.Refresh()
        SKCREATE1("create table PDepartment (Rno int identity(1,1))", MainCon)
        ' The column shares the table's name. SQL Server allows this, since table and column names
        ' are separate namespaces.
        SKCREATE1("Alter table PDepartment Add PDepartment varchar(30)", MainCon)
        SKCREATE1("Alter table PDepartment Add PDepartmentcode int", MainCon)
        SKCREATE1("Alter table PDepartment Add Category Varchar(5)", MainCon)
        SKCREATE1("Alter table PDepartment Add Active varchar(1)", MainCon)
        SKCREATE1("Alter table PDepartment Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table PDepartment Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table PDepartment Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table PDepartment Add ProjectCode int", MainCon)
    End Sub

    ''' <summary>
    ''' Lays out CashCounter: a name, a varchar(5) code and an int BranchCode, followed by a long
    ''' run of number columns.
    ''' </summary>
    Private Sub CashCounter()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "CashCounter"
        LblTableName.Refresh()
        Me.Refresh()
        SKCREATE1("create table CashCounter (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table CashCounter Add CashCounter varchar(30)", MainCon)
        ' Unlike the int codes of PCounter, PDepartment and DepartMent, this code is text of at
        ' most five characters. A code such as 12 is stored as the string "12".
        SKCREATE1("Alter table CashCounter Add CashCountercode Varchar(5)", MainCon)
        SKCREATE1("Alter table CashCounter Add BranchCode int", MainCon)
        SKCREATE1("Alter table CashCounter Add Active varchar(1)", MainCon)
        SKCREATE1("Alter table CashCounter Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table CashCounter Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table CashCounter Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table CashCounter Add Node_Id Varchar(4)", MainCon)
        SKCREATE1("Alter table CashCounter Add ProjectCode int", MainCon)
        ' The SuperMarket and other numbers are bigint, with a range up to 9223372036854775807.
        ' That is far above int's 2147483647.
        SKCREATE1("Alter table CashCounter Add SuperMarketEstNo bigint", MainCon)
        SKCREATE1("Alter table CashCounter Add SuperMarketSalNo bigint", MainCon)
        SKCREATE1("Alter table CashCounter Add SuperMarketSalRetNo bigint", MainCon)
        SKCREATE1("Alter table CashCounter Add SuperMarketPurNo bigint", MainCon)
        SKCREATE1("Alter table CashCounter Add SuperMarketPurRetNo bigint", MainCon)
        SKCREATE1("Alter table CashCounter Add OutStandReceiptNo bigint", MainCon)
        SKCREATE1("Alter table CashCounter Add OutStandIssueNo bigint", MainCon)
        SKCREATE1("Alter table CashCounter Add PaymentNo bigint", MainCon)
        SKCREATE1("Alter table CashCounter Add SuperMarketEstRetNo bigint", MainCon)
        ' The DPur numbers are int rather than bigint, so they stop at 2147483647.
        SKCREATE1("Alter table CashCounter Add DPurHoldNo int", MainCon)
        SKCREATE1("Alter table CashCounter Add DPurRecNo int", MainCon)
        SKCREATE1("Alter table CashCounter Add DPurIssNo int", MainCon)
        SKCREATE1("Alter table CashCounter Add SuperMarketEstOrderNo bigint", MainCon)
        SKCREATE1("Alter table CashCounter Add SuperMarketOrderNo bigint", MainCon)
        SKCREATE1("Alter table CashCounter Add SuperMarketDeliveryNoteNo bigint", MainCon)
        SKCREATE1("Alter table CashCounter Add SuperMarketRejectionINNo bigint", MainCon)
        SKCREATE1("Alter table CashCounter Add SuperMarketOrdDeliveryNo bigint", MainCon)
        ' TranNo is the last bigint number added to CashCounter.
        SKCREATE1("Alter table CashCounter Add TranNo bigint", MainCon)
    End Sub

    ''' <summary>
    ''' Lays out DepartMent: a 50-character name, an int code and display order, three email
    ''' columns, a Cell column, Active and the update columns.
    ''' </summary>
    Private Sub DepartMent()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "DepartMent"
        LblTableName.Refresh()
        Me.Refresh()
        SKCREATE1("create table DepartMent (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table DepartMent Add DepartMent varchar(50)", MainCon)
        SKCREATE1("Alter table DepartMent Add DepartMentCode int", MainCon)
        SKCREATE1("Alter table DepartMent Add Active varchar(1)", MainCon)
        SKCREATE1("Alter table DepartMent Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table DepartMent Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table DepartMent Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DepartMent Add DepartMentOrder int", MainCon)
        SKCREATE1("Alter table DepartMent Add Email Varchar(100)", MainCon)
        SKCREATE1("Alter table DepartMent Add Email1 Varchar(100)", MainCon)
        SKCREATE1("Alter table DepartMent Add Email2 Varchar(100)", MainCon)
        ' Cell allows 500 characters, much wider than the varchar(50) Phone column in Staff.
        SKCREATE1("Alter table DepartMent Add Cell Varchar(500)", MainCon)
    End Sub

    ''' <summary>
    ''' Lays out Metal: a name, a one-character code, Active, an int MetalOrder, six int bill
    ''' numbers and ProjectCode.
    ''' </summary>
    Private Sub Metal()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "Metal"
        LblTableName.Refresh()
        Me.Refresh()

        ' The table is created as Metal but altered as METAL. These name the same table only under
        ' a case-insensitive collation, which is SQL Server's usual default.
        SKCREATE1("create table Metal (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table METAL Add MetalName varchar(30)", MainCon)
        ' MetalCode holds a single character. Product.Metal is also varchar(1), so one code fits
        ' the other.
        SKCREATE1("Alter table METAL Add MetalCode varchar(1)", MainCon)
        SKCREATE1("Alter table METAL Add Active varchar(1)", MainCon)

        SKCREATE1("Alter table METAL Add MetalOrder int", MainCon)
        ' The six bill-number columns (sale, sale return, purchase, purchase return, receipt,
        ' issue) are int. The same six names appear again in Product.
        SKCREATE1("Alter table METAL Add SaleBillNo int", MainCon)
        SKCREATE1("Alter table METAL Add SaleReturnBillNo int", MainCon)
        SKCREATE1("Alter table METAL Add PurchaseBillNo int", MainCon)
        SKCREATE1("Alter table METAL Add PurchaseReturnBillNo int", MainCon)
        SKCREATE1("Alter table METAL Add ReceiptBillNo int", MainCon)
        SKCREATE1("Alter table METAL Add IssueBillNo int", MainCon)
        SKCREATE1("Alter table METAL Add ProjectCode int", MainCon)

    End Sub
    ''' <summary>
    ''' Lays out Product: codes and names, several one-character flags, tag numbering, purity,
    ''' default weight and pieces, the six int bill numbers with matching varchar(30) Generate
    ''' columns, ProjectCode and a PCounter reference.
    ''' </summary>
    Private Sub Product()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "Product"
        LblTableName.Refresh()
        Me.Refresh()

        SKCREATE1("create table Product (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table PRODUCT Add Procode int", MainCon)
        SKCREATE1("Alter table PRODUCT Add Proname varchar(50)", MainCon)
        SKCREATE1("Alter table PRODUCT Add ShName varchar(10)", MainCon)
        SKCREATE1("Alter table PRODUCT Add SubPro char(1)", MainCon)
        SKCREATE1("Alter table PRODUCT Add Category varchar(30)", MainCon)
        SKCREATE1("Alter table PRODUCT Add Taged char(1)", MainCon)
        SKCREATE1("Alter table PRODUCT Add Tax char(1)", MainCon)
        SKCREATE1("Alter table PRODUCT Add Metal varchar(1)", MainCon)
        SKCREATE1("Alter table PRODUCT Add Active varchar(1)", MainCon)
        SKCREATE1("Alter table PRODUCT Add TagNo decimal(20,5)", MainCon)
        ' TagNo follows the add-then-alter pattern, so an older TagNo of another type ends up as
        ' decimal(20,5).
        SKCREATE1("Alter table PRODUCT Alter column TagNo decimal(20,5)", MainCon)
        SKCREATE1("Alter table PRODUCT Add TagPre varchar(4)", MainCon)
        ' Purity as decimal(6,2) holds at most 9999.99. A value like 91.6 is stored as 91.60.
        SKCREATE1("Alter table PRODUCT Add Purity decimal(6,2)", MainCon)
        ' defaultWeight as decimal(10,3) keeps 7 digits before the point and 3 after, so 12.3456
        ' is stored as 12.346.
        SKCREATE1("Alter table PRODUCT Add defaultWeight decimal(10,3)", MainCon)
        ' Pieces as decimal(6,1) allows one decimal place, up to 99999.9.
        SKCREATE1("Alter table PRODUCT Add Pieces Decimal(6,1)", MainCon)
        SKCREATE1("Alter table PRODUCT Add SaleBillNo int", MainCon)
        SKCREATE1("Alter table PRODUCT Add SaleReturnBillNo int", MainCon)
        SKCREATE1("Alter table PRODUCT Add PurchaseBillNo int", MainCon)
        SKCREATE1("Alter table PRODUCT Add PurchaseReturnBillNo int", MainCon)
        SKCREATE1("Alter table PRODUCT Add ReceiptBillNo int", MainCon)
        SKCREATE1("Alter table PRODUCT Add IssueBillNo int", MainCon)
        SKCREATE1("Alter table PRODUCT Add BillGenerate varchar(1)", MainCon)
        SKCREATE1("Alter table PRODUCT Add FIFOGP Decimal(6,2)", MainCon)
        SKCREATE1("Alter table PRODUCT Add Stone varchar(1)", MainCon)
        ' The Generate columns are varchar(30). The doubled space before the type is ignored by
        ' SQL Server.
        SKCREATE1("Alter table PRODUCT Add SaleBillGenerate  varchar(30)", MainCon)
        SKCREATE1("Alter table PRODUCT Add SaleReturnBillGenerate  varchar(30)", MainCon)
        SKCREATE1("Alter table PRODUCT Add PurchaseBillGenerate  varchar(30)", MainCon)
        SKCREATE1("Alter table PRODUCT Add PurchaseReturnBillGenerate  varchar(30)", MainCon)
        SKCREATE1("Alter table PRODUCT Add ReceiptBillGenerate  varchar(30)", MainCon)
        SKCREATE1("Alter table PRODUCT Add IssueBillGenerate varchar(30)", MainCon)
        SKCREATE1("Alter table PRODUCT Add ProjectCode int", MainCon)
        ' PCounter is an int column here, while the PCounter table's own numeric code column is
        ' Countercode int.
        SKCREATE1("Alter table PRODUCT Add PCounter int", MainCon)

    End Sub
    ''' <summary>
    ''' Lays out Staff: name, password and level, personal and address details, join and retirement
    ''' dates, update, Edi and De groups, Oper_Code and ProjectCode.
    ''' </summary>
    Private Sub Staff()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "Staff"
        LblTableName.Refresh()
        Me.Refresh()

        SKCREATE1("create table Staff (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table STAFF Add Staffname varchar(30)", MainCon)
        ' Staffpass is varchar(20), so the value stored there cannot exceed 20 characters.
        SKCREATE1("Alter table STAFF Add Staffpass varchar(20)", MainCon)
        SKCREATE1("Alter table STAFF Add Stafflevel varchar(1)", MainCon)
        SKCREATE1("Alter table STAFF Add BDate smalldatetime", MainCon)
        SKCREATE1("Alter table STAFF Add SO varchar(50)", MainCon)
        SKCREATE1("Alter table STAFF Add DoorNo varchar(20)", MainCon)
        SKCREATE1("Alter table STAFF Add Address varchar(100)", MainCon)
        SKCREATE1("Alter table STAFF Add Address1 varchar(100)", MainCon)
        ' Area and City are varchar(30) and Pincode varchar(10), so a longer value does not fit
        ' the column.
        SKCREATE1("Alter table STAFF Add Area varchar(30)", MainCon)
        SKCREATE1("Alter table STAFF Add City varchar(30)", MainCon)
        SKCREATE1("Alter table STAFF Add Pincode varchar(10)", MainCon)
        SKCREATE1("Alter table STAFF Add Phone varchar(50)", MainCon)
        SKCREATE1("Alter table STAFF Add Qualy varchar(150)", MainCon)
        SKCREATE1("Alter table STAFF Add Jdate smalldatetime", MainCon)
        SKCREATE1("Alter table STAFF Add Introducer varchar(50)", MainCon)
        ' Retd is a one-character flag, and Rdate is the smalldatetime stored beside it.
        SKCREATE1("Alter table STAFF Add Retd varchar(1)", MainCon)
        SKCREATE1("Alter table STAFF Add Rdate smalldatetime", MainCon)
        SKCREATE1("Alter table STAFF Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table STAFF Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table STAFF Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table STAFF Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table STAFF Add EdiStaff varchar(50)", MainCon)
        SKCREATE1("Alter table STAFF Add EDIDated smalldatetime", MainCon)
        SKCREATE1("Alter table STAFF Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table STAFF Add De varchar(1)", MainCon)
        ' DeStaff is varchar(30) while EdiStaff and upStaff are varchar(50) in this table.
        SKCREATE1("Alter table STAFF Add DeStaff varchar(30)", MainCon)
        SKCREATE1("Alter table STAFF Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table STAFF Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table STAFF Add Oper_Code int", MainCon)
        ' On a new table Oper_Code is first added as int and then widened to decimal(20,5). The
        ' conversion keeps every int value, since int's 10 digits fit within the 15 integer
        ' digits. For example, 2147483647 becomes 2147483647.00000.
        SKCREATE1("Alter table STAFF Alter column Oper_Code decimal(20,5)", MainCon)
        SKCREATE1("Alter table STAFF Add ProjectCode int", MainCon)

    End Sub
    ''' <summary>
    ''' Lays out Stone, the smallest table here: a name, an int code and an Active flag beside the
    ''' identity Rno.
    ''' </summary>
    Private Sub Stone()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "Stone"
        LblTableName.Refresh()
        Me.Refresh()


        ' Created as Stone and altered as STONE, which relies on the same case-insensitive naming
        ' as Metal.
        SKCREATE1("create table Stone (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table STONE Add StoneName varchar(30)", MainCon)
        SKCREATE1("Alter table STONE Add StoneCode int", MainCon)
        SKCREATE1("Alter table STONE Add Active varchar(1)", MainCon)

    End Sub


End Class
