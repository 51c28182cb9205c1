' Brings the CollectionMaster table on MainCon's database to a fixed set of columns, showing the
' database and table names on the form first. It creates the table, then sends one ALTER per
' column through SKCREATE1, so each column is added separately.
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    Private Sub CollectionMaster()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        ' Refresh repaints at once, so the labels update before the run of statements below
        ' occupies the form's thread.
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "CollectionMaster"
        LblTableName.Refresh()
        Me.Refresh()

        ' The create must run before any ALTER. It starts the table with only Rno, numbered from 1
        ' in steps of 1.
        SKCREATE1("create table CollectionMaster (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table CollectionMaster Add CollectionName varchar(30)", MainCon)
        SKCREATE1("Alter table CollectionMaster Add CollectionAcCode decimal(20,5)", MainCon)
        ' If CollectionAcCode already exists with another type, the Add above leaves it unchanged;
        ' this statement then converts it to decimal(20,5).
        SKCREATE1("Alter table CollectionMaster Alter column CollectionAcCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table CollectionMaster Add CollPer Decimal(15,2)", MainCon)
        SKCREATE1("Alter table CollectionMaster Add CollAmt Decimal(15,2)", MainCon)
        SKCREATE1("Alter table CollectionMaster Add Active varchar(1)", MainCon)
        ' UpDated is smalldatetime, which stores to the minute, while UpTime is DateTime and keeps
        ' finer time.
        SKCREATE1("Alter table CollectionMaster Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table CollectionMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table CollectionMaster Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table CollectionMaster Add ProjectCode int", MainCon)
        SKCREATE1("Alter table CollectionMaster Add Flag Char(4)", MainCon)
        SKCREATE1("Alter table CollectionMaster Add CODE int", MainCon)
        SKCREATE1("Alter table CollectionMaster Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table CollectionMaster Add EDIDated smalldatetime", MainCon)
        SKCREATE1("Alter table CollectionMaster Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table CollectionMaster Add De varchar(1)", MainCon)
        SKCREATE1("Alter table CollectionMaster Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table CollectionMaster Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table CollectionMaster Add EdiStaff varchar(50)", MainCon)
        SKCREATE1("Alter table CollectionMaster Add deStaff varchar(50)", MainCon)

    End Sub
End Class
