Imports System.IO
Imports RENRIVIK

''' <summary>FrmEmptyReceive (EMPTY ENTRY): receiving empties and saving, the view, the empty report with its export, exit; a missing party, a receipt with no cylinders.</summary>
Public Class FrmEmptyReceiveTests
    Implements IDisposable

    ''' <summary>
    ''' Each test seeds one branch, one counter, two parties and one product with code 7, and resets
    ''' DCEmptyNo to 0 so the first saved receipt is number 1. No screen is opened here; each test
    ''' opens it through Open.
    ''' </summary>
    Public Sub New()
        TestEnv.Start()
        Exec("delete from Branch; insert into Branch (BranchCode,Branch,Active) values (2,'MAIN','Y')")
        Exec("delete from CashCounter; insert into CashCounter (CashCounter,CashCounterCode,BranchCode,Active,Node_Id) values ('C1','3',2,'Y','0001')")
        Exec("delete from Customer; insert into Customer (CusCode,CusName) values (5,'ACME GASES'); insert into Customer (CusCode,CusName) values (6,'ZEN WORKS')")
        Exec("delete from Product; insert into Product (ProCode,ProName,Active) values (7,'OXYGEN','Y')")
        Exec("delete from GasEmptyDC; delete from GasDC; update BControl set RefNo=0,DCEmptyNo=0,Lok='',YearControl=''", TranDb)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The screen is closed only while its open flag is set.
        If VFrmEmptyReceive Then RENRIVIK.My.MyProject.Forms.FrmEmptyReceive.Close()
    End Sub

    ' The screen as MainForm opens it: the menu item, VISIBLES, Show.
    Private Function Open() As FrmEmptyReceive
        ' The menu click opens the screen, and CmdAdd then starts the blank entry that every test
        ' assumes.
        RENRIVIK.My.MyProject.Forms.MainForm.MnuEmptyEntry.PerformClick()
        Open = RENRIVIK.My.MyProject.Forms.FrmEmptyReceive
        Open.CmdAdd.PerformClick()
    End Function

    ' One line of empties: the type picked from the F1 list, the count entered.
    Private Sub AddEmpties(ByVal F As FrmEmptyReceive, ByVal Count As String)
        Press(F.CboProduct, Keys.F1)
        ' The first list item is the only seeded product, so the line is for product code 7.
        F.CboProduct.Text = F.CboProduct.Items(0)
        Press(F.CboProduct, Keys.Enter)
        F.TxtEmptyCylinder.Text = Count
        ' Enter on the count adds the line to the grid, below the header row.
        Press(F.TxtEmptyCylinder, Keys.Enter)
    End Sub

    Private Sub AddReceipt(ByVal Cus As Integer, ByVal DCNo As String, ByVal Vehicle As String, ByVal Qty As Integer)
        ' Every row uses RefNo and RecIssNo 1, branch 2 and today's date. The bill number is EM3
        ' plus the DC number plus -2, so E1 gives EM3E1-2.
        Exec("insert into GasEmptyDC (CusCode,RDate,DCNo,BillNo,TypeName,EmptyQty,Vehicle,RefNo,RecIssNo,YearControl,Branch,De) values (" &
             Cus & ",'" & Format(Today, "dd/MMM/yyyy") & "','" & DCNo & "','EM3" & DCNo & "-2','OXYGEN'," & Qty & ",'" & Vehicle & "',1,1,'',2,'N')", TranDb)
    End Sub

    <Fact>
    Public Sub ReceivingEmptiesSavesTheReceipt()
        Dim F = Open()
        ' The party's account head is seeded after the screen opens but before the save.
        Exec("delete from AcHeadMaster; insert into AcHeadMaster (CusCode,De) values (5,'N')", TranDb)
        F.TxtDcNo.Text = "D7"
        Press(F.CmbParty, Keys.F1)
        ' F1 brings up the first party, shown with its code to two decimals.
        Assert.Equal("ACME GASES`5.00", F.CmbParty.Text)
        Press(F.CmbParty, Keys.Enter)
        F.TxtVehicle.Text = "TN01"
        AddEmpties(F, "4")
        Using Box As New Dialogs("Yes")
            ' Escape on the product box starts the save.
            Press(F.CboProduct, Keys.Escape)
            Assert.Equal("Do You Want Save|Empty ReceiptNo : 1", String.Join("|", Box.Messages))
        End Using
        Dim R = Rows("select * from GasEmptyDC", TranDb)
        Assert.Equal(1, R.Rows.Count)
        With R.Rows(0)
            ' Receipt 1 gives the bill number EM31-2, and the row is marked as a receipt, R.
            Assert.Equal("D7|TN01|OXYGEN|EM31-2|R", String.Join("|", .Item("DCNo"), .Item("Vehicle"), .Item("TypeName"), .Item("BillNo"), .Item("RecIss")))
            Assert.Equal({5D, 4D, 7D, 1D}, {CDec(.Item("CusCode")), CDec(.Item("EmptyQty")), CDec(.Item("ProCode")), CDec(.Item("RecIssNo"))})
        End With
        ' DCEmptyNo moves from 0 to 1 and Lok ends at N.
        Assert.Equal("1|N", String.Join("|", Rows("select DCEmptyNo,Lok from BControl", TranDb).Rows(0).ItemArray))
        Assert.Contains("RecIssNo    :1", File.ReadAllText(Path.Combine(SKCurDir, "SupSalPrint.txt")))
        ' Only the header row remains, so the grid was cleared after the save.
        Assert.Equal(1, F.Msf.Rows.Count)
    End Sub

    <Fact>
    Public Sub AScannedCylinderIsSavedBesideTheCountedEmpties()
        Exec("delete from TagType; insert into TagType (TagTypeCode,Type,Active) values (4,'OXYGEN','Y')")
        Exec("delete from SubProduct; insert into SubProduct (SubCode,SubProName,ProCode,TagType,Active,Taged) values (11,'OX-1',7,4,'Y','N')")
        Dim F = Open()
        F.CmbParty.Text = "ACME GASES`5"
        AddEmpties(F, "4")
        F.TxtSLNo.Text = "OX-1"
        Press(F.TxtSLNo, Keys.Enter)
        Using New Dialogs("Yes")
            Press(F.CboProduct, Keys.Escape)
        End Using
        Dim R = Rows("select SerialNo,SubCode from GasEmptyDC order by SubCode", TranDb)
        ' Two rows are saved: the counted line, with an empty serial and SubCode 0, and the
        ' scanned OX-1 with SubCode 11. Ordering by SubCode puts the counted line first.
        Assert.Equal({"|0", "OX-1|11"}, R.Rows.Cast(Of DataRow).Select(Function(W) W(0) & "|" & Val(W(1))))
    End Sub

    <Fact>
    Public Sub EmptiesOfATypeTypedWithoutItsCodeAreRefused()
        Dim F = Open()
        ' The text lacks the backtick code, so the type cannot be resolved and the line is
        ' refused.
        F.CboProduct.Text = "OXYGEN"
        F.TxtEmptyCylinder.Text = "4"
        Using Box As New Dialogs()
            Press(F.TxtEmptyCylinder, Keys.Enter)
            Assert.Equal({"Invalid TYPE"}, Box.Messages)
        End Using
        ' The grid holds only its header, so no line was added.
        Assert.Equal(1, F.Msf.Rows.Count)
    End Sub

    <Fact>
    Public Sub ViewListsTheReceiptsTheFiltersKeepWithTotals()
        ' There are three receipts: E1 and E2 for party 5 on different vehicles, and E3 for party
        ' 6 on TN01.
        AddReceipt(5, "E1", "TN01", 2)
        AddReceipt(5, "E2", "TN09", 3)
        AddReceipt(6, "E3", "TN01", 4)
        Dim F = Open()
        F.CmdView.PerformClick()
        F.CmbEParty.Text = "ACME GASES`5"
        F.TxtVVehicle.Text = "TN01"
        ' Party 5 and vehicle TN01 together keep only E1, so the grid holds the header, E1, a type
        ' total of 2 and a grand total of 2.
        F.cmdOK.PerformClick()
        With F.MsfView
            Assert.Equal(4, .Rows.Count)
            Assert.Equal("E1|ACME GASES", .Item(1, "DCNo") & "|" & .Item(1, "CusName"))
            Assert.Equal("TYPE TOTAL|2|TOTAL|2", .Item(2, "CusName") & "|" & Val(.Item(2, "EmptyQty")) & "|" & .Item(3, "CusName") & "|" & Val(.Item(3, "EmptyQty")))
        End With
    End Sub

    <Fact>
    Public Sub EmptyReportBalancesDeliveriesAgainstEmptiesAndOpensInExcel()
        For I = 1 To 3
            ' Three deliveries of the same type for party 5 today, set against one receipt of 2
            ' empties below, give DC 3, empty 2 and balance 1 on the Total row.
            Exec("insert into GasDC (CusCode,RDate,DCNo,TypeName,ProCode,TagType,Branch,RefNo,RecIssNo,YearControl,De) values (5,'" & Format(Today, "dd/MMM/yyyy") & "','D1','OXYGEN',7,0,2,1,1,'','N')", TranDb)
        Next
        AddReceipt(5, "E1", "TN01", 2)
        Dim F = Open()
        F.CmdView.PerformClick()
        F.cmdEmptyReport.PerformClick()
        With F.MsfView
            Assert.Equal(5, .Rows.Count)
            Assert.Equal("Total|3|2|1", .Item(4, "TypeName") & "|" & Val(.Item(4, "DCQty")) & "|" & Val(.Item(4, "EmptyQty")) & "|" & Val(.Item(4, "BalQty")))
        End With
        Dim Xls As String = Path.Combine(SKCurDir, "empty.xls")
        ' FileAnswer supplies the save path that F4 asks for.
        Using New FileAnswer(Xls)
            Press(F.MsfView, Keys.F4)
        End Using
        ' There is one line per grid row, header included.
        Assert.Equal(5, File.ReadAllLines(Xls).Length)
        ' The exported sheet is expected to open in a visible window titled with the file name.
        Assert.Contains(Application.OpenForms.Cast(Of Form), Function(W) W.Text = "empty.xls" AndAlso W.Visible)
    End Sub

    <Fact>
    Public Sub ExitKeepsTheScreenOpenAndRefreshesTheViewList()
        ' ViewMaster is emptied first, so the entry seen in the main list afterwards can only come
        ' from the exit.
        Exec("delete from ViewMaster")
        Dim F = Open()
        F.CmdExit.PerformClick()
        ' Minimized is not read back under Xvfb (no window manager); the screen stays loaded.
        Assert.True(VFrmEmptyReceive AndAlso Not F.IsDisposed)
        Assert.Equal("EMPTY ENTRY", RENRIVIK.My.MyProject.Forms.MainForm.DataProduct.Rows(0).Cells(0).Value)
    End Sub

    <Fact>
    Public Sub AReceiptWithoutAPartyIsRefused()
        Dim F = Open()
        AddEmpties(F, "4")
        Using Box As New Dialogs()
            ' Enter on the empty party gives the first message and the save attempt gives the
            ' second.
            Press(F.CmbParty, Keys.Enter)
            Press(F.CboProduct, Keys.Escape)
            Assert.Equal({"Party Name Invalid", "Invalid Party Name"}, Box.Messages)
        End Using
        Assert.Equal(0, Rows("select * from GasEmptyDC", TranDb).Rows.Count)
    End Sub

    <Fact>
    Public Sub AReceiptWithNoCylindersIsRefused()
        Dim F = Open()
        F.CmbParty.Text = "ACME GASES`5"
        Using Box As New Dialogs()
            Press(F.CboProduct, Keys.Escape)
            ' With a party but no lines, the save is refused before any number is drawn, so
            ' DCEmptyNo stays 0.
            Assert.Equal({"Invalid Empty Items"}, Box.Messages)
        End Using
        Assert.Equal(0, Rows("select * from GasEmptyDC", TranDb).Rows.Count)
        Assert.Equal(0D, CDec(Rows("select DCEmptyNo from BControl", TranDb).Rows(0)(0)))
    End Sub

End Class
