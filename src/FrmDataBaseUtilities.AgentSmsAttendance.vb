' Builds or extends eight SQL Server tables on the MainCon connection: agents, SMS and e-mail
' queues, schemes, employee master, attendance, designations and departments. Each procedure
' follows the same path. It writes the database name and table name into two form labels and
' forces a repaint, then passes a CREATE TABLE statement and a run of ALTER TABLE statements, one
' at a time, to SKCREATE1. The procedures share only MainCon and the two labels, and the shown
' code sets no order among them. Inside each procedure, the CREATE must run before the ALTERs that
' target its table.
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lays out AgentMaster as a table that starts with only the Rno identity column and gains
    ''' every other column through separate ALTER TABLE ADD statements.
    ''' </summary>
    Private Sub AgentMaster()

        ' The label shows which database the next statements will change. Refresh on the label and
        ' then on the form repaints them at once, so the text is visible before the synchronous
        ' DDL calls below hold the UI thread.
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()

        ' Setting and repainting the table label before any statement runs means that, if a
        ' statement hangs or fails, the screen still shows which table was being processed.
        LblTableName.Text = "AgentMaster"
        LblTableName.Refresh()
        Me.Refresh()

        ' identity(1,1) numbers rows from 1 upward in steps of 1. The table is created with this
        ' single column, and every later line adds to it, so this statement must come first.
        SKCREATE1("Create Table AgentMaster (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table AgentMaster Add AgentName varchar(50)", MainCon)
        SKCREATE1("Alter table AgentMaster Add SOF varchar(50)", MainCon)
        SKCREATE1("Alter table AgentMaster Add COF Varchar(50)", MainCon)
        SKCREATE1("Alter table AgentMaster Add DoorNo varchar(20)", MainCon)
        SKCREATE1("Alter table AgentMaster Add Add1 varchar(100)", MainCon)
        SKCREATE1("Alter table AgentMaster Add Add2 varchar(100)", MainCon)
        SKCREATE1("Alter table AgentMaster Add Add3 varchar(100)", MainCon)
        SKCREATE1("Alter table AgentMaster Add Area varchar(100)", MainCon)
        SKCREATE1("Alter table AgentMaster Add City Varchar(50)", MainCon)
        SKCREATE1("Alter table AgentMaster Add Pincode Varchar(10)", MainCon)
        SKCREATE1("Alter table AgentMaster Add Phone Varchar(50)", MainCon)
        SKCREATE1("Alter table AgentMaster Add Cell Varchar(100)", MainCon)
        SKCREATE1("Alter table AgentMaster Add Category Varchar(50)", MainCon)
        SKCREATE1("Alter table AgentMaster Add BadDebts Varchar(1)", MainCon)
        SKCREATE1("Alter table AgentMaster Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table AgentMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table AgentMaster Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table AgentMaster Add EDIDated smalldatetime", MainCon)
        SKCREATE1("Alter table AgentMaster Add EdiTime varchar(20)", MainCon)
        ' In T-SQL this pair has two outcomes. On a new table, EdiTime is created as varchar(20)
        ' and at once converted to DateTime. On a table where EdiTime already exists as text, the
        ' ADD does not take effect and only the ALTER COLUMN converts it, which SQL Server accepts
        ' only if every stored value parses as a date.
        SKCREATE1("Alter table AgentMaster Alter column EdiTime DateTime", MainCon)
        SKCREATE1("Alter table AgentMaster Add De varchar(1)", MainCon)
        SKCREATE1("Alter table AgentMaster Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table AgentMaster Add DeTime varchar(20)", MainCon)
        ' Same ADD-then-ALTER pattern as EdiTime, applied to DeTime.
        SKCREATE1("Alter table AgentMaster Alter column DeTime DateTime", MainCon)
        SKCREATE1("Alter table AgentMaster Add AgentCode decimal(20,5)", MainCon)
        ' The ALTER repeats the type from the ADD. If AgentCode already exists with another type,
        ' this forces it to decimal(20,5): up to 20 digits, 5 of them after the point, for example
        ' 123.45000.
        SKCREATE1("Alter table AgentMaster Alter column AgentCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table AgentMaster Add Savings Varchar(1)", MainCon)
        SKCREATE1("Alter table AgentMaster Add Pb Varchar(1)", MainCon)
        SKCREATE1("Alter table AgentMaster Add Loan Varchar(1)", MainCon)
        SKCREATE1("Alter table AgentMaster Add Yc varchar(1)", MainCon)
        SKCREATE1("Alter table AgentMaster Add Email Varchar(100)", MainCon)
        SKCREATE1("Alter table AgentMaster Add Religion Varchar(50)", MainCon)
        SKCREATE1("Alter table AgentMaster Add Accounts Varchar(1)", MainCon)
        SKCREATE1("Alter table AgentMaster Add ProjectCode int", MainCon)
        SKCREATE1("Alter table AgentMaster Add Jewellers Varchar(1)", MainCon)
        SKCREATE1("Alter table AgentMaster Add Salutation varchar(10)", MainCon)
        SKCREATE1("Alter table AgentMaster Add Bckup char(1)", MainCon)

    End Sub

    ''' <summary>
    ''' Creates SMSTable, whose columns hold one outgoing text message per row: number, message,
    ''' flags and insert and send timestamps.
    ''' </summary>
    Private Sub SMSTable()

        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()

        LblTableName.Text = "SMSTable"
        LblTableName.Refresh()
        Me.Refresh()

        ' Rno is again the only column at creation, so the ADDs below depend on this statement
        ' having run.
        SKCREATE1("Create Table SMSTable (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table SMSTable Add Mobile Varchar(30)", MainCon)
        SKCREATE1("Alter table SMSTable Add CusCode decimal(20,5)", MainCon)
        ' Same decimal(20,5) re-assertion as AgentCode, so an existing CusCode of another type is
        ' converted.
        SKCREATE1("Alter table SMSTable Alter column CusCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table SMSTable Add Message Varchar(200)", MainCon)
        ' Each event gets two columns: a smalldatetime, which SQL Server rounds to the minute, and
        ' a separate full DateTime column declared below.
        SKCREATE1("Alter table SMSTable Add InsertDate smallDateTime", MainCon)
        SKCREATE1("Alter table SMSTable Add SendDate smallDateTime", MainCon)
        SKCREATE1("Alter table SMSTable Add Send Varchar(1)", MainCon)
        SKCREATE1("Alter table SMSTable Add PortNo Varchar(20)", MainCon)
        SKCREATE1("Alter table SMSTable Add InsertTime DateTime", MainCon)
        SKCREATE1("Alter table SMSTable Add SendTime DateTime", MainCon)
        SKCREATE1("Alter table SMSTable Add ProjectCode int", MainCon)
        SKCREATE1("Alter table SMSTable Add Node_Id Varchar(4)", MainCon)
        ' ErrMsg and Message are both varchar(200), so longer text is rejected or truncated by the
        ' server, depending on its settings.
        SKCREATE1("Alter table SMSTable Add ErrMsg Varchar(200)", MainCon)

    End Sub
    ''' <summary>
    ''' Builds EmailTable with the same column names, types and order as SMSTable, except that
    ''' EmailID varchar(100) replaces Mobile varchar(30). A change to one table's layout usually
    ''' needs the same change in the other.
    ''' </summary>
    Private Sub EmailTable()

        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()

        LblTableName.Text = "EmailTable"
        LblTableName.Refresh()
        Me.Refresh()

        SKCREATE1("Create Table EmailTable (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table EmailTable Add EmailID Varchar(100)", MainCon)
        SKCREATE1("Alter table EmailTable Add CusCode decimal(20,5)", MainCon)
        ' Forces CusCode to decimal(20,5) even when an older column of that name already exists.
        SKCREATE1("Alter table EmailTable Alter column CusCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table EmailTable Add Message Varchar(200)", MainCon)
        SKCREATE1("Alter table EmailTable Add InsertDate smallDateTime", MainCon)
        SKCREATE1("Alter table EmailTable Add SendDate smallDateTime", MainCon)
        SKCREATE1("Alter table EmailTable Add Send Varchar(1)", MainCon)
        SKCREATE1("Alter table EmailTable Add PortNo Varchar(20)", MainCon)
        SKCREATE1("Alter table EmailTable Add InsertTime DateTime", MainCon)
        SKCREATE1("Alter table EmailTable Add SendTime DateTime", MainCon)
        SKCREATE1("Alter table EmailTable Add ProjectCode int", MainCon)
        SKCREATE1("Alter table EmailTable Add Node_Id Varchar(4)", MainCon)
        SKCREATE1("Alter table EmailTable Add ErrMsg Varchar(200)", MainCon)

    End Sub

    ''' <summary>
    ''' Builds Scheme with numbering columns, date ranges, amounts and the same set of added, edited
    ''' and deleted audit columns as AgentMaster, plus a staff name for each.
    ''' </summary>
    Private Sub Scheme()

        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()

        LblTableName.Text = "Scheme"
        LblTableName.Refresh()
        Me.Refresh()

        SKCREATE1("Create Table Scheme (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table Scheme Add SchemeName Varchar(50)", MainCon)
        SKCREATE1("Alter table Scheme Add SchemeCode int", MainCon)
        SKCREATE1("Alter table Scheme Add StartNo int", MainCon)
        SKCREATE1("Alter table Scheme Add EndNo int", MainCon)
        SKCREATE1("Alter table Scheme Add CurrentNo int", MainCon)
        SKCREATE1("Alter table Scheme Add SchemePrefix varchar(3)", MainCon)
        SKCREATE1("Alter table Scheme Add StartDate smallDateTime", MainCon)
        SKCREATE1("Alter table Scheme Add EndDate smallDateTime", MainCon)
        SKCREATE1("Alter table Scheme Add CurrentDate smallDateTime", MainCon)
        ' Decimal(9,2) allows seven digits before the point and two after, so the largest value
        ' these columns hold is 9999999.99.
        SKCREATE1("Alter table Scheme Add No_Ins Decimal(9,2)", MainCon)
        SKCREATE1("Alter table Scheme Add Ins_Amount Decimal(9,2)", MainCon)
        SKCREATE1("Alter table Scheme Add Interest Decimal(9,2)", MainCon)
        SKCREATE1("Alter table Scheme Add Active varchar(1)", MainCon)
        SKCREATE1("Alter Table Scheme Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table Scheme Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table Scheme Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table Scheme Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter Table Scheme Add EdiStaff varchar(50)", MainCon)
        SKCREATE1("Alter table Scheme Add EDIDated smalldatetime", MainCon)
        SKCREATE1("Alter table Scheme Add EdiTime varchar(20)", MainCon)
        ' As in AgentMaster, EdiTime is added as varchar(20) and then converted to DateTime.
        ' Existing text values must parse as dates for the conversion to succeed.
        SKCREATE1("Alter table Scheme Alter column EdiTime DateTime", MainCon)
        SKCREATE1("Alter table Scheme Add De varchar(1)", MainCon)
        SKCREATE1("Alter Table Scheme Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table Scheme Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table Scheme Add DeTime varchar(20)", MainCon)
        ' Same conversion for DeTime.
        SKCREATE1("Alter table Scheme Alter column DeTime DateTime", MainCon)
        SKCREATE1("Alter table Scheme Add YearControl Varchar(4)", MainCon)
        SKCREATE1("Alter table Scheme Add WeightCash varchar(1)", MainCon)
        SKCREATE1("Alter table Scheme Add RecptNo int", MainCon)
        SKCREATE1("Alter table Scheme Add Interest_Amount Decimal(9,2)", MainCon)
        SKCREATE1("Alter table Scheme Add ShName Varchar(20)", MainCon)
        SKCREATE1("Alter table Scheme Add ClosingNo int", MainCon)
        SKCREATE1("Alter table Scheme Add IntroducerPercentage Decimal(9,2)", MainCon)
        SKCREATE1("Alter table Scheme Add Metal Varchar(1)", MainCon)
        SKCREATE1("Alter table Scheme Add ProjectCode int", MainCon)
        ' EstClosingNo is bigint, while ClosingNo above is int, so the two can hold different
        ' ranges of values.
        SKCREATE1("Alter table Scheme Add EstClosingNo Bigint", MainCon)
        SKCREATE1("Alter table Scheme Add EstRefNo decimal(20,5)", MainCon)
        ' Forces EstRefNo to decimal(20,5) if it already exists with another type.
        SKCREATE1("Alter table Scheme Alter column EstRefNo decimal(20,5)", MainCon)
        SKCREATE1("Alter table Scheme Add GiftIssueInstallment int", MainCon)
        SKCREATE1("Alter table Scheme Add RestrictValue char(1)", MainCon)
    End Sub
    ''' <summary>
    ''' Builds Mattd, a wide per-employee table with codes, integer links, personal details,
    ''' pay-related decimals and two sets of address lines.
    ''' </summary>
    Private Sub Mattd()

        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()

        LblTableName.Text = "Mattd"
        LblTableName.Refresh()
        Me.Refresh()

        ' The table starts with only Rno. All of the 56 columns below are added one statement at a
        ' time.
        SKCREATE1("Create Table Mattd (Rno int identity(1,1))", MainCon)
        ' MCode is varchar(6), the same width as MCode in Attnd, so values copied between the
        ' tables fit without truncation.
        SKCREATE1("Alter table Mattd Add MCode varchar(6)", MainCon)
        SKCREATE1("Alter table Mattd Add MName Varchar(35)", MainCon)
        ' MDept is int, matching mDept in Dept, and MDesg below is int, matching DesCode in Desg.
        SKCREATE1("Alter table Mattd Add MDept int", MainCon)
        SKCREATE1("Alter table Mattd Add MDesg int", MainCon)
        SKCREATE1("Alter table Mattd Add Empcd VarChar(6)", MainCon)
        SKCREATE1("Alter table Mattd Add MGRADE int", MainCon)
        SKCREATE1("Alter table Mattd Add MDIVI int", MainCon)
        SKCREATE1("Alter table Mattd Add shift_no int", MainCon)
        SKCREATE1("Alter table Mattd Add MATT_FLG VarChar(2)", MainCon)
        SKCREATE1("Alter table Mattd Add MATT_ANY VarChar(75)", MainCon)
        SKCREATE1("Alter table Mattd Add MATT_TIM decimal(15, 2)", MainCon)
        SKCREATE1("Alter table Mattd Add MWEEK_OFF int", MainCon)
        SKCREATE1("Alter table Mattd Add DOCNO decimal(15, 2)", MainCon)
        SKCREATE1("Alter table Mattd Add RESIGNED Char(1)", MainCon)
        SKCREATE1("Alter table Mattd Add EUNIT int", MainCon)
        SKCREATE1("Alter table Mattd Add ETYPE VarChar(2)", MainCon)
        SKCREATE1("Alter table Mattd Add EBANK VarChar(30)", MainCon)
        SKCREATE1("Alter table Mattd Add EPAYT decimal(15, 2)", MainCon)
        SKCREATE1("Alter table Mattd Add EPFIND Char(1)", MainCon)
        SKCREATE1("Alter table Mattd Add EPFNO decimal(15, 2)", MainCon)
        SKCREATE1("Alter table Mattd Add EESINO decimal(15, 2)", MainCon)
        SKCREATE1("Alter table Mattd Add EEPFPER decimal(15, 2)", MainCon)
        SKCREATE1("Alter table Mattd Add EBLGRP VarChar(5)", MainCon)
        SKCREATE1("Alter table Mattd Add ESEX Char(1)", MainCon)
        SKCREATE1("Alter table Mattd Add EMART VarChar(2)", MainCon)
        SKCREATE1("Alter table Mattd Add EUNION VarChar(10)", MainCon)
        ' Date columns here mix DateTime and smalldatetime. ECONFIRM keeps only minute precision
        ' and a range from 1900 to 2079, while EBIRTH, EJOIN and ERESGDT keep full DateTime
        ' values.
        SKCREATE1("Alter table Mattd Add EBIRTH DateTime", MainCon)
        SKCREATE1("Alter table Mattd Add EJOIN DateTime", MainCon)
        SKCREATE1("Alter table Mattd Add ECONFIRM smalldatetime", MainCon)
        SKCREATE1("Alter table Mattd Add ERESGDT DateTime", MainCon)
        SKCREATE1("Alter table Mattd Add EHRAPER decimal(15, 2)", MainCon)
        SKCREATE1("Alter table Mattd Add EHRACEL decimal(15, 2)", MainCon)
        SKCREATE1("Alter table Mattd Add EHRDPER decimal(15, 2)", MainCon)
        SKCREATE1("Alter table Mattd Add EESIFLG Char(1)", MainCon)
        SKCREATE1("Alter table Mattd Add F_NAME VarChar(30)", MainCon)
        SKCREATE1("Alter table Mattd Add EOTY_N Char(1)", MainCon)
        SKCREATE1("Alter table Mattd Add ESHFGY_N Char(1)", MainCon)
        SKCREATE1("Alter table Mattd Add MSECT int", MainCon)
        ' EADD1 is a separate column from add1, add2 and Add3 below, and from PAdd1 to PAdd3, so
        ' code that writes addresses has to choose the set it fills.
        SKCREATE1("Alter table Mattd Add EADD1 VarChar(75)", MainCon)
        SKCREATE1("Alter table Mattd Add EEDUQFY VarChar(100)", MainCon)
        SKCREATE1("Alter table Mattd Add ECHIDMA int", MainCon)
        SKCREATE1("Alter table Mattd Add ECHIDFE int", MainCon)
        SKCREATE1("Alter table Mattd Add ESPLTRN VarChar(100)", MainCon)
        SKCREATE1("Alter table Mattd Add ECATE Char(1)", MainCon)
        SKCREATE1("Alter table Mattd Add EAGE bigint", MainCon)
        SKCREATE1("Alter table Mattd Add RetDate DateTime", MainCon)
        SKCREATE1("Alter table Mattd Add Eptax Char(1)", MainCon)
        SKCREATE1("Alter table Mattd Add Econv VarChar(2)", MainCon)
        SKCREATE1("Alter table Mattd Add Btype VarChar(2)", MainCon)
        SKCREATE1("Alter table Mattd Add Bper1 decimal(15, 2)", MainCon)
        SKCREATE1("Alter table Mattd Add Bper2 decimal(15, 2)", MainCon)
        SKCREATE1("Alter table Mattd Add add1 VarChar(75)", MainCon)
        SKCREATE1("Alter table Mattd Add add2 VarChar(75)", MainCon)
        SKCREATE1("Alter table Mattd Add Add3 VarChar(75)", MainCon)
        SKCREATE1("Alter table Mattd Add PAdd1 VarChar(75)", MainCon)
        SKCREATE1("Alter table Mattd Add PAdd2 VarChar(75)", MainCon)
        SKCREATE1("Alter table Mattd Add PAdd3 VarChar(75)", MainCon)
    End Sub

    ''' <summary>
    ''' Builds Attnd, which holds one timed entry per row, keyed by an employee code plus date and
    ''' time columns.
    ''' </summary>
    Private Sub Attnd()

        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()

        LblTableName.Text = "Attnd"
        LblTableName.Refresh()
        Me.Refresh()


        ' Creation with only the identity column has to come before the ADD statements that
        ' follow.
        SKCREATE1("Create Table Attnd (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table Attnd Add MCode Varchar(6)", MainCon)
        ' Adate is a minute-precision smalldatetime, while ATIME is a full datetime, so the date
        ' and the exact time are stored in separate columns.
        SKCREATE1("Alter table Attnd Add Adate smalldatetime", MainCon)
        SKCREATE1("Alter table Attnd Add ASLNO Decimal(15,2)", MainCon)
        SKCREATE1("Alter table Attnd Add ATIME datetime", MainCon)
        SKCREATE1("Alter table Attnd Add AIFLG char(1)", MainCon)
        SKCREATE1("Alter table Attnd Add AINOUT char(1)", MainCon)
        SKCREATE1("Alter table Attnd Add AFLAG char(1)", MainCon)
        SKCREATE1("Alter table Attnd Add ART_TIME Decimal(15,2)", MainCon)
        SKCREATE1("Alter table Attnd Add ART_SHF Decimal(15,2)", MainCon)
        SKCREATE1("Alter table Attnd Add SHFLAG char(1)", MainCon)
        SKCREATE1("Alter table Attnd Add ardr int", MainCon)

    End Sub

    ''' <summary>
    ''' Builds Desg, a small lookup table with an int code, a 30-character name and a one-character
    ''' flag.
    ''' </summary>
    Private Sub Desg()

        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()

        LblTableName.Text = "Desg"
        LblTableName.Refresh()
        Me.Refresh()

        ' As elsewhere, the CREATE holds only Rno, and the three ADDs give the table its content
        ' columns.
        SKCREATE1("Create Table Desg (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table Desg Add DesCode int", MainCon)
        SKCREATE1("Alter table Desg Add DESIGN varchar(30)", MainCon)
        SKCREATE1("Alter table Desg Add DesFLG char(1)", MainCon)

    End Sub

    ''' <summary>
    ''' Builds Dept with the same three-column shape as Desg: an int code, a 35-character name and a
    ''' one-character flag.
    ''' </summary>
    Private Sub Dept()

        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()

        LblTableName.Text = "Dept"
        LblTableName.Refresh()
        Me.Refresh()

        SKCREATE1("Create Table Dept (Rno int identity(1,1))", MainCon)
        ' mDept is int, the same type as MDept in Mattd.
        SKCREATE1("Alter table Dept Add mDept int", MainCon)
        SKCREATE1("Alter table Dept Add DName varchar(35)", MainCon)
        SKCREATE1("Alter table Dept Add DFlag char(1)", MainCon)

    End Sub


End Class
