Imports System.IO
Imports RENRIVIK

''' <summary>FrmGas1Invoice, the INVOICES screen (MainForm's MnuInvoicess): a new invoice, saving one with its
''' taxes and totals, the view with its filters, the bill printed, the export, the import and exit; then
''' the refusals of an empty party and of an invoice with no items.</summary>
Public Class FrmGas1InvoiceTests
    ''' <summary>
    ''' MainForm is held so the tests can use its menu and its list.
    ''' </summary>
    Private ReadOnly Main As MainForm = RENRIVIK.My.MyProject.Forms.MainForm
    Private F As FrmGas1Invoice

    ' Party 101 RAJ GASES, whose DC 7 of today holds two oxygen cylinders, at 250 each and 18% GST.
    Public Sub New()
        ' Both databases are emptied of the tables this screen reads or writes before the fixture
        ' is seeded.
        TestEnv.Start()
        For Each T In {"Branch", "CashCounter", "Customer", "TagType", "Category", "ParamControl", "CylinderRateMaster", "Product", "SubProduct"}
            Exec("delete from " & T)
        Next
        For Each T In {"AcHeadMaster", "GasDC", "GasSales", "Collection", "OutStanding", "BranchBControl"}
            Exec("delete from " & T, TranDb)
        Next
        Exec("insert into Branch (BranchCode,Branch,Active) values (1,'MAIN','Y')")
        Exec("insert into CashCounter (CashCounter,CashCounterCode,Node_Id,BranchCode,Active) values ('C1','1','0001',1,'Y')")
        Exec("insert into Customer (CusCode,CusName,Add1,City) values (101,'RAJ GASES','1 MAIN ROAD','SALEM'),(102,'RAVI STEELS','','')")
        ' The tag type links to category GASES, whose 18% tax and account codes (501 sales, 503
        ' CGST, 504 SGST) the save posts to.
        Exec("insert into TagType (Type,Active,TagTypeCode,HSNCodeG,CategoryG) values ('OXYGEN','Y',1,'28044090','GASES')")
        Exec("insert into Category (CategoryCode,Tax,SalesCode,SalTaxCode,SalTaxCGSTCode,SalTaxSGSTCode,SalTaxIGSTCode) values ('GASES',18,501,502,503,504,505)")
        ' Round-off, discount and cash go to accounts 601, 602 and 603, which the ledger
        ' assertions look for.
        Exec("insert into ParamControl (ParamCode,ParamLong) values ('ROUNDOFFCODE',601),('DiscountCode',602),('CASHCODE',603)")
        Exec("insert into CylinderRateMaster (CusCode,TagType,ProCode,FrDate,Rate,Active) values (101,1,2,'01/Jan/2000',250,'Y')")
        Exec("insert into Product (ProCode,ProName) values (2,'D TYPE')")
        Exec("insert into SubProduct (SubCode,SubProName,TagType,ProCode) values (11,'SL11',1,2),(12,'SL12',1,2)")
        Exec("insert into AcHeadMaster (CusCode) values (101)", TranDb)
        ' RefNo 0 and SalesNos 0 make the first sale number 1 on both the main counter and the
        ' branch counter.
        Exec("update BControl set RefNo=0,YearControl='25',Lok=''", TranDb)
        Exec("insert into BranchBControl (BranchCodes,SalesNos) values (1,0)", TranDb)
        ' Both rows share DC 7 and differ only in SubCode, 11 and 12, so the DC carries two
        ' cylinders. RefNo 5 and RecIssNo 7 are the DC's own numbers.
        Exec("insert into GasDC (CusCode,RDate,DCNo,BillNo,GasName,TypeName,SubCode,ProCode,TagType,RefNo,RecIssNo,YearControl,Branch) values " &
             "(101,'" & Day(0) & "','7','DC7','OXYGEN','D TYPE',11,2,1,5,7,'25',1),(101,'" & Day(0) & "','7','DC7','OXYGEN','D TYPE',12,2,1,5,7,'25',1)", TranDb)
        Main.MnuInvoicess.PerformClick()
        F = RENRIVIK.My.MyProject.Forms.FrmGas1Invoice
        ' Every test starts from a fresh entry.
        F.CmdAdd.PerformClick()
    End Sub

    Private Shared Function Day(ByVal Offset As Integer) As String
        ' Offset is in days, so Day(-1) is yesterday, in the dd/MMM/yyyy form the other inserts
        ' use.
        Return Format(Today.AddDays(Offset), "dd/MMM/yyyy")
    End Function

    ' A one-line invoice of a party, bill RECISSNO, OFFSET days from today.
    Private Shared Sub Invoice(ByVal CusCode As Integer, ByVal RecIssNo As Integer, ByVal Offset As Integer, ByVal Total As Integer, Optional ByVal EntryPoint As String = "INVOICE1 ENTRY")
        ' The bill number is S1 followed by RecIssNo, and RefNo is RecIssNo plus 10, so invoice 1
        ' is bill S11 with RefNo 11. Amount and Total both take Total, with no tax.
        Exec("insert into GasSales (CusCode,RDate,DCNo,DcDate,GasName,TypeName,ProCode,TagType,Pieces,Rate,Amount,TaxPer,Tax,Total,BillNo,RefNo,RecIssNo,YearControl,Branch,EntryPoint,RecIss,De) values (" &
             CusCode & ",'" & Day(Offset) & "','7','" & Day(Offset) & "','OXYGEN','D TYPE',2,1,2,250," & Total & ",0,0," & Total & ",'S1" & RecIssNo & "'," & RecIssNo + 10 & "," & RecIssNo & ",'25',1,'" & EntryPoint & "','I','N')", TranDb)
    End Sub

    ' The rows of a query, values separated by spaces and rows by |, numbers without trailing zeros.
    Private Shared Function Text(ByVal Sql As String, Optional ByVal Db As String = MainDb) As String
        ' Decimals print with at most two places, so 10.40 reads 10.4 and 500.00 reads 500; nulls
        ' join as empty text.
        Return String.Join("|", Rows(Sql, Db).Rows.Cast(Of DataRow).Select(Function(R) String.Join(" ", R.ItemArray.Select(Function(V) If(TypeOf V Is Decimal, CDec(V).ToString("0.##"), V & "")))))
    End Function

    <Fact>
    Public Sub NewInvoiceClearsTheEntryAndSetsItsColumns()
        F.TxtRemarks.Text = "OLD" : F.TxtDiscount.Text = "5" : F.TxtTotal.Text = "99"
        ' The grid is grown to three rows so that Add has something to clear.
        F.Msf.Rows.Count = 3
        F.CmdAdd.PerformClick()
        Assert.Equal("", F.TxtRemarks.Text & F.TxtDiscount.Text & F.TxtTotal.Text)
        Assert.Equal(1, F.Msf.Rows.Count)
        ' Add rebuilds the grid with 22 columns, column 1 headed DC_No, and restores the defaults
        ' checked next.
        Assert.Equal(22, F.Msf.Cols.Count)
        Assert.Equal("DC_No", F.Msf(0, 1))
        Assert.Equal("LOCAL GST", F.CboTaxType.Text)
        Assert.StartsWith("MAIN ", F.CboBranch.Text)
        Assert.True(F.ChkAutoBill.Checked)
    End Sub

    <Fact>
    Public Sub SaveWritesTheInvoiceWithItsTaxesAndTotals()
        ' Yes saves, OK closes the sale number message, and No declines printing.
        Using Box As New Dialogs("Yes", "OK", "No")
            Press(F.CmbParty, Keys.F1)
            Assert.StartsWith("RAJ GASES`101", F.CmbParty.Text)
            Press(F.CmbParty, Keys.Enter)
            ' Enter on the DC number opens the search grid of the party's DCs.
            Press(F.TxtDcNo, Keys.Enter)
            Assert.True(F.DataSearch.Visible)
            F.DataSearch.CurrentCell = F.DataSearch(0, 0)
            ' Space marks the first DC and Enter loads its two cylinders: 2 × 250 = 500, plus 18%
            ' GST of 90, gives 590.00.
            Press(F.DataSearch, Keys.Space)
            Press(F.DataSearch, Keys.Enter)
            Assert.Equal("590.00", F.TxtTotal.Text)
            F.TxtDiscount.Text = "10.40"
            ' With a 10.40 discount, 590 - 10.40 = 579.60, so a round-off of 0.40 brings the total
            ' to 580.00.
            Press(F.TxtDiscount, Keys.Enter)
            Assert.Equal("0.40", F.TxtRndOff.Text)
            Press(F.TxtRndOff, Keys.Enter)
            Assert.Equal("580.00", F.TxtTotal.Text)
            Press(F.TxtTotal, Keys.Enter)
            Assert.Equal({"Do You Want Save", "Sales No : 1", "Do You Want Print"}, Box.Messages)
        End Using
        ' The sale row keeps pieces 2, rate 250, amount 500, tax 90 at 18% and total 590 before
        ' discount, with the discount and round-off stored separately.
        Assert.Equal("101 2 250 500 18 90 590 10.4 0.4 S111-251 1 1 LOCAL GST GASES 28044090",
                     Text("select CusCode,Pieces,Rate,Amount,TaxPer,Tax,Total,Discount,RoundOff,BillNo,RefNo,RecIssNo,TaxType,CategoryCode,HSNCode from GasSales", TranDb))
        ' The ledger splits the sale: 500 to sales 501, 45 each to CGST 503 and SGST 504 (half of
        ' 90), 0.4 to round-off 601, 10.4 to discount 602, and the 580 received to cash 603.
        Assert.Equal("501 S  500|503 T CGST 45|504 T SGST 45|601 RO  0.4|602 LS  10.4|603 C  580", Text("select CusCode,Flag,TaxID,Amount from Collection order by CusCode", TranDb))
        ' Both cylinder rows of DC 7 are marked as adjusted against the new bill.
        Assert.Equal("Y S111-251 1|Y S111-251 1", Text("select Adjt,AdjtBillNo,AdjtRecIssNo from GasDC", TranDb))
        ' Both cylinders get a last bill date.
        Assert.Equal("2", Text("select count(*) from SubProduct where LBillDate is not null"))
        ' RefNo and the branch's SalesNos each move from 0 to 1, and both Lok columns end at N.
        Assert.Equal("1 N|1 N", Text("select RefNo,Lok from BControl", TranDb) & "|" & Text("select SalesNos,Lok from BranchBControl", TranDb))
    End Sub

    ' BControl's year control a letter, as the bill numbers and the ledger lines hold it as text: the ledger is written.
    <Fact>
    Public Sub SaveWritesTheLedgerUnderALetterYearControl()
        Exec("update BControl set YearControl='A'", TranDb)
        Using Box As New Dialogs("Yes", "OK", "No")
            Press(F.CmbParty, Keys.F1)
            Press(F.CmbParty, Keys.Enter)
            Press(F.TxtDcNo, Keys.Enter)
            F.DataSearch.CurrentCell = F.DataSearch(0, 0)
            Press(F.DataSearch, Keys.Space)
            Press(F.DataSearch, Keys.Enter)
            Press(F.TxtTotal, Keys.Enter)
            Assert.Equal({"Do You Want Save", "Sales No : 1", "Do You Want Print"}, Box.Messages)
        End Using
        ' Without a discount, the cash line is the full 590, and every ledger line carries the
        ' year control A.
        Assert.Equal("501 S A 500|503 T A 45|504 T A 45|603 C A 590", Text("select CusCode,Flag,YearControl,Amount from Collection order by CusCode", TranDb))
    End Sub

    <Fact>
    Public Sub ViewListsThePartysInvoicesOfThePeriodWithATotal()
        ' Invoices 1 and 2 fall in the view's period. Invoice 3 is five days back, invoice 4
        ' belongs to another party, and invoice 5 has another entry point, so only two should be
        ' listed.
        Invoice(101, 1, 0, 590)
        Invoice(101, 2, -1, 295)
        Invoice(101, 3, -5, 1000)
        Invoice(102, 4, 0, 118)
        Invoice(101, 5, 0, 118, "BULK INVOICE1 ENTRY")
        F.CmdView.PerformClick()
        F.CmbEParty.Text = "RAJ GASES`101"
        F.DtpFrDate.Value = Today.AddDays(-1)
        F.DtpToDate.Value = Today
        ' Enter on the DC filter box runs the view.
        Press(F.TxtVDCNo, Keys.Enter)
        Assert.True(F.FrameView.Visible)
        Assert.Equal(4, F.MsfView.Rows.Count)
        ' The older bill S12 comes before S11, and the TOTAL row has no bill number.
        Assert.Equal({"S12", "S11", Nothing}, {F.MsfView(1, "BillNo"), F.MsfView(2, "BillNo"), F.MsfView(3, "BillNo")})
        Assert.Equal("TOTAL", F.MsfView(3, "CusName"))
        ' 590 + 295 = 885.
        Assert.Equal(885D, CDec(F.MsfView(3, "Total")))
        ' No invoice has DC 8, so the filtered view falls from 4 rows to 2.
        F.TxtVDCNo.Text = "8"
        Press(F.TxtVDCNo, Keys.Enter)
        Assert.Equal(2, F.MsfView.Rows.Count)
    End Sub

    ' Two bills with a discount and a round-off each: the TOTAL row is the sum of the bills'.
    <Fact>
    Public Sub ViewTotalAddsEveryBillsDiscountAndRoundOff()
        Invoice(101, 1, 0, 590)
        Invoice(101, 2, 0, 118)
        ' The discount becomes 5 for bill 1 and 10 for bill 2, and each round-off is 0.4.
        Exec("update GasSales set Discount=RecIssNo*5,RoundOff=0.4", TranDb)
        F.CmdView.PerformClick()
        ' 590 - 5 + 0.4 = 585.4 and 118 - 10 + 0.4 = 108.4; the TOTAL row adds them to 693.8.
        Assert.Equal({585.4D, 108.4D, 693.8D}, {CDec(F.MsfView(1, "Total")), CDec(F.MsfView(2, "Total")), CDec(F.MsfView(3, "Total"))})
    End Sub

    ' T with 2.25% on a 500.00 line: the tax keeps two decimals, as the R key's does.
    <Fact>
    Public Sub TaxPercentageOnALineKeepsTwoDecimals()
        F.Msf.Rows.Count = 2
        F.Msf.Row = 1
        ' Column 9 holds the line amount, and column 11 receives the tax.
        F.Msf(1, 9) = "500.00"
        Using New InputAnswer("2.25")
            ' T asks for the percentage, answered with 2.25: 500.00 × 2.25% = 11.25, and the total
            ' becomes 511.25.
            Press(F.Msf, Keys.T)
        End Using
        Assert.Equal({"11.25", "511.25"}, {F.Msf(1, 11) & "", F.TxtTotal.Text})
    End Sub

    <Fact>
    Public Sub DeleteOnAnEmptyGridRemovesNothing()
        Using Box As New Dialogs("Yes")
            ' The confirmation still appears and is answered Yes, but with only the header row
            ' there is nothing to remove.
            Press(F.Msf, Keys.Delete)
            Assert.Equal({"Confirm Delete"}, Box.Messages)
        End Using
        Assert.Equal(1, F.Msf.Rows.Count)
    End Sub

    <Fact>
    Public Sub PrintWritesTheBillOfTheViewedInvoice()
        Invoice(101, 1, 0, 590)
        ' The DC rows are tied to bill S11 with RefNo 11, RecIssNo 1 and year 25, the values
        ' Invoice gives bill 1, so the print can list their serials.
        Exec("update GasDC set Adjt='Y',AdjtBillNo='S11',AdjtBranch=1,AdjtRefNo=11,AdjtDate='" & Day(0) & "',AdjtRecIssNo=1,AdjtYearControl='25'", TranDb)
        F.CmdView.PerformClick()
        F.MsfView.Row = 1
        Using Box As New Dialogs("No", "No", "No")
            ' D prints the selected bill. The three No answers decline the cubic-metre print, the
            ' laser print and the final print, yet the text bill is still written.
            Press(F.MsfView, Keys.D)
            Assert.Equal({"Do You Want Print in Cupe Meter", "Lazer", "Do You Want Print"}, Box.Messages)
        End Using
        Dim Bill As String = File.ReadAllText(Path.Combine(conset.SKCurDir, "SupSales.txt"))
        Assert.Contains("RAJ GASES", Bill)
        Assert.Contains("Inv.No: 1 ", Bill)
        ' The item line uses fixed widths: DC number and date take 11 each, the description 35,
        ' then pieces, rate and tax 8 each, and the total 15.
        Assert.Contains(LSet("7", 11) & LSet(Format(Today, "dd/MM/yyyy"), 11) & LSet("D TYPE-OXYGEN", 35) & RSet("2.00", 8) & RSet("250.00", 8) & RSet("0.00", 8) & RSet("590.00", 15), Bill)
        ' The serials of the two cylinders print below the item, indented 11 spaces.
        Assert.Contains(Space(11) & "SL11,SL12", Bill)
        Assert.Contains("TOTAL : Rs." & RSet("590.00", 12), Bill)
    End Sub

    ' The text bill is headed CASH BILL with no credit (CR) ledger line, CREDIT BILL with one.
    <Fact>
    Public Sub PrintHeadsTheBillCashOrCredit()
        Invoice(101, 1, 0, 590)
        F.CmdView.PerformClick()
        F.MsfView.Row = 1
        ' The first pass prints with no credit line. The insert then adds a CR line for the same
        ' bill (RefNo 11, RecIssNo 1, year 25), so the second pass finds it.
        For Each Head In {"CASH BILL", "CREDIT BILL"}
            Using Box As New Dialogs("No", "No", "No")
                Press(F.MsfView, Keys.D)
            End Using
            Assert.Contains(Head, File.ReadAllText(Path.Combine(conset.SKCurDir, "SupSales.txt")))
            Exec("insert into Collection (CusCode,Flag,Amount,RefNo,RecIssNo,YearControl,RDate) values (101,'CR',590,11,1,'25','" & Day(0) & "')", TranDb)
        Next
    End Sub

    <Fact>
    Public Sub ExportSavesTheViewAndOpensItInExcel()
        Invoice(101, 1, 0, 590)
        F.CmdView.PerformClick()
        ' FileAnswer gives this path to the save dialog that F4 opens.
        Dim Sheet As String = Path.Combine(conset.SKCurDir, "view.xls")
        Using New FileAnswer(Sheet)
            Press(F.MsfView, Keys.F4)
        End Using
        Dim Lines As String() = File.ReadAllLines(Sheet)
        ' The sheet holds the header, the single invoice and the TOTAL row, tab separated.
        Assert.Equal(3, Lines.Length)
        Assert.StartsWith("CusName" & vbTab & "RecDate", Lines(0))
        Assert.StartsWith("RAJ GASES" & vbTab, Lines(1))
        Assert.StartsWith("TOTAL" & vbTab, Lines(2))
        Dim Excel As Form = Application.OpenForms.Cast(Of Form).Single(Function(W) W.Text = "view.xls")
        ' The opened sheet window is closed so it does not remain for later tests.
        Excel.Close()
    End Sub

    <Fact>
    Public Sub ImportReplacesTheTablesWithThePairedServersRows()
        Invoice(101, 1, 0, 590)
        ' The paired server ZENNETO, seen by the stand-in as its databases ZENNETO.X: a copy of these.
        Dim Data As String = Path.Combine(conset.SKCurDir, "data")
        ' Both database files, with their write-ahead logs where present, are copied under a
        ' prefixed name, so the import source holds only invoice 1.
        For Each Name In {MainDb, TranDb}
            For Each Ext In {".db", ".db-wal"}
                If File.Exists(Path.Combine(Data, Name.ToLower() & Ext)) Then File.Copy(Path.Combine(Data, Name.ToLower() & Ext), Path.Combine(Data, "zenneto." & Name.ToLower() & Ext), True)
            Next
        Next
        ' Invoice 2 exists only locally, and the import should remove it.
        Invoice(101, 2, 0, 295)
        Dim Server As String = conset.server
        ' The server name is switched while the import runs and put back in Finally, so a failure
        ' does not leave it changed for other tests.
        conset.server = "ADMINPC"
        Try
            Using Box As New Dialogs("IMPORT-PASSWORD", "OK", "Yes")
                F.CmdImport.PerformClick()
                ' The first three prompts are the password, the backup reminder and the
                ' confirmation; the last message is expected to be Finished.
                Assert.Equal({"Enter Password", "Kindly BackUp Server and Client Side DataBase", "Are You Confirm Import"}, Box.Messages.Take(3))
                Assert.Equal("Finished", Box.Messages.Last())
            End Using
        Finally
            conset.server = Server
        End Try
        ' Only the copied bill S11 remains, so GasSales was replaced rather than merged.
        Assert.Equal("101 S11", Text("select CusCode,BillNo from GasSales", TranDb))
        Assert.Equal("101 RAJ GASES|102 RAVI STEELS", Text("select CusCode,CusName from Customer order by CusCode"))
    End Sub

    <Fact>
    Public Sub ExitKeepsTheScreenOpenAndShowsTheMainWindowsList()
        ' The main list is cleared first, so the row found afterwards must come from the exit.
        Main.DataProduct.DataSource = Nothing
        F.CmdExit.PerformClick()
        Assert.Contains(Main.DataProduct.Rows.Cast(Of DataGridViewRow), Function(R) R.Cells("Name").Value & "" = Main.MnuInvoicess.Text)
        Assert.True(F.Visible And conset.VFrmGas1Invoice)
    End Sub

    <Fact>
    Public Sub AnEmptyPartyAndAnInvoiceWithNoItemsAreRefused()
        F.CmbParty.Text = ""
        Using Box As New Dialogs()
            Press(F.TxtDcNo, Keys.Enter)
            ' Enter on the DC box with no party gives Invalid Party, and saving gives Invalid
            ' Party Name.
            Press(F.TxtTotal, Keys.Enter)
            F.CmbParty.Text = "RAJ GASES`101"
            ' With a valid party but no lines, the save is refused as Invalid Items.
            Press(F.TxtTotal, Keys.Enter)
            Assert.Equal({"Invalid Party", "Invalid Party Name", "Invalid Items"}, Box.Messages)
        End Using
        Assert.Empty(Rows("select * from GasSales", TranDb).Rows)
        ' RefNo is still 0 and Lok is empty, joined by a space, so no number was drawn.
        Assert.Equal("0 ", Text("select RefNo,Lok from BControl", TranDb))
    End Sub
End Class
