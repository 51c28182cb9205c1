' Brings the LoanCal table of a year-specific company database to a fixed set of columns. It sends
' one CREATE TABLE statement and then one ALTER TABLE statement per column, each through
' conset.SKCREATE1 on conset.MainCon. The database name is built from conset.compcode, StrData and
' the two-digit years of the DtpFrDate and DtpToDate pickers, so the caller must set those before
' LoanCal runs. The same name is shown in LBLDATABASENAME, and LblTableName shows the table being
' processed. The statements run strictly in order: create, then add columns, with some Add
' statements followed at once by an Alter Column on the same column.
Imports System.Data.SqlClient
Imports System.Management
Imports System
Imports Microsoft.SqlServer

Imports System.Security.Permissions
Imports System.Net.Mail


Imports C1.Win.C1FlexGrid
Imports C1.C1Excel
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility


Imports System.IO.Ports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and returns nothing, reading everything from form fields and controls. It
    ''' can be run against a database that already has LoanCal. SQL Server rejects both a Create on
    ''' an existing table and an Add for an existing column. Each statement goes through its own
    ''' SKCREATE1 call, so whether the later statements still run after such a rejection depends on
    ''' how SKCREATE1 handles the error.
    ''' </summary>
    Private Sub LoanCal()

        ' The name uses the last two characters of each picker formatted as dd/MMM/yy, which are
        ' the two-digit year. A nine-character string gives Len 9, so Mid starts at 8 and reads 2
        ' characters. A from year ending 24 and a to year ending 25 give compcode & StrData &
        ' "2425". Reading from the end keeps the year right even if the month abbreviation is
        ' longer or shorter.
        LBLDATABASENAME.Text = Trim(conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2))

        ' Refresh repaints immediately, so the new name shows before the long run of blocking
        ' database calls keeps the UI thread busy.
        LBLDATABASENAME.Refresh()
        Me.Refresh()


        ' Shows which table is being processed; it is set and repainted before any statement is
        ' sent.
        LblTableName.Text = "LoanCal"
        LblTableName.Refresh()
        Me.Refresh()

        ' Creates the table with only the identity column Rno, which the server numbers from 1 in
        ' steps of 1 on each insert. Every other column comes from the Alter statements below, so
        ' on a new table the physical column order is the order of these calls. The three-part
        ' name database.Dbo.LoanCal targets the year database whichever database MainCon is
        ' currently using.
        conset.SKCREATE1("Create table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal (Rno int identity(1,1))", conset.MainCon)
        ' Each statement rebuilds the full database name from the pickers, so a picker change
        ' between statements would send the remaining ones to another database. The + between the
        ' two Mid results concatenates, because both operands are strings.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add LoanNo varchar(12)", conset.MainCon)
        ' Fromdate and Todate use smalldatetime, which keeps minutes but not seconds and covers a
        ' narrower range than datetime.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add Fromdate SmallDateTime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add Todate SmallDateTime", conset.MainCon)
        ' No_days is a plain int; nothing here ties it to Fromdate and Todate, so whatever writes
        ' the rows must keep them consistent.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add No_days int", conset.MainCon)
        ' CAmount, DAmount, Interest, TotalInterest, InterestPer, BalAmount, Total and
        ' CollMasterAmt all use decimal(15,2). That allows 13 digits before the point and 2 after,
        ' so the largest value is 9999999999999.99, and extra decimals are rounded when stored.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add CAmount decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add DAmount decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add Remarks Varchar(100)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add Interest decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add TotalInterest decimal(15,2)", conset.MainCon)
        ' InterestPer shares the decimal(15,2) type of the amounts, unlike Rate and CollMasterPer,
        ' which use decimal(9,2) with a ceiling of 9999999.99.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add InterestPer decimal(15,2)", conset.MainCon)
        ' An Add followed by an Alter Column on the same name gives the column one final type
        ' either way. Add defines it on a new table, and Alter Column redefines it where the
        ' column already exists with another definition. The same pair appears for RefNo, CusCode,
        ' TCusCode and AgentCode.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add upStaff varchar(50)", conset.MainCon)
        ' No NULL or NOT NULL clause is given, so after each Alter Column here the column's
        ' nullability follows the session's ANSI null default.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Alter column upStaff varchar(50)", conset.MainCon)
        ' Each audit group stores a smalldatetime date column and a separate datetime time column.
        ' Here that is UpDated and UpTime, and the Edi, De, Cashier and Transfer groups below
        ' repeat the pattern.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add UpDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add UpTime DateTime", conset.MainCon)
        ' Edi, De, ManAutoLocal and CashierApproved are varchar(1). Under SQL Server's default
        ' ANSI_WARNINGS setting, a longer value is rejected with a truncation error rather than
        ' cut short.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add Edi varchar(1)", conset.MainCon)
        ' EdiStaff, deStaff and upStaff hold staff as varchar(50), while Cashier and TransferStaff
        ' use int, so the two kinds of staff column take different values.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add EdiStaff varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add EDIDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add EdiTime datetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add De varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add deStaff varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add DeDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add DeTime DateTime", conset.MainCon)
        ' RefNo uses decimal(20,5), which holds 15 digits before the point and 5 after. The Alter
        ' Column that follows sets this type where RefNo already exists.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add RefNo decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Alter Column RefNo decimal(20,5)", conset.MainCon)
        ' RecIssNo, Branch, IssBranch, ProjectCode, Schemecode and CollMasterCode are plain int
        ' columns with no constraint added here.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add RecIssNo int", conset.MainCon)
        ' YearControl and Node_Id are both varchar(4), so four characters is the most either can
        ' hold.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add YearControl Varchar(4)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add Branch int", conset.MainCon)
        ' Flag is added as varchar(2) and widened at once to varchar(4), so a new table ends with
        ' varchar(4); widening a varchar keeps existing values intact.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add Flag varchar(2)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Alter column Flag varchar(4)", conset.MainCon)
        ' IssBranch is an int like Branch, added as a separate column rather than sharing it.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add IssBranch int", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add Node_Id Varchar(4)", conset.MainCon)
        ' CashCountercode is varchar(5), one character wider than Node_Id and YearControl.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add CashCountercode Varchar(5)", conset.MainCon)
        ' CusCode, TCusCode and AgentCode use decimal(20,5) like RefNo. Each has an Alter Column
        ' right after its Add to set that type where the column already exists.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add CusCode decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Alter column CusCode decimal(20,5)", conset.MainCon)
        ' Rate is decimal(9,2): up to 7 digits before the point and 2 after.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add Rate decimal(9,2)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add TCusCode decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Alter column TCusCode decimal(20,5)", conset.MainCon)
        ' SKT is an int column; this code gives it no default or constraint.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add SKT int", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add AgentCode decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Alter column AgentCode decimal(20,5)", conset.MainCon)
        ' Remarks1 matches Remarks at varchar(100), while rem1 below is narrower at varchar(30).
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add Remarks1 Varchar(100)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add ManAutoLocal Varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add ProjectCode int", conset.MainCon)
        ' CashierApproved, Cashier, CashierUpDated and CashierUpTime form one group with the same
        ' date-and-time split as the other audit groups.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add CashierApproved varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add Cashier int", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add CashierUpDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add CashierUpTime datetime", conset.MainCon)
        ' self is char(1), which is fixed length and pads shorter values with a space, unlike the
        ' varchar(1) columns.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add self char(1)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add rem1 varchar(30)", conset.MainCon)
        ' Schemecode is an int; no key or index links it to any other table here.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add Schemecode int", conset.MainCon)
        ' BalAmount and Total use the same decimal(15,2) type as the other amount columns, so sums
        ' moved between them keep two decimals.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add BalAmount decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add Total decimal(15,2)", conset.MainCon)
        ' TranDate and TransferDate are both smalldatetime; only the transfer group has a matching
        ' datetime time column, TransferTime.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add TranDate SmallDateTime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add TransferDate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add TransferTime datetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add TransferStaff int", conset.MainCon)
        ' CollMasterCode, CollMasterAmt and CollMasterPer are the last columns added, so on a new
        ' table they sit at the end of the column order.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add CollMasterCode int", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add CollMasterAmt decimal(15,2)", conset.MainCon)
        ' The sub ends after this statement without reading the schema back. LBLDATABASENAME and
        ' LblTableName are left showing the last database and table processed.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanCal Add CollMasterPer decimal(9,2)", conset.MainCon)


    End Sub


End Class
