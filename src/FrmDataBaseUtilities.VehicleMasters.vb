' Builds the SQL Server schema for two vehicle tables on the connection MainCon, one procedure per
' table. Each procedure first shows the connected database's name and the table's name in two
' labels and repaints the form. It then sends its statements through SKCREATE1 one at a time: a
' create table statement that makes only the identity column Rno, then one Alter table Add
' statement per column. The create statement must run before the alters, because SQL Server
' rejects adding a column to a table that does not exist. Both procedures read MainCon and write
' the same two labels, so whichever runs last leaves its table name showing.
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

#Region "TABLE STRUCTURE OF STANDARD MASTERS AND TRANSACTION"

    ''' <summary>
    ''' Creates VehicleMaster and appends its columns in the order listed, so a newly created table
    ''' has them in this column order after Rno.
    ''' </summary>
    Private Sub VehicleMaster()
        ' Trim strips leading and trailing spaces from the database name before it is shown.
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        ' Refresh on the label and then on the form repaints at once, so the new text is visible
        ' before the SQL statements below, which run on this same thread, keep the window from
        ' painting.
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "VehicleMaster"
        LblTableName.Refresh()
        Me.Refresh()
        ' identity(1,1) makes the first inserted row get Rno 1, the next 2, and so on.
        SKCREATE1("create table VehicleMaster (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table VehicleMaster Add ProCode int", MainCon)
        SKCREATE1("Alter table VehicleMaster Add SubCode int", MainCon)
        ' decimal(6,1) allows five digits before the point and one after, so the largest value is
        ' 99999.9, and 12.34 is stored rounded to 12.3.
        SKCREATE1("Alter table VehicleMaster Add Passengers decimal(6,1)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add PurchaseDate smalldatetime", MainCon)
        SKCREATE1("Alter table VehicleMaster Add InvoiceNo varchar(20)", MainCon)
        ' Decimal(15,2) keeps 13 integer digits and 2 decimals, up to 9999999999999.99; the other
        ' money and amount columns in this table use the same type.
        SKCREATE1("Alter table VehicleMaster Add InvoiceAmt Decimal(15,2)", MainCon)
        ' Decimal(20,5) gives 15 integer digits and 5 decimals; FinancierCode and OwnerCode use
        ' the same type, so values in these three columns compare without conversion.
        SKCREATE1("Alter table VehicleMaster Add VendorCode Decimal(20,5)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add FinancierCode Decimal(20,5)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add FinanceAmt Decimal(15,2)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add FinanceInterest Decimal(15,2)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add DueMonth Decimal(15,2)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add DueAmount Decimal(15,2)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add Active varchar(1)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add ProjectCode int", MainCon)
        ' From here the prefixes up, Edi and de each get a varchar(50) staff column, a
        ' smalldatetime date and a DateTime time, and Edi and De also get a one-character flag.
        ' smalldatetime rounds to the minute while DateTime keeps fractions of a second, so
        ' 10:15:29.5 stays as is in a time column but becomes 10:15 in a date column.
        SKCREATE1("Alter table VehicleMaster Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table VehicleMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table VehicleMaster Add EdiStaff varchar(50)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add EDIDated smalldatetime", MainCon)
        SKCREATE1("Alter table VehicleMaster Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table VehicleMaster Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add De varchar(1)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table VehicleMaster Add DeTime DateTime", MainCon)
        ' varchar(200) limits the stored path to 200 characters; a longer value in an insert or
        ' update raises a truncation error in SQL Server.
        SKCREATE1("Alter table VehicleMaster Add VehiclePictPath varchar(200)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add EngineNo varchar(30)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add ChasisNo varchar(30)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add KeyNo varchar(30)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add FirstDueAmt Decimal(15,2)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add OilChangeKM Decimal(15,2)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add Model varchar(30)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add InsurenceAmt Decimal(15,2)", MainCon)
        SKCREATE1("Alter table VehicleMaster Add InsurenceDate smalldatetime", MainCon)
        SKCREATE1("Alter table VehicleMaster Add InsurenceRemainder smalldatetime", MainCon)
        SKCREATE1("Alter table VehicleMaster Add FCDate smalldatetime", MainCon)
        SKCREATE1("Alter table VehicleMaster Add FCRemainder smalldatetime", MainCon)
        SKCREATE1("Alter table VehicleMaster Add PermitDate smalldatetime", MainCon)
        SKCREATE1("Alter table VehicleMaster Add PermitRemainder smalldatetime", MainCon)
        SKCREATE1("Alter table VehicleMaster Add AgreementDate smalldatetime", MainCon)
        SKCREATE1("Alter table VehicleMaster Add OwnerCode Decimal(20,5)", MainCon)


    End Sub
    ''' <summary>
    ''' Builds VehicleRateMaster the same way, repeating ProCode, SubCode and Passengers with the
    ''' same types as VehicleMaster, along with the same group of staff, flag, date and time
    ''' columns.
    ''' </summary>
    Private Sub VehicleRateMaster()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "VehicleRateMaster"
        LblTableName.Refresh()
        Me.Refresh()
        ' As with VehicleMaster, only Rno exists after this statement; every other column is added
        ' by the statements below.
        SKCREATE1("create table VehicleRateMaster (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add ProCode int", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add SubCode int", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add Passengers decimal(6,1)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add AmtPerHours Decimal(15,2)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add AmtPerKM Decimal(15,2)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add AmtPerDay Decimal(15,2)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add DieselChargePerKM Decimal(15,2)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add WaitAmtPerHours Decimal(15,2)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add NightHaltAmt Decimal(15,2)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add FixedAmt Decimal(15,2)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add OilKM Decimal(15,2)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add OilCharge Decimal(15,2)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add DriverBata Decimal(15,2)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add Active varchar(1)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add ProjectCode int", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add EdiStaff varchar(50)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add EDIDated smalldatetime", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add De varchar(1)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add SchemeCode int", MainCon)
        ' Decimal(20,2) gives 18 integer digits and 2 decimals, wider than the Decimal(15,2) rate
        ' columns above. Copying a value from this block into one of those columns can therefore
        ' overflow once it exceeds 9999999999999.99.
        SKCREATE1("Alter table VehicleRateMaster Add KM Decimal(20,2)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add FreeHours Decimal(20,2)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add RatePerKM Decimal(20,2)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add AmountAC Decimal(20,2)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add AmountNonAc Decimal(20,2)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add ExAmtAcPerKM Decimal(20,2)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add ExAmtNonAcPerKM Decimal(20,2)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add ExAmtAcPerHrs Decimal(20,2)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add ExAmtNonAcPerHrs Decimal(20,2)", MainCon)
        ' RateCode and SchemeCode are int, like ProCode, so they hold whole numbers only; a
        ' fractional value is rounded when converted on insert.
        SKCREATE1("Alter table VehicleRateMaster Add RateCode int", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add RatePerKMAc Decimal(20,2)", MainCon)
        SKCREATE1("Alter table VehicleRateMaster Add RatePerKMNonAc Decimal(20,2)", MainCon)

    End Sub

#End Region
End Class
