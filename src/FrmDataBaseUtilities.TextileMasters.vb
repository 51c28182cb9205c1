' Brings eight weaving and process master tables in the company's MAIN database up to a fixed
' schema, with one private routine per table and the same steps in each. A routine first shows the
' database and table name on the form. It then issues a create statement holding only the Rno
' identity column, calls CheckIdentity, and adds every other column with its own Alter statement
' through SKCREATE1 on MainCon. It ends by reading the branch table and adding one char(1) column
' per nonzero branch code. The routines share rs1, ada1, cmd1 and the counter R, none of which is
' declared here, so each routine overwrites what the previous one left in them.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class FrmDataBaseUtilities
#Region "WEAVING & PROCESS"
    ''' <summary>
    ''' Lays out the yarn count master, which has the most specific columns in this group: knots,
    ''' bundle flag, metres per hank, hanks per bundle, hanks per knot and kilograms per bundle. All
    ''' of these come before the shared audit and transfer block.
    ''' </summary>
    Private Sub YARNCOUNTMASTER()
        ' The label shows the company code with MAIN appended. For example, compcode "01" gives
        ' "01MAIN", and Trim removes any spaces left around the result.
        LBLDATABASENAME.Text = Trim(compcode & "MAIN")
        ' The work below runs synchronously on the UI thread. Without these Refresh calls, the new
        ' label text would not be painted until the whole routine returned.
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "YARNCOUNTMASTER"
        LblTableName.Refresh()
        Me.Refresh()
        ' The table is created with only its identity column, so the same Alter steps that follow
        ' serve both a brand-new table and an older one that lacks some columns.
        SKCREATE1("create table YARNCOUNTMASTER (Rno int identity(1,1))", MainCon)
        ' CheckIdentity is passed only the column name. It runs after the create attempt and
        ' before Rno is added again, so it sees the table in whatever state the create left it.
        CheckIdentity("Rno")
        ' Rno is issued again here so that a table which already existed without it still gets it.
        ' SQL Server allows only one identity column per table.
        SKCREATE1("Alter table YARNCOUNTMASTER Add Rno int identity(1,1)", MainCon)
        ' The numeric code column is kept apart from the identity Rno. Rno is assigned by the
        ' server, while the code is a separate int value stored in the row.
        SKCREATE1("Alter table YARNCOUNTMASTER Add YARNCountCode int", MainCon)
        SKCREATE1("Alter table YARNCOUNTMASTER Add YARNCountName Varchar(50)", MainCon)
        ' Decimal(15,2) keeps two places after the point and up to thirteen before it. A value
        ' such as 12.345 is stored rounded to 12.35.
        SKCREATE1("Alter table YARNCOUNTMASTER Add KNOTS DECIMAL(15,2)", MainCon)
        ' A one-character flag column. Any value longer than one character will not fit.
        SKCREATE1("Alter table YARNCOUNTMASTER Add BUNDREQ CHAR(1)", MainCon)
        SKCREATE1("Alter table YARNCOUNTMASTER Add MTRSHANK DECIMAL(15,2)", MainCon)
        SKCREATE1("Alter table YARNCOUNTMASTER Add HANKSBUND decimal(15,2)", MainCon)
        SKCREATE1("Alter table YARNCOUNTMASTER Add HANKSKNOT Decimal(15,2)", MainCon)
        SKCREATE1("Alter table YARNCOUNTMASTER Add KGSBUNDLE Decimal(15,2)", MainCon)
        SKCREATE1("Alter table YARNCOUNTMASTER Add ACTIVE CHAR(1)", MainCon)
        ' From here on, the columns are the same block that every table in this file ends with:
        ' update, edit and delete markers with their dates, times and staff names, then project,
        ' temporary row number and transfer details. Dates use smalldatetime, which keeps only
        ' whole minutes, while the matching time columns use DateTime for finer precision.
        SKCREATE1("Alter table YARNCOUNTMASTER Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table YARNCOUNTMASTER Add UpTime DateTime", MainCon)
        ' Edi and De are single-character markers, each paired with its own date and time columns
        ' below. This mirrors the UpDated and UpTime pair.
        SKCREATE1("Alter table YARNCOUNTMASTER Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table YARNCOUNTMASTER Add EdiDated smalldatetime", MainCon)
        SKCREATE1("Alter table YARNCOUNTMASTER Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table YARNCOUNTMASTER Add De Varchar(1)", MainCon)
        SKCREATE1("Alter table YARNCOUNTMASTER Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table YARNCOUNTMASTER Add DeTime DateTime", MainCon)
        ' Three staff name columns, one each for the update, edit and delete markers, each up to
        ' 50 characters.
        SKCREATE1("Alter table YARNCOUNTMASTER Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table YARNCOUNTMASTER Add ediStaff varchar(50)", MainCon)
        SKCREATE1("Alter table YARNCOUNTMASTER Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table YARNCOUNTMASTER Add ProjectCode int", MainCon)
        ' TmpRno is BigInt, wider than the int identity Rno, so it can hold any Rno value and
        ' larger ones.
        SKCREATE1("Alter table YARNCOUNTMASTER Add TmpRno BigInt", MainCon)
        SKCREATE1("Alter table YARNCOUNTMASTER Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table YARNCOUNTMASTER Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table YARNCOUNTMASTER Add TransferedTime DateTime", MainCon)
        ' The branch list is fetched again for each table and sorted by code. As a result, the
        ' branch columns are appended in ascending code order.
        rs1 = New DataTable : ada1 = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", MainCon)
        cmd1 = New SqlClient.SqlCommandBuilder(ada1)
        ' Fill opens and closes MainCon itself if the connection is closed, and leaves it as it
        ' was if it is already open.
        ada1.Fill(rs1)
        ' If the branch table has no rows, the loop runs zero times and the table gets no branch
        ' columns.
        For R = 0 To rs1.Rows.Count - 1
            ' Appending "" turns a DBNull code into an empty string, and Val then gives 0. For
            ' example, code 3 adds column BR3 char(1), code 12 adds BR12, and a null or zero code
            ' adds nothing.
            If (Val(rs1.Rows(R).Item("BranchCode") & "")) <> 0 Then SKCREATE1("Alter table YARNCOUNTMASTER Add BR" & Val(rs1.Rows(R).Item("BranchCode") & "") & " char(1)", MainCon)
        Next
    End Sub
    ''' <summary>
    ''' Mill master: only a code, a name and an ACTIVE flag, followed by the shared audit, transfer
    ''' and per-branch columns.
    ''' </summary>
    Private Sub MillMaster()
        LBLDATABASENAME.Text = Trim(compcode & "MAIN")
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "MillMaster"
        LblTableName.Refresh()
        Me.Refresh()
        ' When the table already exists, the create attempt leaves the existing table in place,
        ' and the Alter steps below only add what it lacks.
        SKCREATE1("create table MillMaster (Rno int identity(1,1))", MainCon)
        CheckIdentity("Rno")
        SKCREATE1("Alter table MillMaster Add Rno int identity(1,1)", MainCon)
        ' MillCode and MillName follow the same code and name pattern, with an int code and a
        ' 50-character name, as every master in this file.
        SKCREATE1("Alter table MillMaster Add MillCode int", MainCon)
        SKCREATE1("Alter table MillMaster Add MillName Varchar(50)", MainCon)
        ' ACTIVE is declared char(1), so it holds a single-character status.
        SKCREATE1("Alter table MillMaster Add ACTIVE CHAR(1)", MainCon)
        SKCREATE1("Alter table MillMaster Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table MillMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table MillMaster Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table MillMaster Add EdiDated smalldatetime", MainCon)
        SKCREATE1("Alter table MillMaster Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table MillMaster Add De Varchar(1)", MainCon)
        SKCREATE1("Alter table MillMaster Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table MillMaster Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table MillMaster Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table MillMaster Add ediStaff varchar(50)", MainCon)
        SKCREATE1("Alter table MillMaster Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table MillMaster Add ProjectCode int", MainCon)
        SKCREATE1("Alter table MillMaster Add TmpRno BigInt", MainCon)
        SKCREATE1("Alter table MillMaster Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table MillMaster Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table MillMaster Add TransferedTime DateTime", MainCon)
        ' The branch query reuses the shared variables, so any table left in rs1 by an earlier
        ' routine is replaced here.
        rs1 = New DataTable : ada1 = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", MainCon)
        cmd1 = New SqlClient.SqlCommandBuilder(ada1)
        ada1.Fill(rs1)
        ' The loop count comes from the branch rows just filled. Adding a branch later and running
        ' this routine again adds the new BR column to the existing table.
        For R = 0 To rs1.Rows.Count - 1
            If (Val(rs1.Rows(R).Item("BranchCode") & "")) <> 0 Then SKCREATE1("Alter table MillMaster Add BR" & Val(rs1.Rows(R).Item("BranchCode") & "") & " char(1)", MainCon)
        Next
    End Sub
    ''' <summary>
    ''' Design type master: code, name and ACTIVE only. DesignBookMaster stores a DesignTypeCode of
    ''' the same int type.
    ''' </summary>
    Private Sub DesignTypeMaster()
        LBLDATABASENAME.Text = Trim(compcode & "MAIN")
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "DesignTypeMaster"
        LblTableName.Refresh()
        Me.Refresh()
        SKCREATE1("create table DesignTypeMaster (Rno int identity(1,1))", MainCon)
        CheckIdentity("Rno")
        SKCREATE1("Alter table DesignTypeMaster Add Rno int identity(1,1)", MainCon)
        ' The type here matches DesignBookMaster.DesignTypeCode, so values can be compared across
        ' the two tables without conversion.
        SKCREATE1("Alter table DesignTypeMaster Add DesignTypeCode int", MainCon)
        SKCREATE1("Alter table DesignTypeMaster Add DesignTypeName Varchar(50)", MainCon)
        SKCREATE1("Alter table DesignTypeMaster Add ACTIVE CHAR(1)", MainCon)
        SKCREATE1("Alter table DesignTypeMaster Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignTypeMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table DesignTypeMaster Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table DesignTypeMaster Add EdiDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignTypeMaster Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table DesignTypeMaster Add De Varchar(1)", MainCon)
        SKCREATE1("Alter table DesignTypeMaster Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignTypeMaster Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table DesignTypeMaster Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignTypeMaster Add ediStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignTypeMaster Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignTypeMaster Add ProjectCode int", MainCon)
        SKCREATE1("Alter table DesignTypeMaster Add TmpRno BigInt", MainCon)
        SKCREATE1("Alter table DesignTypeMaster Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table DesignTypeMaster Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table DesignTypeMaster Add TransferedTime DateTime", MainCon)
        ' As in the other routines, the branch flags come last, after the shared block, because
        ' they are added only once all the fixed columns are in place.
        rs1 = New DataTable : ada1 = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", MainCon)
        cmd1 = New SqlClient.SqlCommandBuilder(ada1)
        ada1.Fill(rs1)
        For R = 0 To rs1.Rows.Count - 1
            If (Val(rs1.Rows(R).Item("BranchCode") & "")) <> 0 Then SKCREATE1("Alter table DesignTypeMaster Add BR" & Val(rs1.Rows(R).Item("BranchCode") & "") & " char(1)", MainCon)
        Next
    End Sub
    ''' <summary>
    ''' Metric master: code, name and a units-per-metre figure. Unlike the yarn, mill and design
    ''' type masters, it has no ACTIVE column.
    ''' </summary>
    Private Sub MetricMaster()
        LBLDATABASENAME.Text = Trim(compcode & "MAIN")
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "MetricMaster"
        LblTableName.Refresh()
        Me.Refresh()
        SKCREATE1("create table MetricMaster (Rno int identity(1,1))", MainCon)
        CheckIdentity("Rno")
        SKCREATE1("Alter table MetricMaster Add Rno int identity(1,1)", MainCon)
        SKCREATE1("Alter table MetricMaster Add MetricCode int", MainCon)
        SKCREATE1("Alter table MetricMaster Add MetricName Varchar(50)", MainCon)
        ' UnitPerMeter keeps two decimal places. For example, 39.375 is stored as 39.38, so any
        ' finer factor is rounded at the database.
        SKCREATE1("Alter table MetricMaster Add UnitPerMeter decimal(15,2)", MainCon)
        ' The audit block starts straight after UnitPerMeter here because this table has no ACTIVE
        ' column.
        SKCREATE1("Alter table MetricMaster Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table MetricMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table MetricMaster Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table MetricMaster Add EdiDated smalldatetime", MainCon)
        SKCREATE1("Alter table MetricMaster Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table MetricMaster Add De Varchar(1)", MainCon)
        SKCREATE1("Alter table MetricMaster Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table MetricMaster Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table MetricMaster Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table MetricMaster Add ediStaff varchar(50)", MainCon)
        SKCREATE1("Alter table MetricMaster Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table MetricMaster Add ProjectCode int", MainCon)
        SKCREATE1("Alter table MetricMaster Add TmpRno BigInt", MainCon)
        SKCREATE1("Alter table MetricMaster Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table MetricMaster Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table MetricMaster Add TransferedTime DateTime", MainCon)
        rs1 = New DataTable : ada1 = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", MainCon)
        cmd1 = New SqlClient.SqlCommandBuilder(ada1)
        ada1.Fill(rs1)
        For R = 0 To rs1.Rows.Count - 1
            ' Val ignores any trailing text, so a code stored as "5 " or "5A" still produces
            ' column BR5.
            If (Val(rs1.Rows(R).Item("BranchCode") & "")) <> 0 Then SKCREATE1("Alter table MetricMaster Add BR" & Val(rs1.Rows(R).Item("BranchCode") & "") & " char(1)", MainCon)
        Next
    End Sub
    ''' <summary>
    ''' Mending type master: code, name and a rate per inch, again with no ACTIVE column.
    ''' </summary>
    Private Sub MendingTypeMaster()
        LBLDATABASENAME.Text = Trim(compcode & "MAIN")
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "MendingTypeMaster"
        LblTableName.Refresh()
        Me.Refresh()
        SKCREATE1("create table MendingTypeMaster (Rno int identity(1,1))", MainCon)
        CheckIdentity("Rno")
        SKCREATE1("Alter table MendingTypeMaster Add Rno int identity(1,1)", MainCon)
        SKCREATE1("Alter table MendingTypeMaster Add MendingTypeCode int", MainCon)
        SKCREATE1("Alter table MendingTypeMaster Add MendingTypeName Varchar(50)", MainCon)
        ' RatePerInch keeps two decimal places. For example, 0.125 is stored as 0.13.
        SKCREATE1("Alter table MendingTypeMaster Add RatePerInch decimal(15,2)", MainCon)
        SKCREATE1("Alter table MendingTypeMaster Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table MendingTypeMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table MendingTypeMaster Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table MendingTypeMaster Add EdiDated smalldatetime", MainCon)
        SKCREATE1("Alter table MendingTypeMaster Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table MendingTypeMaster Add De Varchar(1)", MainCon)
        SKCREATE1("Alter table MendingTypeMaster Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table MendingTypeMaster Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table MendingTypeMaster Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table MendingTypeMaster Add ediStaff varchar(50)", MainCon)
        SKCREATE1("Alter table MendingTypeMaster Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table MendingTypeMaster Add ProjectCode int", MainCon)
        SKCREATE1("Alter table MendingTypeMaster Add TmpRno BigInt", MainCon)
        SKCREATE1("Alter table MendingTypeMaster Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table MendingTypeMaster Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table MendingTypeMaster Add TransferedTime DateTime", MainCon)
        rs1 = New DataTable : ada1 = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", MainCon)
        cmd1 = New SqlClient.SqlCommandBuilder(ada1)
        ada1.Fill(rs1)
        For R = 0 To rs1.Rows.Count - 1
            ' A branch code that repeats across branch rows yields the same BR column name twice,
            ' and the second Alter targets a column that already exists.
            If (Val(rs1.Rows(R).Item("BranchCode") & "")) <> 0 Then SKCREATE1("Alter table MendingTypeMaster Add BR" & Val(rs1.Rows(R).Item("BranchCode") & "") & " char(1)", MainCon)
        Next
    End Sub
    ''' <summary>
    ''' Washing type master: code, name and a single Rate. It has the same shape as the mending type
    ''' master, and neither has an ACTIVE column.
    ''' </summary>
    Private Sub WashingTypeMaster()
        LBLDATABASENAME.Text = Trim(compcode & "MAIN")
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "WashingTypeMaster"
        LblTableName.Refresh()
        Me.Refresh()
        SKCREATE1("create table WashingTypeMaster (Rno int identity(1,1))", MainCon)
        CheckIdentity("Rno")
        SKCREATE1("Alter table WashingTypeMaster Add Rno int identity(1,1)", MainCon)
        SKCREATE1("Alter table WashingTypeMaster Add WashingTypeCode int", MainCon)
        SKCREATE1("Alter table WashingTypeMaster Add WashingTypeName Varchar(50)", MainCon)
        ' Rate is decimal(15,2), the same precision as the other rate and quantity columns in this
        ' file.
        SKCREATE1("Alter table WashingTypeMaster Add Rate decimal(15,2)", MainCon)
        SKCREATE1("Alter table WashingTypeMaster Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table WashingTypeMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table WashingTypeMaster Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table WashingTypeMaster Add EdiDated smalldatetime", MainCon)
        SKCREATE1("Alter table WashingTypeMaster Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table WashingTypeMaster Add De Varchar(1)", MainCon)
        SKCREATE1("Alter table WashingTypeMaster Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table WashingTypeMaster Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table WashingTypeMaster Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table WashingTypeMaster Add ediStaff varchar(50)", MainCon)
        SKCREATE1("Alter table WashingTypeMaster Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table WashingTypeMaster Add ProjectCode int", MainCon)
        SKCREATE1("Alter table WashingTypeMaster Add TmpRno BigInt", MainCon)
        SKCREATE1("Alter table WashingTypeMaster Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table WashingTypeMaster Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table WashingTypeMaster Add TransferedTime DateTime", MainCon)
        rs1 = New DataTable : ada1 = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", MainCon)
        cmd1 = New SqlClient.SqlCommandBuilder(ada1)
        ada1.Fill(rs1)
        For R = 0 To rs1.Rows.Count - 1
            ' Each call builds the column name from the numeric value returned by Val, so leading
            ' zeros are dropped. A code "07" becomes column BR7.
            If (Val(rs1.Rows(R).Item("BranchCode") & "")) <> 0 Then SKCREATE1("Alter table WashingTypeMaster Add BR" & Val(rs1.Rows(R).Item("BranchCode") & "") & " char(1)", MainCon)
        Next
    End Sub
    ''' <summary>
    ''' Design book master: code, name, the design type it belongs to, a free-text construction, and
    ''' Active. This is the only master here that carries another master's code.
    ''' </summary>
    Private Sub DesignBookMaster()
        LBLDATABASENAME.Text = Trim(compcode & "MAIN")
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "DesignBookMaster"
        LblTableName.Refresh()
        Me.Refresh()
        SKCREATE1("create table DesignBookMaster (Rno int identity(1,1))", MainCon)
        CheckIdentity("Rno")
        SKCREATE1("Alter table DesignBookMaster Add Rno int identity(1,1)", MainCon)
        SKCREATE1("Alter table DesignBookMaster Add DesignBookCode int", MainCon)
        SKCREATE1("Alter table DesignBookMaster Add DesignBookName Varchar(50)", MainCon)
        ' Holds a DesignTypeCode value. Nothing in this schema declares a foreign key, so the link
        ' to DesignTypeMaster is not enforced by the database.
        SKCREATE1("Alter table DesignBookMaster Add DesignTypeCode int", MainCon)
        ' Construction is free text up to 50 characters.
        SKCREATE1("Alter table DesignBookMaster Add Construction VarChar(50)", MainCon)
        SKCREATE1("Alter table DesignBookMaster Add Active char(1)", MainCon)
        SKCREATE1("Alter table DesignBookMaster Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookMaster Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table DesignBookMaster Add EdiDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookMaster Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookMaster Add De Varchar(1)", MainCon)
        SKCREATE1("Alter table DesignBookMaster Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookMaster Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookMaster Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookMaster Add ediStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookMaster Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookMaster Add ProjectCode int", MainCon)
        SKCREATE1("Alter table DesignBookMaster Add TmpRno BigInt", MainCon)
        SKCREATE1("Alter table DesignBookMaster Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table DesignBookMaster Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookMaster Add TransferedTime DateTime", MainCon)
        rs1 = New DataTable : ada1 = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", MainCon)
        cmd1 = New SqlClient.SqlCommandBuilder(ada1)
        ada1.Fill(rs1)
        For R = 0 To rs1.Rows.Count - 1
            If (Val(rs1.Rows(R).Item("BranchCode") & "")) <> 0 Then SKCREATE1("Alter table DesignBookMaster Add BR" & Val(rs1.Rows(R).Item("BranchCode") & "") & " char(1)", MainCon)
        Next
    End Sub
    ''' <summary>
    ''' Purchase order lines per design book: each row carries a design book code, a customer code
    ''' and a PO number, plus the shared block and branch flags.
    ''' </summary>
    Private Sub DesignBookPO()
        LBLDATABASENAME.Text = Trim(compcode & "MAIN")
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "DesignBookPO"
        LblTableName.Refresh()
        Me.Refresh()
        SKCREATE1("create table DesignBookPO (Rno int identity(1,1))", MainCon)
        CheckIdentity("Rno")
        SKCREATE1("Alter table DesignBookPO Add Rno int identity(1,1)", MainCon)
        ' Int, matching DesignBookMaster.DesignBookCode.
        SKCREATE1("Alter table DesignBookPO Add DesignBookCode int", MainCon)
        ' CusCode is Decimal(20,5), not int like the other codes here. It holds up to fifteen
        ' digits before the point and five after, so 1234.5 is stored as 1234.50000.
        SKCREATE1("Alter table DesignBookPO Add CusCode Decimal(20,5)", MainCon)
        ' PONO is text, so leading zeros are kept. It holds at most 20 characters.
        SKCREATE1("Alter table DesignBookPO Add PONO VarChar(20)", MainCon)
        SKCREATE1("Alter table DesignBookPO Add Active char(1)", MainCon)
        SKCREATE1("Alter table DesignBookPO Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookPO Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookPO Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table DesignBookPO Add EdiDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookPO Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookPO Add De Varchar(1)", MainCon)
        SKCREATE1("Alter table DesignBookPO Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookPO Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table DesignBookPO Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookPO Add ediStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookPO Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DesignBookPO Add ProjectCode int", MainCon)
        SKCREATE1("Alter table DesignBookPO Add TmpRno BigInt", MainCon)
        SKCREATE1("Alter table DesignBookPO Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table DesignBookPO Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table DesignBookPO Add TransferedTime DateTime", MainCon)
        rs1 = New DataTable : ada1 = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", MainCon)
        cmd1 = New SqlClient.SqlCommandBuilder(ada1)
        ada1.Fill(rs1)
        For R = 0 To rs1.Rows.Count - 1
            ' This is the final schema step in the region. DesignBookPO gets its branch columns in
            ' the same ascending code order as every other table above.
            If (Val(rs1.Rows(R).Item("BranchCode") & "")) <> 0 Then SKCREATE1("Alter table DesignBookPO Add BR" & Val(rs1.Rows(R).Item("BranchCode") & "") & " char(1)", MainCon)
        Next
    End Sub
#End Region
End Class
