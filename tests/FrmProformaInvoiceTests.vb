Imports RENRIVIK

''' <summary>The PROFORMA INVOICE screen's jobs: a new proforma invoice, saving it, the view with its
''' filters, printing through RepBranchIssueReport, close and exit; then an empty party and no items.</summary>
Public Class FrmProformaInvoiceTests
    ''' <summary>
    ''' MainForm's default instance, whose menu opens the screen in every test.
    ''' </summary>
    Private ReadOnly Main As MainForm = RENRIVIK.My.MyProject.Forms.MainForm

    ''' <summary>
    ''' The Code counter at 20 gives a new party code 21. The setup adds one branch with counter 1
    ''' on node 0001, customer 17 with address, cell and GST number, and the cash, discount and
    ''' round-off accounts 603, 602 and 601. BControl's POEnqNo 0 makes the first proforma number 1,
    ''' and the save test shows POEnqNo then holding 1.
    ''' </summary>
    Public Sub New()
        TestEnv.Start()
        For Each S In {"delete from Branch", "delete from CashCounter", "delete from Customer", "delete from Project", "delete from ParamControl",
                       "update Code set CusCode=20",
                       "insert into Branch (BranchCode,Branch,Active) values (1,'MAIN','Y')",
                       "insert into CashCounter (CashCounter,CashCountercode,Node_Id,BranchCode,Active) values ('COUNTER1','1','0001',1,'Y')",
                       "insert into Project (ProjectCode,ProjectName,Active) values (1,'GASES','Y')",
                       "insert into Customer (CusCode,CusName,Add1,City,Cell,GstNos,De) values (17,'RAVI GASES','2 MILL ROAD','SALEM','9000000001','33AAAAA0000A1Z5','N')",
                       "insert into ParamControl (ParamCode,ParamLong) values ('CASHCODE',603)",
                       "insert into ParamControl (ParamCode,ParamLong) values ('DISCOUNTCODE',602)",
                       "insert into ParamControl (ParamCode,ParamLong) values ('ROUNDOFFCODE',601)"}
            Exec(S)
        Next
        Exec("delete from ProformaInvoice", TestEnv.TranDb)
        Exec("update BControl set RefNo=0,POEnqNo=0,YearControl='25',Lok='N'", TestEnv.TranDb)
    End Sub

    ''' <summary>The screen as the menu opens it, on a new proforma invoice.</summary>
    Private Function Screen() As FrmProformaInvoice
        ' CmdAdd after the menu opens the screen starts a new invoice and proposes the next
        ' number.
        Main.MnuProformaInvoice.PerformClick()
        Screen = RENRIVIK.My.MyProject.Forms.FrmProformaInvoice
        Screen.CmdAdd.PerformClick()
    End Function

    ''' <summary>One line typed into the item grid (3 x 100 at 18% tax), then Escape to total it.</summary>
    Private Shared Sub OneItem(ByVal F As FrmProformaInvoice)
        ' Enter in the DC number box opens grid row 1 for the item. 3 x 100 = 300 plus 18% = 54
        ' gives 354 once Escape works it out; the lowercase unit is saved as CUM.
        Press(F.TxtDCNo, Keys.Enter)
        F.Msf(1, 1) = "OXYGEN GAS" : F.Msf(1, 2) = "3" : F.Msf(1, 3) = "cum" : F.Msf(1, 4) = "100" : F.Msf(1, 5) = "18"
        Press(F.Msf, Keys.Escape)
    End Sub

    ''' <summary>Bill 1 of party 17 (cash, 354) and bill 2 of no party (cheque, 100).</summary>
    Private Shared Sub SavedInvoices()
        Dim D As String = Today.ToString("dd/MMM/yyyy")
        ' Bill 1, flag C, party 17: 3 x 100 + 54 tax = 354.
        Exec("insert into ProformaInvoice (CusCode,RDate,BillNo,IntLineSet,Particulars,Pieces,Unit,Rate,TaxPer,Amount,Tax,Total,Flag,PONo,RefNo,RecIssNo,YearControl,TaxType,Node_Id,UpStaff,UpTime,EntryPoint,De) values (17,'" & D & "','PI11-251',1,'OXYGEN GAS',3,'CUM',100,18,300,54,354,'C','RG/1/25',1,1,'25','LOCAL GST','0001',1,'10:05:00','ProformaInvoice','N')", TestEnv.TranDb)
        ' Bill 2, flag Q, party 0 with no customer row, so the view lists it with an empty name.
        Exec("insert into ProformaInvoice (CusCode,RDate,BillNo,IntLineSet,Particulars,Pieces,Unit,Rate,TaxPer,Amount,Tax,Total,Flag,PONo,RefNo,RecIssNo,YearControl,TaxType,Node_Id,UpStaff,UpTime,EntryPoint,De) values (0,'" & D & "','PI12-251',1,'NITROGEN',2,'CUM',50,0,100,0,100,'Q','RG/2/25',2,2,'25','LOCAL GST','0002',1,'11:00:00','ProformaInvoice','N')", TestEnv.TranDb)
    End Sub

    Private Shared Function Listed(ByVal F As FrmProformaInvoice) As String()
        ' The grid's placeholder new row is skipped and totals are formatted to two places; the
        ' total row's empty bill number leaves two spaces.
        Return F.DataView.Rows.Cast(Of DataGridViewRow).Where(Function(R) Not R.IsNewRow).Select(Function(R) R.Cells("CusName").Value.ToString() & " " & R.Cells("BillNo").Value.ToString() & " " & Format(R.Cells("Total").Value, "0.00")).ToArray()
    End Function

    <Fact>
    Public Sub SavesANewInvoiceAndItsNewParty()
        Dim F = Screen()
        ' A fresh screen proposes 1, which is POEnqNo 0 plus one.
        Assert.Equal("1", F.TxtInvoiceNo.Text)
        F.TxtName.Text = "ANU WELDING"
        ' Enter after a name not on file moves into the party's boxes; Enter in the PAN box then
        ' leaves them.
        Press(F.TxtName, Keys.Enter)
        F.TxtAddress1.Text = "4 PARK STREET"
        Press(F.TxtPanNo, Keys.Enter)
        OneItem(F)
        ' 3 x 100 plus 18% tax gives a 354.00 total and 54.00 tax.
        Assert.Equal({"354.00", "54.00"}, {F.TxtTotal.Text, F.TxtTotTax.Text})
        ' Enter in the round-off box settles the whole 354.00 as cash.
        Press(F.TxtRoundOff, Keys.Enter)
        Assert.Equal("354.00", F.TxtCash.Text)
        ' The replies answer the add, number and print prompts in order; the No skips printing.
        Using Box As New Dialogs("Yes", "OK", "No")
            F.CmdSave.PerformClick()
            Assert.Equal({"Do You Want Add Record", "PI No : 1", "Do You Want Print"}, Box.Messages)
        End Using
        Dim Line = Rows("select CusCode,BillNo,PONo,Particulars,Unit,Pieces,Rate,TaxPer,Amount,Tax,Total,Flag,RefNo,RecIssNo,DeliveryDates from ProformaInvoice", TestEnv.TranDb)
        ' Decimals are shown without trailing zeros, so Pieces 3.000 reads 3. The bill is saved
        ' for the new code 21, with the blank delivery date as NILL and RefNo and RecIssNo both 1.
        Assert.Equal("21 PI11-251 RG/1/25 OXYGEN GAS CUM 3 100 18 300 54 354 C 1 1 NILL", String.Join(" ", Line.Rows(0).ItemArray.Select(Function(V) If(TypeOf V Is Decimal, CDec(V).ToString("0.##"), V & ""))))
        ' The new party's name and address are written under code 21, and the Code counter moves
        ' to 21.
        Assert.Equal("ANU WELDING 4 PARK STREET", String.Join(" ", Rows("select CusName,Add1 from Customer where CusCode=21").Rows(0).ItemArray))
        Assert.Equal("21", Format(Rows("select CusCode from Code").Rows(0)(0), "0"))
        ' POEnqNo holds the last proforma number, and the lock is back to N.
        Assert.Equal("1 N", String.Join(" ", Rows("select POEnqNo,Lok from BControl", TestEnv.TranDb).Rows(0).ItemArray))
        Assert.Equal("2", F.TxtInvoiceNo.Text)
    End Sub

    <Fact>
    Public Sub APartyMovedToInTheSearchGridIsTheOneTheBillIsSavedFor()
        Exec("insert into Customer (CusCode,CusName,De) values (18,'RAJA TRADERS','N')")
        Dim F = Screen()
        ' 'RA' lists both RAJA TRADERS and RAVI GASES in cusflx. Moving to row 2 alone, with no
        ' Enter, fills code 17 and its address.
        F.TxtName.Text = "RA"
        F.cusflx.Row = 2
        Assert.Equal("17 2 MILL ROAD", F.TxtCusCode.Text & " " & F.TxtAddress1.Text)
        Press(F.TxtPanNo, Keys.Enter)
        OneItem(F)
        Press(F.TxtRoundOff, Keys.Enter)
        Using Box As New Dialogs("Yes", "OK", "No")
            F.CmdSave.PerformClick()
        End Using
        ' The saved bill carries 17, the party of the row moved to.
        Assert.Equal(17D, CDec(Rows("select CusCode from ProformaInvoice", TestEnv.TranDb).Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub ViewListsTheBillsByItsFilters()
        SavedInvoices()
        Dim F = Screen()
        ' Unfiltered, the view shows bill 1 (354) and bill 2 (100) with no name, totalling 454.
        F.CmdView.PerformClick()
        Assert.Equal({"RAVI GASES 1 354.00", " 2 100.00", "Total  454.00"}, Listed(F))
        ' 'name`code' picks party 17, so bill 2 of party 0 drops out.
        F.CmbParty1.Text = "RAVI GASES`17"
        F.CmdView.PerformClick()
        Assert.Equal({"RAVI GASES 1 354.00", "Total  354.00"}, Listed(F))
        F.CmbParty1.Text = ""
        ' CHEQUE keeps only the flag Q bill, bill 2.
        F.CboVType.Text = "CHEQUE"
        F.CmdView.PerformClick()
        Assert.Equal({" 2 100.00", "Total  100.00"}, Listed(F))
        F.CboVType.Text = ""
        ' Bill number 2 on its own gives the same single bill.
        F.TxtSearchBillNo.Text = "2" : Press(F.TxtSearchBillNo, Keys.Enter)
        F.CmdView.PerformClick()
        Assert.Equal({" 2 100.00", "Total  100.00"}, Listed(F))
    End Sub

    ''' <summary>A bill of the known party 17 (its record rewritten from the screen) saved and printed at the save's question.</summary>
    <Fact>
    Public Sub PrintsTheSavedBillOfAKnownParty()
        Dim F = Screen()
        ' A number typed as the name, followed by Enter, looks the party up by code 17 and shows
        ' its name.
        F.TxtName.Text = "17"
        Press(F.TxtName, Keys.Enter)
        Assert.Equal("RAVI GASES", F.TxtName.Text)
        Press(F.TxtPanNo, Keys.Enter)
        ' The shipment amount of 50 goes on top of the bill: the print shows Total 354, GrandTotal
        ' 404, and words for 404.
        F.TxtShipmentAmt.Text = "50"
        OneItem(F)
        Press(F.TxtRoundOff, Keys.Enter)
        ' The third reply, Yes, prints at the save and opens RepBranchIssueReport.
        Using Box As New Dialogs("Yes", "OK", "Yes")
            F.CmdSave.PerformClick()
        End Using
        ' The known party's record is rewritten from the screen: Add1 stays '2 MILL ROAD' and Edi
        ' is set to Y.
        Assert.Equal("2 MILL ROAD Y", String.Join(" ", Rows("select Add1,Edi from Customer where CusCode=17").Rows(0).ItemArray))
        Dim Rep = RENRIVIK.My.MyProject.Forms.RepBranchIssueReport
        Assert.True(Rep.Visible)
        Assert.Equal("PROFORMA INVOICE", Rep.LblReportName.Text)
        ' The report grid's placeholder row is skipped, leaving the one printed item line.
        Dim Lines = Rep.GridReport.Rows.Cast(Of DataGridViewRow).Where(Function(R) Not R.IsNewRow).ToList()
        Assert.Single(Lines)
        ' Addr1 joins Add1 and City, and Cell joins the phone with the GST number.
        Assert.Equal({"RAVI GASES", "2 MILL ROAD, SALEM", "Phone : 9000000001  Gst No : 33AAAAA0000A1Z5", "OXYGEN GAS", "354", "404", "Rupees Four Hundred Four Only"},
                     {"CusName", "Addr1", "Cell", "SubProName", "Total", "GrandTotal", "AmountWords1"}.Select(Function(C) Lines(0).Cells(C).Value & "").ToArray())
    End Sub

    <Fact>
    Public Sub CloseClosesTheScreenAndClearsItsOpenFlag()
        Dim F = Screen()
        ' Close disposes the form, clears the open flag and shows MainForm's picture again.
        F.CmdClose.PerformClick()
        Assert.True(F.IsDisposed)
        Assert.False(conset.VFrmProformaInvoice)
        Assert.True(Main.Picture1.Visible)
    End Sub

    ''' <summary>Exit minimises the screen and shows MainForm's picture again; the screen stays open.</summary>
    <Fact>
    Public Sub ExitLeavesTheScreenOpenAndShowsTheMainPicture()
        Dim F = Screen()
        Assert.True(ShowsMainPicture(Sub() F.CmdExit.PerformClick()))
        Assert.False(F.IsDisposed)
        Assert.True(conset.VFrmProformaInvoice)
    End Sub

    ''' <summary>An empty party skips the party's boxes; the bill is kept under party 0 and no customer is written.</summary>
    <Fact>
    Public Sub AnEmptyPartySavesTheBillWithoutACustomer()
        Dim F = Screen()
        ' An empty name with Enter jumps past the party's boxes to the shipping name.
        F.TxtName.Text = ""
        Press(F.TxtName, Keys.Enter)
        Assert.Same(F.TxtShipName, F.ActiveControl)
        OneItem(F)
        ' The bill is saved without the round-off step the other save tests use.
        Using New Dialogs("Yes", "OK", "No")
            F.CmdSave.PerformClick()
        End Using
        ' The bill is kept under party 0, only customer 17 remains, and the Code counter stays at
        ' 20.
        Assert.Equal(0D, CDec(Rows("select CusCode from ProformaInvoice", TestEnv.TranDb).Rows(0)(0)))
        Assert.Equal(1, Rows("select * from Customer").Rows.Count)
        Assert.Equal("20", Format(Rows("select CusCode from Code").Rows(0)(0), "0"))
    End Sub

    ''' <summary>A bill with no item of any amount is not saved, and no number is taken.</summary>
    <Fact>
    Public Sub NoItemsSavesNothing()
        Dim F = Screen()
        ' Party 17 is taken, but the item row has no quantity or rate, so the bill has no amount.
        F.TxtName.Text = "17"
        Press(F.TxtName, Keys.Enter)
        Press(F.TxtPanNo, Keys.Enter)
        Press(F.TxtDCNo, Keys.Enter)
        F.Msf(1, 1) = "OXYGEN GAS"
        Using Box As New Dialogs()
            F.CmdSave.PerformClick()
            ' No prompt is shown, and the table and POEnqNo stay untouched.
            Assert.Empty(Box.Messages)
        End Using
        Assert.Equal(0, Rows("select * from ProformaInvoice", TestEnv.TranDb).Rows.Count)
        Assert.Equal(0, Rows("select POEnqNo from BControl", TestEnv.TranDb).Rows(0)(0))
    End Sub

    ''' <summary>F1 in the branch box, with the one branch of this machine's counter, takes that branch and moves on to the party.</summary>
    <Fact>
    Public Sub F1InTheBranchBoxTakesTheOnlyBranch()
        Dim F = Screen()
        F.CboBranch.Focus()
        ' With one branch for this machine's counter, F1 fills 'name`1' and moves the focus to the
        ' party's name.
        Press(F.CboBranch, Keys.F1)
        Assert.EndsWith("`1", F.CboBranch.Text)
        Assert.Same(F.TxtName, F.ActiveControl)
    End Sub

    ''' <summary>A line whose tax rate is cleared loses its tax; one whose quantity is set to 0 loses its amount and is dropped.</summary>
    <Fact>
    Public Sub AChangedLineIsWorkedOutAfresh()
        Dim F = Screen()
        OneItem(F)
        ' With the tax rate cleared, the line keeps 300.00 and loses its 54 tax.
        F.Msf(1, 5) = ""
        Press(F.Msf, Keys.Escape)
        Assert.Equal({"300.00", "0.00"}, {F.TxtTotal.Text, F.TxtTotTax.Text})
        ' Quantity 0 clears the line and Escape drops it, which leaves a 0.00 total and only the
        ' header row.
        F.Msf(1, 2) = "0"
        Press(F.Msf, Keys.Escape)
        Assert.Equal({"0.00", "1"}, {F.TxtTotal.Text, F.Msf.Rows.Count.ToString()})
    End Sub

    ''' <summary>The amount range picks bills by their own totals, and the total row adds up the bills listed.</summary>
    <Fact>
    Public Sub AmountRangeTotalsTheListedBills()
        SavedInvoices()
        Dim F = Screen()
        ' The range 50 to 400 keeps both bills (354 and 100), and the total row adds both to 454.
        F.TxtSearchBillNo.Text = "" : F.TxtFrAmt.Text = "50" : F.TxtToAmt.Text = "400"
        F.CmdView.PerformClick()
        Assert.Equal({"RAVI GASES 1 354.00", " 2 100.00", "Total  454.00"}, Listed(F))
        ' From 200 upward, bill 2's 100 falls out, and the total row adds only the 354 listed.
        F.TxtFrAmt.Text = "200"
        F.CmdView.PerformClick()
        Assert.Equal({"RAVI GASES 1 354.00", "Total  354.00"}, Listed(F))
        F.TxtFrAmt.Text = ""
    End Sub

    ''' <summary>A card refund (a negative amount pasted in) is taken off the card payment, as a bank refund is.</summary>
    <Fact>
    Public Sub ACardRefundIsTakenOffTheCardPayment()
        ' Card charges account 604 is set for this test only.
        Exec("insert into ParamControl (ParamCode,ParamLong) values ('CREDITCARDCHARGESACCODE',604)")
        Dim F = Screen()
        ' A card entry in the 'name`code' form is added straight to the box and selected.
        F.CboCreditCard.Items.Add("VISA`700") : F.CboCreditCard.SelectedIndex = 0
        ' 1000 and then -400 entered in turn leave 600.00 on the card.
        F.TxtCreditCardAmt.Text = "1000" : Press(F.TxtCreditCardAmt, Keys.Enter)
        F.TxtCreditCardAmt.Text = "-400" : Press(F.TxtCreditCardAmt, Keys.Enter)
        Assert.Equal("600.00", F.TxtCreditCard.Text)
    End Sub

    ''' <summary>Round off settles the bill both when worked out in the round-off box and when left by a discount.</summary>
    <Fact>
    Public Sub RoundOffSettlesFromTheRoundOffBoxAndFromADiscount()
        Dim F = Screen()
        Press(F.TxtDCNo, Keys.Enter)
        ' 3 x 100.1 = 300.30, with no tax and no unit.
        F.Msf(1, 1) = "OXYGEN GAS" : F.Msf(1, 2) = "3" : F.Msf(1, 4) = "100.1"
        Press(F.Msf, Keys.Escape)
        Press(F.TxtRoundOff, Keys.Enter)
        Assert.Equal({"300.00", "-0.3"}, {F.TxtCash.Text, F.TxtRoundOff.Text})
        ' Cash 300 goes to 603 and the round-off 0.3 to 601, this file's account codes.
        Assert.Equal({"603 300 C I", "601 0.3 RO I"}, Entries(F))
        ' A discount of 10, then cash equal to the balance, gives 290 to 603 and 10 to 602 and
        ' keeps the round-off entry.
        F.TxtDiscount.Text = "10" : Press(F.TxtDiscount, Keys.Enter)
        F.TxtCash.Text = F.TxtBalance.Text : Press(F.TxtCash, Keys.Enter)
        Assert.Equal({"603 290 C I", "602 10 LS I", "601 0.3 RO I"}, Entries(F))
    End Sub

    Private Shared Function Entries(ByVal F As FrmProformaInvoice) As String()
        ' Same reading as the POInvoice tests: sub-items 1 to 4 of each ListViewItem, joined with
        ' spaces.
        Return F.LstCollection.Items.Cast(Of ListViewItem).Select(Function(I) String.Join(" ", {1, 2, 3, 4}.Select(Function(C) I.SubItems(C).Text))).ToArray()
    End Function
End Class
