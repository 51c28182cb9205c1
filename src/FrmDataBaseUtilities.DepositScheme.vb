' Brings the DepositScheme table up to its expected layout in the database behind MainCon, and
' shows progress on the form as it goes. DepositScheme first puts the database and table names on
' two labels and repaints. It then passes SKCREATE1 one DDL statement at a time: a CREATE TABLE
' holding only the identity key, then one ALTER TABLE per column, then a final column-type change.
' The CREATE must run first, because every later statement targets the table it makes.
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

#Region "DEALER AND CUSTOMER SETUP"
    
    Private Sub DepositScheme()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        ' Refreshing the labels and the form repaints them at once; the statements below run on
        ' the same thread, so the new text would otherwise not be drawn until the sub ends.
        LBLDATABASENAME.Refresh()
        Me.Refresh()

        LblTableName.Text = "DepositScheme"
        LblTableName.Refresh()
        Me.Refresh()

        ' Identity(1,1) numbers rows from 1 upward in steps of 1, so the server fills Rno on
        ' insert.
        SKCREATE1("Create Table DepositScheme (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table DepositScheme Add SchemeName Varchar(50)", MainCon)
        SKCREATE1("Alter table DepositScheme Add SchemeCode int", MainCon)
        SKCREATE1("Alter table DepositScheme Add StartNo int", MainCon)
        SKCREATE1("Alter table DepositScheme Add EndNo int", MainCon)
        SKCREATE1("Alter table DepositScheme Add CurrentNo int", MainCon)
        SKCREATE1("Alter table DepositScheme Add SchemePrefix varchar(3)", MainCon)
        SKCREATE1("Alter table DepositScheme Add StartDate smallDateTime", MainCon)
        SKCREATE1("Alter table DepositScheme Add EndDate smallDateTime", MainCon)
        SKCREATE1("Alter table DepositScheme Add CurrentDate smallDateTime", MainCon)
        ' Decimal(9,2) keeps 7 digits before the point and 2 after, so the largest value these
        ' period and rate columns hold is 9999999.99.
        SKCREATE1("Alter table DepositScheme Add Period Decimal(9,2)", MainCon)
        SKCREATE1("Alter table DepositScheme Add IntMonPub Decimal(9,2)", MainCon)
        SKCREATE1("Alter table DepositScheme Add IntPerMonPub Decimal(9,2)", MainCon)
        SKCREATE1("Alter table DepositScheme Add IntYearPub Decimal(9,2)", MainCon)
        SKCREATE1("Alter table DepositScheme Add IntPerYearPub Decimal(9,2)", MainCon)
        SKCREATE1("Alter table DepositScheme Add IntMaturityPub Decimal(9,2)", MainCon)
        SKCREATE1("Alter table DepositScheme Add IntPerMaturityPub Decimal(9,2)", MainCon)
        SKCREATE1("Alter table DepositScheme Add IntMonSen Decimal(9,2)", MainCon)
        SKCREATE1("Alter table DepositScheme Add IntPerMonSen Decimal(9,2)", MainCon)
        SKCREATE1("Alter table DepositScheme Add IntYearSen Decimal(9,2)", MainCon)
        SKCREATE1("Alter table DepositScheme Add IntPerYearSen Decimal(9,2)", MainCon)
        SKCREATE1("Alter table DepositScheme Add IntMaturitySen Decimal(9,2)", MainCon)
        SKCREATE1("Alter table DepositScheme Add IntPerMaturitySen Decimal(9,2)", MainCon)
        SKCREATE1("Alter table DepositScheme Add Active varchar(1)", MainCon)
        SKCREATE1("Alter Table DepositScheme Add upStaff varchar(50)", MainCon)
        ' Each audit group pairs a smalldatetime date, which is held to the minute, with a
        ' DateTime time, which keeps seconds.
        SKCREATE1("Alter table DepositScheme Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table DepositScheme Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table DepositScheme Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter Table DepositScheme Add EdiStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DepositScheme Add EDIDated smalldatetime", MainCon)
        SKCREATE1("Alter table DepositScheme Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table DepositScheme Add De varchar(1)", MainCon)
        SKCREATE1("Alter Table DepositScheme Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table DepositScheme Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table DepositScheme Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table DepositScheme Add YearControl Varchar(4)", MainCon)
        SKCREATE1("Alter table DepositScheme Add RecptNo int", MainCon)
        SKCREATE1("Alter table DepositScheme Add ShName Varchar(20)", MainCon)
        SKCREATE1("Alter table DepositScheme Add ClosingNo int", MainCon)
        SKCREATE1("Alter table DepositScheme Add ProjectCode int", MainCon)
        ' Bigint lets EstClosingNo go past 2147483647, which is the ceiling of int columns such as
        ' ClosingNo.
        SKCREATE1("Alter table DepositScheme Add EstClosingNo Bigint", MainCon)
        SKCREATE1("Alter table DepositScheme Add EstRefNo decimal(20,5)", MainCon)
        ' If EstRefNo already existed with another type, the ADD above fails and this ALTER COLUMN
        ' converts it to decimal(20,5); on a new table it restates the same type.
        SKCREATE1("Alter table DepositScheme Alter column EstRefNo decimal(20,5)", MainCon)


    End Sub
#End Region
End Class
