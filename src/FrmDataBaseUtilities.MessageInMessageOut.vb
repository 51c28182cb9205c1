' Builds two message tables, MessageIN and MessageOut, inside a database whose name is made from
' conset.compcode, StrData and the two-digit years of the form's from and to date pickers. Each
' method first writes the database and table names into labels and repaints them. It then passes a
' Create table statement, followed by one Alter table statement per column, to conset.SKCREATE1 on
' conset.MainCon. The two methods share only those form fields and conset, so either can run
' alone. MessageOut defines every MessageIN column plus three more.
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lays out MessageIN one statement at a time: the Create defines only Rno, and every other
    ''' column comes from its own Alter statement, so the Create must run first for the Alters to
    ''' find the table.
    ''' </summary>
    Private Sub MessageIN()
        ' Mid(s, Len(s) - 1, 2) takes the last two characters of the formatted date, which are its
        ' two-digit year. For example, "01/Apr/23" has length 9, so Mid starts at 8 and gives
        ' "23". A range from 01/Apr/23 to 31/Mar/24 therefore names the database compcode +
        ' StrData + "2324". The same expression is rebuilt inside every statement below, so any
        ' change to the naming must be made in each one.
        LBLDATABASENAME.Text = Trim(conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2))
        ' Refresh repaints at once because the statements below run synchronously on the form's
        ' thread; without it the new text would not appear until the method returned.
        LBLDATABASENAME.Refresh()
        Refresh()
        LblTableName.Text = "MessageIN"
        LblTableName.Refresh()
        Me.Refresh()
        ' The name is three-part (database.Dbo.table), so the statement targets the dated database
        ' whatever database MainCon is currently using. identity(1,1) makes Rno start at 1 and
        ' rise by 1 per row, so inserts leave it out.
        conset.SKCREATE1("Create table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageIN (Rno int identity(1,1))", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageIN Add MsgIndex bigint", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageIN Add MsgSender varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageIN Add MsgTime datetime", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageIN Add Message varchar(200)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageIN Add UpDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageIN Add UpTime DateTime", conset.MainCon)
        ' Varchar(15) caps a stored mobile number at 15 characters, and Flag below holds a single
        ' character.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageIN Add RecIssMobile Varchar(15)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageIN Add Flag Varchar(1)", conset.MainCon)
    End Sub

    ''' <summary>
    ''' Follows the same steps as MessageIN against the same computed database name, then adds
    ''' RefNo, RecIssNo and YearControl after the shared columns.
    ''' </summary>
    Private Sub MessageOut()
        LBLDATABASENAME.Text = Trim(conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2))
        LBLDATABASENAME.Refresh()
        ' Repaints the form after the database label, then again after the table label, so both
        ' names show before the slow statements begin.
        Me.Refresh()
        LblTableName.Text = "MessageOut"
        LblTableName.Refresh()
        Me.Refresh()
        ' Starts the table with only the identity column Rno; every later column depends on this
        ' statement having created the table or on the table already existing.
        conset.SKCREATE1("Create table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageOut (Rno int identity(1,1))", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageOut Add MsgIndex bigint", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageOut Add MsgSender varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageOut Add MsgTime datetime", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageOut Add Message varchar(200)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageOut Add UpDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageOut Add UpTime DateTime", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageOut Add RecIssMobile Varchar(15)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageOut Add Flag Varchar(1)", conset.MainCon)
        ' RefNo holds up to 20 digits with 5 after the decimal point, so whole values run to 15
        ' digits, e.g. 123456789012345.12345.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageOut Add RefNo decimal(20,5)", conset.MainCon)
        ' Add covers a table that lacks RefNo, while Alter Column sets the type to decimal(20,5)
        ' where RefNo already exists, so both statements are kept in this order.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageOut Alter Column RefNo decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageOut Add RecIssNo int", conset.MainCon)
        ' YearControl is the last column added; a new column goes below it as a further Alter
        ' table ... Add statement carrying the full computed database name.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.MessageOut Add YearControl Varchar(4)", conset.MainCon)
    End Sub

End Class
