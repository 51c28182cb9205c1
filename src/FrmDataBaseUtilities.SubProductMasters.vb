' Brings a set of master and lookup tables on the connection MainCon to a target shape, one
' private routine per table. Each routine first puts the database and table name on two labels and
' repaints them, then issues a CREATE TABLE that defines only an identity column Rno, followed by
' one ALTER TABLE ... ADD per further column. A few columns get an ADD followed by an ALTER
' COLUMN, so a column that already exists with another type is converted to the listed one. The
' routines share MainCon, the reader field Rs and the two labels, and need no calling order among
' themselves. Only SizeMaster also seeds a default row.
Imports System.Data.SqlClient

Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Repeats the shared pattern and adds a seed step, so after it runs on an empty table
    ''' SizeMaster holds exactly one row.
    ''' </summary>
    Private Sub SizeMaster()
        ' Trim strips padding from the database name before it is shown; the label changes, but
        ' nothing is written to the database.
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        ' Refresh repaints the label and form right away, so the names appear before the DDL calls
        ' below, which block this thread until they return.
        Me.Refresh()
        LblTableName.Text = "SizeMaster"
        LblTableName.Refresh()
        Me.Refresh()
        ' Rno is identity(1,1): the first inserted row gets 1 and each later row one more. On a
        ' rerun this CREATE names an existing table and every ADD names an existing column, which
        ' SQL Server rejects; the later statements are reached only if SKCREATE1 returns normally
        ' after such an error.
        SKCREATE1("create table SizeMaster (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table SizeMaster Add SizeName varchar(30)", MainCon)
        SKCREATE1("Alter table SizeMaster Add SizeCode int ", MainCon)
        SKCREATE1("Alter table SizeMaster Add Active varchar(1)", MainCon)
        ' UpDated is smalldatetime (minute precision) while UpTime is a full DateTime; the same
        ' pair recurs in every table below.
        SKCREATE1("Alter table SizeMaster Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table SizeMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table SizeMaster Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table SizeMaster Add ProjectCode int", MainCon)
        ' Rs is a shared field, not a local, so this reader replaces whatever Rs held before this
        ' call.
        Rs = SKDATA("select * from SizeMaster", MainCon)
        ' Read returns False only when the SELECT yields no rows. A table holding a single row,
        ' even a row marked inactive, therefore gets no seed.
        If Rs.Read = False Then
            ' The seed row gets SizeCode 1 and Active 'Y'. Rno is generated by the identity, so on
            ' a fresh table it is 1.
            SKCREATE1("insert into SizeMaster (SizeName,SizeCode,Active) values ('NONE',1,'Y')", MainCon)
        End If
    End Sub


    ''' <summary>
    ''' Unlike SizeMaster, this routine seeds no row. Statements name the table SubProduct once and
    ''' SUBPRODUCT afterwards, which resolve to the same table only under a case-insensitive
    ''' collation.
    ''' </summary>
    Private Sub SubProduct()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "SubProduct"
        LblTableName.Refresh()
        Me.Refresh()
        SKCREATE1("create table SubProduct (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add ProCode int", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add SubCode int", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add SubName varchar(50)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add SubShName varchar(10)", MainCon)
        ' decimal(10,3) keeps three decimal places, so values run up to 9999999.999; a weight of
        ' 12.3456 is stored rounded to 12.346.
        SKCREATE1("Alter table SUBPRODUCT Add defaultWeight decimal(10,3)", MainCon)
        ' Decimal(6,1) holds at most 99999.9, so a Pieces value of 100000 overflows the column.
        SKCREATE1("Alter table SUBPRODUCT Add Pieces Decimal(6,1)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add Active varchar(1)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add FIFOGP Decimal(6,2)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add Stone varchar(1)", MainCon)
        ' The six int columns from here pair with the six varchar(30) ...Generate columns that
        ' follow, one of each per document kind.
        SKCREATE1("Alter table SUBPRODUCT Add SaleBillNo int", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add SaleReturnBillNo int", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add PurchaseBillNo int", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add PurchaseReturnBillNo int", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add ReceiptBillNo int", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add IssueBillNo int", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add SaleBillGenerate  varchar(30)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add SaleReturnBillGenerate  varchar(30)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add PurchaseBillGenerate  varchar(30)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add PurchaseReturnBillGenerate  varchar(30)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add ReceiptBillGenerate  varchar(30)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add IssueBillGenerate varchar(30)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add Category varchar(30)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add Metal varchar(1)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add SubProName varchar(50)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add ProjectCode int", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add PCounter int", MainCon)
        ' Rate gets Decimal(15,2), a wider range than the Decimal(9,2) amounts used in the tables
        ' further down.
        SKCREATE1("Alter table SUBPRODUCT Add Rate Decimal(15,2)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add TagType int", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add Unit varchar(10)", MainCon)


        ' The Char(1) columns from here on hold single-character flags, in the style of the 'Y'
        ' value that the SizeMaster seed stores in Active.
        SKCREATE1("Alter table SUBPRODUCT Add Sales Char(1)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add SalesReturn Char(1)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add Purchase Char(1)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add PurchaseReturn Char(1)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add RateEdit Char(1)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add UnitEdit Char(1)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add CustomerIncentive Char(1)", MainCon)
        ' EanCode is fixed-length char(20), so SQL Server pads shorter codes with trailing spaces;
        ' a 13-character code comes back with 7 spaces appended.
        SKCREATE1("Alter table SUBPRODUCT Add EanCode char(20)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add BulkRate Char(1)", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add PDepartmentcode int", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add NoDaysReOrder int", MainCon)
        SKCREATE1("Alter table SUBPRODUCT Add DivisionCode int", MainCon)
    End Sub

    ''' <summary>
    ''' Same pattern again. The Pieces column is the only one that needs a type correction here.
    ''' </summary>
    Private Sub ProductEnquiry()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "ProductEnquiry"
        LblTableName.Refresh()
        Me.Refresh()
        ' On a fresh database this runs first and every ADD succeeds. On an existing one, only the
        ' columns not already present are added.
        SKCREATE1("create table ProductEnquiry (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add EntryCode int", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add SubCode int", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add SubProName varchar(100)", MainCon)
        ' CusCode is varchar(100) here, but decimal(20,5) in the three tables defined below.
        SKCREATE1("Alter table ProductEnquiry Add CusCode varchar(100)", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add CusName varchar(100)", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add Cell varchar(100)", MainCon)
        ' Pieces is widened from SubProduct's Decimal(6,1) to Decimal(15,3).
        SKCREATE1("Alter table ProductEnquiry Add Pieces Decimal(15,3)", MainCon)
        ' On a fresh table the ADD above already gives Decimal(15,3) and this ALTER changes
        ' nothing. Where Pieces existed earlier with another type, the ADD fails and this
        ' statement converts it, which SQL Server allows only if every stored value fits the new
        ' type.
        SKCREATE1("Alter table ProductEnquiry Alter Column Pieces Decimal(15,3)", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add NoDays int", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add EntryDate smalldatetime", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add DueDate smalldatetime", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add Active varchar(1)", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add Branch int", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add EDIDated smalldatetime", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add De varchar(1)", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add DelReason Varchar(100)", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add DeStaff varchar(50)", MainCon)
        SKCREATE1("Alter table ProductEnquiry Add EdiStaff varchar(50)", MainCon)


    End Sub

    ''' <summary>
    ''' Builds a rate table in which each row covers a FromWeight to ToWeight range. Beside those
    ''' two weight columns, it holds the fix, gm, pcs and per variants of three charge groups.
    ''' </summary>
    Private Sub HMMCWastage()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "HMMCWastage"
        LblTableName.Refresh()
        Me.Refresh()
        SKCREATE1("Create table HMMCWastage (Rno int identity(1,1))", MainCon)
        ' Same ADD-then-ALTER pairing as ProductEnquiry.Pieces. An existing CusCode of another
        ' type ends as decimal(20,5), which allows 15 digits before the point and 5 after.
        SKCREATE1("Alter table HMMCWASTAGE Add CusCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Alter column CusCode decimal(20,5)", MainCon)
        ' Decimal(9,3) holds weights up to 999999.999.
        SKCREATE1("Alter table HMMCWASTAGE Add FromWeight Decimal(9,3)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add ToWeight Decimal(9,3)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add Procode int", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add SubCode int", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add MCfix Decimal(9,2)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add MCgm Decimal(9,2)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add MCpcs Decimal(9,2)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add MCper Decimal(9,2)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add HMfix Decimal(9,2)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add HMgm Decimal(9,2)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add HMpcs Decimal(9,2)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add HMper Decimal(9,2)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add EDIDated smalldatetime", MainCon)
        ' The column is first added as varchar(20), and the next statement immediately converts
        ' it. On a fresh table, the column ends as DateTime.
        SKCREATE1("Alter table HMMCWASTAGE Add EdiTime varchar(20)", MainCon)
        ' Converting an existing varchar EdiTime succeeds only if every stored string parses as a
        ' date and time; any value that does not parse makes this ALTER fail.
        SKCREATE1("Alter table HMMCWASTAGE Alter column EdiTime DateTime", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add De varchar(1)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add DeTime DateTime", MainCon)
        ' ADD followed by ALTER COLUMN, so RefNo ends as decimal(20,5) whether it is new or
        ' already present with another type.
        SKCREATE1("Alter table HMMCWASTAGE Add RefNo decimal(20,5)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Alter Column RefNo decimal(20,5)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add YearControl Varchar(4)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add Branch int", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add EdiStaff varchar(50)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add SizeCode int", MainCon)
        ' Wastage gets the same fix, gm, pcs and per split as the MC and HM groups above, each as
        ' Decimal(9,2), so each holds values up to 9999999.99.
        SKCREATE1("Alter table HMMCWASTAGE Add Wasfix Decimal(9,2)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add Wasgm Decimal(9,2)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add Waspcs Decimal(9,2)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add Wasper Decimal(9,2)", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add TagType int", MainCon)
        SKCREATE1("Alter table HMMCWASTAGE Add ProjectCode int", MainCon)
    End Sub

    ''' <summary>
    ''' Shares the weight-range layout of HMMCWastage but holds a single Rate and a CalcType flag.
    ''' Unlike HMMCWastage, it adds CusCode and RefNo without an ALTER COLUMN follow-up.
    ''' </summary>
    Private Sub CentRateMaster()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        ' The label shows the name in upper case, while the statements below use CentRateMaster.
        LblTableName.Text = "CENTRATEMASTER"
        LblTableName.Refresh()
        Me.Refresh()
        SKCREATE1("Create table CentRateMaster (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table CentRateMaster Add CusCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table CentRateMaster Add FromWeight Decimal(9,3)", MainCon)
        SKCREATE1("Alter table CentRateMaster Add ToWeight Decimal(9,3)", MainCon)
        SKCREATE1("Alter table CentRateMaster Add Procode int", MainCon)
        SKCREATE1("Alter table CentRateMaster Add SubCode int", MainCon)
        SKCREATE1("Alter table CentRateMaster Add Rate Decimal(9,2)", MainCon)
        SKCREATE1("Alter table CentRateMaster Add CalcType char(1)", MainCon)
        SKCREATE1("Alter table CentRateMaster Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table CentRateMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table CentRateMaster Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table CentRateMaster Add EDIDated smalldatetime", MainCon)
        ' EdiTime gets the same varchar(20)-then-DateTime pairing as in HMMCWastage, with the same
        ' requirement that existing strings parse as dates.
        SKCREATE1("Alter table CentRateMaster Add EdiTime varchar(20)", MainCon)
        SKCREATE1("Alter table CentRateMaster Alter column EdiTime DateTime", MainCon)
        SKCREATE1("Alter table CentRateMaster Add De varchar(1)", MainCon)
        SKCREATE1("Alter table CentRateMaster Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table CentRateMaster Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table CentRateMaster Add RefNo decimal(20,5)", MainCon)
        ' YearControl is Varchar(4), so at most four characters are kept.
        SKCREATE1("Alter table CentRateMaster Add YearControl Varchar(4)", MainCon)
        SKCREATE1("Alter table CentRateMaster Add Branch int", MainCon)
        SKCREATE1("Alter table CentRateMaster Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table CentRateMaster Add EdiStaff varchar(50)", MainCon)
        SKCREATE1("Alter table CentRateMaster Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table CentRateMaster Add SizeCode int", MainCon)

        SKCREATE1("Alter table CentRateMaster Add TagType int", MainCon)
        SKCREATE1("Alter table CentRateMaster Add ProjectCode int", MainCon)
    End Sub

    ''' <summary>
    ''' Builds the ReOrder table with the same weight-range key as the two tables above. It holds
    ''' minimum and maximum limits by pieces, weight and amount, plus a second set of piece and
    ''' weight limits (the D columns).
    ''' </summary>
    Private Sub Reorder()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "ReOrder"
        LblTableName.Refresh()
        Me.Refresh()
        ' Identity Rno again starts at 1, independent of the Rno sequences in the other tables.
        SKCREATE1("Create table ReOrder (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table ReOrder Add CusCode decimal(20,5)", MainCon)
        ' CusCode is converted to decimal(20,5) when it already exists with another type. On a
        ' fresh table the ADD above already sets that type.
        SKCREATE1("Alter table ReOrder Alter column CusCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table ReOrder Add FromWeight Decimal(9,3)", MainCon)
        SKCREATE1("Alter table ReOrder Add ToWeight Decimal(9,3)", MainCon)
        SKCREATE1("Alter table ReOrder Add Procode int", MainCon)
        SKCREATE1("Alter table ReOrder Add SubCode int", MainCon)
        ' Piece limits are int, while weight limits are Decimal(9,2). A weight limit is therefore
        ' kept to two decimals, so 1.255 is stored as 1.26.
        SKCREATE1("Alter table ReOrder Add MinPcs int", MainCon)
        SKCREATE1("Alter table ReOrder Add MinWt Decimal(9,2)", MainCon)
        SKCREATE1("Alter table ReOrder Add MaxPcs int", MainCon)
        SKCREATE1("Alter table ReOrder Add MaxWt Decimal(9,2)", MainCon)
        SKCREATE1("Alter table ReOrder Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table ReOrder Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table ReOrder Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table ReOrder Add EDIDated smalldatetime", MainCon)
        SKCREATE1("Alter table ReOrder Add EdiTime varchar(20)", MainCon)
        SKCREATE1("Alter table ReOrder Alter column EdiTime DateTime", MainCon)
        SKCREATE1("Alter table ReOrder Add De varchar(1)", MainCon)
        SKCREATE1("Alter table ReOrder Add DeDated smalldatetime", MainCon)
        ' Unlike HMMCWastage and CentRateMaster, DeTime here also goes through a varchar(20)
        ' column before the next line converts it to DateTime.
        SKCREATE1("Alter table ReOrder Add DeTime varchar(20)", MainCon)
        ' Any existing DeTime text must parse as a date and time for this conversion to succeed.
        SKCREATE1("Alter table ReOrder Alter column DeTime DateTime", MainCon)
        SKCREATE1("Alter table ReOrder Add RefNo decimal(20,5)", MainCon)
        SKCREATE1("Alter table ReOrder Alter Column RefNo decimal(20,5)", MainCon)
        SKCREATE1("Alter table ReOrder Add YearControl Varchar(4)", MainCon)
        SKCREATE1("Alter table ReOrder Add Branch int", MainCon)
        SKCREATE1("Alter table ReOrder Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table ReOrder Add EdiStaff varchar(50)", MainCon)
        SKCREATE1("Alter table ReOrder Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table ReOrder Add SizeCode int", MainCon)
        ' MinDPcs, MinDWt, MaxDPcs and MaxDWt mirror the four limit columns above, with the same
        ' int and Decimal(9,2) types.
        SKCREATE1("Alter table ReOrder Add MinDPcs int", MainCon)
        SKCREATE1("Alter table ReOrder Add MinDWt Decimal(9,2)", MainCon)
        SKCREATE1("Alter table ReOrder Add MaxDPcs int", MainCon)
        SKCREATE1("Alter table ReOrder Add MaxDWt Decimal(9,2)", MainCon)

        ' Amount limits are Decimal(9,2), so the largest storable amount is 9999999.99.
        SKCREATE1("Alter table ReOrder Add MinAmt Decimal(9,2)", MainCon)
        SKCREATE1("Alter table ReOrder Add MaxAmt Decimal(9,2)", MainCon)

        SKCREATE1("Alter table ReOrder Add Smith Decimal(9,2)", MainCon)
        ' DueDate is smalldatetime, which keeps minutes but drops seconds.
        SKCREATE1("Alter table ReOrder Add DueDate smalldatetime", MainCon)

        SKCREATE1("Alter table ReOrder Add TagType int", MainCon)
        SKCREATE1("Alter table ReOrder Add ProjectCode int", MainCon)
        ' CRDRCode follows the CusCode pairing: an ADD, then an ALTER COLUMN to decimal(20,5), so
        ' an existing column of another type is converted.
        SKCREATE1("Alter table ReOrder Add CRDRCode decimal(20,5)", MainCon)
        ' This ALTER is the last statement in ReOrder. A later column needs its own ADD placed
        ' before this line or after it, since each statement is issued by its own SKCREATE1 call.
        SKCREATE1("Alter table ReOrder Alter column  CRDRCode decimal(20,5)", MainCon)


    End Sub


End Class
