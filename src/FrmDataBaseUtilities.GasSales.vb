' Adds a GasSales table to the per-period database and grows its columns on the form's connection.
' One routine builds the database name from the company code, the StrData text and the two-digit
' years of the two date pickers, and shows it and the table name on the form. It then sends one
' CREATE TABLE and a long run of single-column ALTER TABLE ... ADD statements through SKCREATE1 on
' MainCon. The branch list is read from the branch table in the middle of the run, so the table
' also gets one flag column for each branch with a nonzero code.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Management
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common

Partial Public Class FrmDataBaseUtilities

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the full name with a three-part prefix (database.Dbo.GasSales) inside every
    ''' statement. Because of this, DDL lands in the period database whatever database MainCon
    ''' currently points at. The steps run in order. The table must exist before any ALTER can add
    ''' to it, so the CREATE comes first. The column statements are otherwise independent of one
    ''' another. The method runs on the UI thread, so the form stays busy until the last statement
    ''' returns.
    ''' </summary>
    Private Sub GasSales()

        ' Database name is compcode & StrData & the last two characters of each date picker
        ' formatted as dd/MMM/yy. Mid(s, Len(s) - 1, 2) always takes the final two characters,
        ' which are the yy part. This holds even when the culture's month abbreviation or date
        ' separator changes the length of s. Example: From = 1 Apr 2024 gives "01/Apr/24", length
        ' 9, so Mid(s, 8, 2) = "24". To = 31 Mar 2025 gives "25". With compcode & StrData = "X",
        ' the name is "X2425".
        LBLDATABASENAME.Text = Trim(compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2))
        ' Refresh repaints the labels immediately. Without it they would not update on screen
        ' while the rest of this method blocks the UI thread with database calls.
        LBLDATABASENAME.Refresh()
        Me.Refresh()

        ' Shows which table is being worked on, so the user can follow progress alongside the
        ' database name above.
        LblTableName.Text = "GasSales"
        LblTableName.Refresh()
        Me.Refresh()

        ' Creates the table with only Rno, an identity column that numbers new rows 1, 2, 3 and so
        ' on. Every other column is added afterwards, one ALTER at a time. If the table already
        ' exists in that database, SQL Server rejects this CREATE and the table is left unchanged.
        SKCREATE1("Create table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " (Rno int identity(1,1))", MainCon)
        ' Each column is added in its own statement, so SQL Server judges each one separately. An
        ' ADD for a column name the table already has fails for that statement only and does not
        ' alter the existing column.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add RDate SmallDateTime", MainCon)
        ' DCNo and BillNo are plain varchar(20) text. Nothing here makes them unique or links them
        ' to another table.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add DCNo varchar(20)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add BillNo varchar(20)", MainCon)
        ' Decimal(15,2) holds up to 13 digits before the point and 2 after, for example
        ' 9999999999999.99.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add Amount Decimal(15,2)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add Remarks Varchar(100)", MainCon)
        ' The upStaff, UpDated and UpTime columns form a group, and the Edi and De groups below
        ' repeat the same shape: a staff name, a smalldatetime date and a DateTime time.
        ' smalldatetime keeps only minutes, within 1900 to 2079. DateTime keeps time to about 3
        ' milliseconds, so the separate time column carries the finer value.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add UpTime DateTime", MainCon)
        ' Edi and De are single-character varchar(1) columns, each followed by the staff, date and
        ' time columns of the same prefix.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add EdiStaff varchar(50)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add EDIDated smalldatetime", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add De varchar(1)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add DeTime DateTime", MainCon)
        ' RefNo uses decimal(20,5): 15 digits before the point and 5 after. A whole-number
        ' reference such as 123 is stored as 123.00000.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add RefNo decimal(20,5)", MainCon)
        ' RecIssNo is a 32-bit int, up to 2147483647. The Adjt and DC counterparts further down
        ' are BigInt.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add RecIssNo int", MainCon)
        ' YearControl is Varchar(4), which fits a four-character value such as the two two-digit
        ' years used in the database name, e.g. "2425".
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add YearControl Varchar(4)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add Branch int", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add RecIss varchar(1)", MainCon)
        ' Flag is varchar(4). Like the other columns here it is added without a default, so rows
        ' that already exist get NULL in it.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add Flag varchar(4)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add ChqNo varchar(50)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add ChqDate SmalldateTime", MainCon)
        ' Node_Id and CashCountercode are short text codes, at most 4 and 5 characters. SQL Server
        ' rejects longer values on insert unless ANSI warnings are turned off.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add Node_Id Varchar(4)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add CashCountercode Varchar(5)", MainCon)
        ' CusCode is stored as decimal(20,5), the same type as RefNo, rather than as an integer or
        ' text.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add CusCode decimal(20,5)", MainCon)
        ' Weight decimal(9,3) holds up to 6 digits before the point and 3 after, so the largest
        ' value is 999999.999.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add Weight decimal(9,3)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add ProjectCode int", MainCon)
        ' Adds EntryPoint as free text of up to 50 characters.
        SKCREATE1("Alter Table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add EntryPoint Varchar(50)", MainCon)

        ' Transfered is char(1), fixed-width, so a stored value is padded with a space to one
        ' character. TransferedDate and TransferedTime follow the same split of smalldatetime and
        ' DateTime used by the staff columns above.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add TransferedTime DateTime", MainCon)

        ' rs1, ada1, cmd1 and R are not declared in this method, so filling them here replaces
        ' whatever they held before the call.
        rs1 = New DataTable
        ' Reads every branch row over the same MainCon connection, sorted by BranchCode. The BR
        ' columns are therefore added in ascending code order.
        ada1 = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", MainCon)
        cmd1 = New SqlClient.SqlCommandBuilder(ada1)
        ' Fill loads all branch rows into rs1 at once. The loop below works only on this in-memory
        ' copy.
        ada1.Fill(rs1)
        ' R is the row index. It starts at 0 and the loop stops once it reaches the row count, so
        ' an empty branch table adds no BR columns.
        R = 0
        Do Until R >= rs1.Rows.Count
            ' Appending "" turns a NULL BranchCode into an empty string. Val("") is 0, so NULL,
            ' blank and non-numeric codes are all skipped. Val reads only the leading numeric
            ' part, so "12x" counts as 12.
            If Val(rs1.Rows(R)("BranchCode") & "") <> 0 Then
                ' Column name is "BR" followed by the numeric branch code. Example: BranchCode 3
                ' gives "Add BR3 char(1)", and 12 gives BR12. A branch row added later only gets
                ' its column when this method runs again.
                SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add BR" & Val(rs1.Rows(R)("BranchCode") & "") & " char(1)", MainCon)
            End If
            ' Advances to the next row. Without this step the Do Until loop would never end.
            R = R + 1
        Loop

        ' BType is added here as Varchar(4), straight after the branch columns.
        SKCREATE1("Alter table  " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add BType Varchar(4)", MainCon)
        ' Vehicle, ReferNo, SerialNo, TypeName and GasName are free-text columns. Their lengths
        ' range from 30 to 50 characters.
        SKCREATE1("Alter table  " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add Vehicle Varchar(50)", MainCon)
        SKCREATE1("Alter table  " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add ReferNo Varchar(30)", MainCon)
        SKCREATE1("Alter table  " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add SerialNo Varchar(50)", MainCon)
        SKCREATE1("Alter table  " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add TypeName Varchar(50)", MainCon)
        SKCREATE1("Alter table  " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add GasName Varchar(50)", MainCon)
        ' SubCode, ProCode, TagType and IntLineSet are 32-bit int columns with no default, so they
        ' start as NULL on existing rows.
        SKCREATE1("Alter table  " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add SubCode int", MainCon)

        SKCREATE1("Alter table  " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add ProCode int", MainCon)
        SKCREATE1("Alter table  " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add TagType int", MainCon)

        SKCREATE1("Alter table  " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add IntLineSet int", MainCon)
        ' DelReason allows up to 100 characters of text, the same size as Remarks.
        SKCREATE1("Alter table  " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add DelReason varchar(100)", MainCon)
        ' Adjt is a one-character fixed-width flag. The Adjt-prefixed columns that follow hold the
        ' bill number, branch, reference, dates, number and year control of the adjusting entry,
        ' in the same types as their plain counterparts.
        SKCREATE1("Alter table  " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add Adjt char(1)", MainCon)

        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add AdjtBillNo varchar(20)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add AdjtBranch int", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add AdjtRefNo decimal(20,5)", MainCon)
        ' AdjtDate and AdjtUpDated are smalldatetime, which keeps minutes only. AdjtUpTime is
        ' datetime for the finer time of the same entry.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add AdjtDate smalldatetime", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add AdjtUpDated smalldatetime", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add AdjtUpTime datetime", MainCon)
        ' AdjtRecIssNo is BigInt, which can hold values beyond the int range of RecIssNo, up to
        ' 9223372036854775807.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add AdjtRecIssNo BigInt", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add AdjtYearControl Varchar(4)", MainCon)

        ' Pieces keeps three decimals, e.g. 12.500. The money columns that follow keep two.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add Pieces decimal(15,3)", MainCon)
        ' Rate, Tax, TaxPer, Discount and RoundOff all use decimal(15,2). Total is decimal(20,2),
        ' leaving 18 digits before the point for the sum.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add Rate decimal(15,2)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add Amount decimal(15,2)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add Tax decimal(15,2)", MainCon)
        ' TaxPer has the same decimal(15,2) type as Tax, so a rate such as 12.5 is stored as
        ' 12.50.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add TaxPer decimal(15,2)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add Total decimal(20,2)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add Discount decimal(15,2)", MainCon)
        ' RoundOff is decimal(15,2) and can hold a negative adjustment as well as a positive one.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add RoundOff decimal(15,2)", MainCon)


        ' The DC-prefixed columns mirror the Adjt group: bill number, branch, reference, date,
        ' number and year control, with the same types. DCTYPE is added on top as up to 30
        ' characters of text.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add DCBillNo varchar(20)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add DCBranch int", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add DCRefNo decimal(20,5)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add DCDate smalldatetime", MainCon)
        ' DCRecIssNo is BigInt, matching AdjtRecIssNo rather than the int RecIssNo.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add DCRecIssNo BigInt", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add DCYearControl Varchar(4)", MainCon)
        ' DCTYPE is the only column in the DC group without a matching column in the Adjt group.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add DCTYPE Varchar(30)", MainCon)

        SKCREATE1("Alter table  " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales" + " Add BType Varchar(4)", MainCon)
        ' BillType is Varchar(4), the same size as BType and Flag. Here the " ADD ..." text is
        ' written directly after ".Dbo.GasSales" instead of being joined on as a separate string.
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales ADD BillType Varchar(4)", MainCon)
        SKCREATE1("Alter table " + compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.GasSales ADD Flag Varchar(4)", MainCon)
    End Sub

End Class
