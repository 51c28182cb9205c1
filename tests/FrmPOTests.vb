Imports System.IO
Imports RENRIVIK

''' <summary>FrmPO (PO INVOICE) jobs, opened from MainForm's MnuPurchaseOrder.</summary>
Public Class FrmPOTests
    Implements IDisposable
    ''' <summary>
    ''' The screen under test, taken from the application's default form instance once the menu has
    ''' opened it; a test that reopens the screen reassigns it so Dispose closes the one actually
    ''' open.
    ''' </summary>
    Private Frm As FrmPO

    ''' <summary>
    ''' Every test starts from the same data: customer 5 with a full address and customer 6 with a
    ''' name only, the Code counter at 6 so a new party gets 7, one project, one branch with counter
    ''' 3 on node 0001, and the cash, discount and round-off account codes 101, 102 and 103.
    ''' BControl's PurOrderNo 41 makes the screen propose invoice 42, and RefNo 100 makes a save
    ''' write 101.
    ''' </summary>
    Public Sub New()
        TestEnv.Start()
        For Each T In {"Customer", "Branch", "CashCounter", "Project", "ParamControl"}
            Exec("delete from " & T)
        Next
        Exec("delete from POInvoice", TranDb)
        Exec("insert into Customer (CusCode,CusName,DoorNo,Add1,City,Cell) values (5,'RAVI GASES','12','MAIN ROAD','SALEM','98400')")
        Exec("insert into Customer (CusCode,CusName) values (6,'ANU AGENCY')")
        Exec("update Code set CusCode=6")
        Exec("insert into Project (ProjectCode,ProjectName,Active) values (1,'GAS','Y')")
        Exec("insert into Branch (BranchCode,Branch,Active) values (2,'MAIN','Y')")
        Exec("insert into CashCounter (CashCounter,CashCounterCode,Node_Id,BranchCode,Active) values ('C1','3','0001',2,'Y')")
        Exec("insert into ParamControl (ParamCode,ParamLong) values ('CASHCODE',101)")
        Exec("insert into ParamControl (ParamCode,ParamLong) values ('DISCOUNTCODE',102)")
        Exec("insert into ParamControl (ParamCode,ParamLong) values ('ROUNDOFFCODE',103)")
        Exec("update BControl set RefNo=100,YearControl='A',PurOrderNo=41,Lok='N'", TranDb)
        Using Box As New Dialogs()
            RENRIVIK.My.MyProject.Forms.MainForm.MnuPurchaseOrder.PerformClick()
        End Using
        Frm = RENRIVIK.My.MyProject.Forms.FrmPO
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' VFrmPurchaseOrder is the open flag this screen keeps, as the close test shows it
        ' cleared, so only a screen still open is closed and the next test opens a fresh one
        ' through the menu.
        If VFrmPurchaseOrder Then Frm.Close()
    End Sub

    ''' <summary>An item line typed into the grid: a new row from the DC number's Enter, then its cells.</summary>
    Private Sub Item(ByVal Particulars As String, ByVal Qty As String, ByVal Rate As String, ByVal TaxPer As String)
        ' The Enter adds a grid row and leaves Msf.Row on it, so the cells below land on the new
        ' line. Columns are 1 particulars, 2 quantity, 3 unit, 4 rate and 5 tax percent; the tests
        ' read the worked amount, tax and total back from columns 6, 7 and 8.
        Press(Frm.TxtDCNo, Keys.Enter)
        With Frm.Msf
            .Item(.Row, 1) = Particulars : .Item(.Row, 2) = Qty : .Item(.Row, 3) = "NOS" : .Item(.Row, 4) = Rate : .Item(.Row, 5) = TaxPer
        End With
    End Sub

    ''' <summary>A saved PO invoice line, as the screen writes it.</summary>
    Private Sub Line(ByVal CusCode As Integer, ByVal RecIssNo As Integer, ByVal Total As Integer, ByVal Flag As String, Optional ByVal Particulars As String = "VALVE")
        ' Rate is Total / 2 with Pieces 2, so Rate times Pieces gives back Amount and Total: Total
        ' 1250 writes Rate 625. BillNo is 'PO3' & RecIssNo & '-A2' and PONo is 'RG/' & RecIssNo &
        ' '/A', so bill 7 prints as RG/7/A, and RefNo is RecIssNo + 50. Calls with one RecIssNo
        ' make the lines of a single bill.
        Exec("insert into POInvoice (CusCode,RDate,BillNo,IntLineSet,Particulars,Pieces,Unit,Rate,Amount,Tax,Total,Flag,PONo,RefNo,RecIssNo,YearControl,Node_Id,UpStaff,UpTime,De,EntryPoint,RecIss) values (" &
             CusCode & ",'" & Today.ToString("dd/MMM/yyyy") & "','PO3" & RecIssNo & "-A2',1,'" & Particulars & "',2,'NOS'," & Total / 2 & "," & Total & ",0," & Total & ",'" & Flag & "','RG/" & RecIssNo & "/A'," & (RecIssNo + 50) & "," & RecIssNo & ",'A','0001',1,'10:5:0','N','POInvoice','R')", TranDb)
    End Sub

    <Fact>
    Public Sub NewInvoiceClearsTheEntryAndProposesTheNextNumber()
        ' Each field set here must come back cleared after CmdAdd, with the delivery date reset to
        ' NILL.
        Frm.TxtName.Text = "X" : Frm.TxtPONo.Text = "P-9" : Frm.TxtDeliveryDate.Text = "TODAY"
        Item("VALVE", "2", "10", "")
        Frm.CmdAdd.PerformClick()
        ' 42 is PurOrderNo 41 plus one. Name and PO number are joined with no separator, so both
        ' must be empty, and a row count of 1 means only the grid's header row remains.
        Assert.Equal("42||NILL|1", Frm.TxtInvoiceNo.Text & "|" & Frm.TxtName.Text & Frm.TxtPONo.Text & "|" & Frm.TxtDeliveryDate.Text & "|" & Frm.Msf.Rows.Count)
        ' The header row is rebuilt with its captions and the tax type returns to LOCAL GST.
        Assert.Equal("PARTICULARS", Frm.Msf(0, 1))
        Assert.Equal("LOCAL GST", Frm.CboTaxType.Text)
    End Sub

    <Fact>
    Public Sub SavingWritesTheLinesAndTheNewCustomer()
        ' A party name not found in Customer makes the save add a customer from these address
        ' boxes.
        Frm.TxtName.Text = "KUMAR TRADERS" : Frm.TxtDoorNo.Text = "4" : Frm.TxtAddress1.Text = "CAR STREET" : Frm.CboCity.Text = "SALEM"
        Frm.TxtPONo.Text = "P-77" : Frm.TxtTrackNo.Text = "T1"
        Item("CYLINDER VALVE", "10", "250.50", "18")
        Item("REGULATOR", "1", "100", "")
        Assert.Equal("2955.90", Frm.Msf(1, 8))
        ' The replies answer the save's three prompts in order: Yes to adding, OK to the number
        ' notice and No to printing.
        Using Box As New Dialogs("Yes", "OK", "No")
            Frm.CmdSave.PerformClick()
            Assert.Equal("Do You Want Add Record|PO No : 42|Do You Want Print", String.Join("|", Box.Messages))
        End Using
        Dim Cus = Rows("select * from Customer where CusName='KUMAR TRADERS'").Rows.Cast(Of DataRow).Single()
        ' The new customer takes the Code counter 6 plus one, category CUSTOMER and project 1, the
        ' only project set up.
        Assert.Equal("7|4|CAR STREET|SALEM|CUSTOMER|1", CInt(Cus("CusCode")) & "|" & Cus("DoorNo") & "|" & Cus("Add1") & "|" & Cus("City") & "|" & Cus("Category") & "|" & Cus("ProjectCode"))
        ' The counter itself moves to 7, so the next new party does not reuse that code.
        Assert.Equal(7, CInt(Rows("select CusCode from Code").Rows(0)(0)))
        Dim Lines = Rows("select * from POInvoice order by IntLineSet", TranDb).Rows.Cast(Of DataRow).Select(Function(R) String.Join("|", CInt(R("CusCode")), R("BillNo"), R("IntLineSet"), R("Particulars"), CDec(R("Pieces")), CDec(R("Rate")), CDec(R("Amount")), CDec(R("Tax")), CDec(R("Total")), R("Flag"), R("PONo"), R("TrackNo"), CInt(R("RefNo")), R("RecIssNo"), R("YearControl"), R("TaxType"), R("DeliveryDates"), R("EntryPoint"))).ToList()
        ' Both lines share bill PO342-A2, RefNo 101 (BControl's 100 plus one) and RecIssNo 42, and
        ' IntLineSet numbers them 1 and 2. The blank delivery date is saved as NILL, and the flag
        ' C differs from the Q that the view's CHEQUE filter picks.
        Assert.Equal({"7|PO342-A2|1|CYLINDER VALVE|10.000|250.50|2505.00|450.90|2955.90|C|P-77|T1|101|42|A|LOCAL GST|NILL|POInvoice",
                      "7|PO342-A2|2|REGULATOR|1.000|100.00|100.00|0.00|100.00|C|P-77|T1|101|42|A|LOCAL GST|NILL|POInvoice"}, Lines)
        Dim Ctl = Rows("select RefNo,PurOrderNo,Lok from BControl", TranDb).Rows(0)
        ' Both counters move by one, and the lock Lok is back to N once the save ends.
        Assert.Equal("101|42|N", CInt(Ctl(0)) & "|" & Ctl(1) & "|" & Ctl(2))
        ' The print text file holds the saved number even though the print prompt was answered No.
        Assert.Contains("RecIssNo    :42", File.ReadAllText(Path.Combine(SKCurDir, "SupSalPrint.txt")))
        ' After the save, the screen proposes 43 for the next invoice.
        Assert.Equal("43", Frm.TxtInvoiceNo.Text)
    End Sub

    <Fact>
    Public Sub ViewListsTheInvoicesByPartyTypeAndNumber()
        ' Bill 7 is two lines of party 5 (100 + 200) flagged C; bill 8 (party 6, 500) and bill 9
        ' (party 5, 50) are flagged Q.
        Line(5, 7, 100, "C") : Line(5, 7, 200, "C") : Line(6, 8, 500, "Q") : Line(5, 9, 50, "Q")
        ' Reads the view's bound table as 'name bill total'. The last row is the total row, whose
        ' empty bill number leaves two spaces.
        Dim Listed = Function() String.Join(",", CType(Frm.DataView.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(R) R("CusName") & " " & R("BillNo") & " " & CInt(R("Total"))))
        Frm.CmdView.PerformClick()
        Assert.True(Frm.FrameView.Visible)
        ' Unfiltered, bill 7's lines sum to 300 and the total row adds 300 + 500 + 50 = 850.
        Assert.Equal("RAVI GASES 7 300,ANU AGENCY 8 500,RAVI GASES 9 50,Total  850", Listed())
        ' The party box takes 'name`code'. With CHEQUE, only flag Q bills of party 5 remain, which
        ' leaves bill 9 alone.
        Frm.CmbParty1.Text = "RAVI GASES`5" : Frm.CboVType.Text = "CHEQUE"
        Frm.CmdView.PerformClick()
        Assert.Equal("RAVI GASES 9 50,Total  50", Listed())
        ' Bill numbers 8 to 9 and amounts 100 to 1000: bill 9's 50 falls below the range, which
        ' leaves bill 8.
        Frm.CmbParty1.Text = "" : Frm.CboVType.Text = "" : Frm.TxtSearchBillNo.Text = "8" : Frm.TxtSearchBillNoTo.Text = "9" : Frm.TxtFrAmt.Text = "100" : Frm.TxtToAmt.Text = "1000"
        Frm.CmdView.PerformClick()
        Assert.StartsWith("ANU AGENCY 8 500,Total", Listed())
    End Sub

    <Fact>
    Public Sub PrintingAViewedInvoiceFillsThePrintTableTheReportShows()
        ' One bill of 1250 for party 5, whose door number, street, city and cell fill the printed
        ' address and phone.
        Line(5, 7, 1250, "C", "CYLINDER VALVE")
        Frm.CmdView.PerformClick()
        ' The D key on the current view row prints that bill and opens RepBranchIssueReport.
        Frm.DataView.CurrentCell = Frm.DataView.Rows(0).Cells(0)
        Press(Frm.DataView, Keys.D)
        Dim Report = RENRIVIK.My.MyProject.Forms.RepBranchIssueReport
        Assert.True(Report.Visible)
        Assert.Equal("PURCHASE ORDER", Report.LblReportName.Text)
        Dim Printed = CType(Report.GridReport.DataSource, DataTable).Rows.Cast(Of DataRow).Single()
        ' The address joins DoorNo, Add1 and City with commas, and the amount in words spells the
        ' bill total 1250.
        Assert.Equal("RAVI GASES|12, MAIN ROAD, SALEM|Phone : 98400|CYLINDER VALVE|1250|RG/7/A|Rupees One Thousand Two Hundred Fifty Only",
                     String.Join("|", Printed("CusName"), Printed("Addr1"), Printed("Cell"), Printed("SubProName"), CDec(Printed("Total")), Printed("PONo"), Printed("AmountWords1")))
        Report.Close()
    End Sub

    <Fact>
    Public Sub CloseClosesTheScreenSoTheMenuOpensItAgain()
        ' After Close, neither the open flag nor the form's visibility may remain set.
        Frm.CmdClose.PerformClick()
        Assert.False(VFrmPurchaseOrder Or Frm.Visible)
        Using Box As New Dialogs()
            RENRIVIK.My.MyProject.Forms.MainForm.MnuPurchaseOrder.PerformClick()
        End Using
        ' The menu builds a new instance, so the field is reassigned for Dispose; the screen
        ' proposes 42 again because nothing was saved.
        Frm = RENRIVIK.My.MyProject.Forms.FrmPO
        Assert.True(Frm.Visible And VFrmPurchaseOrder)
        Assert.Equal("42", Frm.TxtInvoiceNo.Text)
    End Sub

    <Fact>
    Public Sub ExitKeepsTheScreenLoadedWithItsEntry()
        ' The typed name must survive Exit and the return through the menu.
        Frm.TxtName.Text = "KUMAR"
        Frm.CmdExit.PerformClick()
        ' Minimized is not read back under Xvfb (no window manager); the screen stays loaded.
        Assert.True(VFrmPurchaseOrder AndAlso Not Frm.IsDisposed AndAlso RENRIVIK.My.MyProject.Forms.MainForm.Picture1.Visible)
        RENRIVIK.My.MyProject.Forms.MainForm.MnuPurchaseOrder.PerformClick()
        ' The same instance comes back: the menu shows the loaded screen instead of building a new
        ' one.
        Assert.Same(Frm, RENRIVIK.My.MyProject.Forms.FrmPO)
        Assert.Equal("KUMAR", Frm.TxtName.Text)
    End Sub

    <Fact>
    Public Sub AnEmptyPartySavesTheLinesWithoutACustomer()
        ' No party name is given, so the save must not create a customer.
        Item("VALVE", "2", "10", "")
        Using Box As New Dialogs("Yes", "OK", "No")
            Frm.CmdSave.PerformClick()
        End Using
        ' The line is saved under CusCode 0, the customers stay the two set up, and the Code
        ' counter stays at 6.
        Assert.Equal(0, CInt(Rows("select CusCode from POInvoice", TranDb).Rows.Cast(Of DataRow).Single()(0)))
        Assert.Equal(2, Rows("select * from Customer").Rows.Count)
        Assert.Equal(6, CInt(Rows("select CusCode from Code").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub NoItemsSavesNothing()
        Frm.TxtName.Text = "KUMAR TRADERS"
        ' The grid row gets particulars but no quantity or rate, so the bill has no amount.
        Press(Frm.TxtDCNo, Keys.Enter)
        Frm.Msf(1, 1) = "VALVE"
        Using Box As New Dialogs()
            Frm.CmdSave.PerformClick()
            ' Nothing is saved, so no prompt at all is shown.
            Assert.Empty(Box.Messages)
        End Using
        Assert.Equal(0, Rows("select * from POInvoice", TranDb).Rows.Count)
        ' Neither RefNo 100 nor PurOrderNo 41 moves, so no number is used up.
        Assert.Equal("100|41", String.Join("|", Rows("select RefNo,PurOrderNo from BControl", TranDb).Rows(0).ItemArray.Select(Function(V) CInt(V))))
    End Sub
    <Fact>
    Public Sub F1OnTheBranchTakesTheOnlyBranchAndListsSeveral()
        ' With the box emptied, F1 fills it as 'name`code' from the one active branch of this
        ' node's counter, here code 2.
        Frm.CboBranch.Text = ""
        Press(Frm.CboBranch, Keys.F1)
        Assert.EndsWith("`2", Frm.CboBranch.Text)
        ' A second branch, with a counter on the same node 0001, makes F1 list both branches
        ' instead.
        Exec("insert into Branch (BranchCode,Branch,Active) values (4,'NORTH','Y')")
        Exec("insert into CashCounter (CashCounter,CashCounterCode,Node_Id,BranchCode,Active) values ('C2','5','0001',4,'Y')")
        Press(Frm.CboBranch, Keys.F1)
        Assert.Equal(2, Frm.CboBranch.Items.Count)
    End Sub

    <Fact>
    Public Sub EnterOnAnAdvanceRowAddsItToTheAdvance()
        Exec("delete from Outstanding", TranDb)
        ' An advance row for party 5 (flag AD, amount 250) is what the advance grid will offer.
        Exec("insert into Outstanding (CusCode,RDate,BillNo,Flag,Amount,RecIssNo,RecIss) values (5,'" & Today.ToString("dd/MMM/yyyy") & "','AD1','AD',250,1,'R')", TranDb)
        Frm.TxtCusCode.Text = "5"
        ' OnDoubleClick is protected, so reflection invokes it to raise the advance box's
        ' DoubleClick; that fills MsfAdvance for the code in TxtCusCode.
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Frm.TxtAdvance, {EventArgs.Empty})
        Frm.MsfAdvance.Row = 1
        ' Enter on grid row 1, the first row under the header, moves its 250 into the advance box.
        Press(Frm.MsfAdvance, Keys.Enter)
        Assert.Equal("250", Frm.TxtAdvance.Text)
    End Sub

    <Fact>
    Public Sub AnAmountRangeTotalsOnlyTheBillsListed()
        ' Only bill 8 (500) lies in the 100 to 1000 range; bill 9 (50) does not.
        Line(6, 8, 500, "Q") : Line(5, 9, 50, "Q")
        Frm.TxtFrAmt.Text = "100" : Frm.TxtToAmt.Text = "1000"
        Frm.CmdView.PerformClick()
        ' The total row must add only the bills listed: 500, not 550.
        Assert.Equal("ANU AGENCY 8 500,Total  500", String.Join(",", CType(Frm.DataView.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(R) R("CusName") & " " & R("BillNo") & " " & CInt(R("Total")))))
    End Sub

    <Fact>
    Public Sub ClearingTheTaxPercentClearsTheTax()
        Item("VALVE", "10", "250.50", "18")
        ' Clearing column 5 works the line out again: tax 0.00, and the total falls back to the
        ' amount, 10 x 250.50 = 2505.00.
        Frm.Msf(1, 5) = ""
        Assert.Equal("0.00|2505.00", Frm.Msf(1, 7) & "|" & Frm.Msf(1, 8))
    End Sub

    <Fact>
    Public Sub AZeroQuantityClearsTheLineAmountAndItsTotal()
        ' 3 x 150 = 450 plus 5% tax of 22.50 gives 472.50.
        Item("VALVE", "3", "150", "5")
        Item("REGULATOR", "1", "100", "")
        Assert.Equal("472.50", Frm.Msf(1, 8))
        ' Msf.Row is put on the first item line so that the quantity edit applies to it.
        Frm.Msf.Row = 1
        ' A zero quantity clears that line's amount, tax and total.
        Frm.Msf(1, 2) = "0"
        Assert.Equal("0.00|0.00|0.00", Frm.Msf(1, 6) & "|" & Frm.Msf(1, 7) & "|" & Frm.Msf(1, 8))
        ' Escape totals the grid and drops the zero line: only the 100.00 regulator remains, and
        ' Rows.Count less the header row is 1.
        Press(Frm.Msf, Keys.Escape)
        Assert.Equal("100.00|1", Frm.TxtTotal.Text & "|" & (Frm.Msf.Rows.Count - 1))
    End Sub

    <Fact>
    Public Sub EscapeInAnAddressBoxKeepsThePickedCustomer()
        ' 'RAVI' lists the matching customers in cusflx; Enter on row 1 picks RAVI GASES, code 5,
        ' and fills the party's boxes.
        Frm.TxtName.Text = "RAVI"
        Frm.cusflx.Row = 1
        Press(Frm.cusflx, Keys.Enter)
        ' Escape in an address box must not drop the customer just picked.
        Press(Frm.TxtAddress1, Keys.Escape)
        Item("VALVE", "2", "10", "")
        Using Box As New Dialogs("Yes", "OK", "No")
            Frm.CmdSave.PerformClick()
        End Using
        ' The bill is saved for code 5, and the Customer table still holds only the two set up.
        Assert.Equal(5, CInt(Rows("select CusCode from POInvoice", TranDb).Rows.Cast(Of DataRow).Single()(0)))
        Assert.Equal(2, Rows("select * from Customer").Rows.Count)
    End Sub

    ''' <summary>Round off settles the bill both when worked out in the round-off box and when left by a discount.</summary>
    <Fact>
    Public Sub RoundOffSettlesFromTheRoundOffBoxAndFromADiscount()
        ' 3 x 100.1 = 300.30 with no tax; Escape totals it.
        Item("VALVE", "3", "100.1", "")
        Press(Frm.Msf, Keys.Escape)
        ' Enter in the round-off box settles the bill as 300.00 in cash and records -0.3.
        Press(Frm.TxtRoundOff, Keys.Enter)
        Assert.Equal({"300.00", "-0.3"}, {Frm.TxtCash.Text, Frm.TxtRoundOff.Text})
        ' Each entry reads account, amount and two tags: cash 300 to account 101 and round-off 0.3
        ' to 103, the codes set in ParamControl.
        Assert.Equal({"101 300 C I", "103 0.3 RO I"}, Entries())
        ' A discount of 10, then a cash amount equal to the balance, splits the 300 into 290 cash
        ' and 10 discount to account 102, and the round-off entry stays.
        Frm.TxtDiscount.Text = "10" : Press(Frm.TxtDiscount, Keys.Enter)
        Frm.TxtCash.Text = Frm.TxtBalance.Text : Press(Frm.TxtCash, Keys.Enter)
        Assert.Equal({"101 290 C I", "102 10 LS I", "103 0.3 RO I"}, Entries())
    End Sub

    Private Function Entries() As String()
        ' Joins sub-items 1 to 4 of each ListViewItem with spaces; sub-item 0 is not read.
        Return Frm.LstCollection.Items.Cast(Of ListViewItem).Select(Function(I) String.Join(" ", {1, 2, 3, 4}.Select(Function(C) I.SubItems(C).Text))).ToArray()
    End Function
End Class
