Imports System.IO
Imports RENRIVIK

''' <summary>FrmSparesSales (SPARES SALES) jobs, opened from MainForm's MnuSparesSales.</summary>
Public Class FrmSparesSalesTests
    Implements IDisposable
    ''' <summary>
    ''' This is the screen under test; the exit test reopens it and stores the new instance here so
    ''' Dispose closes that one.
    ''' </summary>
    Private Frm As FrmSparesSales

    Public Sub New()
        TestEnv.Start()
        For Each T In {"Customer", "CashCounter", "Branch", "Project", "Category", "ParamControl"}
            Exec("delete from " & T)
        Next
        ' RefNo 100 and OtherIssueNo 7 are non-zero so the tests can see a save count on from
        ' them, to RefNo 101 and receipt 8.
        Exec("delete from Collection; delete from OutStanding; update BControl set RefNo=100,YearControl='25',Lok='N',OtherIssueNo=7", TranDb)
        Exec("insert into Customer (CusCode,CusName,DoorNo,Add1,City,Phone) values (5,'RAVI GASES','12','MAIN ROAD','SALEM','2345')")
        Exec("insert into Branch (BranchCode,Branch,Active) values (2,'MAIN','Y')")
        Exec("insert into CashCounter (CashCounter,CashCounterCode,Node_Id,BranchCode,Active) values ('C1','3','0001',2,'Y')")
        Exec("insert into Project (ProjectCode,ProjectName,Active) values (1,'GAS','Y')")
        ' GST18 is 18%; the save posts its CGST and SGST to accounts 41 and 42.
        Exec("insert into Category (CategoryCode,Tax,SalesCode,SalTaxCGSTCode,SalTaxSGSTCode,SalTaxIGSTCode) values ('GST18',18,40,41,42,43)")
        ' Account 30 takes the spares sale and account 1 the cash, as the saved rows show.
        Exec("insert into ParamControl (ParamCode,ParamLong) values ('SPARESSALESCODE',30)")
        Exec("insert into ParamControl (ParamCode,ParamLong) values ('CASHCODE',1)")
        Using Box As New Dialogs()
            RENRIVIK.My.MyProject.Forms.MainForm.MnuSparesSales.PerformClick()
        End Using
        Frm = RENRIVIK.My.MyProject.Forms.FrmSparesSales
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The flag is false once the screen closes, so a screen a test already closed is not
        ' closed again.
        If VFrmSparesSales Then Frm.Close()
    End Sub

    ''' <summary>A new bill for RAVI GASES with an item line of AMOUNT at 18% tax, entered up to the last remarks' Enter (which saves).</summary>
    Private Function Entry(ByVal Amount As String, ParamArray Answers As String()) As String
        Frm.CmdAdd.PerformClick()
        ' The party is picked by the prefix RAVI in the list's own 'name`code' text.
        Frm.CmbParty.Text = Frm.CmbParty.Items(Frm.CmbParty.FindString("RAVI"))
        Press(Frm.CmbParty, Keys.Enter)
        ' The answers go on to Item's Dialogs scope, and the prompts come back joined by '|'.
        Return Item(Amount, Answers)
    End Function

    ''' <summary>The item line's amount, its tax (Enter on the amount, then on the tax percent) and the last remarks' Enter.</summary>
    Private Function Item(ByVal Amount As String, ParamArray Answers As String()) As String
        ' Enter on the amount, then on the tax percent, works out the tax at 18%: 500 gives 90,
        ' and 800 gives 144.
        Frm.TxtAmount.Text = Amount : Press(Frm.TxtAmount, Keys.Enter)
        Press(Frm.TxtTaxPer, Keys.Enter)
        Frm.TxtRemarks.Text = "VALVE"
        Using Box As New Dialogs(Answers)
            ' Enter on TxtRemarks2 adds or replaces the line and asks to save unless a check
            ' refuses it first; with amount 0 no prompt appears at all.
            Press(Frm.TxtRemarks2, Keys.Enter)
            Return String.Join("|", Box.Messages)
        End Using
    End Function

    ''' <summary>The Collection rows of a saved spares bill, as the screen writes them.</summary>
    Private Sub Sale(ByVal RecIssNo As Integer, ByVal Amount As Integer)
        ' Each call writes the four rows a save makes: cash account 1 issued amount × 1.18, sales
        ' 30 received the amount, and CGST 41 and SGST 42 each amount × 0.09; Sale(9, 200) gives
        ' 236, 200, 18 and 18.
        For Each R In {"1," & Amount * 1.18 & ",'C','I','SPAR',''", "30," & Amount & ",'SPR','R','CREC',''", "41," & Amount * 0.09 & ",'T','R','CREC','CGST'", "42," & Amount * 0.09 & ",'T','R','CREC','SGST'"}
            ' The bill number is 'SP3', the receipt number and '-252', matching the saved bill
            ' SP38-252; RefNo is the receipt plus 50, and De 'N' keeps the rows in the view.
            Exec("insert into Collection (CusCode,Amount,Flag,RecIss,BType,TaxID,TCusCode,RDate,BillNo,RefNo,RecIssNo,YearControl,CategoryCode,Remarks,Node_Id,CashCounterCode,Branch,EntryPoint,De) values (" &
                 R & ",5,'" & Today.ToString("dd/MMM/yyyy") & "','SP3" & RecIssNo & "-252'," & (RecIssNo + 50) & "," & RecIssNo & ",'25','GST18','VALVE','0001','3',2,'SPARES SALES','N')", TranDb)
        Next
    End Sub

    Private Function Saved() As String()
        ' Rows are ordered by CusCode and joined by '|'; a null TaxID joins as an empty field, and
        ' CInt and CDec fix how the numbers print.
        Return Rows("select * from Collection order by CusCode", TranDb).Rows.Cast(Of DataRow).Select(Function(R) String.Join("|", CInt(R("CusCode")), R("BType"), R("Flag"), R("TaxID"), CDec(R("Amount")), R("RecIss"), CInt(R("TCusCode")), R("BillNo"), CInt(R("RefNo")), R("RecIssNo"), R("YearControl"), R("CategoryCode"), R("Remarks"))).ToArray()
    End Function

    <Fact>
    Public Sub NewBillClearsTheEntryAndLoadsTheParties()
        Frm.TxtAmount.Text = "50" : Frm.TxtRemarks.Text = "X" : Frm.TxtTotal.Text = "50"
        Frm.CmdAdd.PerformClick()
        Assert.Equal("", Frm.TxtAmount.Text & Frm.TxtRemarks.Text & Frm.TxtTotal.Text)
        ' An item reads 'name`code'; the name is trimmed and the code is read by Val.
        Dim Party() As String = Frm.CmbParty.Items(0).Split("`"c)
        Assert.Equal("RAVI GASES|5", Trim(Party(0)) & "|" & Val(Party(1)))
        Assert.Equal("Nos|PartyCode|Amount|Flag|R/I|Name|Remarks|ChequeNo|ChequeDate", String.Join("|", Frm.LstAdd.Columns.Cast(Of ColumnHeader).Select(Function(C) C.Text)))
        ' Counter code 3 and branch code 2 come from the rows set up for node 0001.
        Assert.EndsWith("`3", Frm.CboCashCounter.Text)
        Assert.EndsWith("`2", Frm.CboBranch.Text)
    End Sub

    <Fact>
    Public Sub SavingASpareSaleWritesTheCashSalesAndTaxLinesAndPrintsTheBill()
        ' Receipt 8 is OtherIssueNo 7 plus one.
        Assert.Equal("Do You Want Save|ReceiptNo : 8|Lazer|Do You Want Print", Entry("1000", "Yes", "OK", "No", "No"))
        ' Choosing the party fills LstName with its address lines.
        Assert.Contains("MAIN ROAD", Frm.LstName.Items.Cast(Of ListViewItem).Select(Function(I) I.Text))
        ' Account 1 holds 1000 + 90 + 90 = 1180; all four rows share bill SP38-252, RefNo 101 and
        ' receipt 8.
        Assert.Equal({"1|SPAR|C||1180.00|I|5|SP38-252|101|8|25|GST18|VALVE", "30|CREC|SPR||1000.00|R|5|SP38-252|101|8|25|GST18|VALVE",
                      "41|CREC|T|CGST|90.00|R|5|SP38-252|101|8|25|GST18|VALVE", "42|CREC|T|SGST|90.00|R|5|SP38-252|101|8|25|GST18|VALVE"}, Saved())
        Dim Ctl = Rows("select RefNo,OtherIssueNo,Lok from BControl", TranDb).Rows(0)
        Assert.Equal("101|8|N", CInt(Ctl(0)) & "|" & Ctl(1) & "|" & Ctl(2))
        ' The bill file is written even though printing was answered No.
        Dim Bill = File.ReadAllText(Path.Combine(SKCurDir, "SupSales.txt"))
        For Each Part In {"SPARES BILL", "RAVI GASES", "12 MAIN ROAD", "Inv.No: 8", "SPARES SALES 1000.00 CGST % : 9 AMT 90.00 SGST % : 9 AMT 90.00", "TOTAL : Rs.     1180.00"}
            Assert.Contains(Part, Bill)
        Next
        ' A save clears the item list for the next bill.
        Assert.Equal(0, Frm.LstAdd.Items.Count)
    End Sub

    ''' <summary>MainForm's YEAR SELECTION with the year starting in April of FromYear, then Ok.</summary>
    Private Shared Sub SelectYear(ByVal FromYear As Integer)
        RENRIVIK.My.MyProject.Forms.MainForm.MnuYearSelect.PerformClick()
        With RENRIVIK.My.MyProject.Forms.frmSKSUNMAIN
            ' The year runs from 1 April of FromYear to 31 March of the next year.
            .DtpFrDate.Value = New Date(FromYear, 4, 1) : .DtpToDate.Value = New Date(FromYear + 1, 3, 31)
            .CmdYearOk.PerformClick()
        End With
    End Sub

    <Fact>
    Public Sub BillsAreSavedToAndViewedFromTheSelectedYearsDatabase()
        ' The last-year database starts at OtherIssueNo 3 and year '24', so a save there takes
        ' receipt 4.
        Exec("delete from Collection; update BControl set RefNo=0,YearControl='24',Lok='N',OtherIssueNo=3", LastYearDb)
        Dim Listed = Function() String.Join(",", CType(Frm.DataView.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(R) R("RecIssno") & " " & CDec(R("Amount"))))
        ' Receipt 8 goes to the current year first.
        Entry("1000", "Yes", "OK", "No", "No")
        Try
            SelectYear(YearFrom - 1)
            Assert.Contains("FROM DATE  :01/Apr/" & (YearFrom - 1), File.ReadAllText(Path.Combine(SKCurDir, "YEAR.TXT")))
            Using New Dialogs("Yes")
                RENRIVIK.My.MyProject.Forms.MainForm.MnuClear.PerformClick()
            End Using
            ' Receipt 4 rather than 9 shows the save went to the last-year database: 3 + 1.
            Assert.Equal("ReceiptNo : 4", Entry("200", "Yes", "OK", "No", "No").Split("|"c)(1))
            Frm.CmdView.PerformClick()
            ' 200 × 1.18 = 236, and the current year's bill 8 is not listed.
            Assert.Equal("4 236.00", Listed())
        Finally
            ' The current year is restored even when a check fails, so the rest runs against the
            ' current database.
            SelectYear(YearFrom)
        End Try
        Frm.CmdView.PerformClick()
        ' Back in the current year, the view lists bill 8 alone.
        Assert.Equal("8 1180.00", Listed())
        ' The last-year bill number carries 4 and '24' where this year's SP38-252 carries 8 and
        ' '25'.
        Assert.Equal("SP34-242", Rows("select distinct BillNo from Collection", LastYearDb).Rows(0)(0))
    End Sub

    <Fact>
    Public Sub TheOutstandingPrintListsThePartysBillsUnderTheDealersNameAndAddress()
        ' A 500 receipt on party 5's bill SA12-252.
        Exec("insert into OutStanding (CusCode,Amount,RecIss,BillNo,RDate,RecIssNo,De) values (5,500,'R','SA12-252','" & Today.ToString("dd/MMM/yyyy") & "',12,'N')", TranDb)
        Frm.CmdAdd.PerformClick()
        Frm.CmbParty.Text = Frm.CmbParty.Items(Frm.CmbParty.FindString("RAVI"))
        ' P on the grid writes the outstanding print to OutStandPrint.txt.
        Press(Frm.Msf, Keys.P)
        Dim Printed = File.ReadAllText(Path.Combine(SKCurDir, "OutStandPrint.txt"))
        ' The heading is checked against Dealer's fields, so the test holds whatever dealer
        ' details are set; the party and its 500 receipt follow.
        For Each Part In {Dealer(0), Dealer(1) & ", " & Dealer(2) & ",", Dealer(3) & ", " & Dealer(4), "PHONE: " & Dealer(5), "RAVI GASES", "Total Receipts", "500.00"}
            Assert.Contains(Part, Printed)
        Next
    End Sub

    <Fact>
    Public Sub AnItemLineIsAddedEditedAndDeletedBeforeSaving()
        ' Declining the save keeps the line: number 1, cash account 1, 500, C, I, CASH, VALVE.
        Assert.Equal("Do You Want Save|No Record Save", Entry("500", "No"))
        Assert.Equal("1|1|500|C|I|CASH|VALVE", String.Join("|", Frm.LstAdd.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(7).Select(Function(S) S.Text)))
        Assert.Equal("500.00|90", Frm.TxtTotal.Text & "|" & Frm.TxtTax.Text)
        ' A second entry replaces the line: 800 at 18% is 144, and there is still one line.
        Item("800", "No")
        Assert.Equal("1|800.00|144", Frm.LstAdd.Items.Count & "|" & Frm.TxtTotal.Text & "|" & Frm.TxtTax.Text)
        ' Amount 0 shows no prompt and removes the line, leaving the total empty.
        Assert.Equal("", Item("0"))
        Assert.Equal("0|", Frm.LstAdd.Items.Count & "|" & Frm.TxtTotal.Text)
        Assert.Empty(Saved())
    End Sub

    <Fact>
    Public Sub TheViewListsTheSavedBillsOfThePeriod()
        ' Bills 8, 9 and 10 of 1000, 200 and 300; bill 10 then gets De 'Y'.
        Sale(8, 1000) : Sale(9, 200) : Sale(10, 300)
        Exec("update Collection set De='Y' where RecIssNo=10", TranDb)
        Dim Listed = Function() String.Join(",", CType(Frm.DataView.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(R) R("CusName") & " " & R("RecIssno") & " " & CDec(R("Amount"))))
        Frm.CmdView.PerformClick()
        Assert.True(Frm.FrameView.Visible)
        ' Bill 10 is left out, and bill 9 shows 200 × 1.18 = 236.
        Assert.Equal("RAVI GASES 8 1180.00,RAVI GASES 9 236.00", Listed())
        ' From and To, both 9, bound the range, and CmdView reloads with it.
        Frm.TxtSearchBillNo.Text = "9" : Frm.TxtSearchBillNoTo.Text = "9"
        Frm.CmdView.PerformClick()
        Assert.Equal("RAVI GASES 9 236.00", Listed())
    End Sub

    <Fact>
    Public Sub PrintingAViewedBillWritesIt()
        Sale(8, 1000)
        Frm.CmdView.PerformClick()
        ' The current cell picks bill 8 for D to print.
        Frm.DataView.CurrentCell = Frm.DataView.Rows(0).Cells(2)
        Using Box As New Dialogs("No", "No")
            Press(Frm.DataView, Keys.D)
            Assert.Equal("Lazer|Do You Want Print", String.Join("|", Box.Messages))
        End Using
        Dim Bill = File.ReadAllText(Path.Combine(SKCurDir, "SupSales.txt"))
        For Each Part In {Dealer(0), Dealer(1) & ", " & Dealer(2) & ",", "RAVI GASES", "Inv.No: 8", "VALVE", "TOTAL : Rs.     1180.00"}
            Assert.Contains(Part, Bill)
        Next
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheEntryAndTheOutstandingGrid()
        Entry("500", "No")
        ' No control of the screen raises LinkLblClear_Click (the designer holds no LinkLblClear): its handler is called.
        Frm.GetType().GetMethod("LinkLblClear_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Frm, {Frm, EventArgs.Empty})
        ' Clear empties the lines, the total and the party.
        Assert.Equal("0||", Frm.LstAdd.Items.Count & "|" & Frm.TxtTotal.Text & "|" & Frm.CmbParty.Text)
        Assert.Equal("ALL", Trim(Frm.CboPBranch.Text.Split("`"c)(0)))
        ' The branch filter goes back to ALL, and the transaction date is checked.
        Assert.True(Frm.DtpTranDate.Checked)
    End Sub

    <Fact>
    Public Sub ExitKeepsTheScreenLoadedAndClosingLetsTheMenuOpenItAgain()
        Frm.TxtRemarks.Text = "KEPT"
        Frm.CmdExit.PerformClick()
        ' Minimized is not read back under Xvfb (no window manager); the screen stays loaded.
        Assert.True(VFrmSparesSales AndAlso Not Frm.IsDisposed AndAlso RENRIVIK.My.MyProject.Forms.MainForm.Picture1.Visible)
        RENRIVIK.My.MyProject.Forms.MainForm.MnuSparesSales.PerformClick()
        ' The menu brings back the same loaded screen, so the typed remark is still there.
        Assert.Equal("KEPT", RENRIVIK.My.MyProject.Forms.FrmSparesSales.TxtRemarks.Text)
        Frm.Close()
        Assert.False(VFrmSparesSales)
        Using Box As New Dialogs()
            RENRIVIK.My.MyProject.Forms.MainForm.MnuSparesSales.PerformClick()
        End Using
        ' The menu opened a new screen; it replaces Frm so Dispose closes it.
        Frm = RENRIVIK.My.MyProject.Forms.FrmSparesSales
        Assert.True(Frm.Visible And VFrmSparesSales)
    End Sub

    <Fact>
    Public Sub AnEmptyPartyIsRefused()
        Frm.CmdAdd.PerformClick()
        Using Box As New Dialogs()
            ' Enter on an empty party is refused at once.
            Press(Frm.CmbParty, Keys.Enter)
            Assert.Equal({"Party Name Invalid"}, Box.Messages)
        End Using
        ' The item path refuses too, in other words, before any save question.
        Assert.Equal("Invalid Party Name", Item("500"))
        Assert.Empty(Saved())
    End Sub

    <Fact>
    Public Sub SavingWithNoItemLinesIsRefused()
        Frm.CmdAdd.PerformClick()
        ' A party is chosen, but no line exists.
        Frm.CmbParty.Text = Frm.CmbParty.Items(0)
        Using Box As New Dialogs()
            Frm.CmdSave.PerformClick()
            Assert.Equal("Invalid Amount", String.Join("|", Box.Messages))
        End Using
        Assert.Empty(Saved())
        ' The counters stay at 100 and 7: the refused save takes no number.
        Assert.Equal("100|7", String.Join("|", Rows("select RefNo,OtherIssueNo from BControl", TranDb).Rows(0).ItemArray.Select(Function(V) CInt(V))))
    End Sub

    <Fact>
    Public Sub ANodeWithSeveralCashCountersOffersTheBranchOfEach()
        Exec("insert into Branch (BranchCode,Branch,Active) values (4,'EAST','Y')")
        ' A second counter on node 0001, with branch 4, adds a branch.
        Exec("insert into CashCounter (CashCounter,CashCounterCode,Node_Id,BranchCode,Active) values ('C2','6','0001',4,'Y')")
        Frm.CmdAdd.PerformClick()
        ' The branch list holds the branch codes of both counters, 2 and 4.
        Assert.Equal({"2", "4"}, Frm.CboBranch.Items.Cast(Of String).Select(Function(B) B.Split("`"c)(1)).OrderBy(Function(C) C))
    End Sub

    <Fact>
    Public Sub EnterOnAnOutstandingBillOffersItsBalance()
        ' Bill SA12-252: 1000 issued, 400 received.
        For Each R In {"1000,'I'", "400,'R'"}
            Exec("insert into OutStanding (CusCode,Amount,RecIss,BillNo,RDate,RecIssNo,De) values (5," & R & ",'SA12-252','" & Today.ToString("dd/MMM/yyyy") & "',12,'N')", TranDb)
        Next
        Frm.CmdAdd.PerformClick()
        Frm.CmbParty.Text = Frm.CmbParty.Items(Frm.CmbParty.FindString("RAVI"))
        Press(Frm.CmbParty, Keys.Enter)
        Frm.TxtTotal.Text = "1000.00"
        Frm.Msf.Row = 1
        Press(Frm.Msf, Keys.Enter)
        ' The balance 400 - 1000 = -600 is in column 5; Enter on row 1 with a 1000.00 total offers
        ' 600 in column 6.
        Assert.Equal("-600.00|600.00", Frm.Msf(1, 5) & "|" & Frm.Msf(1, 6))
    End Sub
End Class
