Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Management
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form
#Region "LoanDetails" 
    ''' <summary>
    ''' Brings the LoanDetails table of one year database up to its full column set. It works only
    ''' through text statements passed to conset.SKCREATE1 with conset.MainCon. Each statement names
    ''' the table in three parts (database.Dbo.LoanDetails), so the statements do not depend on
    ''' which database the connection is currently using. The order is: Create, then one Add per
    ''' column, and for some columns an Alter column straight after their Add. An Alter column must
    ''' follow the Add of the same column, or there is nothing to alter.
    ''' </summary>
    Private Sub LoanDetails()
        ' The database name is the two-digit year from DtpFrDate followed by the two-digit year
        ' from DtpToDate, appended to conset.compcode and StrData. Each Mid takes the last two
        ' characters of a "dd/MMM/yy" string, so 01/Apr/23 to 31/Mar/24 appends "2324". Every
        ' statement below builds the same prefix, so any change here must be made on all of them.
        LBLDATABASENAME.Text = Trim(conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2))
        ' The label is refreshed right away so the database name shows during the long run of
        ' statements below.
        LBLDATABASENAME.Refresh()
        ' The label Refresh above repaints only that control. This call repaints the rest of the
        ' form as well, since nothing in this sub hands control back to the message loop between
        ' statements.
        Me.Refresh()
        ' This text has to match the table name written into every statement below. Nothing in the
        ' code ties the two together, so renaming the table means changing both.
        LblTableName.Text = "LoanDetails"
        LblTableName.Refresh()

        ' The screen is repainted before the statements run. The statements run on the UI thread,
        ' so the database and table names would not appear until the sub ends.
        Me.Refresh()
        'Creating New Tbale with NecessaryField   
        conset.SKCREATE1("Create table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails (Rno int identity(1,1))", conset.MainCon)

        ' The Create above gives the table only Rno, an identity that starts at 1 and steps by 1.
        ' Every other column therefore comes from an Add. When the table already exists, SQL
        ' Server rejects that Create, and it also rejects an Add for any column that is already
        ' present. Each column has its own statement, so one column's Add is never bundled with
        ' another's in the same text.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add Jdate smalldatetime", conset.MainCon)
        ' LoanNo holds at most 12 characters. Under SQL Server's default settings, a longer value
        ' is refused on insert or update instead of being cut short.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add LoanNo varchar(12)", conset.MainCon)
        ' decimal(15,3) allows 12 digits before the point and 3 after, for example
        ' 123456789012.345.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add GrsWeight decimal(15,3)", conset.MainCon)
        ' decimal(9,2) allows up to 9999999.99.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add Pieces decimal(9,2)", conset.MainCon)
        ' At 150 characters, Details is the widest text column this sub creates. Every other
        ' varchar here is 50 characters or fewer.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add Details Varchar(150)", conset.MainCon)
        ' upStaff is text, while DeliveryStaff, CloStaff and TransferStaff further down are int.
        ' Code that writes a staff value must match the type of the column it fills.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add upStaff varchar(50)", conset.MainCon)
        ' The column is added as varchar(50) and altered to the same type. On an existing table
        ' this sets upStaff to varchar(50) whatever length it had. Narrowing a column fails in SQL
        ' Server if a longer value is stored.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Alter column upStaff varchar(50)", conset.MainCon)
        ' smalldatetime keeps minutes only and covers 1900-01-01 to 2079-06-06. UpTime uses
        ' DateTime for the finer time part.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add UpDated smalldatetime", conset.MainCon)
        ' DateTime starts in 1753 and keeps time to about three milliseconds. UpTime can therefore
        ' hold values that the smalldatetime UpDated column above cannot.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add UpTime DateTime", conset.MainCon)

        ' Edi is a single character, the same width as De, Delivery, Closed and Metal. A value of
        ' two or more characters is refused on write.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add Edi varchar(1)", conset.MainCon)
        ' Unlike upStaff, EdiStaff has no Alter column after its Add. On a table where EdiStaff
        ' already exists with another length, that length stays as it is.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add EdiStaff varchar(50)", conset.MainCon)
        ' EDIDated is smalldatetime, so it keeps nothing finer than minutes. Any seconds in a
        ' value written to it are rounded to the nearest minute.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add EDIDated smalldatetime", conset.MainCon)
        ' On a freshly created table EdiTime holds no rows yet. The conversion to DateTime after
        ' this Add therefore has nothing stored that could block it.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add EdiTime varchar(20)", conset.MainCon)
        ' Add creates EdiTime as varchar(20) and this line converts it to DateTime. On a table
        ' that already holds text in EdiTime, the conversion fails if any stored value can't be
        ' read as a date. The Add must come first, because Alter column needs the column to exist.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Alter column EdiTime DateTime", conset.MainCon)

        ' De, deStaff, DeDated and DeTime repeat the layout of Edi, EdiStaff, EDIDated and
        ' EdiTime. That layout is a one-character column, a varchar(50) staff column, a
        ' smalldatetime date, and a time column that ends up as DateTime.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add De varchar(1)", conset.MainCon)
        ' As with EdiStaff, no Alter column follows. An existing deStaff keeps whatever length it
        ' already had.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add deStaff varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add DeDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add DeTime varchar(20)", conset.MainCon)
        ' This follows the same varchar(20)-then-DateTime pattern as EdiTime. Any DeTime text that
        ' isn't a valid date makes this conversion fail.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Alter column DeTime DateTime", conset.MainCon)


        ' RefNo is numeric with five decimal places. A value such as 12.5 is stored as 12.50000
        ' and is sorted and compared as a number, not as text.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add RefNo decimal(20,5)", conset.MainCon)
        ' On a new table the Add has just made RefNo decimal(20,5), so this changes nothing. On an
        ' existing table it brings a RefNo of another type to decimal(20,5), which allows 15
        ' digits before the point and 5 after. A stored value with more than 15 integer digits
        ' makes the change fail.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Alter Column RefNo decimal(20,5)", conset.MainCon)

        ' YearControl takes at most four characters. CYearControl further down is created with the
        ' same width, so values can be copied between the two without being cut.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add YearControl Varchar(4)", conset.MainCon)
        ' Branch is an int, the same type as IssBranch below. The two can be compared or joined
        ' without a conversion.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add Branch int", conset.MainCon)

        ' Delivery, DeliveryDate, DeliveryTime and DeliveryStaff follow the Edi and De layout. The
        ' one difference is that the staff column here is int rather than varchar(50).
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add Delivery varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add DeliveryDate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add DeliveryTime varchar(20)", conset.MainCon)
        ' This follows the same varchar(20)-then-DateTime pattern as EdiTime. Any DeliveryTime
        ' text that isn't a valid date makes this conversion fail.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Alter column DeliveryTime DateTime", conset.MainCon)
        ' DeliveryStaff accepts only whole numbers from -2147483648 to 2147483647. Text written to
        ' it must convert to such a number, or the write fails.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add DeliveryStaff int", conset.MainCon)
        ' Flag starts narrower than its final width. On a new table, the Alter column after it
        ' depends on this Add having run first.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add Flag varchar(2)", conset.MainCon)
        ' Flag is added as varchar(2) and widened here to varchar(4). Widening a varchar keeps
        ' every stored value, so this step is also safe to repeat on tables made with the narrower
        ' width.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Alter column Flag varchar(4)", conset.MainCon)
        ' IssBranch is an int with no Alter after it, so an existing IssBranch keeps the type it
        ' already has.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add IssBranch int", conset.MainCon)
        ' Node_Id is capped at four characters. A longer value is refused rather than shortened.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add Node_Id Varchar(4)", conset.MainCon)
        ' CashCountercode holds up to five characters, one more than Node_Id and YearControl.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add CashCountercode Varchar(5)", conset.MainCon)


        ' CusCode gets the same decimal(20,5) type as TCusCode further down, so values from the
        ' two columns can be compared without a conversion.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add CusCode decimal(20,5)", conset.MainCon)
        ' This uses the same decimal(20,5) pattern as RefNo. A CusCode value with more than 15
        ' integer digits makes the change fail.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Alter column CusCode decimal(20,5)", conset.MainCon)
        ' decimal(9,2) allows up to 9999999.99.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add Rate decimal(9,2)", conset.MainCon)
        ' TCusCode is added with the same type as CusCode. Its Alter column afterwards brings an
        ' existing column of another type into line.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add TCusCode decimal(20,5)", conset.MainCon)
        ' This uses the same decimal(20,5) pattern as RefNo, applied to TCusCode.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Alter column TCusCode decimal(20,5)", conset.MainCon)
        ' SKT is a plain int with no Alter column after it. On an existing table it keeps whatever
        ' type it already had.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add SKT int", conset.MainCon)

        ' Closed is a single character and opens the group of closing columns: CloStaff, ClUpTime,
        ' ClosedDate and ClUpdated.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add Closed varchar(1)", conset.MainCon)
        ' CloStaff is int like DeliveryStaff and TransferStaff, unlike the varchar(50) staff
        ' columns above.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add CloStaff int", conset.MainCon)

        ' ClUpTime is created as DateTime directly, with no varchar(20) step first. Unlike
        ' EdiTime, DeTime and DeliveryTime, no stored text has to be converted for it.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add ClUpTime DateTime", conset.MainCon)
        ' ClosedDate is smalldatetime, so like the other date columns it holds minutes only and no
        ' date before 1900-01-01 or after 2079-06-06.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add ClosedDate smalldatetime", conset.MainCon)
        ' ClUpdated is also smalldatetime. ClUpTime is the only closing column with DateTime
        ' precision.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add ClUpdated smalldatetime", conset.MainCon)
        ' CRecIssNo takes whole numbers only. A fractional value written to it is rounded or
        ' truncated by the conversion, or refused if it is out of range.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add CRecIssNo int", conset.MainCon)
        ' CYearControl mirrors YearControl at varchar(4), so a four-character value from one fits
        ' in the other.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add CYearControl Varchar(4)", conset.MainCon)
        ' CRefNo gets the same decimal(20,5) type as RefNo, so the two can be matched directly as
        ' numbers.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add CRefNo decimal(20,5)", conset.MainCon)
        ' This uses the same decimal(20,5) pattern as RefNo, applied to CRefNo.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Alter column CRefNo decimal(20,5)", conset.MainCon)

        ' ProjectCode, Schemecode and Procode are ints with no Alter column after them. On an
        ' existing table, each keeps whatever type it already had.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add ProjectCode int", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add Schemecode int", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add Procode int", conset.MainCon)

        ' decimal(15,2) allows 13 digits before the point, for example 1234567890123.45.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add Amount Decimal(15,2)", conset.MainCon)
        ' Metal is a single character like Edi, De, Delivery and Closed.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add Metal varchar(1)", conset.MainCon)
        ' TransferDate and TransferTime split date and time the same way as UpDated and UpTime.
        ' The date is smalldatetime with minutes only, and the time is datetime with milliseconds.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add TransferDate smalldatetime", conset.MainCon)
        ' TransferTime is added straight as datetime, with no varchar(20) step, so no conversion
        ' of stored text is involved.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add TransferTime datetime", conset.MainCon)
        ' On a new table, the columns appear in the order of these Add statements. A column added
        ' after this line therefore lands after TransferStaff, while on an existing table a new
        ' Add always goes to the end.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LoanDetails Add TransferStaff int", conset.MainCon)
    End Sub
#End Region
End Class
