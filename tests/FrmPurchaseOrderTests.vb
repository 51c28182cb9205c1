Imports System.IO
Imports RENRIVIK

''' <summary>FrmPurchaseOrder (PURCHASE ORDER) jobs, opened from MainForm's MnuPurchase.</summary>
Public Class FrmPurchaseOrderTests
    Implements IDisposable
    ''' <summary>
    ''' The screen under test; it is reassigned when a test reopens it, so Dispose closes the open
    ''' one.
    ''' </summary>
    Private Frm As FrmPurchaseOrder

    ''' <summary>
    ''' Party 5 is a VENDOR, and sub-products 11 VALVE and 12 REGULATOR let a line's name resolve to
    ''' its SubCode. Branch 2 has counter 3 on node 0001. The order number comes from
    ''' BranchBControl's row for branch 2 (41, so 42 is proposed), not from BControl, whose
    ''' PurOrderNo is 0; RefNo 100 becomes 101 on saving.
    ''' </summary>
    Public Sub New()
        TestEnv.Start()
        For Each T In {"Customer", "Branch", "CashCounter", "SubProduct"}
            Exec("delete from " & T)
        Next
        Exec("delete from PurchaseOrder", TranDb) : Exec("delete from BranchBControl", TranDb)
        Exec("insert into Customer (CusCode,CusName,DoorNo,Add1,City,Cell,Category,De) values (5,'RAVI GASES','12','MAIN ROAD','SALEM','98400','VENDOR','N')")
        Exec("insert into Branch (BranchCode,Branch,Active) values (2,'MAIN','Y')")
        Exec("insert into CashCounter (CashCounter,CashCounterCode,Node_Id,BranchCode,Active) values ('C1','3','0001',2,'Y')")
        Exec("insert into SubProduct (SubCode,ProCode,SubProName,Active) values (11,1,'VALVE','Y')")
        Exec("insert into SubProduct (SubCode,ProCode,SubProName,Active) values (12,1,'REGULATOR','Y')")
        Exec("update BControl set RefNo=100,YearControl='A',PurOrderNo=0,Lok='N'", TranDb)
        Exec("insert into BranchBControl (BranchCodes,Lok,PurOrderNo) values (2,'N',41)", TranDb)
        Using Box As New Dialogs()
            RENRIVIK.My.MyProject.Forms.MainForm.MnuPurchase.PerformClick()
        End Using
        Frm = RENRIVIK.My.MyProject.Forms.FrmPurchaseOrder
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' VFrmSuperMarketPurchase is the open flag this screen keeps, so only a screen still open
        ' is closed.
        If VFrmSuperMarketPurchase Then Frm.Close()
    End Sub

    ''' <summary>Types an item line into grid row R, then moves on (the move recalculates).</summary>
    Private Sub Item(ByVal R As Integer, ByVal Name As String, ByVal Qty As String, ByVal Rate As String, ByVal TaxPer As String)
        With Frm.Msf
            ' Columns are 1 description, 3 quantity, 4 rate, 5 unit and 9 tax percent; the tests
            ' read the amount from 8, the tax from 13 and the line total from 10.
            .Item(R, 1) = Name : .Item(R, 3) = Qty : .Item(R, 4) = Rate : .Item(R, 5) = "NOS" : .Item(R, 9) = TaxPer
            .Row = R + 1
        End With
    End Sub

    ''' <summary>A saved order line, as the screen writes it.</summary>
    Private Sub Line(ByVal RecIssNo As Integer, ByVal Line As Integer, ByVal Name As String, ByVal Total As Integer, Optional ByVal De As String = "N", Optional ByVal EntryPoint As String = "PURCHASE ORDER")
        ' SubCode is 11 for VALVE and 12 otherwise, Remarks is the name plus ' BRASS', Rate is
        ' Total / 2 over 2 pieces, and every line stores GrandTotal 1250. PONo is 'PO3' & RecIssNo
        ' & '-A2' and RefNo is RecIssNo + 50, while De and EntryPoint let a test add a deleted
        ' line or one from another screen.
        Exec("insert into PurchaseOrder (CusCode,RDate,PONo,IntLineSet,SubCode,ProCode,Remarks,Pieces,Unit,Rate,Amount,Tax,TaxPer,Total,RoundOff,GrandTotal,RefNo,RecIssNo,YearControl,Branch,De,EntryPoint) values (5,'" &
             Today.ToString("dd/MMM/yyyy") & "','PO3" & RecIssNo & "-A2'," & Line & "," & IIf(Name = "VALVE", 11, 12) & ",1,'" & Name & " BRASS',2,'NOS'," & Total / 2 & "," & Total & ",0,0," & Total & ",0,1250," & (RecIssNo + 50) & "," & RecIssNo & ",'A',2,'" & De & "','" & EntryPoint & "')", TranDb)
    End Sub

    ' The view's rows as "CusName PONo Total".
    Private Function Listed() As String
        ' MsfView's row 0 is the header, so rows 1 to Rows.Count - 1 are read by column name.
        Return String.Join(",", Enumerable.Range(1, Frm.MsfView.Rows.Count - 1).Select(Function(R) Frm.MsfView(R, "CusName") & " " & Frm.MsfView(R, "PONo") & " " & CInt(Frm.MsfView(R, "Total"))))
    End Function

    <Fact>
    Public Sub NewOrderClearsTheEntry()
        Frm.CmbParty.Text = "X" : Frm.CboTermsOfPayment.Text = "30 DAYS"
        Item(1, "VALVE", "2", "10", "")
        Frm.CmdAdd.PerformClick()
        ' Party, terms and grid row 1 are all empty after CmdAdd.
        Assert.Equal("||", Frm.CmbParty.Text & "|" & Frm.CboTermsOfPayment.Text & "|" & Frm.Msf(1, 1))
        Assert.Equal("Description", Frm.Msf(0, 1))
        ' The new entry takes LOCAL GST and the counter 3 and branch 2 of node 0001, read from the
        ' code part of each 'name`code' text.
        Assert.Equal("LOCAL GST|3|2", Frm.CboTaxType.Text & "|" & Frm.CboCashCounter.Text.Split("`"c)(1) & "|" & Frm.CboBranch.Text.Split("`"c)(1))
    End Sub

    <Fact>
    Public Sub ANodeWithSeveralCashCountersOffersTheBranchOfEach()
        Exec("insert into Branch (BranchCode,Branch,Active) values (4,'EAST','Y')")
        ' A second counter on node 0001, for branch 4, makes CmdAdd offer branches 2 and 4; they
        ' are sorted here because their order is not checked.
        Exec("insert into CashCounter (CashCounter,CashCounterCode,Node_Id,BranchCode,Active) values ('C2','6','0001',4,'Y')")
        Frm.CmdAdd.PerformClick()
        Assert.Equal({"2", "4"}, Frm.CboBranch.Items.Cast(Of String).Select(Function(B) B.Split("`"c)(1)).OrderBy(Function(C) C))
    End Sub

    <Fact>
    Public Sub SavingWritesTheLinesAndTheNumbers()
        Frm.CmbParty.Text = "RAVI GASES`5" : Frm.CboTermsOfPayment.Text = "30 DAYS" : Frm.CboSupplierRefNo.Text = "Q-7"
        Item(1, "VALVE", "3", "12.34", "12")
        Item(2, "REGULATOR", "1", "100", "")
        Assert.Equal("37.00|4.40|41.40|141.40", Frm.Msf(1, 8) & "|" & Frm.Msf(1, 13) & "|" & Frm.Msf(1, 10) & "|" & Frm.TxtPOTotal.Text)
        ' F1 in the round-off box takes off the 0.40, so every line saves RoundOff -0.40 and
        ' GrandTotal 141.00.
        Press(Frm.TxtRndOff, Keys.F1)
        Using Box As New Dialogs("Yes", "OK", "No")
            ' Enter on the order total saves, and the replies answer the save, number and print
            ' prompts in order.
            Press(Frm.TxtPOTotal, Keys.Enter)
            Assert.Equal("Do You Want Save|PO No : 42|Do You Want Print", String.Join("|", Box.Messages))
        End Using
        Dim Lines = Rows("select * from PurchaseOrder order by IntLineSet", TranDb).Rows.Cast(Of DataRow).Select(Function(R) String.Join("|", CInt(R("CusCode")), R("PONo"), R("IntLineSet"), R("SubCode"), R("ProCode"), CDec(R("Pieces")), CDec(R("Rate")), CDec(R("Amount")), CDec(R("Tax")), CDec(R("Total")), CDec(R("RoundOff")), CDec(R("GrandTotal")), R("TermsOfPayment"), R("SupplierRefNo"), CInt(R("RefNo")), R("RecIssNo"), R("YearControl"), R("Branch"), R("TaxType"), R("EntryPoint"))).ToList()
        ' Both lines share PO342-A2, RecIssNo 42 from BranchBControl, RefNo 101, branch 2, the
        ' terms and the supplier reference.
        Assert.Equal({"5|PO342-A2|1|11|1|3.000|12.34|37.00|4.40|41.40|-0.40|141.00|30 DAYS|Q-7|101|42|A|2|LOCAL GST|PURCHASE ORDER",
                      "5|PO342-A2|2|12|1|1.000|100.00|100.00|0.00|100.00|-0.40|141.00|30 DAYS|Q-7|101|42|A|2|LOCAL GST|PURCHASE ORDER"}, Lines)
        ' BControl's RefNo moves to 101 with its lock at N, and order number 42 is written back to
        ' BranchBControl.
        Dim Ctl = Rows("select RefNo,Lok from BControl", TranDb).Rows(0)
        Assert.Equal("101|N", CInt(Ctl(0)) & "|" & Ctl(1))
        Assert.Equal("42|N", String.Join("|", Rows("select PurOrderNo,Lok from BranchBControl", TranDb).Rows(0).ItemArray))
        Assert.Contains("RecIssNo    :42", File.ReadAllText(Path.Combine(SKCurDir, "SupSalPrint.txt")))
        ' The party and the first grid row are cleared after the save.
        Assert.Equal("", Frm.CmbParty.Text & Frm.Msf(1, 1))
    End Sub

    <Fact>
    Public Sub ViewListsTheOrdersNotDeleted()
        ' Order 7 has two lines (500 and 750) and order 8 one (90); order 9 is marked deleted (De
        ' Y), and order 10 was entered from POInvoice.
        Line(7, 1, "VALVE", 500) : Line(7, 2, "REGULATOR", 750) : Line(8, 1, "VALVE", 90) : Line(9, 1, "VALVE", 40, "Y") : Line(10, 1, "VALVE", 30, "N", "POInvoice")
        Frm.CmdView.PerformClick()
        Assert.True(Frm.MsfView.Visible)
        ' Only orders 7 and 8 are listed. Each shows its stored GrandTotal of 1250, while the
        ' TOTAL row adds the line totals 500 + 750 + 90 = 1340.
        Assert.Equal("RAVI GASES PO37-A2 1250,RAVI GASES PO38-A2 1250,TOTAL  1340", Listed())
        ' Escape hides the view grid again.
        Press(Frm.MsfView, Keys.Escape)
        Assert.False(Frm.MsfView.Visible)
    End Sub

    <Fact>
    Public Sub PrintingAViewedOrderFillsThePrintTableTheReportShows()
        ' The lines are inserted in reverse; the print lists them by IntLineSet, VALVE first.
        Line(7, 2, "REGULATOR", 750) : Line(7, 1, "VALVE", 500)
        Frm.CmdView.PerformClick()
        Frm.MsfView.Row = 1
        ' D on view row 1 prints that order.
        Press(Frm.MsfView, Keys.D)
        Dim Report = RENRIVIK.My.MyProject.Forms.RepBranchIssueReport
        Assert.True(Report.Visible)
        ' The report is titled PURCHASE ORDER, and the shared BranchIssueFilter is set to
        ' PURCHASEORDER.
        Assert.Equal("PURCHASE ORDER|PURCHASEORDER", Report.LblReportName.Text & "|" & BranchIssueFilter)
        Dim Printed = CType(Report.GridReport.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(P) String.Join("|", P("CusName"), P("Addr1"), P("Cell"), P("SubProName"), P("Remarks"), CDec(P("Total")), P("PONo"), P("AmountWords1"))).ToList()
        ' The amount in words spells the order's GrandTotal of 1250, not a line total.
        Assert.Equal({"RAVI GASES|12, MAIN ROAD, SALEM|Phone : 98400|VALVE|VALVE BRASS|500|PO37-A2|Rupees One Thousand Two Hundred Fifty Only",
                      "RAVI GASES|12, MAIN ROAD, SALEM|Phone : 98400|REGULATOR|REGULATOR BRASS|750|PO37-A2|Rupees One Thousand Two Hundred Fifty Only"}, Printed)
        Report.Close()
    End Sub

    <Fact>
    Public Sub F4ExportsTheViewAndOpensItInExcel()
        Line(7, 1, "VALVE", 500)
        Frm.CmdView.PerformClick()
        Dim SaveAs As String = Path.Combine(SKCurDir, "po.xls")
        ' FileAnswer supplies the save-as path for the export that F4 starts.
        Using New FileAnswer(SaveAs)
            Press(Frm.MsfView, Keys.F4)
        End Using
        ' One order gives a three-line file whose second line starts with the party and a tab; the
        ' export then opens a window titled with the file name, which is closed here.
        Assert.Equal(3, File.ReadAllLines(SaveAs).Length)
        Assert.StartsWith("RAVI GASES" & vbTab, File.ReadAllLines(SaveAs)(1))
        Application.OpenForms.Cast(Of Form).Single(Function(o) o.Text = "po.xls").Close()
    End Sub

    <Fact>
    Public Sub ExitKeepsTheScreenLoadedWithItsEntry()
        ' The terms typed here must survive Exit and the return through the menu, in the same
        ' instance.
        Frm.CboTermsOfPayment.Text = "30 DAYS"
        Frm.CmdExit.PerformClick()
        Assert.True(VFrmSuperMarketPurchase AndAlso Not Frm.IsDisposed AndAlso RENRIVIK.My.MyProject.Forms.MainForm.Picture1.Visible)
        RENRIVIK.My.MyProject.Forms.MainForm.MnuPurchase.PerformClick()
        Assert.Same(Frm, RENRIVIK.My.MyProject.Forms.FrmPurchaseOrder)
        Assert.Equal("30 DAYS", Frm.CboTermsOfPayment.Text)
    End Sub

    <Fact>
    Public Sub ClosingLetsTheMenuOpenItAgain()
        ' Closing the form directly, not through a button, must still let the menu open a visible
        ' screen with the open flag set.
        Frm.Close()
        Using Box As New Dialogs()
            RENRIVIK.My.MyProject.Forms.MainForm.MnuPurchase.PerformClick()
        End Using
        Frm = RENRIVIK.My.MyProject.Forms.FrmPurchaseOrder
        Assert.True(Frm.Visible And VFrmSuperMarketPurchase)
    End Sub

    <Fact>
    Public Sub AnEmptySupplierSavesNothing()
        ' A line with no party is refused with 'Invalid Party Name' and nothing is written.
        Item(1, "VALVE", "2", "10", "")
        Using Box As New Dialogs()
            Press(Frm.TxtPOTotal, Keys.Enter)
            Assert.Equal("Invalid Party Name", String.Join("|", Box.Messages))
        End Using
        Assert.Equal(0, Rows("select * from PurchaseOrder", TranDb).Rows.Count)
    End Sub

    <Fact>
    Public Sub NoItemsSavesNothing()
        ' A party with no item lines is refused with 'Invalid Items'; RefNo 100 and the branch's
        ' order number 41 stay unchanged.
        Frm.CmbParty.Text = "RAVI GASES`5"
        Using Box As New Dialogs()
            Press(Frm.TxtPOTotal, Keys.Enter)
            Assert.Equal("Invalid Items", String.Join("|", Box.Messages))
        End Using
        Assert.Equal(0, Rows("select * from PurchaseOrder", TranDb).Rows.Count)
        Assert.Equal("100|41", CInt(Rows("select RefNo from BControl", TranDb).Rows(0)(0)) & "|" & Rows("select PurOrderNo from BranchBControl", TranDb).Rows(0)(0))
    End Sub
End Class
