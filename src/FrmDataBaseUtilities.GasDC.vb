' Builds the GASDC table inside a per-period database. The database name joins the company code,
' StrData and the last two digits of the years in the from and to dates. GASDC runs on the UI
' thread. It shows the target database and table name, creates the table with only an identity
' key, then adds each other column with its own ALTER TABLE sent through conset.SKCREATE1 on
' conset.MainCon. Partway through, it reads the branch table and adds one single-character BR
' column for each nonzero branch code, so the table's shape depends on branch data at run time.
' The table's column order follows the order of these statements.
Imports System.Data.SqlClient

Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Takes no arguments; everything it needs comes from DtpFrDate, DtpToDate, StrData and conset.
    ''' </summary>
    Private Sub GASDC()
        ' Format with "dd/MMM/yy" ends with the two-digit year. Mid starting at Len-1 for two
        ' characters takes the last two characters: a nine-character result gives Len 9, start 8,
        ' characters 8 and 9, the yy part. With year digits 23 and 24 the name is compcode &
        ' StrData & "2324". Because the start is measured from the end, a longer month
        ' abbreviation in another culture still yields the year.
        LBLDATABASENAME.Text = Trim(conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2))
        ' The method keeps the UI thread busy until every statement has run, so each label is
        ' repainted at once; without Refresh it would show its old text until the end.
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        ' The label text matches the Dbo.GASDC part of every statement below, so renaming the
        ' table means changing both.
        LblTableName.Text = "GASDC"
        LblTableName.Refresh()
        Me.Refresh()
        ' Rno is an identity(1,1) column: the first row gets 1 and each later row gets one more.
        ' The three-part name database.Dbo.GASDC lets the statement reach the per-period database
        ' through MainCon, whatever database that connection is on. The name expression is rebuilt
        ' inline in every statement, so a change to the naming rule must be made identically in
        ' each one.
        conset.SKCREATE1("Create table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC (Rno int identity(1,1))", conset.MainCon)
        ' The CREATE must run before these ALTERs because they all target the new table. SQL
        ' Server rejects a CREATE of an existing table and an ADD of an existing column, so on a
        ' second run only missing columns can succeed; whether later statements still run after
        ' one fails rests on SKCREATE1.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add RDate SmallDateTime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add DCNo varchar(20)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add BillNo varchar(20)", conset.MainCon)
        ' Decimal(15,2) allows 13 digits before the point and 2 after, up to 9999999999999.99.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add Amount Decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add Remarks Varchar(100)", conset.MainCon)
        ' The up, edi and de groups share one pattern: a staff name of up to 50 characters, a
        ' smalldatetime date and a datetime time. The edi and de groups also have a one-character
        ' flag first.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add upStaff varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add UpDated smalldatetime", conset.MainCon)
        ' smalldatetime keeps time only to the minute, while datetime keeps it to about a
        ' three-hundredth of a second, so UpTime holds finer time than UpDated.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add UpTime DateTime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add Edi varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add EdiStaff varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add EDIDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add EdiTime DateTime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add De varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add deStaff varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add DeDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add DeTime DateTime", conset.MainCon)
        ' decimal(20,5) gives 15 integer digits and 5 decimals; CusCode and AdjtRefNo use the same
        ' type.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add RefNo decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add RecIssNo int", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add YearControl Varchar(4)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add Branch int", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add RecIss varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add Flag varchar(4)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add ChqNo varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add ChqDate SmalldateTime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add Node_Id Varchar(4)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add CashCountercode Varchar(5)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add CusCode decimal(20,5)", conset.MainCon)
        ' decimal(9,3) gives 6 integer digits and 3 decimals, up to 999999.999.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add Weight decimal(9,3)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add ProjectCode int", conset.MainCon)
        ' SQL keywords are case-insensitive, so "Alter Table" here behaves like "Alter table"
        ' elsewhere.
        conset.SKCREATE1("Alter Table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add EntryPoint Varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add Transfered char(1)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add TransferedDate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add TransferedTime DateTime", conset.MainCon)
        ' A fresh DataTable keeps rows from any earlier use of rs1 out of the branch loop; rs1,
        ' ada1, cmd1 and R are not declared in this method, so their values are overwritten here.
        rs1 = New DataTable
        ' branch has no database prefix, so it is read from MainCon's current database rather than
        ' the per-period one. Ordering by BranchCode adds the BR columns in ascending code order.
        ada1 = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", conset.MainCon)
        cmd1 = New SqlClient.SqlCommandBuilder(ada1)
        ' SqlDataAdapter.Fill opens a closed connection and closes it again after filling, so
        ' MainCon does not need to be open beforehand.
        ada1.Fill(rs1)
        ' R is reset because it is not local; the loop walks row indexes 0 to Count-1, and an
        ' empty branch table adds no BR columns.
        R = 0
        Do While R < rs1.Rows.Count
            ' Appending "" turns a DBNull into an empty string, and Val of an empty or non-numeric
            ' string is 0. Rows with a null, blank, non-numeric or zero code are therefore
            ' skipped. Val reads only the leading number, so "12A" gives 12.
            If Val(rs1.Rows(R)("BranchCode") & "") <> 0 Then
                ' The column name uses the Val result: code 7 gives column BR7 of type char(1).
                ' Codes that Val maps to the same number, such as "7" and "07", name the same
                ' column. SQL Server rejects the second ADD as a duplicate.
                conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add BR" & Val(rs1.Rows(R)("BranchCode") & "") & " char(1)", conset.MainCon)
            End If
            ' The increment sits outside the If so skipped rows still advance. Moving it inside
            ' would loop forever on the first row with a zero code.
            R = R + 1
        Loop
        ' These columns are added after the branch loop, so in the table they follow every BR
        ' column. The extra space after "table" does not matter to SQL Server.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add BType Varchar(4)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add Vehicle Varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add ReferNo Varchar(30)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add SerialNo Varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add TypeName Varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add GasName Varchar(50)", conset.MainCon)
        ' SubCode, ProCode, TagType and IntLineSet are plain int columns.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add SubCode int", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add ProCode int", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add TagType int", conset.MainCon)
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add IntLineSet int", conset.MainCon)
        ' DelReason holds up to 100 characters, the same width as Remarks.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add DelReason varchar(100)", conset.MainCon)
        ' Adjt is a one-character column. The Adjt-prefixed columns after it reuse the names of
        ' earlier columns (BillNo, Branch, RefNo, UpDated, UpTime, RecIssNo, YearControl), mostly
        ' with the same types.
        conset.SKCREATE1("Alter table  " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add Adjt char(1)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add AdjtBillNo varchar(20)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add AdjtBranch int", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add AdjtRefNo decimal(20,5)", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add AdjtDate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add AdjtUpDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add AdjtUpTime datetime", conset.MainCon)
        ' AdjtRecIssNo is BigInt while RecIssNo is int, so values above 2147483647 fit only in
        ' this column.
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add AdjtRecIssNo BigInt", conset.MainCon)
        ' After this last column the method returns without clearing the labels, so they keep
        ' showing the last database name and "GASDC".
        conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1), 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), (Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1), 2) & ".Dbo.GASDC Add AdjtYearControl Varchar(4)", conset.MainCon)
    End Sub
End Class
