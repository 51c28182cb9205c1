' Builds the Bullion table in the main connection's database, first showing the database and table
' names on the form's labels.
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    Private Sub Bullion()
        'creating Bullion Table
        LBLDATABASENAME.Text = Trim(conset.MainCon.Database)

        ' Refresh repaints immediately, so the names show before the schema statements below keep
        ' the UI thread busy.
        LBLDATABASENAME.Refresh()
        Me.Refresh()

        LblTableName.Text = "Bullion"
        LblTableName.Refresh()
        Me.Refresh()

        ' The table starts with only Rno, numbered 1, 2, 3… by identity(1,1); it must exist before
        ' the ALTER statements below can add each column.
        conset.SKCREATE1("create table Bullion (Rno int identity(1,1))", conset.MainCon)
        conset.SKCREATE1("Alter table BULLION Add Metal Varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table BULLION Add IDate smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table BULLION Add GR decimal(9,2)", conset.MainCon)
        conset.SKCREATE1("Alter table BULLION Add Purity decimal(9,2)", conset.MainCon)
        conset.SKCREATE1("Alter table BULLION Add UpDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table BULLION Add UpTime DateTime", conset.MainCon)
        conset.SKCREATE1("Alter table BULLION Add upStaff varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table BULLION Add bckup char(1)", conset.MainCon)

     End Sub


End Class
