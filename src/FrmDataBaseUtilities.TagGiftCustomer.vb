' Brings several SQL Server tables on the MainCon connection up to an expected layout and seeds a
' few rows. Each table procedure first shows the database and table name on the form. It then
' issues a create statement holding only the Rno identity column and adds every further column
' with its own Alter statement, so the same code serves a new database and one that already has
' some of the columns. TagType, GIFTFIXMASTER and FINANCEGIFTFIXMASTER also read the branch table
' and add one flag column per branch. TagTypeFill writes into the Type, Active and TagTypeCode
' columns, so TagType has to have built them first. The procedures share the form-level rs1, ada1,
' cmd1, R and Rs variables and overwrite them on each call.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only for the company codes named in the two conditions: both matching branches are
    ''' empty, so they fall through to the work below, and any other code leaves at Exit Sub. Each
    ''' comparison trims and uppercases compcode first, so a value such as " sksun" still matches.
    ''' </summary>
    Private Sub TagType()
        If UCase(Trim(compcode)) = "SKSUN" Or UCase(Trim(compcode)) = "SRIKA" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "AAAAA" Or UCase(Trim(compcode)) = "BBBBB" Then
        ElseIf UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "YERCD" Or _
           UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "SRR01" Or _
           UCase(Trim(compcode)) = "CCCCC" Or UCase(Trim(compcode)) = "SRR03" Or _
           UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR05" Or _
           UCase(Trim(compcode)) = "SRR06" Or UCase(Trim(compcode)) = "SRR08" Or _
           UCase(Trim(compcode)) = "SRR24" Then
        Else
            Exit Sub
        End If
        ' Setting each label and then calling Refresh on it and on the form repaints them at once.
        ' The user then sees which database and table is being worked on while the long run of
        ' statements below keeps the form busy.
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Refresh()
        LblTableName.Text = "TagType"
        LblTableName.Refresh()
        Refresh()

        ' The create statement carries only Rno, so on a new database the table starts with that
        ' one column and every other column comes from the Alter statements. On an existing table
        ' the same Alter statements fill in whichever columns are missing. The Add Rno line after
        ' CheckIdentity covers an existing table that lacks Rno.
        SKCREATE1("create table TagType (Rno int identity(1,1))", MainCon)
        CheckIdentity("Rno")
        SKCREATE1("Alter table TagType Add Rno int identity(1,1)", MainCon)
        ' Type, Active and TagTypeCode are the columns the seed inserts in TagTypeFill fill, and
        ' those inserts name them in a column list.
        SKCREATE1("Alter table TAGTYPE Add Type varchar(30)", MainCon)
        SKCREATE1("Alter table TAGTYPE Add Active varchar(1)", MainCon)
        SKCREATE1("Alter table TAGTYPE Add TagTypeCode int", MainCon)
        SKCREATE1("Alter table TAGTYPE Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table TAGTYPE Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table TAGTYPE Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table TAGTYPE Add ProjectCode int", MainCon)
        ' Transfered, and ImpExp further down, each pair a one-character flag with a smalldatetime
        ' date column and a DateTime time column.
        SKCREATE1("Alter table TAGTYPE Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table TAGTYPE Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table TAGTYPE Add TransferedTime DateTime", MainCon)
        SKCREATE1("Alter table TAGTYPE Add TmpRno BigInt", MainCon)
        ' Reads every branch row into rs1 through ada1, in BranchCode order, and these rows drive
        ' the per-branch columns added in the loop.
        rs1 = New DataTable
        ada1 = New SqlDataAdapter("Select * from branch Order by BranchCode", MainCon)
        cmd1 = New SqlCommandBuilder(ada1)
        ada1.Fill(rs1)
        R = 0
        While R < rs1.Rows.Count
            ' Each nonzero branch code becomes a one-character column named BR followed by the
            ' number. Code 3 gives BR3, and a text code of 12A gives BR12 because Val stops at the
            ' first non-digit. A null or blank code becomes 0 through the & "" concatenation and
            ' is skipped. Two branches with the same numeric code ask for the same column twice.
            If Val(rs1.Rows(R).Item("BranchCode") & "") <> 0 Then SKCREATE1("Alter table TAGTYPE Add BR" & Val(rs1.Rows(R).Item("BranchCode") & "") & " char(1)", MainCon)
            R = R + 1
        End While
        ' The ImpExp columns are added after the branch loop, so on a new table the BR columns sit
        ' between TmpRno and ImpExp.
        SKCREATE1("Alter table TAGTYPE Add ImpExp char(1)", MainCon)
        SKCREATE1("Alter table TAGTYPE Add ImpExpDate smalldatetime", MainCon)
        SKCREATE1("Alter table TAGTYPE Add ImpExpTime DateTime", MainCon)
    End Sub
    ''' <summary>
    ''' Builds GIFTFIXMASTER the same way as TagType but with no company-code check, so it runs for
    ''' every database. Fr_Amount, To_Amount and GiftValue are decimal(15,2), holding up to 13
    ''' digits before the point and 2 after.
    ''' </summary>
    Private Sub GIFTFIXMASTER()

        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Refresh()
        LblTableName.Text = "GIFTFIXMASTER"
        LblTableName.Refresh()
        Refresh()

        SKCREATE1("create table GIFTFIXMASTER (Rno int identity(1,1))", MainCon)
        CheckIdentity("Rno")
        SKCREATE1("Alter table GIFTFIXMASTER Add Rno int identity(1,1)", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add SchemeCode int", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add Fr_Amount decimal(15,2)", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add To_Amount decimal(15,2)", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add GiftValue decimal(15,2)", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add upStaff varchar(50)", MainCon)
        ' Edi and De each come with a date column, a time column and, further down, a staff column
        ' (EdiStaff, deStaff), the same layout FINANCEGIFTFIXMASTER and Customer use.
        SKCREATE1("Alter table GIFTFIXMASTER Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add EDIDated smalldatetime", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add De varchar(1)", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add EdiStaff varchar(50)", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add ProjectCode int", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add TmpRno BigInt", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add TransferedTime DateTime", MainCon)

        rs1 = New DataTable
        ada1 = New SqlDataAdapter("Select * from branch Order by BranchCode", MainCon)
        cmd1 = New SqlCommandBuilder(ada1)
        ada1.Fill(rs1)
        R = 0
        While R < rs1.Rows.Count
            ' Same per-branch rule as in TagType: a branch with BranchCode 5 yields column BR5 on
            ' this table.
            If Val(rs1.Rows(R).Item("BranchCode") & "") <> 0 Then SKCREATE1("Alter table GIFTFIXMASTER Add BR" & Val(rs1.Rows(R).Item("BranchCode") & "") & " char(1)", MainCon)
            R = R + 1
        End While
        SKCREATE1("Alter table GIFTFIXMASTER Add ImpExp char(1)", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add ImpExpDate smalldatetime", MainCon)
        SKCREATE1("Alter table GIFTFIXMASTER Add ImpExpTime DateTime", MainCon)
    End Sub
    ''' <summary>
    ''' Builds FINANCEGIFTFIXMASTER with the same create, identity check, per-branch and trailing
    ''' ImpExp steps as GIFTFIXMASTER, and with no company-code check. Besides SchemeCode it holds
    ''' the int columns No_Ins, No_Cust and IntLineSet, two decimal(15,2) amounts, a decimal
    ''' quantity and a GiftCode.
    ''' </summary>
    Private Sub FINANCEFINANCEGIFTFIXMASTER()

        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Refresh()
        LblTableName.Text = "FINANCEGIFTFIXMASTER"
        LblTableName.Refresh()
        Refresh()

        SKCREATE1("create table FINANCEGIFTFIXMASTER (Rno int identity(1,1))", MainCon)
        CheckIdentity("Rno")
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add Rno int identity(1,1)", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add SchemeCode int", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add No_Ins int", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add No_Cust int", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add Ins_Amount decimal(15,2)", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add Draw_Amount decimal(15,2)", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add IntLineSet int", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add Qty Decimal(15,2)", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add GiftCode int", MainCon)
        ' Closed is a one-character flag, and the Cl-prefixed columns that follow add its date,
        ' update time, staff, node, cash counter and branch fields.
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add Closed char(1)", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add ClosedDate smalldatetime", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add ClUpDated smalldatetime", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add ClUpTime DateTime", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add ClupStaff varchar(50)", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add ClNode_ID varchar(4)", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add ClCashCounterCode varchar(5)", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add ClBranch int", MainCon)

        ' The general update, Edi and De columns come after the closing group, so on a new table
        ' they follow ClBranch.
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add EDIDated smalldatetime", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add EdiTime DateTime", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add De varchar(1)", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add DeTime DateTime", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add EdiStaff varchar(50)", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add ProjectCode int", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add TmpRno BigInt", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add Transfered char(1)", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add TransferedDate smalldatetime", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add TransferedTime DateTime", MainCon)

        rs1 = New DataTable
        ada1 = New SqlDataAdapter("Select * from branch Order by BranchCode", MainCon)
        cmd1 = New SqlCommandBuilder(ada1)
        ada1.Fill(rs1)
        R = 0
        While R < rs1.Rows.Count
            If Val(rs1.Rows(R).Item("BranchCode") & "") <> 0 Then SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add BR" & Val(rs1.Rows(R).Item("BranchCode") & "") & " char(1)", MainCon)
            R = R + 1
        End While
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add ImpExp char(1)", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add ImpExpDate smalldatetime", MainCon)
        SKCREATE1("Alter table FINANCEGIFTFIXMASTER Add ImpExpTime DateTime", MainCon)
    End Sub
    ''' <summary>
    ''' Seeds TagType with four Type values, inserting each one only when no row with that exact
    ''' Type exists, so running it again adds nothing. Any runtime error jumps to L0 and skips the
    ''' seeds not yet written.
    ''' </summary>
    Private Sub TagTypeFill()
        On Error GoTo L0
        ' CodeNew starts at 1 and, before each insert, is replaced by one more than the current
        ' largest TagTypeCode.
        Dim CodeNew As Double = 1
        Rs = SKDATA("select * from TagType where Type='HALLMARK'", MainCon)
        If Rs.Read = False Then
            ' isnull turns the maximum of an empty table into 0, so the first seed gets code 1.
            ' Each insert happens before the next maximum is read, so an empty table ends with
            ' HALLMARK 1, 916 KDM 2, NON KDM 3 and NONE 4. If codes 1 and 2 already exist and only
            ' HALLMARK is missing, HALLMARK gets 3.
            Rs = SKDATA("select isnull(max(TagTypeCode),0) Code from TagType", MainCon)
            If Rs.Read() Then CodeNew = Val(Trim(Rs.Item("Code") & "")) + 1
            ' Values go to the named columns Type, Active and TagTypeCode. Rno is an identity and
            ' is skipped.
            SKCREATE1("insert into TagType (Type,Active,TagTypeCode) values ('HALLMARK','Y'," & Val(CodeNew) & ")", MainCon)
        End If
        ' Same check-then-insert step for the next Type. The maximum is read again, so this code
        ' follows any code inserted just above.
        Rs = SKDATA("select * from TagType where Type='916 KDM'", MainCon)
        If Rs.Read = False Then
            Rs = SKDATA("select isnull(max(TagTypeCode),0) Code from TagType", MainCon)
            If Rs.Read() Then CodeNew = Val(Trim(Rs.Item("Code") & "")) + 1
            SKCREATE1("insert into TagType (Type,Active,TagTypeCode) values ('916 KDM','Y'," & Val(CodeNew) & ")", MainCon)
        End If
        Rs = SKDATA("select * from TagType where Type='NON KDM'", MainCon)
        If Rs.Read = False Then
            Rs = SKDATA("select isnull(max(TagTypeCode),0) Code from TagType", MainCon)
            If Rs.Read() Then CodeNew = Val(Trim(Rs.Item("Code") & "")) + 1
            SKCREATE1("insert into TagType (Type,Active,TagTypeCode) values ('NON KDM','Y'," & Val(CodeNew) & ")", MainCon)
        End If
        Rs = SKDATA("select * from TagType where Type='NONE'", MainCon)
        If Rs.Read = False Then
            Rs = SKDATA("select isnull(max(TagTypeCode),0) Code from TagType", MainCon)
            If Rs.Read() Then CodeNew = Val(Trim(Rs.Item("Code") & "")) + 1
            SKCREATE1("insert into TagType (Type,Active,TagTypeCode) values ('NONE','Y'," & Val(CodeNew) & ")", MainCon)
        End If
' L0 is reached both after an error and when all four steps finish. On normal completion
' Err.Description is empty, so the message box appears only after an error.
L0:
        If Err.Description <> "" Then MsgBox(Err.Description)
    End Sub
    ''' <summary>
    ''' Creates SkSunYear with FromDate, ToDate and Active, then adds one row for the period chosen
    ''' in DtpFrDate and DtpToDate unless a row already has that FromDate. Unlike the tables above,
    ''' there is no CheckIdentity step here.
    ''' </summary>
    Private Sub SkSunYear()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Refresh()
        LblTableName.Text = "SKSunYear"
        LblTableName.Refresh()
        Refresh()

        SKCREATE1("create table SkSunYear(Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table SKSUNYEAR Add FromDate smalldatetime", MainCon)
        SKCREATE1("Alter table SKSUNYEAR Add ToDate smalldatetime", MainCon)
        SKCREATE1("Alter table SKSUNYEAR Add Active varchar(1)", MainCon)
        ' The date is written as text in dd/MMM/yyyy form, with the month as its abbreviated name,
        ' and compared against FromDate. The insert below uses the same format, so the lookup and
        ' the stored value match.
        Rs = SKDATA("select * from sksunyear where fromdate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'", MainCon)
        If Rs.Read = False Then
            ' The insert names no columns, so its three values land in the table's non-identity
            ' columns in column order. That gives FromDate, ToDate and Active only while those
            ' three are the table's only columns after Rno.
            SKCREATE1("insert into sksunyear values ('" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "','" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "','Y')", MainCon)
        End If
    End Sub
    ''' <summary>
    ''' Brings Customer up to its full column set. Unlike the other tables it has no CheckIdentity
    ''' step and no per-branch columns.
    ''' </summary>
    Private Sub customer()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Refresh()
        LblTableName.Text = "Customer"
        LblTableName.Refresh()
        Refresh()

        SKCREATE1("Create Table Customer (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table CUSTOMER Add CusName varchar(50)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add SOF varchar(50)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add COF Varchar(50)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add DoorNo varchar(20)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add Add1 varchar(100)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add Add2 varchar(100)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add Add3 varchar(100)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add Area varchar(100)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add City Varchar(50)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add Pincode Varchar(10)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add Phone Varchar(50)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add Cell Varchar(100)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add Category Varchar(50)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add BadDebts Varchar(1)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table CUSTOMER Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table CUSTOMER Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add EDIDated smalldatetime", MainCon)
        ' EdiTime is added as varchar(20) and then altered to DateTime, so both a new table and an
        ' older one holding the varchar column end with DateTime. For the older table the change
        ' succeeds only if every stored value converts to a date. DeTime below uses the same two
        ' steps.
        SKCREATE1("Alter table CUSTOMER Add EdiTime varchar(20)", MainCon)
        SKCREATE1("Alter table CUSTOMER Alter column EdiTime DateTime", MainCon)
        SKCREATE1("Alter table CUSTOMER Add De varchar(1)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table CUSTOMER Add DeTime varchar(20)", MainCon)
        SKCREATE1("Alter table CUSTOMER Alter column DeTime DateTime", MainCon)
        ' Each Add followed by an Alter column of the same or a wider type leaves a column that
        ' already existed with another type or width at the type given last. CusCode and AgentCode
        ' end as decimal(20,5), and TinNo, ServiceTaxNo and CSTNo end as varchar(50).
        SKCREATE1("Alter table CUSTOMER Add CusCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table CUSTOMER Alter column CusCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add Savings Varchar(1)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add Pb Varchar(1)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add Loan Varchar(1)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add Yc varchar(1)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add Email Varchar(100)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add Religion Varchar(50)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add Accounts Varchar(1)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add ProjectCode int", MainCon)
        SKCREATE1("Alter table CUSTOMER Add Jewellers Varchar(1)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add Salutation varchar(10)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add PanNo varchar(20)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add SMS char(1)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add PictPath varchar(200)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add AgentCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table CUSTOMER Alter column AgentCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add WholeSaleRate bigint", MainCon)
        SKCREATE1("Alter table CUSTOMER Add CreditAllow char(1)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add State Varchar(50)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add IDProof Varchar(50)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add CreditDays int", MainCon)
        SKCREATE1("Alter table CUSTOMER Add TinNo varchar(20)", MainCon)
        SKCREATE1("Alter table CUSTOMER Alter column TinNo varchar(50)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add Bckup char(1)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add ServiceTaxNo varchar(30)", MainCon)
        SKCREATE1("Alter table CUSTOMER Alter column ServiceTaxNo varchar(50)", MainCon)
        SKCREATE1("Alter table CUSTOMER Add CSTNo varchar(30)", MainCon)
        SKCREATE1("Alter table CUSTOMER Alter column CSTNo varchar(50)", MainCon)
        ' The three staff columns and GroupName are added last, so on a new table they follow
        ' CSTNo.
        SKCREATE1("Alter Table CUSTOMER Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter Table CUSTOMER Add EdiStaff varchar(50)", MainCon)
        SKCREATE1("Alter Table CUSTOMER Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter Table CUSTOMER Add GroupName varchar(50)", MainCon)

    End Sub
End Class
