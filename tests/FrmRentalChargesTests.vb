Imports System.IO
Imports RENRIVIK

''' <summary>FrmRentalCharges (RENTAL CHARGES): a new bill, saving the charges with their taxes, the item
''' line's add, edit and delete, the view, printing the bill and exit; then an empty party, no item lines.</summary>
Public Class FrmRentalChargesTests
    Implements IDisposable

    Public Sub New()
        TestEnv.Start()
        For Each S In {"delete from Branch", "delete from CashCounter", "delete from Customer", "delete from Category", "delete from Project", "delete from ParamControl",
                       "insert into Branch (BranchCode,Branch,Active) values (1,'MAIN','Y')",
                       "insert into CashCounter (CashCounter,CashCounterCode,Node_Id,BranchCode,Active) values ('COUNTER1','1','0001',1,'Y')",
                       "insert into Customer (CusCode,CusName,DoorNo,Add1,City,De) values (21,'KAVIN ENGINEERING','4','STEEL ROAD','SALEM','N')",
                       "insert into Project (ProjectCode,ProjectName,Active) values (1,'GAS','Y')",
                       "insert into Category (CategoryCode,Tax,SalesCode,SalTaxCGSTCode,SalTaxSGSTCode,SalTaxIGSTCode,Active) values ('GST18',18,501,503,504,505,'Y')",
                       "insert into ParamControl (ParamCode,ParamLong) values ('RENTALCHARGESCODE',701)",
                       "insert into ParamControl (ParamCode,ParamLong) values ('CASHCODE',603)"}
            Exec(S)
        Next
        ' The transaction database is reset so each test starts with no collections or outstanding
        ' bills and with RefNo and RentReceiptNo at 0; that is why a first save reports receipt 1
        ' and leaves both counters at 1, with Lok back at 'N'.
        Exec("delete from Collection; delete from OutStanding; update BControl set RefNo=0,YearControl='25',Lok='N',RentReceiptNo=0", TranDb)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The flag turns false once the screen closes, as the exit test shows, so a screen a test
        ' already closed is not closed a second time.
        If VFrmRentalCharges Then RENRIVIK.My.MyProject.Forms.FrmRentalCharges.Close()
    End Sub

    ''' <summary>The screen as the menu opens it, on a new bill.</summary>
    Private Function Screen() As FrmRentalCharges
        RENRIVIK.My.MyProject.Forms.MainForm.MnuRentalCharges.PerformClick()
        Screen = RENRIVIK.My.MyProject.Forms.FrmRentalCharges
        ' Add starts a new bill; the first test shows it clears typed values and hides an open
        ' view.
        Screen.CmdAdd.PerformClick()
    End Function

    ''' <summary>The party chosen and the charge entered up to the last remark, whose Enter adds the item line and saves.</summary>
    Private Sub Charge(ByVal F As FrmRentalCharges, ByVal Amount As String)
        ' FindString gives the index of the first item starting with KAVIN; the items read
        ' 'name`code', so this picks party 21 in the list's own spelling, and Enter on the party
        ' loads its outstanding grid, as the balance test shows.
        F.CmbParty.Text = F.CmbParty.Items(F.CmbParty.FindString("KAVIN"))
        Press(F.CmbParty, Keys.Enter)
        F.TxtAmount.Text = Amount
        ' Enter on the amount and then on the tax percent works out the tax at the GST18 rate:
        ' 1000 at 18% gives the 180 checked in the save test.
        Press(F.TxtAmount, Keys.Enter)
        Press(F.TxtTaxPer, Keys.Enter)
        ' Both remark boxes are filled but TxtRemarks2 gets no Enter here, because that Enter adds
        ' the item line and raises the save question; each caller presses it inside its own
        ' Dialogs scope.
        F.TxtRemarks.Text = "CYLINDER RENT MARCH" : F.TxtRemarks1.Text = "4 CYLINDERS"
    End Sub

    ''' <summary>Bill 1 of party 21 as a save leaves it: 1000 rent in cash, 18% tax.</summary>
    Private Shared Sub SavedBill()
        Dim Cols = "(CusCode,Flag,TaxID,Amount,RecIss,BType,CategoryCode,Remarks,Remarks1,TCusCode,BillNo,RDate,RefNo,RecIssNo,YearControl,Node_Id,CashCounterCode,Branch,EntryPoint,De) values ("
        ' The shared tail gives all four rows bill RC11-251, party 21 as TCusCode, today's date,
        ' RefNo 1 and receipt 1, year '25', node 0001, counter 1, branch 1 and De 'N'.
        Dim Tail = ",21,'RC11-251','" & Today.ToString("dd/MMM/yyyy") & "',1,1,'25','0001','1',1,'RENTAL CHARGES','N')"
        ' One row per account: cash 603 issued 1180, rent 701 received 1000, and CGST 503 and SGST
        ' 504 received 90 each, so 1000 + 90 + 90 = 1180.
        For Each V In {"603,'C',null,1180,'I','RENC','GST18','CYLINDER RENT MARCH',''", "701,'RR',null,1000,'R','CREC','GST18','CYLINDER RENT MARCH','4 CYLINDERS'",
                       "503,'T','CGST',90,'R','CREC','GST18','',''", "504,'T','SGST',90,'R','CREC','GST18','',''"}
            Exec("insert into Collection " & Cols & V & Tail, TranDb)
        Next
    End Sub

    ''' <summary>The lines of the item list: number, account, amount, flag, R/I, mode, remarks.</summary>
    Private Shared Function Lines(ByVal F As FrmRentalCharges) As String()
        ' Only the first seven subitems are joined with '|', so a line reads like
        ' '1|603|1000|C|I|CASH|CYLINDER RENT MARCH' whatever later columns hold.
        Return F.LstAdd.Items.Cast(Of ListViewItem).Select(Function(I) String.Join("|", I.SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(7).Select(Function(C) C.Text))).ToArray()
    End Function

    <Fact>
    Public Sub NewBillClearsTheEntryAndLoadsTheLists()
        Dim F = Screen()
        ' Stale text, including a party 'X`9' that has no Customer row, and an open view give Add
        ' something to undo.
        F.TxtAmount.Text = "500" : F.TxtRemarks.Text = "OLD" : F.CmbParty.Text = "X`9"
        F.CmdView.PerformClick()
        F.CmdAdd.PerformClick()
        Assert.Equal("", F.TxtAmount.Text & F.TxtRemarks.Text & F.CmbParty.Text & F.TxtTotal.Text)
        Assert.False(F.FrameView.Visible)
        ' The code after the backtick is read with Val, so padding around it does not matter.
        Assert.Contains(F.CmbParty.Items.Cast(Of String), Function(P) P.StartsWith("KAVIN ENGINEERING") And Val(Mid(P, InStr(P, "`") + 1)) = 21)
        Assert.StartsWith("COUNTER1", F.CboCashCounter.Text)
        Assert.EndsWith("`1", F.CboBranch.Text)
        Assert.StartsWith("GAS", F.cboProject.Text)
        Assert.Equal("RECEIPT CASH", F.cboPayRec.Text & " " & F.CboColl.Text)
    End Sub

    <Fact>
    Public Sub SavingTheChargesPostsThemWithTheirTaxes()
        Dim F = Screen()
        Charge(F, "1000")
        Assert.Equal("180", F.TxtTax.Text)
        ' The answers pair with the prompts in order: No declines the save that Enter asks for, OK
        ' closes 'No Record Save', Save asks again and gets Yes, OK closes 'ReceiptNo : 1', and No
        ' answers both 'Lazer' and the print question.
        Using Box As New Dialogs("No", "OK", "Yes", "OK", "No", "No")
            Press(F.TxtRemarks2, Keys.Enter)
            F.CmdSave.PerformClick()
            Assert.Equal({"Do You Want Save", "No Record Save", "Do You Want Save", "ReceiptNo : 1", "Lazer", "Do You Want Print"}, Box.Messages)
        End Using
        ' Ordering by Flag and TaxID fixes the rows as C, RR, T CGST, T SGST; Trim removes the
        ' space left where the cash and rent rows have no TaxID.
        Dim Posted = Rows("select Flag,TaxID,CusCode,Amount,RecIss,BillNo,TCusCode,RecIssNo,RefNo from Collection order by Flag,TaxID", TranDb)
        Assert.Equal({"C 603 1180.00 I", "RR 701 1000.00 R", "T CGST 503 90.00 R", "T SGST 504 90.00 R"},
                     Posted.Rows.Cast(Of DataRow).Select(Function(R) Trim(R("Flag") & " " & R("TaxID")) & " " & Val(R("CusCode")) & " " & Format(R("Amount"), "0.00") & " " & R("RecIss")).ToArray())
        ' Every posted row carries the same bill number, party 21 as TCusCode, receipt 1 and RefNo
        ' 1.
        Assert.All(Posted.Rows.Cast(Of DataRow), Sub(R) Assert.Equal("RC11-251 21 1 1", R("BillNo") & " " & Val(R("TCusCode")) & " " & R("RecIssNo") & " " & Val(R("RefNo"))))
        ' Both counters went from 0 to 1 and Lok is 'N' again; numbers are cast to Integer so they
        ' read '1', while the string Lok passes through unchanged.
        Assert.Equal("1|1|N", String.Join("|", Rows("select RentReceiptNo,RefNo,Lok from BControl", TranDb).Rows(0).ItemArray.Select(Function(V) If(TypeOf V Is String, V, CInt(V)))))
        Assert.Equal("", F.TxtAmount.Text & F.TxtTax.Text & F.CmbParty.Text)
    End Sub

    <Fact>
    Public Sub AnUnwritablePrintNoteAfterTheSaveLeavesTheBillSavedOnce()
        ' Here the Enter fails after 'ReceiptNo : 1' and before any 'Lazer' prompt; the checks
        ' after the block show four rows and counters at 1, so the bill was written once.
        WithUnwritablePrintNote(Sub()
            Dim F = Screen()
            Charge(F, "1000")
            Using Box As New Dialogs("Yes")
                Assert.ThrowsAny(Of Exception)(Sub() Press(F.TxtRemarks2, Keys.Enter))
                Assert.Equal("Do You Want Save|ReceiptNo : 1", String.Join("|", Box.Messages))
            End Using
        End Sub)
        Assert.Equal(4, Rows("select * from Collection", TranDb).Rows.Count)
        Assert.Equal("1|1|N", String.Join("|", Rows("select RentReceiptNo,RefNo,Lok from BControl", TranDb).Rows(0).ItemArray.Select(Function(V) If(TypeOf V Is String, V, CInt(V)))))
    End Sub

    <Fact>
    Public Sub TheItemLineIsAddedEditedAndDeleted()
        Dim F = Screen()
        Charge(F, "1000")
        ' Each Enter on TxtRemarks2 asks to save; No then OK leave the bill unsaved with its line
        ' still listed.
        Using Box As New Dialogs("No", "OK", "No", "OK")
            Press(F.TxtRemarks2, Keys.Enter)
            ' The line shows account 603, the cash code, and the amount before tax; the total of
            ' 1000.00 has no tax added.
            Assert.Equal({"1|603|1000|C|I|CASH|CYLINDER RENT MARCH"}, Lines(F))
            Assert.Equal("1000.00", F.TxtTotal.Text)
            F.TxtAmount.Text = "1500"
            Press(F.TxtAmount, Keys.Enter)
            Press(F.TxtTaxPer, Keys.Enter)
            F.TxtRemarks.Text = "RENT APRIL"
            ' This second Enter replaces the only line instead of adding one.
            Press(F.TxtRemarks2, Keys.Enter)
        End Using
        Assert.Equal({"1|603|1500|C|I|CASH|RENT APRIL"}, Lines(F))
        ' 1500 at 18% is 270.
        Assert.Equal("1500.00 270", F.TxtTotal.Text & " " & F.TxtTax.Text)
        Dim Made = F.LstAdd.Handle ' the list is hidden; Mono keeps a selection only on a made list
        F.LstAdd.Items(0).Selected = True
        ' Delete on the selected line empties the list and the total; the save was declined twice,
        ' so Collection stays empty.
        Press(F.LstAdd, Keys.Delete)
        Assert.Empty(Lines(F))
        Assert.Equal("", F.TxtTotal.Text)
        Assert.Equal(0, Rows("select * from Collection", TranDb).Rows.Count)
    End Sub

    <Fact>
    Public Sub EnterOnAPartlyPaidBillOffersItsBalanceAsCredit()
        ' Bill SA5-251 of party 21: 1000 issued and 300 received.
        For Each V In {"'I',1000", "'R',300"}
            Exec("insert into OutStanding (CusCode,RecIss,Amount,BillNo,RDate,RecIssNo,De) values (21," & V & ",'SA5-251','" & Today.ToString("dd/MMM/yyyy") & "',5,'N')", TranDb)
        Next
        Dim F = Screen()
        F.CmbParty.Text = F.CmbParty.Items(F.CmbParty.FindString("KAVIN"))
        Press(F.CmbParty, Keys.Enter)
        ' Grid row 1 shows issued, received and the balance 300 - 1000 = -700 in columns 3 to 5.
        Assert.Equal("1000.00 300.00 -700.00", F.Msf(1, 3) & " " & F.Msf(1, 4) & " " & F.Msf(1, 5))
        F.TxtTotal.Text = "1000.00"
        F.Msf.Row = 1
        Press(F.Msf, Keys.Enter)
        ' With a 1000.00 total, Enter on row 1 fills column 6 with the 700 still owed on that
        ' bill.
        Assert.Equal("700.00", F.Msf(1, 6))
    End Sub

    <Fact>
    Public Sub ViewListsTheBillsOfTheDatesAndBillNumbers()
        SavedBill()
        ' Receipt 2 of 590 is live; receipt 3 of 700 has De 'Y' and stays out of the view below.
        Exec("insert into Collection (CusCode,Amount,RecIss,BType,TCusCode,RDate,RefNo,RecIssNo,YearControl,EntryPoint,De) values (603,590,'I','RENC',21,'" & Today.ToString("dd/MMM/yyyy") & "',2,2,'25','RENTAL CHARGES','N')", TranDb)
        Exec("insert into Collection (CusCode,Amount,RecIss,BType,TCusCode,RDate,RefNo,RecIssNo,YearControl,EntryPoint,De) values (603,700,'I','RENC',21,'" & Today.ToString("dd/MMM/yyyy") & "',3,3,'25','RENTAL CHARGES','Y')", TranDb)
        Dim F = Screen()
        Dim Listed = Function() String.Join(",", CType(F.DataView.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(R) R("RecIssNo") & " " & R("CusName") & " " & Format(R("Amount"), "0.00")))
        F.CmdView.PerformClick()
        Assert.True(F.FrameView.Visible)
        ' Bill 1 appears once, at the cash row's 1180, though four rows carry receipt 1.
        Assert.Equal("1 KAVIN ENGINEERING 1180.00,2 KAVIN ENGINEERING 590.00", Listed())
        F.TxtSearchBillNo.Text = "2"
        ' Enter on the bill-number box narrows the list to bill 2.
        Press(F.TxtSearchBillNo, Keys.Enter)
        Assert.Equal("2 KAVIN ENGINEERING 590.00", Listed())
    End Sub

    <Fact>
    Public Sub PrintingAViewedBillWritesItWithItsTaxes()
        SavedBill()
        Dim F = Screen()
        F.CmdView.PerformClick()
        ' The current cell picks the bill that D prints.
        F.DataView.CurrentCell = F.DataView.Rows(0).Cells(2)
        ' The old file is deleted so the text read below comes from this print alone.
        File.Delete(Path.Combine(SKCurDir, "SupSales.txt"))
        Using Box As New Dialogs("No", "No")
            Press(F.DataView, Keys.D)
            ' Both prompts are answered No, yet the bill file is still written.
            Assert.Equal({"Lazer", "Do You Want Print"}, Box.Messages)
        End Using
        Dim Bill = File.ReadAllText(Path.Combine(SKCurDir, "SupSales.txt"))
        ' The 18% splits into 9% CGST and 9% SGST of 90 each; the address joins DoorNo and Add1;
        ' the total is 1000 + 180.
        For Each Part In {"RENTAL BILL", "KAVIN ENGINEERING", "4 STEEL ROAD", "Inv.No: 1", "CYLINDER RENT MARCH", "4 CYLINDERS",
                          "Rental Charges 1000.00 CGST % : 9 AMT 90.00 SGST % : 9 AMT 90.00", "TOTAL : Rs.     1180.00"}
            Assert.Contains(Part, Bill)
        Next
    End Sub

    ''' <summary>Exit minimises the screen (no window manager here shows that) and shows MainForm's picture; closing it lets the menu open it again.</summary>
    <Fact>
    Public Sub ExitLeavesTheScreenOpenAndShowsTheMainPicture()
        Dim F = Screen()
        ' After exit the flag stays set and the form is not disposed, so the menu finds the same
        ' screen.
        Assert.True(ShowsMainPicture(Sub() F.CmdExit.PerformClick()) And VFrmRentalCharges And Not F.IsDisposed)
        F.Close()
        Assert.False(VFrmRentalCharges)
    End Sub

    <Fact>
    Public Sub AnEmptyPartyIsRefused()
        Dim F = Screen()
        ' Amount and tax percent are filled, but no party is chosen.
        F.TxtAmount.Text = "1000" : F.TxtTaxPer.Text = "18"
        Using Box As New Dialogs()
            Press(F.TxtRemarks2, Keys.Enter)
            ' The party check stops the line before any save question, so Collection stays empty.
            Assert.Equal({"Invalid Party Name"}, Box.Messages)
        End Using
        Assert.Equal(0, Rows("select * from Collection", TranDb).Rows.Count)
    End Sub

    <Fact>
    Public Sub ABillWithNoItemLinesIsRefused()
        Dim F = Screen()
        ' A party is chosen but no item line is entered.
        F.CmbParty.Text = F.CmbParty.Items(F.CmbParty.FindString("KAVIN"))
        Using Box As New Dialogs()
            F.CmdSave.PerformClick()
            Assert.Equal({"Invalid Amount"}, Box.Messages)
        End Using
        Assert.Equal(0, Rows("select * from Collection", TranDb).Rows.Count)
        ' RentReceiptNo stays 0: the refused save takes no receipt number.
        Assert.Equal(0, CInt(Rows("select RentReceiptNo from BControl", TranDb).Rows(0)(0)))
    End Sub
End Class
