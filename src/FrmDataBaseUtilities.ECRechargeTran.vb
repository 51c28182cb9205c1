' Builds a table named ECRechargeTran, over the connection conset.MainCon, inside a database whose
' name joins the company code, StrData and the two-digit years of the form's from and to date
' pickers. The method first shows that database name and the table name on two labels. It then
' sends one Create table statement that holds only an identity column, followed by one Alter table
' statement per column, each through its own call to conset.SKCREATE1. Three columns are added and
' then altered, so they end up as decimal(20,5) whether or not they already existed.
Imports System.Data.SqlClient
Imports System.Management
Imports ClsMain.clsGlobal
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every statement runs on the calling thread, and nothing here reads a result from SKCREATE1
    ''' or catches an error. An exception raised by any call goes to the caller, and the statements
    ''' after it are not sent.
    ''' </summary>
    Private Sub ECRechargeTran()
        ' Mid(s, Len(s) - 1, 2) takes the last two characters of the formatted date, which are the
        ' "yy" year digits. For example, 1 Apr 2023 formats as 01/Apr/23, whose length is 9, so
        ' Mid(s, 8, 2) gives 23. A to date of 31 Mar 2024 gives 24, so the label shows compcode &
        ' StrData & "2324". The same expression is repeated in every statement below, so changing
        ' the naming rule means editing each line.
        LBLDATABASENAME.Text = Trim(conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2))
        ' Refresh repaints the label at once. Without it the new text would not appear until the
        ' method returns, because the DDL calls below block the UI thread's message loop.
        LBLDATABASENAME.Refresh()
        ' Repaints the whole form as well, so both labels are visible before the long run of
        ' statements starts.
        Me.Refresh()
        ' Names the table being built, shown next to the database name while the statements run.
        LblTableName.Text = "ECRechargeTran"
        LblTableName.Refresh()
        Me.Refresh()

        ' SQL Server needs at least one column in Create table, so the table starts with only Rno,
        ' an identity seeded at 1 and stepping by 1. The three-part name
        ' database.Dbo.ECRechargeTran lets MainCon reach the year database whatever database it
        ' currently points at.
        conset.SKCREATE1("Create table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran (Rno int identity(1,1))", conset.MainCon)
        ' Columns are added one statement each rather than inside the Create. If the table already
        ' exists, it gains every missing column, provided SKCREATE1 lets the sequence go on after
        ' the Create or a duplicate Add is rejected by the server.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add CusCode decimal(20,5)", conset.MainCon)
        ' This Alter runs after the Add and fixes CusCode at decimal(20,5), which allows 15
        ' integer digits and 5 decimals. It changes nothing for a column just added. For a column
        ' that existed with another type, SQL Server converts it, and the conversion fails if a
        ' stored value does not fit.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Alter column CusCode decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add TCusCode decimal(20,5)", conset.MainCon)
        ' The same Add-then-Alter pair as for CusCode, so CusCode and TCusCode always share the
        ' type decimal(20,5).
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Alter column TCusCode decimal(20,5)", conset.MainCon)
        ' smalldatetime keeps values to the minute, within 1900 to 2079. Rdate, BillDate, RecvDate
        ' and the later date columns use it, while UpTime, EdiTime and DeTime use datetime, which
        ' also keeps seconds and fractions.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add Rdate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add BillDate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add RecvDate smalldatetime", conset.MainCon)
        ' Varchar(15) holds at most 15 characters. Under default server settings, an insert of a
        ' longer Sender value is rejected rather than cut short.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add Sender Varchar(15)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add Billno Varchar(20)", conset.MainCon)
        ' Decimal(15,2) allows 13 digits before the point and 2 after, so 12345.678 is stored as
        ' 12345.68.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add Amount Decimal(15,2)", conset.MainCon)
        ' UpDated, UpTime and upStaff form a group of date, time and staff columns. Edi and De
        ' follow the same pattern below, each with its own one-character column.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add UpDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add UpTime DateTime", conset.MainCon)
        ' Varchar(1) holds a single character, the same width as De and RecIss.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add Edi varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add EDIDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add EdiTime DateTime", conset.MainCon)
        ' De mirrors Edi: a one-character column with DeDated, DeTime and deStaff alongside it.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add De varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add DeDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add DeTime DateTime", conset.MainCon)
        ' RefNo gets the same Add-then-Alter pair as CusCode, so an existing RefNo of any other
        ' numeric type is converted to decimal(20,5).
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add RefNo decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Alter Column RefNo decimal(20,5)", conset.MainCon)
        ' RecIssNo is an int, unlike the decimal(20,5) used for CusCode and RefNo, so it holds
        ' only whole numbers up to 2147483647.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add RecIssNo int", conset.MainCon)
        ' Varchar(4) holds exactly four characters, the same width as AdjFlag, Node_Id and Flag.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add YearControl Varchar(4)", conset.MainCon)
        ' Branch, IssBranch and TranBranch are all int, so values compared across them need no
        ' conversion.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add Branch int", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add RecIss varchar(1)", conset.MainCon)
        ' upStaff, EdiStaff and deStaff share varchar(50), which is wide enough for the same staff
        ' value in any of the three groups.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add upStaff varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add EdiStaff varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add deStaff varchar(50)", conset.MainCon)
        ' ChqNo is varchar(20), the same width as Billno.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add ChqNo varchar(20)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add ChqDate SmalldateTime", conset.MainCon)
        ' Remarks allows 100 characters; only Message, added last, is wider.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add Remarks Varchar(100)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add AdjFlag Varchar(4)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add IssBranch int", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add Node_Id Varchar(4)", conset.MainCon)
        ' CashCountercode and CategoryCode are both Varchar(5).
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add CashCountercode Varchar(5)", conset.MainCon)
        ' ProjectCode, Procode and Subcode are all int.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add ProjectCode int", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add TranBranch int", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add Flag Varchar(4)", conset.MainCon)
        ' Varchar(15) matches Sender, so a value moved between RecIssMobile and Sender fits either
        ' column.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add RecIssMobile Varchar(15)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add Procode int", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add Subcode int", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add CategoryCode Varchar(5)", conset.MainCon)
        ' Pieces is an int, so it holds whole counts only.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add Pieces int", conset.MainCon)
        ' This is the last column. The trailing space inside the SQL string is ignored by the
        ' server, and the labels keep showing this database and table name after the method
        ' returns.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ECRechargeTran Add Message varchar(200) ", conset.MainCon)
    End Sub

End Class
