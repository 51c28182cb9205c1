' Two form routines that lay down database tables by sending DDL text through conset.SKCREATE1 on
' conset.MainCon. Each routine first writes the target database and table name into the two labels
' and repaints the form, so the user can see what is being built before the statements run. Each
' table is created with only an identity Rno column; every other column is then added by its own
' ALTER TABLE statement, in the order listed. WorkTimeMail goes into a database named from the
' date range, while BulkRate goes into the connection's current database.
Imports System.Data.SqlClient
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    Private Sub WorkTimeMail()
        ' The database name is compcode, StrData, then the last two characters of each date
        ' formatted as dd/MMM/yy. For example, 01/Apr/23 has length 9, so Mid(s, 8, 2) gives "23";
        ' with a to-date of 31/Mar/24 the suffix is "2324". Counting back from the end keeps this
        ' correct whatever length the month abbreviation has.
        LBLDATABASENAME.Text = Trim(conset.compcode & StrData & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2))
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "WorkTimeMail"
        LblTableName.Refresh()
        Me.Refresh()
        ' The same name is rebuilt inside each statement and used as a three-part name
        ' (database.Dbo.table). This places the table in the date-range database even though the
        ' statements are sent over MainCon. It must stay identical to the label text, or the user
        ' will see a different database from the one altered.
        conset.SKCREATE1("Create table " & conset.compcode & StrData & "" & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.WorkTimeMail (Rno int identity(1,1))", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & "" & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.WorkTimeMail Add Rdate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & "" & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.WorkTimeMail Add TranId Bigint", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & "" & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.WorkTimeMail Add Details varchar(500)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & "" & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.WorkTimeMail Add SendDate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & "" & Mid(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(Me.DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.WorkTimeMail Add SendTime DateTime", conset.MainCon)
    End Sub

    ''' <summary>
    ''' BulkRate holds one row per product code and sub code, with a rate percentage and a per-rate
    ''' percent and amount for MRP, sale, purchase and five wholesale levels.
    ''' </summary>
    Private Sub BulkRate()
        ' Table names here are unqualified, so they resolve against whatever database MainCon is
        ' connected to, which is why the label shows MainCon.Database.
        LBLDATABASENAME.Text = Trim(conset.MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "BulkRate"
        LblTableName.Refresh()
        Me.Refresh()
        conset.SKCREATE1("create table BulkRate (Rno int identity(1,1))", conset.MainCon)

        conset.SKCREATE1("Alter table BulkRate Add ProCode int", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add SubCode int", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add BaseSubCode int", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add Active varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add EanCode char(20)", conset.MainCon)

        ' decimal(6,2) caps Percentage at 9999.99, while the per-rate columns below allow up to 13
        ' digits before the point.
        conset.SKCREATE1("Alter table BulkRate Add Percentage decimal(6,2)", conset.MainCon)

        conset.SKCREATE1("Alter table BulkRate Add MRPPer decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add SalRatePer decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add PurRatePer decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add WholeSale1Per decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add WholeSale2Per decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add WholeSale3Per decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add WholeSale4Per decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add WholeSale5Per decimal(15,2)", conset.MainCon)

        ' Each Amt column pairs with the Per column of the same rate above, giving one percent and
        ' one amount for every price level.
        conset.SKCREATE1("Alter table BulkRate Add MRPAmt decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add SalRateAmt decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add PurRateAmt decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add WholeSale1Amt decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add WholeSale2Amt decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add WholeSale3Amt decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add WholeSale4Amt decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add WholeSale5Amt decimal(15,2)", conset.MainCon)

        ' Audit columns: the update date, time and staff, then the De flag with the staff, date
        ' and time that go with it, and a one-character Bckup flag.
        conset.SKCREATE1("Alter table BulkRate Add UpDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add UpTime DateTime", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add upStaff varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add De varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add DeStaff varchar(30)", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add DeDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add DeTime DateTime", conset.MainCon)
        conset.SKCREATE1("Alter table BulkRate Add Bckup Char(1)", conset.MainCon)

    End Sub
End Class
