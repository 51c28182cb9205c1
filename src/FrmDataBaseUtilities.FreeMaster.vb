' Brings the FreeMaster table in the database on MainCon up to its expected column layout, while
' the form shows which database and table are being worked on. FreeMaster first puts the database
' name and the table name on the labels and repaints. It then passes one DDL statement after
' another to SKCREATE1 on the same connection. The table is created with only its identity key,
' and every other column is added by a separate ALTER, so one pass serves both a new table and an
' older one.
Imports System.Data.SqlClient
Imports System.Management
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common


Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

#Region "UPDATETABLES"

    Private Sub FreeMaster()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        ' Refresh repaints at once; the DDL below runs on the UI thread, so without these calls
        ' the labels would keep their old text until FreeMaster returns.
        Refresh()
        LblTableName.Text = "FreeMaster"
        LblTableName.Refresh()
        Me.Refresh()

        ' Rno numbers rows from 1 upward by 1. If the table already exists, SQL Server rejects
        ' this CREATE, just as it rejects each later Add for a column that is already present;
        ' what happens to those rejected statements is up to SKCREATE1.
        SKCREATE1("create table FreeMaster (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table FreeMaster Add CusCode decimal(20,5)", MainCon)
        ' The Add above runs first so the column exists; this Alter then sets an older CusCode of
        ' another type to decimal(20,5).
        SKCREATE1("Alter table FreeMaster Alter column CusCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table FreeMaster Add Rdate smalldatetime", MainCon)
        SKCREATE1("Alter table FreeMaster Add BillDate smalldatetime", MainCon)
        SKCREATE1("Alter table FreeMaster Add Billno Varchar(20)", MainCon)
        SKCREATE1("Alter table FreeMaster Add ProCode int", MainCon)
        SKCREATE1("Alter table FreeMaster Add SubCode int", MainCon)
        SKCREATE1("Alter table FreeMaster Add Pieces int", MainCon)

        SKCREATE1("Alter table FreeMaster Add FreeProCode int", MainCon)
        SKCREATE1("Alter table FreeMaster Add FreeSubCode int", MainCon)
        SKCREATE1("Alter table FreeMaster Add FreePieces int", MainCon)
        SKCREATE1("Alter table FreeMaster Add Active varchar(1)", MainCon)
        SKCREATE1("Alter table FreeMaster Add EanCode char(20)", MainCon)
        SKCREATE1("Alter table FreeMaster Add MRP decimal(15,2)", MainCon)
        SKCREATE1("Alter table FreeMaster Add SalRate decimal(15,2)", MainCon)
        SKCREATE1("Alter table FreeMaster Add PurRate decimal(15,2)", MainCon)
        SKCREATE1("Alter table FreeMaster Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table FreeMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table FreeMaster Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table FreeMaster Add De varchar(1)", MainCon)
        SKCREATE1("Alter table FreeMaster Add DeStaff varchar(30)", MainCon)
        SKCREATE1("Alter table FreeMaster Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table FreeMaster Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table FreeMaster Add Branch int", MainCon)
        SKCREATE1("Alter table FreeMaster Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table FreeMaster Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table FreeMaster Add TransferedTime DateTime", MainCon)

        SKCREATE1("Alter table FreeMaster Add IntLineSet int", MainCon)
        SKCREATE1("Alter table FreeMaster Add RefNo decimal(20,5)", MainCon)
        ' Same Add-then-Alter pairing as CusCode, keeping RefNo at decimal(20,5).
        SKCREATE1("Alter table FreeMaster Alter Column RefNo decimal(20,5)", MainCon)
        SKCREATE1("Alter table FreeMaster Add RecIssNo int", MainCon)
        SKCREATE1("Alter table FreeMaster Add YearControl Varchar(4)", MainCon)
        SKCREATE1("Alter table FreeMaster Add ProjectCode int", MainCon)
        SKCREATE1("Alter table FreeMaster Add FreeEanCode char(20)", MainCon)
        SKCREATE1("Alter table FreeMaster Add InvoiceNo Varchar(20)", MainCon)
        SKCREATE1("Alter table FreeMaster Add InvDate smalldatetime", MainCon)

        SKCREATE1("Alter table FreeMaster Add Node_Id Varchar(4)", MainCon)

    End Sub

#End Region


End Class
