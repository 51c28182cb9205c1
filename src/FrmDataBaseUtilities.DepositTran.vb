Imports RENRIVIK.conset
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the database and table being worked on, then creates DepositTran in the database for
    ''' the chosen period and adds or widens its columns. Each statement is sent separately through
    ''' SKCREATE1 on MainCon.
    ''' </summary>
    Private Sub DepositTran()

        ' The database name is compcode and StrData followed by the last two characters of each
        ' period date in dd/MMM/yy form, which are its two-digit year. For example, 01/Apr/15 to
        ' 31/Mar/16 gives compcode & StrData & "1516", and a period inside one calendar year
        ' repeats the pair, as in "1616". The "/" in the format becomes the current culture's date
        ' separator, but the year stays at the end, so the suffix does not change.
        LBLDATABASENAME.Text = Trim(compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2))
        ' Refresh repaints the controls at once. The statements below run on the UI thread, so
        ' without it the labels would not change until the whole method returned.
        LBLDATABASENAME.Refresh()
        ' Me.Refresh repaints the rest of the form after the database label, so nothing else on
        ' screen lags behind the new name while the statements below hold the UI thread.
        Me.Refresh()
        ' This text is fixed and is not taken from the statements, so renaming the table in the
        ' statements means changing this label too, or the screen will name a table that is not
        ' being built.
        LblTableName.Text = "DepositTran"
        LblTableName.Refresh()
        ' The second form refresh comes after both labels are set, so the user sees the database
        ' and the table together before the first statement is sent.
        Me.Refresh()

        ' This name expression is rebuilt in every statement below and in the label above. A
        ' change to the suffix must be made in all copies, or the screen will show one database
        ' while the statements go to another. The three-part name means that database must already
        ' exist on the server behind MainCon.
        SKCREATE1("Create table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran (Rno int identity(1,1))", MainCon)
        ' smalldatetime stores values to the minute, from 1900-01-01 to 2079-06-06, and SQL Server
        ' rejects dates outside that range.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add Recdate SmallDateTime", MainCon)
        ' Each Add appends its column at the end of the table, so on a new table the order of
        ' these calls sets the column order after Rno, and anything that reads columns by position
        ' depends on it. SQL Server rejects a DepositNo longer than 12 characters on insert.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add DepositNo varchar(12)", MainCon)
        ' decimal(15,2) holds up to 13 digits before the point, so the largest amount is
        ' 9,999,999,999,999.99.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add Amount Decimal(15,2)", MainCon)
        ' Remarks allows 100 characters, and Remarks1, added near the end, has the same width, so
        ' text moved between the two fits either way.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add Remarks Varchar(100)", MainCon)
        ' decimal(9,2) tops out at 9,999,999.99, and Rate below has the same limit.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add No_Ins decimal(9,2)", MainCon)
        ' upStaff keeps up to 50 characters of text, like EdiStaff and deStaff, while Cashier and
        ' TransferStaff further down are int, so the staff value is not stored the same way in
        ' every stamp.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add upStaff varchar(50)", MainCon)
        ' The date goes in a smalldatetime column and the time in a separate datetime column,
        ' which keeps seconds and milliseconds rounded to 1/300 s. The Edi, De, Cashier and
        ' Transfer stamps below use the same pairing.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add UpDated smalldatetime", MainCon)
        ' UpTime is the time half of the UpDated stamp. Nothing in these statements ties the two
        ' columns together, so keeping them in step is left to the code that writes them.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add UpTime DateTime", MainCon)
        ' Edi holds at most one character. De, RecIss, ManAutoLocal and CashierApproved have the
        ' same width, and SQL Server rejects a two-character value in any of them.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add EdiStaff varchar(50)", MainCon)
        ' EDIDated and EdiTime complete the Edi group: a flag, a staff text, then a date and time
        ' pair.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add EDIDated smalldatetime", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add EdiTime DateTime", MainCon)
        ' The De group uses the same four types as the Edi group, in the same order: varchar(1),
        ' varchar(50), smalldatetime and datetime.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add De varchar(1)", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add DeTime DateTime", MainCon)
        ' RefNo is added before it is altered. On a new table the Add creates the column and the
        ' Alter that follows changes nothing, but the reverse order would fail because the column
        ' would not yet exist. SQL Server rejects the Add when the column is already there, and
        ' what happens after that error is left to SKCREATE1.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add RefNo decimal(20,5)", MainCon)
        ' The Add above works only when RefNo is missing. This Alter Column then brings a column
        ' from an older layout to decimal(20,5), which allows up to 15 digits before the point and
        ' 5 after. It fails if existing values do not convert or do not fit.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Alter Column RefNo decimal(20,5)", MainCon)
        ' RecIssNo is a plain int, so it holds whole numbers up to 2,147,483,647 with no decimal
        ' places, unlike the decimal(20,5) code columns.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add RecIssNo int", MainCon)
        ' YearControl and Node_Id below both take up to four characters, and SQL Server rejects a
        ' five-character value on insert.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add YearControl Varchar(4)", MainCon)
        ' Branch and IssBranch further down are both int, so values can be compared between them
        ' without conversion.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add Branch int", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add RecIss varchar(1)", MainCon)
        ' Flag is four characters wide, wider than the one-character flags such as Edi and De.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add Flag varchar(4)", MainCon)
        ' ChqNo is text, so a cheque number such as 000123 keeps its leading zeros, which a
        ' numeric column would store as 123.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add ChqNo varchar(50)", MainCon)
        ' ChqDate has no separate time column, and smalldatetime keeps it only to the minute, so a
        ' value with seconds is rounded to the nearest minute.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add ChqDate SmalldateTime", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add IssBranch int", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add Node_Id Varchar(4)", MainCon)
        ' CashCountercode allows five characters, one more than Node_Id.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add CashCountercode Varchar(5)", MainCon)
        ' CusCode is numeric with five decimals, so a code of 1042 is stored as 1042.00000, and
        ' comparing it with a text value needs a conversion.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add CusCode decimal(20,5)", MainCon)
        ' The same Add-then-Alter pair keeps CusCode at decimal(20,5) in a table that already has
        ' the column. TCusCode and AgentCode below are handled the same way.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Alter column CusCode decimal(20,5)", MainCon)
        ' Rate sits between the CusCode and TCusCode pairs, so on a new table it comes right after
        ' CusCode in the column order.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add Rate decimal(9,2)", MainCon)
        ' TCusCode gets the same Add-then-Alter pair as CusCode, so it ends at decimal(20,5)
        ' whether the table is new or older.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add TCusCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Alter column TCusCode decimal(20,5)", MainCon)
        ' decimal(9,3) keeps three decimals with a maximum of 999,999.999, and BonusWt uses the
        ' same type.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add Weight decimal(9,3)", MainCon)
        ' Schemecode is int, while the customer and agent codes are decimal(20,5), so comparing
        ' Schemecode with those columns makes SQL Server convert one side.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add Schemecode int", MainCon)
        ' MachineDetails holds up to 50 characters, and SQL Server rejects a longer value on
        ' insert.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add MachineDetails VarChar(50)", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add BonusWt decimal(9,3)", MainCon)
        ' AgentCode is the last column given the Add-then-Alter pair, so RefNo, CusCode, TCusCode
        ' and AgentCode all end at decimal(20,5).
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add AgentCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Alter column AgentCode decimal(20,5)", MainCon)
        ' MacTime stores a time as up to 20 characters of text rather than as datetime, so sorting
        ' it or doing date arithmetic on it needs a conversion and depends on the text format
        ' written into it.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add MacTime varchar(20)", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add Remarks1 Varchar(100)", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add ManAutoLocal Varchar(1)", MainCon)
        ' ProjectCode has no default. On a table that already has rows it reads NULL in those
        ' rows, and so does every other column these statements add to such a table.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add ProjectCode int", MainCon)
        ' The Cashier group keeps the stamp shape but stores the staff value as an int:
        ' CashierApproved is the one-character flag, Cashier is the number, and a date and time
        ' pair follows.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add CashierApproved varchar(1)", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add Cashier int", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add CashierUpDated smalldatetime", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add CashierUpTime datetime", MainCon)
        ' Unlike the int columns, BigInt goes beyond 2,147,483,647.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add EstNo BigInt", MainCon)
        ' TransferDate and TransferTime form the last date and time pair, with the same
        ' smalldatetime and datetime types as the other stamps.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add TransferDate smalldatetime", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add TransferTime datetime", MainCon)
        ' TransferStaff is the last statement. After it the method returns, and both labels keep
        ' showing this database and DepositTran until other code changes them.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.DepositTran Add TransferStaff int", MainCon)

    End Sub

End Class
