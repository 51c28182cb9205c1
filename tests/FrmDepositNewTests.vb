Imports System.IO
Imports RENRIVIK

''' <summary>FrmDepositNew (DEPOSIT ENTRY) jobs, opened from MainForm's MnuDepositEntry.</summary>
Public Class FrmDepositNewTests
    Implements IDisposable
    Private Frm As FrmDepositNew

    ''' <summary>
    ''' Each test starts from freshly seeded tables, and BControl's counters are set so the next
    ''' receipt is number 8 (OutStandDepReceiptNo 7 plus one) and the next reference is 101 (RefNo
    ''' 100 plus one).
    ''' </summary>
    Public Sub New()
        TestEnv.Start()
        Exec("delete from Customer") : Exec("delete from CashCounter") : Exec("delete from Branch")
        Exec("delete from AcHeadMaster", TranDb) : Exec("delete from DepositOutstandings", TranDb)
        Exec("insert into Customer (CusCode,CusName,DoorNo,Add1,City,Phone) values (5,'RAVI GASES','12','MAIN ROAD','SALEM','2345')")
        Exec("insert into Customer (CusCode,CusName) values (6,'ANU AGENCY')")
        Exec("insert into AcHeadMaster (CusCode,AcSubGroup) values (5,'DEPOSITS')", TranDb)
        Exec("insert into AcHeadMaster (CusCode,AcSubGroup) values (6,'DEPOSITS')", TranDb)
        Exec("insert into Branch (BranchCode,Branch,Active) values (2,'MAIN','Y')")
        Exec("insert into CashCounter (CashCounter,CashCounterCode,Node_Id,BranchCode,Active) values ('C1','3','0001',2,'Y')")
        Exec("update BControl set RefNo=100,YearControl='A',OutStandDepReceiptNo=7,OutStandDepIssueNo=0,Lok='N'", TranDb)
        ' The screen is opened through the menu, as a user would open it, inside a Dialogs scope
        ' that takes any message box raised while it loads.
        Using Box As New Dialogs()
            RENRIVIK.My.MyProject.Forms.MainForm.MnuDepositEntry.PerformClick()
        End Using
        Frm = RENRIVIK.My.MyProject.Forms.FrmDepositNew
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The screen is closed only while its open flag is set, so a test that has already closed
        ' it ends without a second close.
        If VFrmGasDeposit Then Frm.Close()
    End Sub

    ''' <summary>A deposit row as the screen saves it.</summary>
    Private Sub Deposit(ByVal CusCode As Integer, ByVal RecIss As String, ByVal Amount As Integer, ByVal RefNo As Integer, Optional ByVal More As String = "")
        ' More must start with a comma and carry three quoted values, for Remarks, Remarks2 and
        ' Remarks3; when it is empty those columns are not named at all. RecIssNo repeats RefNo,
        ' DepositNo is "D-" plus RefNo (so RefNo 9 gives D-9), and De is N for a live row.
        Exec("insert into DepositOutstandings (CusCode,RDate,RecIss,Amount,RefNo,RecIssNo,YearControl,DepositNo,De" & If(More = "", "", ",Remarks,Remarks2,Remarks3") & ") values (" &
             CusCode & ",'" & Today.ToString("dd/MMM/yyyy") & "','" & RecIss & "'," & Amount & "," & RefNo & "," & RefNo & ",'A','D-" & RefNo & "','N'" & More & ")", TranDb)
    End Sub

    <Fact>
    Public Sub NewDepositClearsTheEntry()
        Frm.TxtDepNo.Text = "D-1" : Frm.TxtAmount.Text = "500" : Frm.TxtDoctor.Text = "DR X"
        ' The counter is renamed after the screen has loaded, so the check below shows that Add
        ' rereads the cash counters from the table.
        Exec("update CashCounter set CashCounter='COUNTER 1'")
        Frm.CmdAdd.PerformClick()
        Assert.Equal("", Frm.TxtDepNo.Text & Frm.TxtAmount.Text & Frm.TxtDoctor.Text)
        Assert.StartsWith("COUNTER 1", Frm.CboCashCounter.Text)
        ' Combo texts carry the code after a backtick, so the seeded branch 2 shows as a name
        ' ending in `2.
        Assert.EndsWith("`2", Frm.CboBranch.Text)
    End Sub

    <Fact>
    Public Sub SavingAReceiptWritesTheDepositAndItsNumbers()
        Frm.CmdAdd.PerformClick()
        ' F1 fills the party list, the text is set to the first entry matching the prefix, and
        ' Enter takes it, which loads the address lines checked next.
        Press(Frm.CmbParty, Keys.F1)
        Frm.CmbParty.Text = Frm.CmbParty.Items(Frm.CmbParty.FindString("RAVI"))
        Press(Frm.CmbParty, Keys.Enter)
        Assert.Contains("MAIN ROAD", Frm.LstAddress.Items.Cast(Of ListViewItem).Select(Function(I) I.Text))
        Frm.TxtDepNo.Text = "D-11" : Frm.CboIdProof.Text = "AADHAAR" : Frm.TxtRemarks1.Text = "2 CYLINDERS"
        Frm.CboType.Text = "RECEIPT" : Frm.TxtAmount.Text = "500" : Frm.TxtPatientName.Text = "KUMAR" : Frm.TxtDoctor.Text = "DR X"
        ' Yes answers the save prompt and No answers the print question, so the save runs without
        ' printing.
        Using Box As New Dialogs("Yes", "No")
            Press(Frm.TxtDoctor, Keys.Enter)
            Assert.Equal("Do You Want Save|ReceiptNo : 8 Are You Print", String.Join("|", Box.Messages))
        End Using
        Dim Row = Rows("select * from DepositOutstandings", TranDb).Rows.Cast(Of DataRow).Single()
        Assert.Equal("CR38-A2", Row("BillNo"))
        ' The expected values show where each field lands: the ID proof in Remarks2, the first
        ' remarks box in Remarks, the patient in Remarks3 and the doctor in Remarks4. RefNo 101
        ' and RecIssNo 8 are the advanced counters.
        Assert.Equal("5|500|R|CREC|CR|101|8|A|D-11|AADHAAR|2 CYLINDERS|KUMAR|DR X", String.Join("|", {CInt(Row("CusCode")), CInt(Row("Amount")), Row("RecIss"), Row("BType"), Row("Flag"), CInt(Row("RefNo")), Row("RecIssNo"), Row("YearControl"), Row("DepositNo"), Row("Remarks2"), Row("Remarks"), Row("Remarks3"), Row("Remarks4")}))
        Dim Ctl = Rows("select RefNo,OutStandDepReceiptNo,Lok from BControl", TranDb).Rows(0)
        ' After the save, RefNo and the receipt number stay advanced and Lok is back to N.
        Assert.Equal("101|8|N", CInt(Ctl(0)) & "|" & Ctl(1) & "|" & Ctl(2))
        ' The emptied amount box shows the screen was reset for the next entry.
        Assert.Equal("", Frm.TxtAmount.Text)
    End Sub

    <Fact>
    Public Sub AnUnwritablePrintNoteAfterTheSaveLeavesTheDepositSavedOnce()
        WithUnwritablePrintNote(Sub()
            Frm.CmdAdd.PerformClick()
            Frm.CmbParty.Text = "RAVI GASES`5" : Frm.CboType.Text = "RECEIPT" : Frm.TxtAmount.Text = "500" : Frm.TxtDepNo.Text = "D-12"
            Using Box As New Dialogs("Yes")
                ' The save is answered Yes and the print step then fails, so the exception escapes
                ' the key press after the write is done.
                Assert.ThrowsAny(Of Exception)(Sub() Press(Frm.TxtDoctor, Keys.Enter))
                Assert.Equal("Do You Want Save", String.Join("|", Box.Messages))
            End Using
        End Sub)
        ' Exactly one deposit exists, so the failure left no half-written entry and no second
        ' copy.
        Assert.Equal("D-12", Rows("select DepositNo from DepositOutstandings", TranDb).Rows.Cast(Of DataRow).Single()(0))
        ' Strings are kept and numbers are turned to Integer so that decimal columns compare
        ' without trailing zeros. The counters advanced exactly once.
        Assert.Equal("101|8|N", String.Join("|", Rows("select RefNo,OutStandDepReceiptNo,Lok from BControl", TranDb).Rows(0).ItemArray.Select(Function(V) If(TypeOf V Is String, V, CInt(V)))))
    End Sub

    <Fact>
    Public Sub ViewListsTheDepositsByTypePartyAndBalance()
        ' Party 5 has a receipt of 500 and an issue of 200; party 6 has a receipt of 300 and an
        ' issue of 300, so party 6 nets to zero.
        Deposit(5, "R", 500, 1) : Deposit(5, "I", 200, 2) : Deposit(6, "R", 300, 3) : Deposit(6, "I", 300, 4)
        ' Marking RefNo 2 with De='Y' takes party 5's issue out of the view.
        Exec("update DepositOutstandings set De='Y' where RefNo=2", TranDb)
        Dim Listed = Function() String.Join(",", CType(Frm.DataProduct.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(R) R("CusName") & " " & R("RecIss") & CInt(R("Amount"))))
        ' With the type filter on RECEIPT and the nil box clear, only party 5's 500 is listed;
        ' party 6's balance is zero, so it is left out.
        Frm.CboEType.Text = "RECEIPT"
        Frm.CmdView.PerformClick()
        Assert.Equal("RAVI GASES R500", Listed())
        ' With ChkNil checked and the type filter cleared, the zero-balance party 6 shows both its
        ' receipt and its issue.
        Frm.ChkNil.Checked = True : Frm.CboEType.Text = "" : Frm.CmbEParty.Text = "ANU AGENCY`6"
        Frm.CmdView.PerformClick()
        Assert.Equal("ANU AGENCY R300,ANU AGENCY I300", Listed())
    End Sub

    <Fact>
    Public Sub PrintingAViewedDepositWritesTheReceipt()
        ' The three extra values fill Remarks, Remarks2 and Remarks3, which the printed receipt is
        ' expected to carry.
        Deposit(5, "R", 750, 9, ",'2 CYLINDERS','AADHAAR','KUMAR'")
        Frm.CmdView.PerformClick()
        Frm.DataProduct.CurrentCell = Frm.DataProduct.Rows(0).Cells(2)
        Using Box As New Dialogs("No", "No")
            ' D on the focused row prints that deposit. Answering No to the laser question and No
            ' to the print question still leaves the text receipt written to SupSales.txt, which
            ' is read below.
            Press(Frm.DataProduct, Keys.D)
            Assert.Equal("Lazer|Do You Want Print", String.Join("|", Box.Messages))
        End Using
        Dim Bill = File.ReadAllText(Path.Combine(SKCurDir, "SupSales.txt"))
        ' The address line joins DoorNo and Add1, the deposit number D-9 comes from RefNo 9, and
        ' the amount prints with two decimals.
        For Each Part In {"CYLINDER DEPOSIT RECEIPT", "RAVI GASES", "12 MAIN ROAD", "Dep.No: D-9", "ID : AADHAAR", "2 CYLINDERS", "PATIENT NAME      : KUMAR", "750.00"}
            Assert.Contains(Part, Bill)
        Next
    End Sub

    <Fact>
    Public Sub ExitClosesTheScreenSoTheMenuOpensItAgain()
        Frm.Close()
        ' Closing clears the open flag, so the next menu click has to build the screen anew.
        Assert.False(VFrmGasDeposit)
        Using Box As New Dialogs()
            RENRIVIK.My.MyProject.Forms.MainForm.MnuDepositEntry.PerformClick()
        End Using
        ' The form is fetched again after reopening, since the field still points to the instance
        ' that was closed.
        Frm = RENRIVIK.My.MyProject.Forms.FrmDepositNew
        Assert.True(Frm.Visible And VFrmGasDeposit)
    End Sub

    <Fact>
    Public Sub AnEmptyPartyIsRefused()
        Frm.CboType.Text = "RECEIPT" : Frm.TxtAmount.Text = "500"
        Using Box As New Dialogs()
            ' Enter on the empty party gives the first message and the save attempt gives the
            ' second; nothing is written.
            Press(Frm.CmbParty, Keys.Enter)
            Press(Frm.TxtDoctor, Keys.Enter)
            Assert.Equal("Party Name Invalid|Invalid Party Name", String.Join("|", Box.Messages))
        End Using
        Assert.Equal(0, Rows("select * from DepositOutstandings", TranDb).Rows.Count)
    End Sub

    <Fact>
    Public Sub AZeroAmountIsRefused()
        Frm.CmbParty.Text = "RAVI GASES`5" : Frm.CboType.Text = "RECEIPT" : Frm.TxtAmount.Text = "0"
        Using Box As New Dialogs()
            ' Zero is refused when the amount is entered and again at save.
            Press(Frm.TxtAmount, Keys.Enter)
            Press(Frm.TxtDoctor, Keys.Enter)
            Assert.Equal("Invalid Amount|Invalid Amount", String.Join("|", Box.Messages))
        End Using
        Assert.Equal(0, Rows("select * from DepositOutstandings", TranDb).Rows.Count)
        ' The counters stay at the seeded 100 and 7, so a refused save draws no numbers.
        Assert.Equal("100|7", String.Join("|", Rows("select RefNo,OutStandDepReceiptNo from BControl", TranDb).Rows(0).ItemArray.Select(Function(V) CInt(V))))
    End Sub
End Class
