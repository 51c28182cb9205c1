' Builds a per-period database name from conset.compcode, StrData and the two-digit years of the
' from and to date pickers, shows it on the form, and then builds the MessageInOut table in that
' database. Each statement goes through conset.SKCREATE1 on conset.MainCon. The table is created
' with only an identity column, and each other column is added afterwards by its own ALTER TABLE
' statement. The CREATE must therefore run before the ALTERs. The database name is recomputed
' inline in every statement from the same picker values, so all statements target the same
' database as the label shows.
Imports System.Data.SqlClient
Partial Public Class FrmDataBaseUtilities

    ''' <summary>
    ''' Takes no arguments and returns nothing. It reads DtpFrDate, DtpToDate, StrData and
    ''' conset.compcode, and has no error handling of its own around the SKCREATE1 calls.
    ''' </summary>
    Private Sub MessageInOut()
        ' Mid(s, Len(s) - 1, 2) takes the last two characters of the date formatted as dd/MMM/yy,
        ' which is the two-digit year. For example, a from date of 01/Apr/23 and a to date of
        ' 31/Mar/24 give "23" and "24", so the name ends in "2324".
        LBLDATABASENAME.Text = Trim(conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2))
        ' The label and form are repainted at once because the SQL calls that follow run on the UI
        ' thread, and the new text would otherwise not appear until the method returns.
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "MessageInOut"
        LblTableName.Refresh()
        Me.Refresh()
        ' The three-part name database.Dbo.MessageInOut targets the per-period database directly,
        ' whichever database MainCon is currently using. Rno int identity(1,1) numbers rows from 1
        ' in steps of 1.
        conset.SKCREATE1("Create table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut (Rno int identity(1,1))", conset.MainCon)
        ' The order of these ALTER statements sets the column order when the table has just been
        ' created.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut Add MsgIndex bigint", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut Add MsgSender varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut Add MsgTime datetime", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut Add Message varchar(200)", conset.MainCon)
        ' UpDated is smalldatetime, which stores time only to the minute, while UpTime below is
        ' datetime, which keeps fractions of a second.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut Add UpDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut Add UpTime DateTime", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut Add YearControl Varchar(4)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut Add Branch int", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut Add upStaff varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut Add Node_Id Varchar(4)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut Add CashCountercode Varchar(5)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut Add ProjectCode int", conset.MainCon)

        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut Add RecIssMobile Varchar(15)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut Add Flag Varchar(1)", conset.MainCon)

        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut Add Send int", conset.MainCon)


        ' RefNo holds up to 20 digits, 5 of them after the decimal point, for example
        ' 123456789012345.12345.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut Add RefNo decimal(20,5)", conset.MainCon)


        ' ADD cannot change a column that already exists, so this ALTER COLUMN brings a RefNo
        ' column that was there before, with another type, to decimal(20,5). Tables created
        ' earlier and new ones then end up with the same type.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut Alter Column RefNo decimal(20,5)", conset.MainCon)

        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut Add RecIssNo int", conset.MainCon)

        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageInOut Add YearControl Varchar(4)", conset.MainCon)
    End Sub

End Class
