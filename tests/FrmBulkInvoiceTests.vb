Imports System.IO
Imports RENRIVIK

''' <summary>The BULK INVOICE screen's jobs: a new invoice from the party's delivery notes, saving it with
''' its taxes and totals, the view with its filters, printing the bill and exit; then its refusals.</summary>
Public Class FrmBulkInvoiceTests
    Private ReadOnly Main As MainForm = RENRIVIK.My.MyProject.Forms.MainForm

    ''' <summary>
    ''' The master data: party 17 with a rate of 100 for tag type 1 and product 2, and category
    ''' GASES with 18% tax and accounts 501 to 505. ParamControl sets accounts 601 (round off), 602
    ''' (discount) and 603 (cash); these show up as account codes in the Collection postings.
    ''' </summary>
    Public Sub New()
        TestEnv.Start()
        For Each S In {"delete from Branch", "delete from CashCounter", "delete from Customer", "delete from Category", "delete from TagType",
                       "delete from Product", "delete from SubProduct", "delete from CylinderRateMaster", "delete from ParamControl",
                       "insert into Branch (BranchCode,Branch,Active) values (1,'MAIN','Y')",
                       "insert into CashCounter (CashCounter,CashCountercode,Node_Id,BranchCode,Active) values ('COUNTER1','1','0001',1,'Y')",
                       "insert into Customer (CusCode,CusName,Add1,City,De) values (17,'RAVI GASES','2 MILL ROAD','SALEM','N')",
                       "insert into Customer (CusCode,CusName,De) values (18,'ANU WELDING','N')",
                       "insert into Category (CategoryCode,Tax,SalesCode,SalTaxCode,SalTaxCGSTCode,SalTaxSGSTCode,SalTaxIGSTCode) values ('GASES',18,501,502,503,504,505)",
                       "insert into TagType (TagTypeCode,Type,HSNCodeG,CategoryG) values (1,'OXYGEN','28044090','GASES')",
                       "insert into Product (ProCode,ProName) values (2,'D TYPE')",
                       "insert into SubProduct (SubCode,SubProName,ProCode,TagType,Unit,Active) values (11,'CYL-001',2,1,'CuM','Y')",
                       "insert into CylinderRateMaster (CusCode,TagType,ProCode,FrDate,Rate,Active,De) values (17,1,2,'01/Jan/2020',100,'Y','N')",
                       "insert into ParamControl (ParamCode,ParamLong) values ('ROUNDOFFCODE',601)",
                       "insert into ParamControl (ParamCode,ParamLong) values ('DiscountCode',602)",
                       "insert into ParamControl (ParamCode,ParamLong) values ('CASHCODE',603)"}
            Exec(S)
        Next
        ' The transactions start empty except for one open DC, D1, for party 17 with weight 3.
        ' RefNo and SalesNo start at 0, so the first save is expected to take RefNo 1 and Sales No
        ' 1.
        For Each S In {"delete from GasDC", "delete from GasSales", "delete from Collection", "delete from OutStanding", "delete from BranchBControl",
                       "update BControl set RefNo=0,YearControl='25',Lok='N'",
                       "insert into BranchBControl (BranchCodes,Lok,SalesNo) values (1,'N',0)",
                       "insert into GasDC (CusCode,RDate,DCNo,BillNo,GasName,TypeName,ProCode,TagType,SubCode,Weight,RefNo,RecIssNo,YearControl,Branch,De) values (17,'" & Today.ToString("dd/MMM/yyyy") & "','D1','DC1','OXYGEN','D TYPE',2,1,11,3,5,5,'25',1,'N')"}
            Exec(S, TestEnv.TranDb)
        Next
    End Sub

    ''' <summary>The screen as the menu opens it, on a new invoice.</summary>
    Private Function Screen() As FrmBulkInvoice
        Main.MnuBulkInvoice.PerformClick()
        ' The function name serves as its own result variable, so the screen it returns is the
        ' default instance after CmdAdd.
        Screen = RENRIVIK.My.MyProject.Forms.FrmBulkInvoice
        Screen.CmdAdd.PerformClick()
    End Function

    ''' <summary>Invoice 1 of party 17 as a save leaves it: one line of DC D1 (3 x 100, tax 18%).</summary>
    Private Shared Sub SavedInvoice()
        ' Invoice 1 for party 17: 3 x 100 = 300, tax 54, total 354, with discount 4.4 and round
        ' off 0.4.
        Exec("insert into GasSales (CusCode,RDate,DCNo,DcDate,GasName,TypeName,ProCode,TagType,Pieces,Rate,Amount,TaxPer,Tax,Total,Discount,RoundOff,BillNo,RefNo,RecIssNo,YearControl,Branch,EntryPoint,De) values (17,'" & Today.ToString("dd/MMM/yyyy") & "','D1','" & Today.ToString("dd/MMM/yyyy") & "','OXYGEN','D TYPE',2,1,3,100,300,18,54,354,4.4,0.4,'SA11-251',1,1,'25',1,'BULK INVOICE ENTRY','N')", TestEnv.TranDb)
        ' Invoice 2 for party 18 has total 236 and no discount or round off.
        Exec("insert into GasSales (CusCode,RDate,DCNo,Pieces,Amount,Tax,Total,BillNo,RefNo,RecIssNo,YearControl,Branch,EntryPoint,De) values (18,'" & Today.ToString("dd/MMM/yyyy") & "','D2',2,200,36,236,'SA12-251',2,2,'25',1,'BULK INVOICE ENTRY','N')", TestEnv.TranDb)
        ' Every DC is marked as adjusted into bill SA11-251, as a save of invoice 1 would leave
        ' it.
        Exec("update GasDC set Adjt='Y',AdjtBillNo='SA11-251',AdjtRefNo=1,AdjtRecIssNo=1,AdjtYearControl='25',AdjtBranch=1,AdjtDate='" & Today.ToString("dd/MMM/yyyy") & "'", TestEnv.TranDb)
    End Sub

    <Fact>
    Public Sub SavesANewInvoiceWithItsTaxesAndTotals()
        Dim F = Screen()
        F.CmbParty.Text = "RAVI GASES`17"
        ' Enter on the DC number lists the party's open DCs in DataSearch. Space marks the DC and
        ' Enter copies it into Msf.
        Press(F.TxtDcNo, Keys.Enter)
        Press(F.DataSearch, Keys.Space)
        Press(F.DataSearch, Keys.Enter)
        ' Columns 1 and 7 to 12 read DC, pieces, rate, amount, tax %, tax and total: 3 x 100 =
        ' 300, and 18% of 300 = 54, so the total is 354.
        Assert.Equal({"D1", "3", "100", "300.00", "18.00", "54.0", "354.00"}, {1, 7, 8, 9, 10, 11, 12}.Select(Function(C) F.Msf(1, C) & "").ToArray())
        F.TxtDiscount.Text = "4.4"
        Press(F.TxtDiscount, Keys.Enter)
        ' 354 - 4.4 = 349.60, and rounding up to 350 leaves a round off of 0.40.
        Assert.Equal("0.40", F.TxtRndOff.Text)
        Press(F.TxtRndOff, Keys.Enter)
        Assert.Equal("350.00", F.TxtTotal.Text)
        Using Box As New Dialogs("Yes", "OK", "No")
            Press(F.TxtDespatchDate, Keys.Enter)
            Assert.Equal({"Do You Want Save", "Sales No : 1", "Do You Want Print"}, Box.Messages)
        End Using
        Dim Sale = Rows("select Pieces,Rate,Amount,TaxPer,Tax,Total,Discount,RoundOff,RefNo,BillNo from GasSales where RecIssNo=1 and EntryPoint='BULK INVOICE ENTRY'", TestEnv.TranDb)
        ' The nine values are compared as decimals so that column types do not matter; RefNo 1
        ' follows the counter's 0.
        Assert.Equal({3D, 100D, 300D, 18D, 54D, 354D, 4.4D, 0.4D, 1D}, Enumerable.Range(0, 9).Select(Function(C) CDec(Sale.Rows(0)(C))).ToArray())
        ' SA11-251 lines up with counter code 1, sales number 1, year control 25 and branch 1.
        Assert.Equal("SA11-251", Sale.Rows(0)("BillNo"))
        Dim Posted = Rows("select Flag,TaxID,CusCode,Amount from Collection where RecIssNo=1 order by Flag,TaxID", TestEnv.TranDb)
        ' Cash 350 goes to 603, discount 4.40 to 602, round off 0.40 to 601 and sales 300 to 501.
        ' The tax of 54 is split into CGST 27 to 503 and SGST 27 to 504. Trim removes the gap left
        ' when TaxID is empty.
        Assert.Equal({"C 603 350.00", "LS 602 4.40", "RO 601 0.40", "S 501 300.00", "T CGST 503 27.00", "T SGST 504 27.00"},
                     Posted.Rows.Cast(Of DataRow).Select(Function(R) Trim(R("Flag") & " " & R("TaxID")) & " " & Val(R("CusCode")) & " " & Format(R("Amount"), "0.00")).ToArray())
        Assert.Equal("Y", Rows("select Adjt from GasDC where DCNo='D1'", TestEnv.TranDb).Rows(0)(0))
        ' The save releases the BControl lock.
        Assert.Equal("N", Rows("select Lok from BControl", TestEnv.TranDb).Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ViewListsTheInvoicesOfThePartyAndDcNo()
        SavedInvoice()
        Dim F = Screen()
        F.CmbEParty.Text = "RAVI GASES`17"
        ' An empty DC number applies no filter on DC number.
        F.TxtVDCNo.Text = ""
        F.CmdView.PerformClick()
        Assert.Equal({"RAVI GASES 350.00", "TOTAL 350.00"}, F.DataProduct.Rows.Cast(Of DataGridViewRow).Where(Function(R) Not R.IsNewRow).Select(Function(R) R.Cells("CusName").Value & " " & Format(R.Cells("Total").Value, "0.00")).ToArray())
        F.CmbEParty.Text = ""
        ' The DC number alone, with no party set, finds invoice 2 of party 18.
        F.TxtVDCNo.Text = "D2"
        F.CmdView.PerformClick()
        Assert.Equal({"ANU WELDING 236.00", "TOTAL 236.00"}, F.DataProduct.Rows.Cast(Of DataGridViewRow).Where(Function(R) Not R.IsNewRow).Select(Function(R) R.Cells("CusName").Value & " " & Format(R.Cells("Total").Value, "0.00")).ToArray())
    End Sub

    <Fact>
    Public Sub ViewTotalsTheInvoicesEachLessItsDiscountAndTheTotalRowIsNotDeleted()
        SavedInvoice()
        ' Invoice 2 gets discount 6 and round off 0.2, so its view total becomes 236 - 6 + 0.2 =
        ' 230.20.
        Exec("update GasSales set Discount=6,RoundOff=0.2 where RecIssNo=2", TestEnv.TranDb)
        Dim F = Screen()
        F.CmbEParty.Text = ""
        F.TxtVDCNo.Text = ""
        F.CmdView.PerformClick()
        ' Invoice 1 shows 354 - 4.4 + 0.4 = 350.00, and the TOTAL row adds both: 350 + 230.20 =
        ' 580.20.
        Assert.Equal({"ANU WELDING 230.20", "RAVI GASES 350.00", "TOTAL 580.20"}, F.DataProduct.Rows.Cast(Of DataGridViewRow).Where(Function(R) Not R.IsNewRow).Select(Function(R) R.Cells("CusName").Value & " " & Format(R.Cells("Total").Value, "0.00")).ToArray())
        Using Box As New Dialogs("No")
            ' Row 2 is the TOTAL row.
            F.DataProduct.CurrentCell = F.DataProduct(0, 2)
            Press(F.DataProduct, Keys.Delete)
            ' No prompt at all means the delete was not even offered for the total row.
            Assert.Empty(Box.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub TakesAPartyTypedAfterSpaces()
        Dim F = Screen()
        Using Box As New Dialogs("Yes", "OK", "No")
            ' The leading spaces must not make the party invalid; no message may appear before the
            ' save.
            F.CmbParty.Text = "  RAVI GASES`17"
            Press(F.CmbParty, Keys.Enter)
            Press(F.TxtDcNo, Keys.Enter)
            Assert.Empty(Box.Messages)
            Press(F.DataSearch, Keys.Space)
            Press(F.DataSearch, Keys.Enter)
            ' Enter on the reference box saves here; the first save test reached the same prompts
            ' from the despatch date box.
            Press(F.TxtRefNo, Keys.Enter)
            Assert.Equal({"Do You Want Save", "Sales No : 1", "Do You Want Print"}, Box.Messages)
        End Using
        Assert.Equal(17, CInt(Rows("select CusCode from GasSales where RecIssNo=1", TestEnv.TranDb).Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub PrintsTheBillChosenInTheView()
        SavedInvoice()
        Dim F = Screen()
        F.CmbEParty.Text = "RAVI GASES`17"
        F.TxtVDCNo.Text = ""
        F.CmdView.PerformClick()
        ' The old bill file is removed so that the checks read only what this print writes.
        File.Delete(Path.Combine(conset.SKCurDir, "SupSales.txt"))
        Using Box As New Dialogs("No", "No", "No")
            ' The D key on the chosen view row prints its bill. Answering "No" to all three
            ' prompts still writes SupSales.txt.
            Press(F.DataProduct, Keys.D)
            Assert.Equal({"Do You Want Print in Cupe Meter", "Lazer", "Do You Want Print"}, Box.Messages)
        End Using
        Dim Bill = File.ReadAllText(Path.Combine(conset.SKCurDir, "SupSales.txt"))
        Assert.Contains("CASH BILL", Bill)
        Assert.Contains("RAVI GASES", Bill)
        ' The bill line carries DC, date as dd/MM/yyyy, gas, pieces, rate, tax % and line total.
        Assert.Matches("D1 +" & Today.ToString("dd/MM/yyyy") & " +OXYGEN +3.00 +100.00 +18.00 +354.00", Bill)
        Assert.Contains(Space(11) & "CYL-001", Bill)
        ' The bill shows the line total of 354, not the net of 350.
        Assert.Contains("TOTAL : Rs.      354.00", Bill)
    End Sub

    ''' <summary>Exit minimises the screen (no window manager here shows that) and shows MainForm's picture again.</summary>
    <Fact>
    Public Sub ExitLeavesTheScreenOpenAndShowsTheMainPicture()
        Dim F = Screen()
        Assert.True(ShowsMainPicture(Sub() F.CmdExit.PerformClick()))
        Assert.False(F.IsDisposed)
        Assert.True(conset.VFrmBulkInvoice)
    End Sub

    <Fact>
    Public Sub RefusesAnEmptyPartyAndAnInvoiceWithNoItems()
        Dim F = Screen()
        Using Box As New Dialogs()
            F.CmbParty.Text = ""
            ' The first Enter, with no party, gives "Invalid Party Name". The second, with a party
            ' but no items, gives "Invalid Items".
            Press(F.TxtRefNo, Keys.Enter)
            F.CmbParty.Text = "RAVI GASES`17"
            Press(F.TxtRefNo, Keys.Enter)
            Assert.Equal({"Invalid Party Name", "Invalid Items"}, Box.Messages)
        End Using
        Assert.Equal(0, Rows("select * from GasSales", TestEnv.TranDb).Rows.Count)
    End Sub
End Class
