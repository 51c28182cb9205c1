' Brings a company's main SQL Server database up to a fixed layout for several design-book detail
' tables and a currency master, with one method per table. Each method shows the database and
' table name on the form, sends a CREATE TABLE that holds only an identity Rno, then sends one
' ALTER TABLE ADD per column through SKCREATE1 on MainCon. The same method can therefore serve
' both a new table and an existing one that lacks some columns. Each method then reads the branch
' table and adds one char(1) column per non-zero branch code. All the methods reuse the form-level
' rs1, ada1, cmd1 and R and overwrite them on every call, so one must not be run from inside
' another.
Imports System.Management
Imports System.Data.OleDb
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.VisualBasic.FileIO
Imports System.Math
Imports Microsoft.Win32
Imports System.Data.SqlClient

Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds DesignBookFabDetails, a fabric construction row keyed by DesignBookCode. It holds
    ''' reed, pick, widths, ends, and shrink and RIB allowances per beam, followed by the audit,
    ''' transfer and branch columns that every table in these methods shares.
    ''' </summary>
    Private Sub DesignBookFabDetails()
        ' The label text is compcode followed by MAIN with outer spaces trimmed, so compcode "AB"
        ' gives "ABMAIN". Refresh repaints the label and the form at once, so the current step is
        ' visible even though the statements below keep the form busy.
        LBLDATABASENAME.Text = Trim(compcode & "MAIN") : LBLDATABASENAME.Refresh() : Me.Refresh()
        LblTableName.Text = "DesignBookFabDetails" : LblTableName.Refresh() : Me.Refresh()

        ' On a new table this leaves one column, Rno, numbered from 1 and rising by 1. If the
        ' table already exists, SQL Server rejects the CREATE and the ALTERs below do the work.
        ' This method checks no result from SKCREATE1 and goes straight on to the next statement.
        SKCREATE1("create table DesignBookFabDetails (Rno int identity(1,1))", MainCon)
        ' CheckIdentity is given only the column name, not the table. It runs between the CREATE
        ' and the ALTER that would add Rno.
        CheckIdentity("Rno")
        ' Mirrors the CREATE for a table that exists without Rno. Where Rno is already present,
        ' SQL Server refuses a second column with the same name, and a table can never hold two
        ' identity columns.
        SKCREATE1("Alter table DesignBookFabDetails Add Rno int identity(1,1)", MainCon)
        ' DesignBookCode is a plain int with no key or constraint declared in these statements, so
        ' nothing in this layout limits which values it may hold.
        SKCREATE1("Alter table DesignBookFabDetails Add DesignBookCode int", MainCon)
        ' Every measure column in this table is Decimal(20,3), which allows 17 digits before the
        ' point and 3 after. A value of 1234.5678 is stored rounded to 1234.568.
        SKCREATE1("Alter table DesignBookFabDetails Add Reed Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add Pick Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add WarpWidth Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add FabricWidth Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add WeavingEnds Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add DyeingEnds Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add BaseWarpAddShrink Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add BaseWarpAddRIB Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add SecBeamAddShrink Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add SecBeamAddRIB Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add ThirdBeamAddShrink Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add ThirdBeamAddRIB Decimal(20,3)", MainCon)
        ' Beam2isBaseWarp and Beam3isBaseWarp are char(1) flags. No CHECK constraint here limits
        ' which character they hold.
        SKCREATE1("Alter table DesignBookFabDetails Add Beam2isBaseWarp char(1)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add Beam3isBaseWarp char(1)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add LessWeftShrink Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add RIB Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add Active char(1)", MainCon)
        ' The audit block repeats in every table here: UpDated/UpTime; the Edi flag with
        ' EdiDated/EdiTime; the De flag with DeDated/DeTime; and a staff name for each of the
        ' three. Because smalldatetime keeps only whole minutes, the paired DateTime column is the
        ' one that carries seconds.
        SKCREATE1("Alter table DesignBookFabDetails Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add EdiDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add De Varchar(1)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add ediStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add ProjectCode int", MainCon)
        ' TmpRno is BigInt while Rno is int, so it can hold values beyond the int ceiling of
        ' 2,147,483,647.
        SKCREATE1("Alter table DesignBookFabDetails Add TmpRno BigInt", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookFabDetails Add TransferedTime DateTime", MainCon)

        ' Loads every branch row, ordered by BranchCode, into a new DataTable. Fill opens MainCon
        ' itself if it is closed and closes it again afterwards, but leaves an already open
        ' connection open.
        rs1 = New DataTable : ada1 = New SqlDataAdapter("Select * from branch Order by BranchCode", MainCon) : cmd1 = New SqlCommandBuilder(ada1) : ada1.Fill(rs1)
        ' R is a form-level counter shared with the other methods, so it must be reset before each
        ' loop.
        R = 0
        While R < rs1.Rows.Count
            ' Appending "" turns a DBNull code into an empty string, and Val of that is 0. Rows
            ' with no code, a zero code, or text that does not begin with a number are therefore
            ' skipped.
            If Val(rs1.Rows(R)("BranchCode") & "") <> 0 Then
                ' The column name is BR followed by Val's result, so a code stored as "07" gives
                ' BR7. If two rows carry the same code, the same ALTER is sent twice and only the
                ' first can add the column.
                SKCREATE1("Alter table DesignBookFabDetails Add BR" & Val(rs1.Rows(R)("BranchCode") & "") & " char(1)", MainCon)
            End If
            ' Without this increment the While loop would never end.
            R += 1
        End While
    End Sub
    ''' <summary>
    ''' Builds DesignBookWarpDetails, one row per warp line of a design book. It holds a sub code,
    ''' colour code, ends, three I/RE pairs, repeats and the SE flag, plus the shared audit,
    ''' transfer and branch columns.
    ''' </summary>
    Private Sub DesignBookWarpDetails()
        LBLDATABASENAME.Text = Trim(compcode & "MAIN") : LBLDATABASENAME.Refresh() : Me.Refresh()
        LblTableName.Text = "DesignBookWarpDetails" : LblTableName.Refresh() : Me.Refresh()

        ' Uses the same create-then-alter sequence as the fabric table, so running it again on an
        ' existing table only adds the columns that are missing.
        SKCREATE1("create table DesignBookWarpDetails (Rno int identity(1,1))", MainCon)
        CheckIdentity("Rno")
        SKCREATE1("Alter table DesignBookWarpDetails Add Rno int identity(1,1)", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add DesignBookCode int", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add SubCode int", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add ColourCode int", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add Ends Decimal(20,3)", MainCon)
        ' I1/RE1 to I3/RE3 are added as three Decimal(20,3) pairs in this order, so a new table
        ' gets them interleaved as I1, RE1, I2, RE2, I3, RE3.
        SKCREATE1("Alter table DesignBookWarpDetails Add I1 Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add RE1 Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add I2 Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add RE2 Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add I3 Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add RE3 Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add Repeats Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add SE char(1)", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add Active char(1)", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add EdiDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add De Varchar(1)", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add ediStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add ProjectCode int", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add TmpRno BigInt", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookWarpDetails Add TransferedTime DateTime", MainCon)

        ' The branch list is queried again rather than taken from an earlier method, so a branch
        ' added between calls still gets its BR column in this table.
        rs1 = New DataTable : ada1 = New SqlDataAdapter("Select * from branch Order by BranchCode", MainCon) : cmd1 = New SqlCommandBuilder(ada1) : ada1.Fill(rs1)
        R = 0
        While R < rs1.Rows.Count
            ' A branch whose code reads as 0 gets no flag column here either, matching the other
            ' tables.
            If Val(rs1.Rows(R)("BranchCode") & "") <> 0 Then
                SKCREATE1("Alter table DesignBookWarpDetails Add BR" & Val(rs1.Rows(R)("BranchCode") & "") & " char(1)", MainCon)
            End If
            R += 1
        End While
    End Sub

    ''' <summary>
    ''' Builds DesignBookWeftDetails. In place of ends and the I/RE pairs it carries picks and RIB
    ''' per line, with the same trailing common columns as the warp table.
    ''' </summary>
    Private Sub DesignBookWeftDetails()
        LBLDATABASENAME.Text = Trim(compcode & "MAIN") : LBLDATABASENAME.Refresh() : Me.Refresh()
        LblTableName.Text = "DesignBookWeftDetails" : LblTableName.Refresh() : Me.Refresh()

        SKCREATE1("create table DesignBookWeftDetails (Rno int identity(1,1))", MainCon)
        CheckIdentity("Rno")
        SKCREATE1("Alter table DesignBookWeftDetails Add Rno int identity(1,1)", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add DesignBookCode int", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add SubCode int", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add ColourCode int", MainCon)
        ' Picks, RIB and Repeats all use Decimal(20,3), so fractional values are kept to three
        ' places.
        SKCREATE1("Alter table DesignBookWeftDetails Add Picks Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add RIB Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add Repeats Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add SE char(1)", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add Active char(1)", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add EdiDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add De Varchar(1)", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add ediStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add ProjectCode int", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add TmpRno BigInt", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookWeftDetails Add TransferedTime DateTime", MainCon)


        ' rs1 and ada1 are replaced here, so any DataTable left in them by an earlier method is
        ' dropped.
        rs1 = New DataTable : ada1 = New SqlDataAdapter("Select * from branch Order by BranchCode", MainCon) : cmd1 = New SqlCommandBuilder(ada1) : ada1.Fill(rs1)
        R = 0
        While R < rs1.Rows.Count
            If Val(rs1.Rows(R)("BranchCode") & "") <> 0 Then
                SKCREATE1("Alter table DesignBookWeftDetails Add BR" & Val(rs1.Rows(R)("BranchCode") & "") & " char(1)", MainCon)
            End If
            R += 1
        End While
    End Sub

    ''' <summary>
    ''' Builds DesignBookMtrsHankDetails, which stores one MtrsHank figure per sub code and usage
    ''' text for a design book.
    ''' </summary>
    Private Sub DesignBookMtrsHankDetails()
        LBLDATABASENAME.Text = Trim(compcode & "MAIN") : LBLDATABASENAME.Refresh() : Me.Refresh()
        LblTableName.Text = "DesignBookMtrsHankDetails" : LblTableName.Refresh() : Me.Refresh()

        SKCREATE1("create table DesignBookMtrsHankDetails (Rno int identity(1,1))", MainCon)
        CheckIdentity("Rno")
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add Rno int identity(1,1)", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add DesignBookCode int", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add SubCode int", MainCon)
        ' Usage is Varchar(100). With SQL Server's default settings, a longer value is rejected
        ' with a truncation error rather than stored in part.
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add Usage Varchar(100)", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add MtrsHank Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add Active char(1)", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add EdiDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add De Varchar(1)", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add ediStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add ProjectCode int", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add TmpRno BigInt", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookMtrsHankDetails Add TransferedTime DateTime", MainCon)

        ' Repeats the branch pass, giving this table the same BR flag columns as the other
        ' design-book tables.
        rs1 = New DataTable : ada1 = New SqlDataAdapter("Select * from branch Order by BranchCode", MainCon) : cmd1 = New SqlCommandBuilder(ada1) : ada1.Fill(rs1)
        R = 0
        While R < rs1.Rows.Count
            If Val(rs1.Rows(R)("BranchCode") & "") <> 0 Then
                SKCREATE1("Alter table DesignBookMtrsHankDetails Add BR" & Val(rs1.Rows(R)("BranchCode") & "") & " char(1)", MainCon)
            End If
            R += 1
        End While
    End Sub
    ''' <summary>
    ''' Builds DesignBookYarnUsageDetails, which holds a bundles figure per sub code, colour code
    ''' and usage text for a design book.
    ''' </summary>
    Private Sub DesignBookYarnUsageDetails()
        LBLDATABASENAME.Text = Trim(compcode & "MAIN") : LBLDATABASENAME.Refresh() : Me.Refresh()
        LblTableName.Text = "DesignBookYarnUsageDetails" : LblTableName.Refresh() : Me.Refresh()

        SKCREATE1("create table DesignBookYarnUsageDetails (Rno int identity(1,1))", MainCon)
        CheckIdentity("Rno")
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add Rno int identity(1,1)", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add DesignBookCode int", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add SubCode int", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add ColourCode int", MainCon)
        ' Usage has the same Varchar(100) limit as in the hank table.
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add Usage Varchar(100)", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add Bundles Decimal(20,3)", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add Active char(1)", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add EdiDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add De Varchar(1)", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add ediStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add ProjectCode int", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add TmpRno BigInt", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add TransferedTime DateTime", MainCon)

        rs1 = New DataTable : ada1 = New SqlDataAdapter("Select * from branch Order by BranchCode", MainCon) : cmd1 = New SqlCommandBuilder(ada1) : ada1.Fill(rs1)
        R = 0
        While R < rs1.Rows.Count
            If Val(rs1.Rows(R)("BranchCode") & "") <> 0 Then
                SKCREATE1("Alter table DesignBookYarnUsageDetails Add BR" & Val(rs1.Rows(R)("BranchCode") & "") & " char(1)", MainCon)
            End If
            R += 1
        End While
        ' BundlesYN is added after the branch loop, and SQL Server appends added columns at the
        ' end. On a new table it therefore lands after every BR column, while an existing table
        ' keeps its current order.
        SKCREATE1("Alter table DesignBookYarnUsageDetails Add BundlesYN char(1)", MainCon)
    End Sub

    ''' <summary>
    ''' Builds CurrencyMaster with the same steps as the design-book tables. Its one value column
    ''' uses a narrower precision than their measures.
    ''' </summary>
    Private Sub CurrencyMaster()
        LBLDATABASENAME.Text = Trim(compcode & "MAIN") : LBLDATABASENAME.Refresh() : Me.Refresh()
        LblTableName.Text = "CurrencyMaster" : LblTableName.Refresh() : Me.Refresh()

        SKCREATE1("create table CurrencyMaster (Rno int identity(1,1))", MainCon)
        CheckIdentity("Rno")
        SKCREATE1("Alter table CurrencyMaster Add Rno int identity(1,1)", MainCon)
        ' CurrencyCode is an ordinary int, separate from the identity Rno, so its values come from
        ' the application and not from SQL Server.
        SKCREATE1("Alter table CurrencyMaster Add CurrencyCode int", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add RsCode Varchar(10)", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add CurrencyName Varchar(50)", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add PsCode Varchar(10)", MainCon)
        ' RsValue is Decimal(15,2), which allows 13 digits before the point and 2 after. A value
        ' of 83.456 is stored as 83.46.
        SKCREATE1("Alter table CurrencyMaster Add RsValue Decimal(15,2)", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add ACTIVE CHAR(1)", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add EdiDated smalldatetime", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add De Varchar(1)", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add ediStaff varchar(50)", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add ProjectCode int", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add TmpRno BigInt", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table CurrencyMaster Add TransferedTime DateTime", MainCon)

        ' CurrencyMaster gets the same per-branch flag columns as the design-book tables, from a
        ' fresh read of the branch table.
        rs1 = New DataTable : ada1 = New SqlDataAdapter("Select * from branch Order by BranchCode", MainCon) : cmd1 = New SqlCommandBuilder(ada1) : ada1.Fill(rs1)
        R = 0
        While R < rs1.Rows.Count
            If Val(rs1.Rows(R)("BranchCode") & "") <> 0 Then
                ' For example, branch rows with codes 1, 2 and 0 add BR1 and BR2 and skip the 0.
                SKCREATE1("Alter table CurrencyMaster Add BR" & Val(rs1.Rows(R)("BranchCode") & "") & " char(1)", MainCon)
            End If
            R += 1
        End While

    End Sub

End Class
