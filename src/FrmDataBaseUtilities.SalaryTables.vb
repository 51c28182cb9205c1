' Builds or extends three salary tables by sending one DDL statement at a time through SKCREATE1
' on MainCon. SalaryMaster and SalaryTran get the same column list in the same order and types.
' Each starts with only the identity column Rno and gains every other column by a separate ALTER.
' SavTranMac goes into a database whose name is built from compcode, StrData and the two-digit
' years of the form's from and to dates. Before each table's statements run, the labels are
' updated and repainted so the form shows which database and table are in progress.
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    Private Sub SalaryMaster()
        ' Shows the trimmed name of MainCon's current database, since SalaryMaster is created in
        ' whatever database that connection points at.
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        ' Refresh forces an immediate repaint, so the new text is visible while the statements
        ' below are still running.
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "SalaryMaster"
        LblTableName.Refresh()
        Me.Refresh()
        ' The table starts with only Rno, numbered from 1 in steps of 1; each later ALTER appends
        ' one column, so the order below is the column order the table ends up with.
        SKCREATE1("create table SalaryMaster(Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table SalaryMaster Add Oper_Code int", MainCon)
        ' Oper_Code is added as int and then converted to decimal(20,5), which holds 15 digits
        ' before the point and 5 after; the conversion has to come after the add because it needs
        ' the column to exist.
        SKCREATE1("Alter table SalaryMaster Alter column  Oper_Code decimal(20,5)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add Post VarChar(50)", MainCon)

        ' Money columns use decimal(15,2): 13 integer digits and 2 decimals, so the largest
        ' storable amount is 9999999999999.99.
        SKCREATE1("Alter table SalaryMaster Add Basic decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add DA decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add HRA decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add PFDEDUCT decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add ESIDEDUCT decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add OTHERDUDUCT decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add PF decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add ESI decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add OTHERS decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add CONVEYANCE decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add LEAVESALARY decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add TOTAL decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add NETAMT decimal(15,2)", MainCon)

        ' Leave figures are also decimal(15,2), so fractional values such as 1.50 fit.
        SKCREATE1("Alter table SalaryMaster Add LEAVETAKENCL decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add LEAVETAKENSL decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add LEAVETAKENEL decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add LEAVETAKENML decimal(15,2)", MainCon)


        SKCREATE1("Alter table SalaryMaster Add LEAVECL decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add LEAVESL decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add LEAVEEL decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add LEAVEML decimal(15,2)", MainCon)


        SKCREATE1("Alter table SalaryMaster Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table SalaryMaster Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add EdiStaff varchar(50)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add EDIDated smalldatetime", MainCon)
        SKCREATE1("Alter table SalaryMaster Add EdiTime varchar(20)", MainCon)
        ' EdiTime is first added as varchar(20) and then converted to DateTime; SQL Server parses
        ' any strings already stored during the conversion, and a value it cannot read as a date
        ' makes this statement fail.
        SKCREATE1("Alter table SalaryMaster Alter column EdiTime DateTime", MainCon)
        SKCREATE1("Alter table SalaryMaster Add De varchar(1)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table SalaryMaster Add DeTime varchar(20)", MainCon)
        SKCREATE1("Alter table SalaryMaster Alter column DeTime DateTime", MainCon)
        SKCREATE1("Alter table SalaryMaster Add deStaff varchar(50)", MainCon)

        ' smalldatetime keeps only minute precision, unlike the DateTime used for UpTime.
        SKCREATE1("Alter table SalaryMaster Add FROMDate smalldatetime", MainCon)
        SKCREATE1("Alter table SalaryMaster Add TODate smalldatetime", MainCon)

        SKCREATE1("Alter table SalaryMaster Add Active varchar(1)", MainCon)
        SKCREATE1("Alter table SalaryMaster Add ProjectCode int", MainCon)
    End Sub


    ''' <summary>
    ''' Repeats the SalaryMaster steps in the same order, so the shared columns of the two tables
    ''' get matching names and types.
    ''' </summary>
    Private Sub SalaryTran()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "SalaryTran"
        LblTableName.Refresh()
        Me.Refresh()
        SKCREATE1("create table SalaryTran(Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table SalaryTran Add Oper_Code int", MainCon)
        SKCREATE1("Alter table SalaryTran Alter column Oper_Code decimal(20,5)", MainCon)
        SKCREATE1("Alter table SalaryTran Add Post VarChar(50)", MainCon)


        SKCREATE1("Alter table SalaryTran Add Basic decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryTran Add DA decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryTran Add HRA decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryTran Add PFDEDUCT decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryTran Add ESIDEDUCT decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryTran Add OTHERDUDUCT decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryTran Add PF decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryTran Add ESI decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryTran Add OTHERS decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryTran Add CONVEYANCE decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryTran Add LEAVESALARY decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryTran Add TOTAL decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryTran Add NETAMT decimal(15,2)", MainCon)

        SKCREATE1("Alter table SalaryTran Add LEAVETAKENCL decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryTran Add LEAVETAKENSL decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryTran Add LEAVETAKENEL decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryTran Add LEAVETAKENML decimal(15,2)", MainCon)


        SKCREATE1("Alter table SalaryTran Add LEAVECL decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryTran Add LEAVESL decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryTran Add LEAVEEL decimal(15,2)", MainCon)
        SKCREATE1("Alter table SalaryTran Add LEAVEML decimal(15,2)", MainCon)

        SKCREATE1("Alter table SalaryTran Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table SalaryTran Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table SalaryTran Add EdiStaff varchar(50)", MainCon)
        SKCREATE1("Alter table SalaryTran Add EDIDated smalldatetime", MainCon)
        SKCREATE1("Alter table SalaryTran Add EdiTime varchar(20)", MainCon)
        SKCREATE1("Alter table SalaryTran Alter column EdiTime DateTime", MainCon)
        SKCREATE1("Alter table SalaryTran Add De varchar(1)", MainCon)
        SKCREATE1("Alter table SalaryTran Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table SalaryTran Add DeTime varchar(20)", MainCon)
        SKCREATE1("Alter table SalaryTran Alter column DeTime DateTime", MainCon)
        SKCREATE1("Alter table SalaryTran Add deStaff varchar(50)", MainCon)



        SKCREATE1("Alter table SalaryTran Add FROMDate smalldatetime", MainCon)
        SKCREATE1("Alter table SalaryTran Add TODate smalldatetime", MainCon)
        ' PaidDate is the one column SalaryTran has that SalaryMaster lacks.
        SKCREATE1("Alter table SalaryTran Add PaidDate smalldatetime", MainCon)

        SKCREATE1("Alter table SalaryTran Add Active varchar(1)", MainCon)
        SKCREATE1("Alter table SalaryTran Add ProjectCode int", MainCon)
    End Sub

    ''' <summary>
    ''' Unlike the two methods above, the target database is not MainCon's current one but a name
    ''' built from compcode, StrData and the selected date range.
    ''' </summary>
    Private Sub SavTranMac()

        ' Takes the last two characters of each date formatted as dd/MMM/yy, which are the year
        ' digits: 01/Apr/23 has length 9, so Mid from position 8 gives 23; a to date in 2024 gives
        ' 24, so the name ends in 2324.
        LBLDATABASENAME.Text = Trim(compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2))

        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "SavTranMac"
        LblTableName.Refresh()
        Me.Refresh()
        ' The same name is rebuilt in every statement and joined with .Dbo.SavTranMac into a
        ' three-part name, so the table lands in that database even though the statement is sent
        ' on MainCon; that database must already exist.
        SKCREATE1("Create table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.SavTranMac (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.SavTranMac Add Recdate SmallDateTime", MainCon)
        ' SavNo holds up to 12 characters; Amount below uses the same decimal(15,2) range as the
        ' salary tables.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.SavTranMac Add SavNo varchar(12)", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.SavTranMac Add Amount Decimal(15,2)", MainCon)
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.SavTranMac Add RecIssNo int", MainCon)
        ' MacTime stays varchar(20), with no later conversion to a date type like the one applied
        ' to EdiTime and DeTime.
        SKCREATE1("Alter table " & compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.SavTranMac Add MacTime varchar(20)", MainCon)

    End Sub


End Class
