' Builds one table, LoanSelfCloseDetails, inside a database whose name joins conset.compcode,
' StrData and the two-digit years of the from and to date pickers. The method first shows that
' database name and the table name on the form's labels. It then sends a Create statement holding
' only the Rno identity column, followed by one Alter statement per further column, all through
' conset.SKCREATE1 on conset.MainCon. The name expression is rebuilt inside every statement, so it
' must stay identical on each line or columns would go to another database. The Create must come
' first, since every Alter names the table it makes.
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs top to bottom with no branches, reading DtpFrDate and DtpToDate as they stand when
    ''' called, so different picker values lead to a different database.
    ''' </summary>
    Private Sub LoanSelfCloseDetails()
        ' The name is compcode, then StrData, then the last two characters of each date formatted
        ' as dd/MMM/yy, which are its two-digit year. For a nine-character formatted value, Len
        ' gives 9, Mid starts at 8 and takes 2, so characters 8 and 9 are used; the outer Trim
        ' only strips spaces at the ends of the joined name.
        LBLDATABASENAME.Text = Trim(conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2))
        ' Refreshing the label and the form repaints them at once, because the statements below
        ' run on the same thread and would otherwise hold back the repaint until the method
        ' returns.
        LBLDATABASENAME.Refresh() : Me.Refresh()
        ' Shows which table is being built, next to the database name set above.
        LblTableName.Text = "LoanSelfCloseDetails"
        LblTableName.Refresh() : Me.Refresh()
        ' The three-part name database.Dbo.LoanSelfCloseDetails points the statement at the
        ' computed database even though it runs over conset.MainCon. Only Rno is created here,
        ' starting at 1 and rising by 1 per inserted row; every other column comes from the Alter
        ' statements below.
        conset.SKCREATE1("Create table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails (Rno int identity(1,1))", conset.MainCon)
        ' Each column is added by its own Alter statement and SKCREATE1 call, so adding a column
        ' means one more such line with the same database-name expression and a new column clause.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add TranDate SmallDateTime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add LoanNo varchar(12)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add Details varchar(100)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add Branch int", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add Schemecode int", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add Pieces int", conset.MainCon)
        ' GrsWt, LessWt, NetWt and PureWt all use Decimal(15,3): up to 12 digits before the point
        ' and 3 after.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add GrsWt Decimal(15,3)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add LessWt Decimal(15,3)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add NetWt Decimal(15,3)", conset.MainCon)
        ' Decimal(6,2) caps Purity at 9999.99, far narrower than the weight columns.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add Purity Decimal(6,2)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add PureWt Decimal(15,3)", conset.MainCon)
        ' Rate and Amount keep two decimal places with up to 13 digits before the point.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add Rate Decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add Amount Decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add upStaff varchar(50)", conset.MainCon)
        ' UpDated is smalldatetime, stored to the minute, while UpTime below is DateTime, which
        ' keeps fractions of a second.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add UpDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add UpTime DateTime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add Node_Id Varchar(4)", conset.MainCon)
        ' Add creates RefNo as decimal(20,5) when it is absent; the Alter Column that follows sets
        ' that same type on a RefNo already present with another type, so both paths end with
        ' decimal(20,5).
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add RefNo decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Alter Column RefNo decimal(20,5)", conset.MainCon)
        ' YearControl, like Node_Id above, is Varchar(4) and holds at most four characters.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add YearControl Varchar(4)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add TransferDate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add TransferTime datetime", conset.MainCon)
        ' TransferStaff is int while upStaff above is varchar(50), so the two staff columns take
        ' different kinds of value.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanSelfCloseDetails Add TransferStaff int", conset.MainCon)
    End Sub
End Class
