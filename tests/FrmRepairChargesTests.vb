Imports System.IO
Imports RENRIVIK

''' <summary>The REPAIR CHARGES screen's jobs: a new bill, the charge line (added, edited, deleted), saving it
''' with its taxes and totals, the view, printing the bill and exit; then its refusals.</summary>
Public Class FrmRepairChargesTests
    ''' <summary>
    ''' The menu is clicked through this field; Day is today in dd/MMM/yyyy, the form used by the
    ''' RDate inserts and by the printed 'Date  :' line.
    ''' </summary>
    Private ReadOnly Main As MainForm = RENRIVIK.My.MyProject.Forms.MainForm
    Private ReadOnly Day As String = Today.ToString("dd/MMM/yyyy")

    Public Sub New()
        TestEnv.Start()
        ' One branch and counter on node 0001, party 17, project GAS, category GST18 at 18%, and
        ' ParamControl accounts 701 for repair charges and 603 for cash.
        For Each S In {"delete from Branch", "delete from CashCounter", "delete from Customer", "delete from Category", "delete from ParamControl", "delete from Project",
                       "insert into Branch (BranchCode,Branch,Active) values (1,'MAIN','Y')",
                       "insert into CashCounter (CashCounter,CashCountercode,Node_Id,BranchCode,Active) values ('COUNTER1','1','0001',1,'Y')",
                       "insert into Customer (CusCode,CusName,Add1,City,De) values (17,'RAVI GASES','2 MILL ROAD','SALEM','N')",
                       "insert into Project (ProjectCode,ProjectName,Active) values (1,'GAS','Y')",
                       "insert into Category (CategoryCode,Tax,SalesCode,SalTaxCGSTCode,SalTaxSGSTCode,SalTaxIGSTCode) values ('GST18',18,501,503,504,505)",
                       "insert into ParamControl (ParamCode,ParamLong) values ('REPAIRCHARGESCODE',701)",
                       "insert into ParamControl (ParamCode,ParamLong) values ('CASHCODE',603)"}
            Exec(S)
        Next
        ' RepairNo and RefNo start at 0, so the first save gets receipt 1 and leaves both at 1.
        For Each S In {"delete from Collection", "delete from OutStanding", "update BControl set RefNo=0,YearControl='25',Lok='N',RepairNo=0"}
            Exec(S, TestEnv.TranDb)
        Next
    End Sub

    ''' <summary>The screen as the menu opens it, on a new bill.</summary>
    Private Function Screen() As FrmRepairCharges
        Main.MnuRepairCharges.PerformClick()
        Screen = RENRIVIK.My.MyProject.Forms.FrmRepairCharges
        Screen.CmdAdd.PerformClick()
    End Function

    ''' <summary>Party 17's cash bill of 1000 at 18%, entered up to its remarks.</summary>
    Private Function Entered() As FrmRepairCharges
        Dim F = Screen()
        ' The party is typed in the list's 'name`code' form; Enter on the party then takes it.
        F.CmbParty.Text = "RAVI GASES`17"
        Press(F.CmbParty, Keys.Enter)
        F.TxtAmount.Text = "1000"
        Press(F.TxtAmount, Keys.Enter)
        ' Enter on the tax percent gives 1000 at 18% = 180.
        Press(F.TxtTaxPer, Keys.Enter)
        ' Remarks get no Enter here; on this screen Enter on TxtRemarks adds the line and asks to
        ' save.
        F.TxtRemarks.Text = "PUMP REPAIR"
        Return F
    End Function

    ''' <summary>Bill 1 of party 17 as a save leaves it (1000 and 180 tax), and bill 2 of 500.</summary>
    Private Sub SavedBills()
        ' Bill 1 (RR11-251) has four rows: cash 603 issued 1180, repair 701 received 1000, and
        ' CGST 503 and SGST 504 received 90 each; bill 2 (RR12-251) has only its cash and repair
        ' rows of 500.
        For Each V In {"603,'RR11-251','REPC','C',null,1180,'I',1", "701,'RR11-251','CREC','RR',null,1000,'R',1", "503,'RR11-251','CREC','T','CGST',90,'R',1",
                       "504,'RR11-251','CREC','T','SGST',90,'R',1", "603,'RR12-251','REPC','C',null,500,'I',2", "701,'RR12-251','CREC','RR',null,500,'R',2"}
            ' Every row takes RefNo 1, party 17 as TCusCode, today, year '25', GST18, the remarks,
            ' branch 1, counter 1 and node 0001, with De 'N' so the view lists it.
            Exec("insert into Collection (CusCode,BillNo,BType,Flag,TaxID,Amount,RecIss,RecIssNo,RefNo,TCusCode,RDate,YearControl,CategoryCode,Remarks,Branch,CashCounterCode,Node_Id,EntryPoint,De) values (" &
                 V & ",1,17,'" & Day & "','25','GST18','PUMP REPAIR',1,'1','0001','REPAIR CHARGES','N')", TestEnv.TranDb)
        Next
    End Sub

    ''' <summary>ADD (the screen's clear) empties a half-made bill and fills the party, counter, branch and project.</summary>
    <Fact>
    Public Sub NewBillClearsTheEntryAndFillsItsLists()
        Dim F = Entered()
        F.CmdAdd.PerformClick()
        Assert.Equal("", F.CmbParty.Text & F.TxtAmount.Text & F.TxtTax.Text & F.TxtRemarks.Text & F.TxtTotal.Text)
        ' Each text is split at the backtick, its name trimmed and its code read by Val, so
        ' padding does not affect the match.
        Assert.Equal({"RAVI GASES`17", "COUNTER1`1", "MAIN`1", "GAS`1"}, {F.CmbParty.Items(0), F.CboCashCounter.Text, F.CboBranch.Text, F.cboProject.Text}.Select(Function(T) Trim(Split(T, "`")(0)) & "`" & Val(Split(T, "`")(1))).ToArray())
    End Sub

    <Fact>
    Public Sub SavesTheChargeWithItsTaxesAndTotals()
        Dim F = Entered()
        Assert.Equal("180", F.TxtTax.Text)
        ' Yes saves at once, OK closes 'ReceiptNo : 1', and No answers 'Lazer' and the print
        ' question.
        Using Box As New Dialogs("Yes", "OK", "No", "No")
            Press(F.TxtRemarks, Keys.Enter)
            Assert.Equal({"Do You Want Save", "ReceiptNo : 1", "Lazer", "Do You Want Print"}, Box.Messages)
        End Using
        Dim Posted = Rows("select CusCode,BType,Flag,TaxID,Amount,RecIss,BillNo,TCusCode,RefNo,CategoryCode,Remarks from Collection order by RecIss,CusCode", TestEnv.TranDb)
        ' Ordering by RecIss then CusCode puts the issued cash row first; R(3) & "" turns a null
        ' TaxID into empty text, hence the double space.
        Assert.Equal({"603 REPC C  1180.00 I", "503 CREC T CGST 90.00 R", "504 CREC T SGST 90.00 R", "701 CREC RR  1000.00 R"},
                     Posted.Rows.Cast(Of DataRow).Select(Function(R) String.Join(" ", Val(R(0)), R(1), R(2), R(3) & "", Format(R(4), "0.00"), R(5))).ToArray())
        ' All four rows share bill RR11-251, party 17, RefNo 1, the category and the remarks.
        Assert.All(Posted.Rows.Cast(Of DataRow), Sub(R) Assert.Equal("RR11-251 17 1 GST18 PUMP REPAIR", String.Join(" ", R(6), Val(R(7)), Val(R(8)), R(9), R(10))))
        Assert.Equal("1 1 N", String.Join(" ", Rows("select RepairNo,RefNo,Lok from BControl", TestEnv.TranDb).Rows(0).ItemArray.Select(Function(V) If(TypeOf V Is String, V, Val(V)))))
        ' A cash bill leaves nothing in OutStanding.
        Assert.Equal(0, Rows("select * from OutStanding", TestEnv.TranDb).Rows.Count)
    End Sub

    <Fact>
    Public Sub AnUnwritablePrintNoteAfterTheSaveLeavesTheBillSavedOnce()
        WithUnwritablePrintNote(Sub()
            Dim F = Entered()
            Using Box As New Dialogs("Yes")
                ' The Enter fails after the receipt number shows and before 'Lazer'; the checks
                ' below find four rows and counters at 1, so the bill was written once.
                Assert.ThrowsAny(Of Exception)(Sub() Press(F.TxtRemarks, Keys.Enter))
                Assert.Equal("Do You Want Save|ReceiptNo : 1", String.Join("|", Box.Messages))
            End Using
        End Sub)
        Assert.Equal(4, Rows("select * from Collection", TestEnv.TranDb).Rows.Count)
        Assert.Equal("1 1 N", String.Join(" ", Rows("select RepairNo,RefNo,Lok from BControl", TestEnv.TranDb).Rows(0).ItemArray.Select(Function(V) If(TypeOf V Is String, V, Val(V)))))
    End Sub

    ''' <summary>A credit-balance bill stays owing: the charge line is the party's, and OutStanding holds the bill with its tax.</summary>
    <Fact>
    Public Sub CreditBalanceBillIsLeftOutstandingOnTheParty()
        Dim F = Entered()
        ' The collection mode changes before the Enter that saves.
        F.CboColl.Text = "CREDIT BALANCE"
        Using Box As New Dialogs("Yes", "OK", "No", "No")
            Press(F.TxtRemarks, Keys.Enter)
        End Using
        Dim Line = Rows("select CusCode,Flag,Amount from Collection where BType='REPC'", TestEnv.TranDb).Rows.Cast(Of DataRow).Single()
        ' The charge row goes to party 17 with flag CR, not to cash account 603.
        Assert.Equal("17 CR 1180.00", String.Join(" ", Val(Line(0)), Line(1), Format(Line(2), "0.00")))
        Dim Owing = Rows("select CusCode,AgainstCusCode,BType,Amount,RecIss,BillNo from OutStanding", TestEnv.TranDb).Rows.Cast(Of DataRow).Single()
        ' One issue row of 1180 for party 17 against itself, BType CR, under the bill's number.
        Assert.Equal("17 17 CR 1180.00 I RR11-251", String.Join(" ", Val(Owing(0)), Val(Owing(1)), Owing(2), Format(Owing(3), "0.00"), Owing(4), Owing(5)))
    End Sub

    <Fact>
    Public Sub PickingAPartlyPaidBillOffersItsBalanceAsCredit()
        For Each V In {"'I',1000", "'R',300"}
            ' Party 17's bill RR5-251: 1000 issued, 300 received.
            Exec("insert into OutStanding (CusCode,RecIss,Amount,BillNo,RDate,RecIssNo,De) values (17," & V & ",'RR5-251','" & Day & "',5,'N')", TestEnv.TranDb)
        Next
        Dim F = Screen()
        ' Setting SelectedIndex alone fills the grid; no Enter is pressed.
        F.CmbParty.SelectedIndex = F.CmbParty.FindString("RAVI")
        Assert.Equal("1000.00 300.00 -700.00", F.Msf(1, 3) & " " & F.Msf(1, 4) & " " & F.Msf(1, 5))
        F.TxtTotal.Text = "1000.00"
        F.Msf.Row = 1
        Press(F.Msf, Keys.Enter)
        ' With a 1000.00 total, Enter on row 1 offers the 700 left unpaid (1000 - 300) in column
        ' 6.
        Assert.Equal("700.00", F.Msf(1, 6))
    End Sub

    ''' <summary>Enter on the remarks makes the charge line; entered again it replaces it; Delete removes it.</summary>
    <Fact>
    Public Sub ChargeLineIsAddedEditedAndDeleted()
        Dim F = Entered()
        ' Both Enters ask to save; each No then OK keeps the bill unsaved.
        Using Box As New Dialogs("No", "OK", "No", "OK")
            Press(F.TxtRemarks, Keys.Enter)
            ' Columns 0, 1, 2, 3 and 6 give the line number, account 603, amount, flag C and
            ' remarks.
            Assert.Equal({"1 603 1000 C PUMP REPAIR"}, F.LstAdd.Items.Cast(Of ListViewItem).Select(Function(I) String.Join(" ", {0, 1, 2, 3, 6}.Select(Function(C) I.SubItems(C).Text))).ToArray())
            F.TxtAmount.Text = "2000"
            ' Only the tax percent gets Enter after the amount changes, yet the tax follows the
            ' new amount: 2000 at 18% = 360.
            Press(F.TxtTaxPer, Keys.Enter)
            Press(F.TxtRemarks, Keys.Enter)
            Assert.Equal({"Do You Want Save", "No Record Save", "Do You Want Save", "No Record Save"}, Box.Messages)
        End Using
        ' The second Enter replaced the line, so one line of 2000 remains.
        Assert.Equal({"1 2000"}, F.LstAdd.Items.Cast(Of ListViewItem).Select(Function(I) I.Text & " " & I.SubItems(2).Text).ToArray())
        Assert.Equal("2000.00 360", F.TxtTotal.Text & " " & F.TxtTax.Text)
        ' The line list is hidden on the screen; its selection needs the window made.
        Assert.NotEqual(IntPtr.Zero, F.LstAdd.Handle)
        F.LstAdd.Items(0).Selected = True
        Press(F.LstAdd, Keys.Delete)
        Assert.Equal(0, F.LstAdd.Items.Count)
        Assert.Equal("", F.TxtTotal.Text)
        ' No save was accepted, so Collection is empty.
        Assert.Equal(0, Rows("select * from Collection", TestEnv.TranDb).Rows.Count)
    End Sub

    <Fact>
    Public Sub ViewListsTheChargeLinesOfTheBillNumbersAsked()
        SavedBills()
        Dim F = Screen()
        ' An empty bill-number search lists every live bill.
        F.TxtSearchBillNo.Text = ""
        F.CmdView.PerformClick()
        Assert.True(F.FrameView.Visible)
        ' The grid's placeholder new row is skipped.
        Dim Listed = Function() F.DataView.Rows.Cast(Of DataGridViewRow).Where(Function(R) Not R.IsNewRow).Select(Function(R) R.Cells("RecIssNo").Value & " " & R.Cells("CusName").Value & " " & Format(R.Cells("Amount").Value, "0.00")).ToArray()
        ' Bill 1 shows once, at the cash row's 1180; bill 2 shows 500.
        Assert.Equal({"1 RAVI GASES 1180.00", "2 RAVI GASES 500.00"}, Listed())
        F.TxtSearchBillNo.Text = "2"
        Press(F.TxtSearchBillNo, Keys.Enter)
        Assert.Equal({"2 RAVI GASES 500.00"}, Listed())
    End Sub

    <Fact>
    Public Sub PrintsTheBillChosenInTheView()
        SavedBills()
        Dim F = Screen()
        F.TxtSearchBillNo.Text = "1"
        ' Enter on the search box lists bill 1 alone, so D on the grid prints it.
        Press(F.TxtSearchBillNo, Keys.Enter)
        File.Delete(Path.Combine(conset.SKCurDir, "SupSales.txt"))
        Using Box As New Dialogs("No", "No")
            ' Both prompts are answered No; the bill file is still written.
            Press(F.DataView, Keys.D)
            Assert.Equal({"Lazer", "Do You Want Print"}, Box.Messages)
        End Using
        Dim Bill = File.ReadAllText(Path.Combine(conset.SKCurDir, "SupSales.txt"))
        Assert.Contains("REPAIR BILL", Bill)
        Assert.Contains("RAVI GASES", Bill)
        ' Twenty spaces separate the bill number from the date.
        Assert.Contains("Inv.No: 1" & Space(20) & "Date  : " & Day, Bill)
        ' 18% splits into 9% CGST and 9% SGST, 90 each on 1000.
        Assert.Contains("Repair Charges 1000.00 CGST % : 9 AMT 90.00 SGST % : 9 AMT 90.00", Bill)
        Assert.Contains("TOTAL : Rs.     1180.00", Bill)
    End Sub

    ''' <summary>Exit minimises the screen and shows MainForm's picture again.</summary>
    <Fact>
    Public Sub ExitLeavesTheScreenOpenAndShowsTheMainPicture()
        Dim F = Screen()
        Assert.True(ShowsMainPicture(Sub() F.CmdExit.PerformClick()))
        Assert.False(F.IsDisposed)
        ' The screen's flag stays set after exit.
        Assert.True(conset.VFrmRepairCharges)
    End Sub

    <Fact>
    Public Sub RefusesAnEmptyParty()
        Dim F = Entered()
        F.CmbParty.Text = ""
        Using Box As New Dialogs()
            Press(F.TxtRemarks, Keys.Enter)
            Press(F.CmbParty, Keys.Enter)
            ' The two paths word the refusal differently: Enter on the remarks says 'Invalid Party
            ' Name', and Enter on the party says 'Party Name Invalid'.
            Assert.Equal({"Invalid Party Name", "Party Name Invalid"}, Box.Messages)
        End Using
        Assert.Equal(0, Rows("select * from Collection", TestEnv.TranDb).Rows.Count)
    End Sub

    ''' <summary>With no amount there is no charge line, and the discount's save needs one.</summary>
    <Fact>
    Public Sub SavesNothingWithoutAChargeLine()
        Dim F = Entered()
        F.TxtAmount.Text = ""
        ' A discount is set while there is no amount and so no line.
        F.TxtDiscount.Text = "50"
        Using Box As New Dialogs()
            Press(F.TxtRemarks, Keys.Enter)
            Press(F.TxtDiscount, Keys.Enter)
            ' Neither Enter shows a message: the remarks make no line and the discount does not
            ' save.
            Assert.Empty(Box.Messages)
        End Using
        Assert.Equal(0, F.LstAdd.Items.Count)
        Assert.Equal(0, Rows("select * from Collection", TestEnv.TranDb).Rows.Count)
    End Sub
End Class
