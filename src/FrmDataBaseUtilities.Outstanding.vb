' Creates or extends an OutStanding table inside a per-period database whose name joins
' conset.compcode, StrData and the last two characters of the formatted DtpFrDate and DtpToDate
' values. OutStanding first puts that database name and the table name on the form's labels and
' repaints them. It then sends one CREATE TABLE holding only an identity column, followed by one
' ALTER TABLE statement per column, all through conset.SKCREATE1 on conset.MainCon. StrData and
' both date pickers must be set before the call, because every statement rebuilds the database
' name from them when it runs.
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the calling thread and blocks it until the last statement has been sent, so the user
    ''' sees the database and table names only because of the explicit refreshes done before any SQL
    ''' runs.
    ''' </summary>
    Private Sub OutStanding()
        ' Each picker value is formatted as "dd/MMM/yy", and Mid takes the two characters that
        ' start one before the end. If the from date formats as "01/Apr/23" (nine characters), Mid
        ' starts at position 8 and yields "23". A to date formatted as "31/Mar/24" yields "24", so
        ' the database name ends in "2324".
        LBLDATABASENAME.Text = Trim(conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2))
        ' Refresh repaints the label at once; otherwise the new text would not show until the long
        ' run of blocking SQL calls below returns control to the message loop.
        LBLDATABASENAME.Refresh()
        Me.Refresh()

        ' Shows which table is being processed; the same LblTableName label is reused for
        ' progress, so it holds only the table currently being built.
        LblTableName.Text = "OutStanding"
        LblTableName.Refresh()

        Me.Refresh()

        ' Must run before every ALTER below, because they all address the same three-part name
        ' database.Dbo.OutStanding. The three-part name lets conset.MainCon reach the period
        ' database whatever database that connection currently uses. Rno starts at 1 and rises by
        ' 1 for each inserted row.
        conset.SKCREATE1("Create table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding (Rno int identity(1,1))", conset.MainCon)

        ' Each column gets its own ALTER statement, so one rejected ADD, such as for a column that
        ' already exists, is a separate statement from the others. A single ALTER listing all the
        ' columns would fail as a whole in SQL Server.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add CusCode decimal(20,5)", conset.MainCon)
        ' Following the ADD with ALTER COLUMN makes the column decimal(20,5) even when it already
        ' existed with another type and the ADD was rejected. For example, an existing
        ' decimal(10,2) CusCode is widened here.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Alter column CusCode decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add CustomerID Varchar(20)", conset.MainCon)
        ' smalldatetime keeps values only to the minute and covers 1900 through 2079, so a date
        ' outside that range cannot be stored in Rdate or in the other smalldatetime columns
        ' below.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add Rdate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add BillDate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add Billno Varchar(20)", conset.MainCon)
        ' Decimal(15,2) allows 13 digits before the point and rounds to two places, so 12.345 is
        ' stored as 12.35.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add Amount Decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add DueDate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add UpDated smalldatetime", conset.MainCon)
        ' UpTime is a full DateTime, unlike the smalldatetime UpDated column above, so it keeps
        ' seconds and fractions that smalldatetime would round to the minute.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add UpTime DateTime", conset.MainCon)
        ' Edi is the first of a group that continues below with EDIDated, EdiTime and EdiStaff.
        ' The De, DeDated, DeTime and deStaff columns follow the same pattern of a one-character
        ' column with a smalldatetime, a DateTime and a staff column.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add Edi varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add EDIDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add EdiTime DateTime", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add De varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add DeDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add DeTime DateTime", conset.MainCon)
        ' RefNo repeats the ADD-then-ALTER pattern used for CusCode, so an existing RefNo is also
        ' forced to decimal(20,5).
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add RefNo decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Alter Column RefNo decimal(20,5)", conset.MainCon)
        ' RecIssNo is a plain int, unlike the decimal CusCode and RefNo columns, so it holds whole
        ' numbers only.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add RecIssNo int", conset.MainCon)
        ' Varchar(4) caps YearControl at four characters; a longer value sent by an INSERT or
        ' UPDATE is rejected by SQL Server with a truncation error.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add YearControl Varchar(4)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add Branch varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add RecIss varchar(1)", conset.MainCon)
        ' The three staff columns share varchar(50), matching Branch above.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add upStaff varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add EdiStaff varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add deStaff varchar(50)", conset.MainCon)
        ' ProjectCode is an int, while Node_Id and CashCountercode below are short varchar
        ' columns, so code values keep the types they are given here.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add ProjectCode int", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add Node_Id Varchar(4)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add CashCountercode Varchar(5)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add InvoiceNo Varchar(20)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add ChqNo varchar(20)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add ChqDate SmalldateTime", conset.MainCon)
        ' Remarks allows 100 characters, while Remark1 below allows only 30.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add Remarks Varchar(100)", conset.MainCon)

        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add Remark1 Varchar(30)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add InvDate smalldatetime", conset.MainCon)
        ' RecPay is varchar(4), but Bckup below is char(4), which is padded with spaces to four
        ' characters when stored. A comparison in code outside SQL must therefore allow for
        ' trailing blanks.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add RecPay Varchar(4)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add Bckup char(4)", conset.MainCon)

        ' On a newly created table the columns appear in the order of these ADD statements. On an
        ' existing table, only the columns it lacks are appended at the end.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add OrderNo varchar(20)", conset.MainCon)
        ' DelReason is the last column added; any new column for this table goes below it as
        ' another single-column ALTER, so it stays separate from the other statements.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.OutStanding Add DelReason varchar(100)", conset.MainCon)

    End Sub

End Class
