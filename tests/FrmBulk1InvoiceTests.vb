Imports RENRIVIK

''' <summary>FrmBulk1Invoice's jobs: a new bulk invoice from the party's DCs, saving it with its taxes and totals, the view and its filters, printing, exit.</summary>
Public Class FrmBulk1InvoiceTests
    Implements IDisposable

    Dim PartyList As Object
    ''' <summary>
    ''' YearControl is the last four characters of TranDb, written into BControl and every GasDC and
    ''' GasSales row the tests add. Day is today as dd/MMM/yyyy text, the form every RDate here is
    ''' stored in.
    ''' </summary>
    ReadOnly YearControl As String = Right(TranDb, 4), Day As String = Format(Today, "dd/MMM/yyyy")

    ''' <summary>A counter and branch on this node, a hospital party with a rate for its oxygen, the GASES accounts, and one DC of 3 waiting.</summary>
    Public Sub New()
        ' xUnit builds a new instance for each Fact, so this constructor re-seeds the data before
        ' every test. Each delete comes before its insert so repeated runs don't duplicate keys.
        TestEnv.Start()
        ' These statements go to the default database, the ones below to TranDb. Customer 101's
        ' HOSPITAL category is what the HSN assertion checks against, since TagType carries
        ' 28044090. GASES supplies the 18% tax and the accounts 201, 203 and 204 seen in
        ' Collection. ParamControl supplies 301, 302 and 303. The rate starts ten days back, so it
        ' is active today.
        For Each Q In {"delete from CashCounter where Node_Id='0001'", "insert into CashCounter (CashCounter,CashCountercode,BranchCode,Active,Node_Id) values ('COUNTER1','A',1,'Y','0001')",
                       "delete from Branch where BranchCode=1", "insert into Branch (BranchCode,Branch,Active) values (1,'MAIN','Y')",
                       "delete from Customer where CusCode in (101,102)", "insert into Customer (CusCode,CusName,City,Category) values (101,'RAVI HOSPITAL','SALEM','HOSPITAL')",
                       "insert into Customer (CusCode,CusName,City) values (102,'KANI WORKS','ERODE')",
                       "delete from TagType where TagTypeCode=1", "insert into TagType (Type,Active,TagTypeCode,HSNCodeG,CategoryG) values ('OXYGEN','Y',1,'28044090','GASES')",
                       "delete from Product where ProCode=1", "insert into Product (ProCode,ProName) values (1,'D TYPE')",
                       "delete from Category where CategoryCode='GASES'", "insert into Category (CategoryCode,Tax,SalesCode,SalTaxCode,SalTaxCGSTCode,SalTaxSGSTCode,SalTaxIGSTCode) values ('GASES',18,201,202,203,204,205)",
                       "delete from ParamControl", "insert into ParamControl (ParamCode,ParamLong) values ('ROUNDOFFCODE',301)",
                       "insert into ParamControl (ParamCode,ParamLong) values ('DiscountCode',302)", "insert into ParamControl (ParamCode,ParamLong) values ('CASHCODE',303)",
                       "delete from CylinderRateMaster", "insert into CylinderRateMaster (ProCode,TagType,CusCode,Rate,Active,FrDate) values (1,1,101,250,'Y','" & Format(Today.AddDays(-10), "dd/MMM/yyyy") & "')"}
            Exec(Q)
        Next
        ' SalesNos starts at 0, so the first saved bill is Sales No 1 and the counter ends at 1.
        ' The one GasDC row (DC D7, weight 3, RecIssNo 7) is the DC every test bills.
        For Each Q In {"update BControl set YearControl='" & YearControl & "',Lok='N',RefNo=0", "delete from BranchBControl", "insert into BranchBControl (BranchCodes,SalesNos) values (1,0)",
                       "delete from AcHeadMaster", "insert into AcHeadMaster (CusCode) values (101)",
                       "delete from GasDC", "delete from GasSales", "delete from Collection", "delete from OutStanding",
                       "insert into GasDC (CusCode,RDate,DCNo,BillNo,GasName,TypeName,ProCode,TagType,Weight,RefNo,RecIssNo,YearControl,Branch) values (101,'" & Day & "','D7','DC7','OXYGEN','D TYPE',1,1,3,5,7,'" & YearControl & "',1)"}
            Exec(Q, TranDb)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the default instance makes the next access through My.Forms build a new one, so
        ' each test opens a fresh screen.
        RENRIVIK.My.MyProject.Forms.FrmBulk1Invoice.Close()
    End Sub

    ''' <summary>Opens the screen as the BULK INVOICES menu does.</summary>
    Private Function Open() As FrmBulk1Invoice
        ' The screen is opened through the menu item's own click handler rather than shown
        ' directly, so whatever that handler sets up also runs.
        RENRIVIK.My.MyProject.Forms.MainForm.MnuBulkInvoices.PerformClick()
        Return RENRIVIK.My.MyProject.Forms.FrmBulk1Invoice
    End Function

    ''' <summary>Picks the party (F1, Enter), loads its DCs (Enter on the DC number), ticks the first (Space) and adds it (Enter).</summary>
    Private Sub AddThePartysDC(ByVal F As FrmBulk1Invoice)
        Press(F.CmbParty, Keys.F1)
        ' The list's reader stays reachable here, as it does in a run the garbage collector has not swept.
        PartyList = RENRIVIK.My.MyProject.Forms.MainForm.RSS
        Press(F.CmbParty, Keys.Enter)
        Press(F.TxtDcNo, Keys.Enter)
        ' The first row has to be current before Space, or the tick lands on no row.
        F.DataSearch.CurrentCell = F.DataSearch(0, 0)
        Press(F.DataSearch, Keys.Space)
        Press(F.DataSearch, Keys.Enter)
    End Sub

    ''' <summary>Adds the DC, takes 5.50 off (Enter on the discount and round-off) and saves (Enter on the despatch date).</summary>
    Private Sub SaveABill(ByVal F As FrmBulk1Invoice)
        AddThePartysDC(F)
        F.TxtDiscount.Text = "5.50"
        Press(F.TxtDiscount, Keys.Enter)
        Press(F.TxtRndOff, Keys.Enter)
        Press(F.TxtDespatchDate, Keys.Enter)
    End Sub

    <Fact>
    Public Sub NewInvoiceSavesTheLinesTaxesAndTotals()
        ' The Dialogs answers are taken in order: Yes to the save question, OK to the sales-number
        ' message, No to printing. Box.Messages collects each text shown.
        Using Box As New Dialogs("Yes", "OK", "No")
            Dim F = Open()
            AddThePartysDC(F)
            ' 3 at the party's rate 250, 18% tax.
            Assert.Equal("750.00|135.00|885.00", F.TxtTotAmount.Text & "|" & F.TxtTotTax.Text & "|" & F.TxtTotal.Text)
            F.TxtDiscount.Text = "5.50"
            Press(F.TxtDiscount, Keys.Enter)
            Press(F.TxtRndOff, Keys.Enter)
            ' 885.00 less the 5.50 discount is 879.50. The Enter on the round-off box rounds this
            ' to 880.00 and puts the 0.50 difference in TxtRndOff.
            Assert.Equal("0.50|880.00", F.TxtRndOff.Text & "|" & F.TxtTotal.Text)
            Press(F.TxtDespatchDate, Keys.Enter)
            Assert.Equal("Do You Want Save|Sales No : 1|Do You Want Print", String.Join("|", Box.Messages))
            ' The screen is ready for the next bill.
            Assert.Equal(1, F.Msf.Rows.Count)
        End Using
        ' The expected bill number ends in the sales number 1 from the message above. The
        ' GasSales, Collection and GasDC rows must all carry this same number.
        Dim Bill = "S1A1-" & YearControl & "1"
        ' The hospital's oxygen goes out under HSN 28044010.
        Assert.Equal("101.00|D7|3.000|250.00|750.00|18.00|135.00|885.00|5.50|0.50|28044010|" & Bill,
                     String.Join("|", Rows("select CusCode,DCNo,Pieces,Rate,Amount,TaxPer,Tax,Total,Discount,RoundOff,HSNCode,BillNo from GasSales where RecIssNo=1", TranDb).Rows(0).ItemArray))
        ' Sales, CGST and SGST halves, round-off, discount, and the cash the party pays.
        Assert.Equal("201 S  750.00|203 T CGST 67.50|204 T SGST 67.50|301 RO  0.50|302 LS  5.50|303 C  880.00",
                     String.Join("|", Rows("select CusCode,Flag,TaxID,Amount from Collection where BillNo='" & Bill & "' order by CusCode", TranDb).Rows.Cast(Of DataRow).
                         Select(Function(R) CInt(R(0)) & " " & R(1) & " " & R(2).ToString() & " " & CDec(R(3)).ToString("0.00"))))
        ' The DC is billed, and the branch's next bill number taken.
        Assert.Equal("Y|" & Bill, String.Join("|", Rows("select Adjt,AdjtBillNo from GasDC", TranDb).Rows(0).ItemArray))
        ' SalesNos moved from the seeded 0 to 1 with this one save.
        Assert.Equal(1, Rows("select SalesNos from BranchBControl", TranDb).Rows(0)(0))
    End Sub

    ''' <summary>The bills listed, each as party and total.</summary>
    Private Function Listed(ByVal F As FrmBulk1Invoice) As String
        ' The grid's new-row placeholder is skipped. Appending "" turns a null name into an empty
        ' string before Trim.
        Return String.Join("|", F.DataProduct.Rows.Cast(Of DataGridViewRow).Where(Function(R) Not R.IsNewRow).Select(Function(R) Trim(R.Cells("CusName").Value & "") & " " & Format(R.Cells("Total").Value, "0.00")))
    End Function

    <Fact>
    Public Sub ViewListsTheBillsOfThePeriodByPartyAndDC()
        ' Each tuple holds CusCode, DCNo, Total, Discount, RoundOff and RecIssNo. Both RAVI
        ' HOSPITAL rows share RecIssNo 1, and the expected 780.50 is 500 + 300 − 20 + 0.50. So the
        ' discount and round-off count once for that pair, not once per row.
        For Each Bill In {"101,'D7',500,20,0.5,1", "101,'D8',300,20,0.5,1", "102,'D9',100,0,0,2"}
            Exec("insert into GasSales (CusCode,DCNo,Total,Discount,RoundOff,RecIssNo,RefNo,YearControl,Branch,BillNo,RDate,EntryPoint) values (" & Bill & ",1,'" & YearControl & "',1,'B','" & Day & "','BULK1 INVOICE ENTRY')", TranDb)
        Next
        Using Box As New Dialogs()
            Dim F = Open()
            F.DtpFrDate.Value = Today : F.DtpToDate.Value = Today
            F.CmdView.PerformClick()
            Assert.Equal("KANI WORKS 100.00|RAVI HOSPITAL 780.50|TOTAL 880.50", Listed(F))
            ' With only party 102 selected, its one bill (100 − 0 + 0) is listed, and the TOTAL
            ' row equals it.
            F.CmbEParty.Text = "KANI WORKS`102"
            F.CmdView.PerformClick()
            Assert.Equal("KANI WORKS 100.00|TOTAL 100.00", Listed(F))
            F.CmbEParty.Text = ""
            ' With the party filter cleared and DC D8 chosen, the expected 280.50 is 300 − 20 +
            ' 0.50.
            F.TxtVDCNo.Text = "D8"
            F.CmdView.PerformClick()
            Assert.Equal("RAVI HOSPITAL 280.50|TOTAL 280.50", Listed(F))
        End Using
    End Sub

    <Fact>
    Public Sub ViewTotalsTheBillsEachLessItsDiscountAndTheTotalRowIsNotDeleted()
        For Each Bill In {"101,'D7',500,20,0.5,1", "102,'D9',300,10,0.25,2"}
            Exec("insert into GasSales (CusCode,DCNo,Total,Discount,RoundOff,RecIssNo,RefNo,YearControl,Branch,BillNo,RDate,EntryPoint) values (" & Bill & ",1,'" & YearControl & "',1,'B','" & Day & "','BULK1 INVOICE ENTRY')", TranDb)
        Next
        Using Box As New Dialogs("No")
            Dim F = Open()
            F.DtpFrDate.Value = Today : F.DtpToDate.Value = Today
            F.CmdView.PerformClick()
            ' KANI WORKS is 300 − 10 + 0.25 = 290.25 and RAVI HOSPITAL is 500 − 20 + 0.50 =
            ' 480.50, so TOTAL is 770.75.
            Assert.Equal("KANI WORKS 290.25|RAVI HOSPITAL 480.50|TOTAL 770.75", Listed(F))
            ' The DataGridView indexer takes column then row, so this selects row 2, the TOTAL
            ' row. Delete there must raise no question, which leaves the queued No unused.
            F.DataProduct.CurrentCell = F.DataProduct(0, 2)
            Press(F.DataProduct, Keys.Delete)
            Assert.Empty(Box.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub PrintWritesTheBillAfterSaving()
        ' After the save and the sales-number OK, the answers are Yes to print, No to the
        ' cubic-meter print, No at "Lazer" and No at the second print question, matching the
        ' message order asserted next.
        Using Box As New Dialogs("Yes", "OK", "Yes", "No", "No", "No")
            SaveABill(Open())
            Assert.Equal("Do You Want Save|Sales No : 1|Do You Want Print|Do You Want Print in Cupe Meter|Lazer|Do You Want Print", String.Join("|", Box.Messages))
        End Using
        ' The bill text is written as SupSales.txt in SKCurDir.
        Dim Bill = IO.File.ReadAllText(IO.Path.Combine(RENRIVIK.conset.SKCurDir, "SupSales.txt"))
        Assert.Contains("RAVI HOSPITAL", Bill)
        Assert.Contains("Inv.No: 1 ", Bill)
        ' The DC line is fixed-width: DC number, today's date, product-gas name, 3.00 pieces, rate
        ' 250.00, tax 18% and 885.00.
        Assert.Contains("D7         " & Format(Today, "dd/MM/yyyy") & " D TYPE-OXYGEN                          3.00  250.00   18.00         885.00", Bill)
        ' The printed total is 885.00, the amount before the 5.50 discount and 0.50 round-off.
        Assert.Contains("TOTAL : Rs.      885.00", Bill)
    End Sub

    ''' <summary>The text bill is headed CASH BILL with no credit (CR) ledger line, CREDIT BILL with one (reprinted from the view).</summary>
    <Fact>
    Public Sub PrintHeadsTheBillCashOrCredit()
        ' The form is opened outside both Using blocks so the same instance serves the save and
        ' the later reprint.
        Dim F = Open()
        Using Box As New Dialogs("Yes", "OK", "Yes", "No", "No", "No")
            SaveABill(F)
        End Using
        Assert.Contains("CASH BILL", IO.File.ReadAllText(IO.Path.Combine(RENRIVIK.conset.SKCurDir, "SupSales.txt")))
        ' Relabelling the bill's C ledger line as CR is what turns the reprinted heading to CREDIT
        ' BILL.
        Exec("update Collection set Flag='CR' where Flag='C'", TranDb)
        Using Box As New Dialogs("No", "No", "No")
            F.DtpFrDate.Value = Today : F.DtpToDate.Value = Today
            F.CmdView.PerformClick()
            F.DataProduct.CurrentCell = F.DataProduct(0, 0)
            Press(F.DataProduct, Keys.D)
        End Using
        Assert.Contains("CREDIT BILL", IO.File.ReadAllText(IO.Path.Combine(RENRIVIK.conset.SKCurDir, "SupSales.txt")))
    End Sub

    ''' <summary>Exit minimizes the screen, which stays open (Xvfb has no window manager to show the minimized state).</summary>
    <Fact>
    Public Sub ExitLeavesTheScreenOpenBehindTheMainWindow()
        Using Box As New Dialogs()
            Dim F = Open()
            ' Picture1 is hidden while this screen is up. Exit shows it again but leaves the form
            ' visible and VFrmBulk1Invoice still set.
            Assert.False(RENRIVIK.My.MyProject.Forms.MainForm.Picture1.Visible)
            F.CmdExit.PerformClick()
            Assert.True(RENRIVIK.My.MyProject.Forms.MainForm.Picture1.Visible)
            Assert.True(F.Visible AndAlso RENRIVIK.conset.VFrmBulk1Invoice)
        End Using
    End Sub

    <Fact>
    Public Sub AnEmptyPartyIsRefused()
        Using Box As New Dialogs()
            Dim F = Open()
            ' Enter with no party picked must not open the DC list.
            Press(F.CmbParty, Keys.Enter)
            Press(F.TxtDcNo, Keys.Enter)
            Assert.False(F.DataSearch.Visible)
            ' Lines already taken, the party cleared: the save stops before writing.
            AddThePartysDC(F)
            F.CmbParty.Text = ""
            Press(F.TxtDespatchDate, Keys.Enter)
            ' All three refusals are collected across the block. The last comes from the save
            ' attempt with lines present but the party cleared, and GasSales stays empty
            ' afterwards.
            Assert.Equal("Party Name Invalid|Invalid Party|Invalid Party Name", String.Join("|", Box.Messages))
        End Using
        Assert.Equal(0, Rows("select * from GasSales", TranDb).Rows.Count)
    End Sub

    <Fact>
    Public Sub AnInvoiceWithNoItemsIsNotSaved()
        Using Box As New Dialogs()
            Dim F = Open()
            ' F1 alone adds no DC, so the Enters on despatch date and RefNo meet an empty bill.
            ' Neither GasSales nor Collection gets a row.
            Press(F.CmbParty, Keys.F1)
            Press(F.TxtDespatchDate, Keys.Enter)
            Press(F.TxtRefNo, Keys.Enter)
            Assert.Equal("Invalid Amount|Invalid Items", String.Join("|", Box.Messages))
        End Using
        Assert.Equal(0, Rows("select * from GasSales", TranDb).Rows.Count)
        Assert.Equal(0, Rows("select * from Collection", TranDb).Rows.Count)
    End Sub
End Class
