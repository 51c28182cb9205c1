' Creates the InventoryTrans table inside a per-period database and then adds its columns one
' statement at a time. The database name is built from conset.compcode, StrData and the two-digit
' years of the from and to date pickers. The procedure first shows that database name and the
' table name in two labels, repainting the form so the user can see what is being worked on. It
' then sends one create statement and a long, ordered run of alter statements through
' conset.SKCREATE1 on conset.MainCon. Each statement names the table as
' database.Dbo.InventoryTrans, so the connection's own current database does not decide where the
' table goes.
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and returns nothing. The database name is rebuilt inside every statement
    ''' rather than held in one variable, so a change to the naming rule must be made on every line,
    ''' including the label text on the next line.
    ''' </summary>
    Private Sub InventoryTrans()
        ' Mid(s, Len(s) - 1, 2) takes the last two characters of the formatted date, which are the
        ' yy digits whatever month text or date separator the culture uses. For example, a
        ' from-date of 1 Apr 2023 formats to 01/Apr/23 (length 9), so Mid starts at 8 and yields
        ' 23. A to-date of 31 Mar 2024 yields 24, so the name becomes compcode & StrData & 2324.
        LBLDATABASENAME.Text = Trim(conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2))
        ' Refresh repaints the label immediately. Without it, the new text would not appear until
        ' the procedure returns, because the SQL calls below keep the UI thread busy.
        LBLDATABASENAME.Refresh()
        ' Repaints the whole form as well, so the rest of the window stays drawn while the
        ' statements run.
        Me.Refresh()

        ' The label must name the same table that every statement below targets.
        LblTableName.Text = "InventoryTrans"
        LblTableName.Refresh()
        Me.Refresh()

        ' Creates the table with only an identity column, Rno, starting at 1 and stepping by 1.
        ' Every other column is added by its own Alter statement, so the same list can also extend
        ' a table left by an earlier run. If the table already exists, the server rejects this
        ' create, and whether the run goes on depends on how SKCREATE1 treats that error.
        conset.SKCREATE1("create table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans (Rno int identity(1,1))", conset.MainCon)

        ' Must come after the create, because every Alter targets the table it makes. The database
        ' name is joined into the SQL text because object names cannot be passed as command
        ' parameters. TranDate is smalldatetime, which keeps the date and time to the minute, with
        ' seconds stored as zero.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add TranDate SmallDateTime", conset.MainCon)
        ' BillDate has the same minute precision as TranDate.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add BillDate smalldatetime", conset.MainCon)
        ' Variable-length text of up to 20 characters; InvoiceNo and OrderNo below use the same
        ' width.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add Billno Varchar(20)", conset.MainCon)
        ' ProCode and SubCode on the next line are plain int columns with no default, so existing
        ' rows get NULL in them.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add ProCode int", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add SubCode int", conset.MainCon)
        ' decimal(15,2) holds up to 13 digits before the point and 2 after, so the largest value
        ' is 9999999999999.99. Pieces, the rate columns and their Per columns all share this type.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add Pieces Decimal (15,2)", conset.MainCon)
        ' A one-character varchar flag, like De and Edi below. Transfered, RecIss, Free and Bckup
        ' use char(1) instead, which always stores exactly one character.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add Active varchar(1)", conset.MainCon)
        ' char(20) stores shorter values padded with trailing spaces to 20 characters. SQL Server
        ' comparisons ignore the padding, but values read back into .NET keep it.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add EanCode char(20)", conset.MainCon)
        ' MRP, SalRate, PurRate and WholeSale1 to WholeSale5 are eight decimal(15,2) columns added
        ' in this order.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add MRP decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add SalRate decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add PurRate decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add WholeSale1 decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add WholeSale2 decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add WholeSale3 decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add WholeSale4 decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add WholeSale5 decimal(15,2)", conset.MainCon)
        ' UpDated is smalldatetime (minute precision), while UpTime on the next line is datetime
        ' (about 3 ms precision). The De, Transfered and Edi groups below follow the same
        ' date-plus-time pairing.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add UpDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add UpTime DateTime", conset.MainCon)
        ' upStaff allows 50 characters, but DeStaff below allows only 30, so a value that fits
        ' here can be too long there.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add upStaff varchar(50)", conset.MainCon)
        ' De, DeStaff, DeDated and DeTime form a group of four columns added together.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add De varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add DeStaff varchar(30)", conset.MainCon)
        ' DeDated is minute-precision smalldatetime, and DeTime on the next line is datetime.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add DeDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add DeTime DateTime", conset.MainCon)

        ' Seven Per columns follow: one each for MRP, SalRate and WholeSale1 to WholeSale5, all
        ' decimal(15,2). PurRate has no Per column.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add MRPPer decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add SalRatePer decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add WholeSale1Per decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add WholeSale2Per decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add WholeSale3Per decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add WholeSale4Per decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add WholeSale5Per decimal(15,2)", conset.MainCon)
        ' Branch and TransferBranch are both int, so a row can hold two branch numbers.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add Branch int", conset.MainCon)
        ' Transfered is char(1). Its date and time follow as smalldatetime and datetime, matching
        ' the other audit pairs.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add Transfered char(1)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add TransferedDate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add TransferedTime DateTime", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add TransferBranch int", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add IntLineSet int", conset.MainCon)


        ' Add creates RefNo when the table lacks it. The Alter Column that follows sets the type
        ' to decimal(20,5) when the column already existed with another type, so running both
        ' brings either case to the same definition. decimal(20,5) holds up to 15 digits before
        ' the point and 5 after. Converting existing data that does not fit that range fails on
        ' the server.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add RefNo decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Alter Column RefNo decimal(20,5)", conset.MainCon)


        ' RecIssNo is int, unlike RefNo and CusCode, which are decimal(20,5).
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add RecIssNo int", conset.MainCon)

        ' YearControl allows at most 4 characters.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add YearControl Varchar(4)", conset.MainCon)
        ' RecIss is char(1), so it always holds exactly one character.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add RecIss Char(1)", conset.MainCon)
        ' Remarks allows 100 characters, the same as DelReason below, while Remark1 allows only
        ' 30.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add Remarks Varchar(100)", conset.MainCon)
        ' Uses the same Add-then-Alter Column pair as RefNo, so CusCode ends up decimal(20,5) on
        ' both new and older tables.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add CusCode decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Alter column CusCode decimal(20,5)", conset.MainCon)

        ' TCusCode uses the same pair and type as CusCode, so the two columns can hold the same
        ' range of values.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add TCusCode decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Alter column TCusCode decimal(20,5)", conset.MainCon)

        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add IntLineSet int", conset.MainCon)
        ' Free is char(1), like the other single-character flags.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add Free char(1)", conset.MainCon)
        ' InvoiceNo shares the 20-character width of Billno and OrderNo.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add InvoiceNo Varchar(20)", conset.MainCon)

        ' Remark1 is varchar(30), a shorter companion to Remarks.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add Remark1 Varchar(30)", conset.MainCon)
        ' InvDate is smalldatetime, the same minute precision as BillDate and TranDate.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add InvDate smalldatetime", conset.MainCon)
        ' Node_Id and BType on the next lines are both varchar(4).
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add Node_Id Varchar(4)", conset.MainCon)

        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add BType Varchar(4)", conset.MainCon)
        ' Edi, EDIDated, EdiTime and EdiStaff form a group of four. The group follows the De
        ' pattern, but its staff column is 50 characters wide, as upStaff is.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add Edi varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add EDIDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add EdiTime DateTime", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add EdiStaff varchar(50)", conset.MainCon)

        ' Bckup is char(1).
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add Bckup char(1)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add OrderNo varchar(20)", conset.MainCon)
        ' NoDaysReOrder is an int count.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add NoDaysReOrder int", conset.MainCon)
        ' This is the last column added. SKCREATE1's result, if any, is not checked on any call,
        ' so this procedure tells its caller nothing about which statements succeeded.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.InventoryTrans Add DelReason varchar(100)", conset.MainCon)

    End Sub

End Class
