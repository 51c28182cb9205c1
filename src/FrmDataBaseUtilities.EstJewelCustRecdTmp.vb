' Brings the EstJewelCustRecdTmp table of a year-specific SQL Server database to a fixed column
' layout, but only when the company code is one of five listed codes. The database name is built
' from conset.compcode, StrData and the two-digit years of the DtpFrDate and DtpToDate pickers. It
' is shown on LBLDATABASENAME, then rebuilt inside every statement as a three-part name. The table
' is first created with only the identity column Rno, and every other column is then added by its
' own ALTER TABLE, passed to conset.SKCREATE1 on conset.MainCon. Partway through, one char(1)
' column is added for each nonzero code in the branch table, so the final column set depends on
' that table's rows when this runs.
Imports System.Data.SqlClient

Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments. Everything it uses comes from conset, StrData and the two date pickers,
    ''' so those must hold the intended company and period before it is called. The statements run
    ''' one after another on the calling thread, so the form does not respond to input until the
    ''' last one returns; only the explicit Refresh calls below update the screen in the meantime.
    ''' </summary>
    Private Sub EstJewelCustRecdTmp()
        ' True only when the trimmed, upper-cased company code equals one of the five literals, so
        ' the match ignores case and surrounding spaces: " sksun " matches, while "SKSUN1" does
        ' not. VB's Or evaluates all five comparisons instead of stopping at the first match, so
        ' Trim and UCase run five times; the result is the same as with OrElse.
        Dim SUNFLAG As Boolean = UCase(Trim(conset.compcode)) = "SKSUN" Or UCase(Trim(conset.compcode)) = "SRIKA" Or UCase(Trim(conset.compcode)) = "SRILJ" Or UCase(Trim(conset.compcode)) = "AAAAA" Or UCase(Trim(conset.compcode)) = "BBBBB"
        ' For any other company code the method returns before touching the labels or the
        ' database, so the table is neither created nor altered and the labels keep their previous
        ' text.
        If SUNFLAG = False Then Exit Sub

        ' Formatting with "dd/MMM/yy" gives a string whose last two characters are the two-digit
        ' year, and Mid, starting at Len - 1 for two characters, takes exactly those. For a
        ' nine-character result, Len is 9, so Mid starts at 8 and returns characters 8 and 9.
        ' Because the start is counted from the end, this still works if the culture's abbreviated
        ' month name is not three letters long. A from-year ending in 23 and a to-year ending in
        ' 24 therefore append "2324" after compcode and StrData.
        LBLDATABASENAME.Text = Trim(conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2))
        ' Refresh repaints the label immediately. The rest of the method runs synchronously on the
        ' UI thread, so without it the new database name might not appear until every statement
        ' below had finished.
        LBLDATABASENAME.Refresh()
        ' Repaints the whole form as well, so the label change is drawn together with the rest of
        ' the form before the long run of DDL statements starts.
        Me.Refresh()


        ' Shows which table is being worked on. It is set after the database label, so the user
        ' sees both the target database and the table while the statements run.
        LblTableName.Text = "EstJewelCustRecdTmp"
        LblTableName.Refresh()
        Me.Refresh()

        ' Creates the table in the computed database with only Rno, an identity column seeded at 1
        ' that steps by 1. The three-part name database.Dbo.table sends the statement to that
        ' database, whichever database MainCon currently uses. SQL Server rejects a CREATE for a
        ' table that already exists, so on an existing table the ALTER statements below are what
        ' bring it up to date. The database-name expression is rebuilt inline in every statement
        ' and has to stay identical to the one on the label, or the label would name a different
        ' database from the one being changed.
        conset.SKCREATE1("Create table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp (Rno int identity(1,1))", conset.MainCon)
        ' Called with the identity column's name, between the CREATE that defines Rno and the ADD
        ' of the same column.
        CheckIdentity("Rno")
        ' Handles a table that exists without Rno: the ADD appends it as an identity column, and
        ' SQL Server numbers the rows already in the table. When Rno is already present, SQL
        ' Server rejects the ADD, because the name is taken and because a table may have only one
        ' identity column.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Rno int identity(1,1)", conset.MainCon)

        ' From here on, each column is added by its own statement. On a freshly created table,
        ' ALTER TABLE ADD appends at the end, so the order of these statements becomes the
        ' physical column order; on an existing table, only the missing columns are appended. An
        ' ADD never changes a column that is already there, so an existing column of another type
        ' keeps its type; Pieces is the only column whose type is corrected below. CusCode is
        ' decimal(20,5): up to 15 digits before the point and 5 after.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add CusCode decimal(20,5)", conset.MainCon)
        ' Rdate and BillDate are smalldatetime, which stores values to the minute and covers a
        ' narrower span of years than DateTime; seconds in an inserted value are rounded to the
        ' nearest minute.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Rdate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add BillDate smalldatetime", conset.MainCon)
        ' Billno is text, up to 20 characters, so bill numbers keep any letters and leading zeros
        ' rather than being stored as numbers.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Billno Varchar(20)", conset.MainCon)
        ' Decimal(9,2) keeps 7 digits before the point and 2 after, so the largest Bullion value
        ' is 9999999.99.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Bullion Decimal(9,2)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Procode int", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add SubCode int", conset.MainCon)
        ' Decimal(6,2) allows at most 9999.99, with two decimals.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Purity Decimal(6,2)", conset.MainCon)
        ' Decimal(15,3) keeps 12 integer digits and 3 decimals; the ALTER that follows relies on
        ' this same type.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Pieces Decimal(15,3)", conset.MainCon)
        ' Pieces is the only column both added and altered. The ADD takes effect only when the
        ' column is missing; the ALTER COLUMN then forces an existing Pieces of any other type to
        ' Decimal(15,3). SQL Server converts the stored values during the change and rejects it if
        ' any value cannot be converted or does not fit 12 integer digits with 3 decimals. On a
        ' freshly created table, the ALTER restates the type the ADD just gave it.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Alter Column Pieces Decimal(15,3)", conset.MainCon)
        ' Weight, LessWeight, NetWeight and PureWeight all use Decimal(10,3): 7 integer digits and
        ' 3 decimals, so the largest storable value is 9999999.999. The table only stores these
        ' figures; any relation between them is set by whatever code writes the rows.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Weight Decimal(10,3)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add LessWeight Decimal(10,3)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add NetWeight Decimal(10,3)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add PureWeight Decimal(10,3)", conset.MainCon)
        ' Decimal(9,2), the same type used later for GRate and Srate.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Rate Decimal(9,2)", conset.MainCon)
        ' Others and Amount use Decimal(15,2), which gives 13 integer digits with two decimals;
        ' StoneAmt, DiamondAmt and Total below use the same type.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Others Decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Amount Decimal(15,2)", conset.MainCon)


        ' The UpDated/UpTime, EdiDated/EdiTime and DeDated/DeTime groups each pair a smalldatetime
        ' column with a DateTime column. DateTime keeps fractions of a second, to roughly a
        ' three-hundredth, so the time column can hold more precision than the date column beside
        ' it.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add UpDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add UpTime DateTime", conset.MainCon)
        ' Edi and De are single-character varchar columns. An empty string and NULL are different
        ' values in them, so code that tests these markers must handle both.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Edi varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add EdiDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add EdiTime DateTime", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add De Varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DeDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DeTime DateTime", conset.MainCon)
        ' RefNo has the same decimal(20,5) type as CusCode, so values move between the two without
        ' loss.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add RefNo decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add RecIssNo int", conset.MainCon)
        ' YearControl is text of up to four characters; DeliverySlipYearControl and
        ' DeliveryYearControl below use the same type.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add YearControl Varchar(4)", conset.MainCon)
        ' Branch is an int here, while the BR columns added in the loop below are named from the
        ' numeric BranchCode of the branch table.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Branch int", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add RecIss varchar(1)", conset.MainCon)
        ' upStaff, ediStaff and deStaff hold staff as text of up to 50 characters, unlike IStaff
        ' near the end, which is an int.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add upStaff varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add ediStaff varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add deStaff varchar(50)", conset.MainCon)
        ' Remarks holds up to 100 characters; DelReason and DeliveryPlace below have the same
        ' width.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Remarks Varchar(100)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add AdjFlag Varchar(4)", conset.MainCon)
        ' IssBranch is a second int branch column, kept separate from Branch.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add IssBranch int", conset.MainCon)
        ' Node_Id is text of up to four characters; DeliveryNode_Id later uses the same type.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Node_Id Varchar(4)", conset.MainCon)

        ' CashCountercode is text of up to five characters, matched later by
        ' DeliveryCashCountercode.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add CashCountercode Varchar(5)", conset.MainCon)

        ' SEstNo is an int, with a maximum of about 2.1 billion, while EstNo, added near the end,
        ' is a bigint with a far larger range.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add SEstNo int", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add SizeCode int", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add ProjectCode int", conset.MainCon)

        ' TagType is an int code, and tagno is decimal(20,5) like CusCode and RefNo. The text
        ' column TagID is added separately later.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add TagType int", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add tagno decimal(20,5)", conset.MainCon)
        ' home and PartlySales are char(1), which is fixed width, so an empty string is stored as
        ' a single space. This differs from the varchar(1) flags above, where an empty string
        ' stays empty.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add home char(1)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add PartlySales char(1)", conset.MainCon)
        ' rateid is decimal(12,2), holding up to 10 integer digits and two decimals.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add rateid decimal(12,2)", conset.MainCon)
        ' SalesMan is decimal(20,5), the same type as CusCode.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add SalesMan decimal(20,5)", conset.MainCon)

        ' StonePcs and DiamondPcs use Decimal(6,1), which allows up to 99999.9 with one decimal,
        ' whereas Pieces keeps three decimals.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add StonePcs Decimal(6,1)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DiamondPcs Decimal(6,1)", conset.MainCon)
        ' StoneWt and DiamondWt use Decimal(9,3), with a maximum of 999999.999, one integer digit
        ' fewer than the Weight columns.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add StoneWt Decimal(9,3)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DiamondWt Decimal(9,3)", conset.MainCon)
        ' EstDate is smalldatetime like the other date columns, so it is stored to the minute.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add EstDate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add StoneLine int", conset.MainCon)
        ' StoneAmt and DiamondAmt match Amount's Decimal(15,2), so the amounts can be added
        ' together without any change of scale.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add StoneAmt Decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DiamondAmt Decimal(15,2)", conset.MainCon)
        ' Metal is a single-character varchar.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Metal Varchar(1)", conset.MainCon)


        ' GRate and Srate share Rate's Decimal(9,2), with a maximum of 9999999.99.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add GRate Decimal(9,2)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Srate Decimal(9,2)", conset.MainCon)
        ' Total is Decimal(15,2), matching Amount.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Total Decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add counter int", conset.MainCon)
        ' IntLineSet is a plain int column.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add IntLineSet int", conset.MainCon)
        ' Bckup is a fixed-width char(1), so an empty string is stored as a space.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Bckup char(1)", conset.MainCon)

        ' The DeliverySlip columns repeat the types of the bill columns: the bill number is
        ' varchar(20) like Billno, the date is smalldatetime, the reference is decimal(20,5) like
        ' RefNo, and the year control is varchar(4). DeliverySlipNo is a bigint.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DeliverySlipBillNo varchar(20)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DeliverySlipDate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DeliverySlipRefNo decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DeliverySlipYearControl varchar(4)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DeliverySlipNo bigint", conset.MainCon)
        ' OrderNo is text of up to 20 characters, the same width as Billno.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add OrderNo varchar(20)", conset.MainCon)
        ' The Delivery columns repeat the bill fields and then the audit fields, each with the
        ' same type as its counterpart: UpDated/UpTime, upStaff, Branch, Node_Id and
        ' CashCountercode. A value copied from one set to the other therefore fits without
        ' conversion.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DeliveryBillNo varchar(20)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DeliveryDate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DeliveryRefNo decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DeliveryYearControl varchar(4)", conset.MainCon)
        ' DeliveryNo is a bigint, like DeliverySlipNo.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DeliveryNo bigint", conset.MainCon)
        ' Delivered is a fixed-width single character.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Delivered char(1)", conset.MainCon)
        ' DeliveryUpDated and DeliveryUpTime follow the same smalldatetime-plus-DateTime pairing
        ' as UpDated and UpTime.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DeliveryUpDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DeliveryUpTime DateTime", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DeliveryUpStaff Varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DeliveryBranch int", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DeliveryNode_Id Varchar(4)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DeliveryCashCountercode Varchar(5)", conset.MainCon)
        ' TagID is text of up to 20 characters, stored alongside the numeric tagno and TagType
        ' columns.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add TagID Varchar(20)", conset.MainCon)
        ' TmpRno is a bigint, so it can hold any value of the int identity Rno.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add TmpRno BigInt", conset.MainCon)
        ' Transfered, TransferedDate and TransferedTime follow the pattern of a char(1) marker
        ' plus a smalldatetime date and a DateTime time.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add Transfered char(1)", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add TransferedDate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add TransferedTime DateTime", conset.MainCon)

        ' rs1, ada1 and cmd1 are not declared in this method, so assigning them here replaces
        ' whatever values they held before the call.
        rs1 = New DataTable
        ' The table name branch is not qualified, so the query reads the branch table of MainCon's
        ' current database, not the dated database that the ALTERs target. Sorting by BranchCode
        ' means that on a fresh table the BR columns are appended in ascending code order.
        ada1 = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", conset.MainCon)
        cmd1 = New SqlCommandBuilder(ada1)
        ' Fill loads every branch row into rs1 before any column is added. Only Fill is used on
        ' the adapter here.
        ada1.Fill(rs1)


        ' If the branch table has no rows, the loop body never runs and no BR columns are added.
        For R = 0 To rs1.Rows.Count - 1
            ' Appending "" turns a DBNull into an empty string, which Val reads as 0. Null codes,
            ' zero codes and text that does not begin with a number are therefore all skipped.
            If Val(rs1.Rows(R)!BranchCode & "") <> 0 Then
                ' The column name is BR followed by the code's value, so a BranchCode of 7 adds a
                ' char(1) column named BR7. If two rows share a code, they produce the same column
                ' name and SQL Server rejects the second ADD. A branch added to the branch table
                ' later gets its column the next time this method runs.
                conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add BR" & Val(rs1.Rows(R)!BranchCode & "") & " char(1)", conset.MainCon)
            End If
        Next

        ' On a freshly created table, DealerTagID is appended after the BR columns, so its ordinal
        ' position shifts with the number of branches; only its name stays the same from one
        ' database to the next.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DealerTagID Varchar(20)", conset.MainCon)

        ' DueDate and DueTime follow the smalldatetime-plus-DateTime pairing used by the other
        ' date/time columns.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DueDate SmallDateTime", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DueTime DateTime", conset.MainCon)
        ' DelReason holds up to 100 characters, like Remarks.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DelReason varchar(100)", conset.MainCon)

        ' DeliveryPlace is text of up to 100 characters.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add DeliveryPlace varchar(100)", conset.MainCon)
        ' EstNo is a bigint, so it holds estimate numbers beyond the int range used by SEstNo.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add EstNo Bigint", conset.MainCon)
        ' BillType is text of up to four characters.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add BillType Varchar(4)", conset.MainCon)
        ' IStaff is an int, unlike the varchar(50) staff columns above. IUPDated and IUptime,
        ' which follow, again pair a smalldatetime with a DateTime.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add IStaff int", conset.MainCon)
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add IUPDated smalldatetime", conset.MainCon)
        ' This is the last statement. After the method returns, the labels still show this
        ' database and this table, because nothing here clears them.
        conset.SKCREATE1("Alter table " & Trim(conset.compcode) & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstJewelCustRecdTmp Add IUptime DateTime", conset.MainCon)

    End Sub
End Class
