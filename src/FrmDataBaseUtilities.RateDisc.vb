' Builds the RateDisc table on the MainCon database: it shows the database and table names on the
' form, then hands SKCREATE1 one CREATE TABLE statement followed by one ALTER TABLE ADD statement
' per column, in a fixed order.
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    Private Sub RateDisc()

        ' Refresh repaints the labels at once, because the statements below run on the same thread
        ' and would otherwise delay the repaint.
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "RateDisc"
        LblTableName.Refresh()
        Me.Refresh()
        ' The table must exist before any ALTER below; Rno is an identity column starting at 1 and
        ' rising by 1.
        SKCREATE1("create table RateDisc (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table RateDisc Add Frdate smalldatetime", MainCon)
        SKCREATE1("Alter table RateDisc Add ToDate smalldatetime", MainCon)
        SKCREATE1("Alter table RateDisc Add ProCode int", MainCon)
        SKCREATE1("Alter table RateDisc Add SubCode int", MainCon)
        SKCREATE1("Alter table RateDisc Add FrPcs int", MainCon)
        SKCREATE1("Alter table RateDisc Add ToPcs int", MainCon)
        SKCREATE1("Alter table RateDisc Add Active varchar(1)", MainCon)
        SKCREATE1("Alter table RateDisc Add EanCode char(20)", MainCon)
        SKCREATE1("Alter table RateDisc Add SalPer decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateDisc Add SalAmt decimal(15,2)", MainCon)
        SKCREATE1("Alter table RateDisc Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table RateDisc Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table RateDisc Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table RateDisc Add De varchar(1)", MainCon)
        SKCREATE1("Alter table RateDisc Add DeStaff varchar(30)", MainCon)
        SKCREATE1("Alter table RateDisc Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table RateDisc Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table RateDisc Add Branch int", MainCon)
        SKCREATE1("Alter table RateDisc Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table RateDisc Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table RateDisc Add TransferedTime DateTime", MainCon)
        SKCREATE1("Alter table RateDisc Add IntLineSet int", MainCon)
        ' decimal(20,5) keeps 15 digits before the point and 5 after, e.g. 123.45678.
        SKCREATE1("Alter table RateDisc Add RefNo decimal(20,5)", MainCon)
        SKCREATE1("Alter table RateDisc Add RecIssNo int", MainCon)
        SKCREATE1("Alter table RateDisc Add YearControl Varchar(4)", MainCon)
        SKCREATE1("Alter table RateDisc Add ProjectCode int", MainCon)
        SKCREATE1("Alter table RateDisc Add Node_Id Varchar(4)", MainCon)

    End Sub


End Class
