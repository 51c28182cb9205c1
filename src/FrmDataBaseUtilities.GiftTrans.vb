' Creates or extends the GiftTrans table inside a year-specific database on the server reached
' through conset.MainCon. GiftTrans first shows the target database and table name on the form. It
' then sends one CREATE TABLE holding only an identity column, followed by a long run of ALTER
' TABLE statements that each add or retype a single column, all through conset.SKCREATE1. Every
' statement rebuilds the same database name from conset.compcode, StrData and the two date
' pickers, so those must hold their final values before the call. The method checks no result from
' any statement and runs them strictly in the order written.
Imports System.Data.SqlClient
Imports Microsoft.Win32
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments; it reads DtpFrDate, DtpToDate, StrData and conset, and writes only to
    ''' LBLDATABASENAME and LblTableName besides the database. A table that already exists gets the
    ''' same statement list as a new one, since there is no branch here for that case.
    ''' </summary>
    Private Sub GiftTrans()
        ' The database name is compcode, then StrData, then the last two characters of each date
        ' formatted as dd/MMM/yy, because Mid(s, Len(s) - 1, 2) starts one character before the
        ' end. For a from-date of 01 Apr 2023 the text is "01/Apr/23", length 9, so Mid(s, 8, 2)
        ' gives "23"; a to-date of 31 Mar 2024 gives "24", and the name ends in "2324". Every
        ' later statement repeats this same expression, so changing the naming rule means changing
        ' it in every line.
        LBLDATABASENAME.Text = Trim(conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2))
        ' Refresh repaints at once so the label shows the current database while the following
        ' statements run on the same thread, which would otherwise hold up painting.
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        ' Both labels are set before any SQL runs, so they show what is about to be touched rather
        ' than what has finished.
        LblTableName.Text = "GiftTrans"
        LblTableName.Refresh()
        Me.Refresh()

        ' The three-part name database.Dbo.GiftTrans makes the statement act on the year database
        ' whatever database conset.MainCon currently points at. Rno is an identity starting at 1
        ' and stepping by 1, so the server numbers rows and inserts should not supply it.
        conset.SKCREATE1("create table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans (Rno int identity(1,1))", conset.MainCon)

        ' From here each column is added by its own statement, so a column that already exists
        ' makes only that one ADD fail at the server; how SKCREATE1 handles such a failure decides
        ' whether the later statements still run.
        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add TranDate SmallDateTime", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add SavNo Varchar(20)", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add ProCode int", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add SubCode int", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add Schemecode int", conset.MainCon)

        ' Pieces, Rate and Amount all use decimal(15,2): up to 13 digits before the point and 2
        ' after, so values are rounded to hundredths when stored.
        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add Pieces Decimal (15,2)", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add Rate decimal(15,2)", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add Amount Decimal(15,2)", conset.MainCon)

        ' UpDated is smalldatetime, which keeps only whole minutes, while UpTime is DateTime with
        ' finer time; the same pairing recurs for DeDated/DeTime and EDIDated/EdiTime.
        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add UpDated smalldatetime", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add UpTime DateTime", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add upStaff varchar(50)", conset.MainCon)

        ' De allows a single character and DeStaff up to 30, shorter than the 50 allowed for
        ' upStaff above.
        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add De varchar(1)", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add DeStaff varchar(30)", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add DeDated smalldatetime", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add DeTime DateTime", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add Branch int", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add RefNo decimal(20,5)", conset.MainCon)

        ' RefNo is added and then altered to the same type. On a fresh table the ALTER COLUMN
        ' changes nothing. On a table where RefNo already existed with another type, the ADD fails
        ' and this statement converts the column to decimal(20,5), which the server rejects if
        ' existing values do not fit 15 digits before the point.
        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Alter Column RefNo decimal(20,5)", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add RecIssNo int", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add YearControl Varchar(4)", conset.MainCon)

        ' RecIss is fixed-length Char(1), unlike the varchar(1) used for De and Edi, so any stored
        ' value is padded to exactly one character.
        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add RecIss Char(1)", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add Remarks Varchar(100)", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add CusCode decimal(20,5)", conset.MainCon)

        ' Same add-then-alter pair as RefNo, bringing an older CusCode column to decimal(20,5) as
        ' well.
        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Alter column CusCode decimal(20,5)", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add TCusCode decimal(20,5)", conset.MainCon)

        ' TCusCode follows the same pair, so all three code columns end up with the same precision
        ' whichever way the table was first built.
        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Alter column TCusCode decimal(20,5)", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add CashCountercode Varchar(5)", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add Node_Id Varchar(4)", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add ProjectCode int", conset.MainCon)

        ' Edi, EdiStaff, EDIDated and EdiTime repeat the varchar(1), varchar(30), smalldatetime
        ' and DateTime pattern used for De and its companions.
        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add Edi varchar(1)", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add EdiStaff varchar(30)", conset.MainCon)

        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add EDIDated smalldatetime", conset.MainCon)

        ' This is the last statement. A new column goes as one more SKCREATE1 call with the same
        ' name expression, and placing it at the end gives both new and existing tables the same
        ' trailing column order.
        conset.SKCREATE1("Alter table  " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GiftTrans Add EdiTime DateTime", conset.MainCon)

    End Sub

End Class
