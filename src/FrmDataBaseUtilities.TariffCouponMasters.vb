' Two routines that bring the TariffMaster and GiftCouponMaster tables to a fixed column layout
' over MainCon, showing the database and table name in two labels while they run. Each one tries
' to create its table with an identity Rno column, calls CheckIdentity on Rno, then sends each
' column as its own ALTER TABLE statement through SKCREATE1. Each then reads the branch table and
' adds one BR column per non-zero branch code. Both share the form-level rs1, ada1, cmd1 and R, so
' they must not run at the same time.
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form


    Private Sub TariffMaster()
        ' The label gets compcode with "MAIN" appended, trimmed. It is display only: every
        ' statement below runs on MainCon whatever the label says.
        LBLDATABASENAME.Text = Trim(compcode & "MAIN")
        LBLDATABASENAME.Refresh()
        ' The label and form are repainted here so the new text shows while the synchronous SQL
        ' calls below hold the UI thread.
        Me.Refresh()

        LblTableName.Text = "TariffMaster"
        LblTableName.Refresh()
        Me.Refresh()

        ' The create statement gives a new table its Rno identity column. The Alter after
        ' CheckIdentity sends the same Rno definition as a column addition, which matters only
        ' when the table already exists.
        SKCREATE1("create table TariffMaster (Rno int identity(1,1))", MainCon)
        CheckIdentity("Rno")
        SKCREATE1("Alter table TariffMaster Add Rno int identity(1,1)", MainCon)


        SKCREATE1("Alter table TariffMaster Add TariffCode int", MainCon)
        SKCREATE1("Alter table TariffMaster Add TariffName Varchar(50)", MainCon)
        SKCREATE1("Alter table TariffMaster Add Details Varchar(100)", MainCon)

        SKCREATE1("Alter table TariffMaster Add ACTIVE CHAR(1)", MainCon)


        SKCREATE1("Alter table TariffMaster Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table TariffMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table TariffMaster Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table TariffMaster Add EdiDated smalldatetime", MainCon)
        SKCREATE1("Alter table TariffMaster Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table TariffMaster Add De Varchar(1)", MainCon)
        SKCREATE1("Alter table TariffMaster Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table TariffMaster Add DeTime DateTime", MainCon)

        SKCREATE1("Alter table TariffMaster Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table TariffMaster Add ediStaff varchar(50)", MainCon)
        SKCREATE1("Alter table TariffMaster Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table TariffMaster Add ProjectCode int", MainCon)

        SKCREATE1("Alter table TariffMaster Add TmpRno BigInt", MainCon)
        SKCREATE1("Alter table TariffMaster Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table TariffMaster Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table TariffMaster Add TransferedTime DateTime", MainCon)
        ' Every branch row is loaded into rs1, ordered by BranchCode. The command builder is
        ' attached to ada1, but only Fill is used here.
        rs1 = New DataTable
        ada1 = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", MainCon)
        cmd1 = New SqlClient.SqlCommandBuilder(ada1)
        ada1.Fill(rs1)

        For R = 0 To rs1.Rows.Count - 1
            ' Appending "" turns a DBNull BranchCode into "", which Val reads as 0, so null, blank
            ' and zero codes are skipped. A code of 12 yields the statement "Alter table
            ' TariffMaster Add BR12 char(1)".
            If Val(rs1.Rows(R)("BranchCode") & "") <> 0 Then
                SKCREATE1("Alter table TariffMaster Add BR" & Val(rs1.Rows(R)("BranchCode") & "") & " char(1)", MainCon)
            End If
        Next

    End Sub

    Private Sub GiftCouponMaster()
        ' The label is compcode, then StrData, then the last two characters of each picker's
        ' "dd/MMM/yy" text, which is the two-digit year. For example, a from-year ending in 23 and
        ' a to-year ending in 24 add "2324".
        LBLDATABASENAME.Text = Trim(compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2))
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "GiftCoupon"
        LblTableName.Refresh()
        Me.Refresh()

        ' The same create, CheckIdentity and Alter sequence as TariffMaster gives GiftCouponMaster
        ' its Rno identity column.
        SKCREATE1("create table GiftCouponMaster (Rno int identity(1,1))", MainCon)
        CheckIdentity("Rno")
        SKCREATE1("Alter table GiftCouponMaster Add Rno int identity(1,1)", MainCon)


        SKCREATE1("Alter table GiftCouponMaster Add CouponCode int", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add CouponName Varchar(50)", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add Rdate smalldatetime", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add FrDate smalldatetime", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add ToDate SmallDateTime", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add CouponAcCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add FrAmount Decimal(15,2)", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add ToAmount Decimal(15,2)", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add CouponValue Decimal(15,2)", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add ValidStartDay int", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add EdiDated smalldatetime", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add De Varchar(1)", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add DeTime DateTime", MainCon)

        SKCREATE1("Alter table GiftCouponMaster Add RefNo decimal(20,5)", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add RecIssNo int", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add YearControl Varchar(4)", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add Branch int", MainCon)

        SKCREATE1("Alter table GiftCouponMaster Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add ediStaff varchar(50)", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add ProjectCode int", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add Node_Id Varchar(4)", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add CashCountercode Varchar(5)", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add Remarks Varchar(100)", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add Remark1 Varchar(100)", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add Bckup char(4)", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add DelReason varchar(100)", MainCon)

        ' The TmpRno, Transfered, TransferedDate and TransferedTime columns are the same four that
        ' TariffMaster receives.
        SKCREATE1("Alter table GiftCouponMaster Add TmpRno BigInt", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add TransferedTime DateTime", MainCon)
        rs1 = New DataTable
        ada1 = New SqlClient.SqlDataAdapter("Select * from branch Order by BranchCode", MainCon)
        cmd1 = New SqlClient.SqlCommandBuilder(ada1)
        ada1.Fill(rs1)

        ' The same rule as TariffMaster applies: one BR column is added for each branch whose code
        ' is non-zero, and null or blank codes are skipped.
        For R = 0 To rs1.Rows.Count - 1
            If Val(rs1.Rows(R)("BranchCode") & "") <> 0 Then
                SKCREATE1("Alter table GiftCouponMaster Add BR" & Val(rs1.Rows(R)("BranchCode") & "") & " char(1)", MainCon)
            End If
        Next
        ' The ImpExp columns are sent after the branch loop, so in a newly built table they follow
        ' the BR columns.
        SKCREATE1("Alter table GiftCouponMaster Add ImpExp char(1)", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add ImpExpDate smalldatetime", MainCon)
        SKCREATE1("Alter table GiftCouponMaster Add ImpExpTime DateTime", MainCon)
    End Sub


End Class
