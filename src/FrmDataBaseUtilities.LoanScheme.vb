' Creates or extends the LoanScheme table in the company's main database. It first shows the
' database and table names on the form's labels, then sends a fixed, ordered series of SQL
' statements through conset.SKCREATE1 on conset.MainCon. CREATE TABLE comes first because every
' later ALTER needs the table to exist. Where a column's type is changed, its ALTER COLUMN always
' follows the ADD of that column.
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    Private Sub LoanScheme()
        ' Trim drops surrounding spaces from the company code, so a code of "AB  " shows as
        ' ABMain.
        LBLDATABASENAME.Text = Trim(conset.compcode) & "Main"
        ' Refresh repaints at once, so the labels show the current target before the statements
        ' below start running.
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "LoanScheme"
        LblTableName.Refresh()
        Me.Refresh()
        ' The table starts with only the Rno identity key, numbered 1, 2, 3 and so on; every other
        ' column is added by its own statement below.
        conset.SKCREATE1("Create table LoanScheme (Rno int identity(1,1))", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add SchemeName Varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add SchemePrefix varchar(3)", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add ShName Varchar(20)", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add Schemecode int", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add Startdate SmallDateTime", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add currentdate SmallDateTime", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add Enddate SmallDateTime", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add MaxAmount decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add GmRate decimal(15,2)", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add GrsNetWeight char(1)", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add NoOfDays int", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add Metal char(1)", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add Active char(1)", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add LoanNo bigint", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add upStaff varchar(50)", conset.MainCon)
        ' This re-states upStaff as varchar(50), and it also applies to an upStaff column that
        ' existed before this routine ran.
        conset.SKCREATE1("Alter table LoanScheme Alter column upStaff varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add UpDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add UpTime DateTime", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add Edi varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add EdiStaff varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add EDIDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add EdiTime varchar(20)", conset.MainCon)
        ' EdiTime is added as varchar(20) and then changed to DateTime; the Alter must come after
        ' the Add because it needs the column to exist. DeTime follows the same pattern below.
        conset.SKCREATE1("Alter table LoanScheme Alter column EdiTime DateTime", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add De varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add deStaff varchar(50)", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add DeDated smalldatetime", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add DeTime varchar(20)", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Alter column DeTime DateTime", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add YearControl Varchar(4)", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add Issueno Bigint", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add Receiptno Bigint", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add ClosingNo Bigint", conset.MainCon)
        ' With decimal(9,2), two digits go after the point and seven before it, so the largest
        ' value Interest can hold is 9999999.99.
        conset.SKCREATE1("Alter table LoanScheme Add Interest Decimal(9,2)", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add WeightCash varchar(1)", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add MinDays Decimal(7,2)", conset.MainCon)
        conset.SKCREATE1("Alter table LoanScheme Add ChangeSchemecode int", conset.MainCon)

    End Sub

End Class
