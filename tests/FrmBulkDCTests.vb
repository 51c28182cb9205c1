Imports System.IO
Imports RENRIVIK

''' <summary>FrmBulkDC (BULK DC): a new bulk DC saved for a party, the view with its filters, exit, and the save's checks.</summary>
Public Class FrmBulkDCTests
    Implements IDisposable
    Private ReadOnly Main As MainForm = RENRIVIK.My.MyProject.Forms.MainForm

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so this constructor reseeds the
    ''' data every time. It clears the master tables, then adds branch 2, counter code '3', parties
    ''' 5 and 6, product 1, tag type 4 and the tagged sub product 11 'LOX' that AddItem picks.
    ''' </summary>
    Public Sub New()
        TestEnv.Start()
        ' The deletes run before the inserts so the fixed codes below cannot collide with rows
        ' left by an earlier test.
        For Each T In {"Branch", "CashCounter", "Customer", "Product", "TagType", "SubProduct"}
            Exec("delete from " & T)
        Next
        Exec("insert into Branch (BranchCode,Branch,Active) values (2,'MAIN','Y')")
        Exec("insert into CashCounter (CashCounter,CashCountercode,Node_Id,BranchCode,Active) values ('C1','3','0001',2,'Y')")
        Exec("insert into Customer (CusCode,CusName,De) values (5,'ABC GASES','N')")
        Exec("insert into Customer (CusCode,CusName,De) values (6,'XYZ GASES','N')")
        Exec("insert into Product (ProCode,ProName) values (1,'LIQUID')")
        Exec("insert into TagType (TagTypeCode,Type) values (4,'OXYGEN')")
        Exec("insert into SubProduct (SubCode,SubProName,ProCode,TagType,Active,Taged) values (11,'LOX',1,4,'Y','Y')")
        Exec("delete from GasDC", TranDb)
        ' The counters start at DCNo 41 and RefNo 7, so a save is expected to issue DC 42 and
        ' reference 8. The expected bill number DC342-A2 lines up with counter code 3, issue 42,
        ' year control 'A' and branch 2.
        Exec("update BControl set Lok='',DCNo=41,RefNo=7,YearControl='A'", TranDb)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing disposes the default instance, so the next test's access through My.Forms gets a
        ' fresh screen.
        RENRIVIK.My.MyProject.Forms.FrmBulkDC.Close()
    End Sub

    ' Opens the screen from the menu as MainForm does, and starts a new DC.
    Private Function Open() As FrmBulkDC
        Main.MnuBulkDC.PerformClick()
        Dim F As FrmBulkDC = RENRIVIK.My.MyProject.Forms.FrmBulkDC
        ' Every test types into a new DC, which CmdAdd starts after the menu has shown the screen.
        F.CmdAdd.PerformClick()
        Return F
    End Function

    ''' <summary>
    ''' Serial text then Enter, and quantity then Enter, put one item row into Msf. The first save
    ''' test sees 2 grid rows after one item.
    ''' </summary>
    Private Shared Sub AddItem(ByVal F As FrmBulkDC, ByVal Liquid As String, ByVal Qty As String)
        F.TxtSLNo.Text = Liquid : Press(F.TxtSLNo, Keys.Enter)
        F.TxtQty.Text = Qty : Press(F.TxtQty, Keys.Enter)
    End Sub

    <Fact>
    Public Sub SavesABulkDCWithItsCountersAndPrintFile()
        Dim F = Open()
        ' The queued answers are "Yes" to the save question and "OK" to the issue-number notice;
        ' Box.Messages keeps the prompt texts in order.
        Using Box As New Dialogs("Yes", "OK")
            F.TxtDcNo.Text = "D-100"
            ' A party is typed as name, a backtick, then its code.
            F.CmbParty.Text = "ABC GASES`5" : Press(F.CmbParty, Keys.Enter)
            AddItem(F, "LOX", "12.5")
            Assert.Equal(2, F.Msf.Rows.Count)
            F.TxtVehicle.Text = "TN01" : F.TxtRefNo.Text = "R9"
            ' Enter on the reference box triggers the save in every test here.
            Press(F.TxtRefNo, Keys.Enter)
            Assert.Equal("Do You Want Save|DC IssueNo : 42", String.Join("|", Box.Messages))
        End Using
        Dim Dc = Rows("select CusCode,DCNo,BillNo,SerialNo,TypeName,GasName,Weight,RecIssNo,RefNo,Vehicle,ReferNo,Branch,RecIss from GasDC", TranDb)
        Assert.Equal(1, Dc.Rows.Count)
        ' CusCode comes back as 5.00, weight as 12.500, RefNo as 8.00 (7 + 1), and RecIss holds
        ' 'I' for an issue.
        Assert.Equal("5.00|D-100|DC342-A2|LOX|LIQUID|OXYGEN|12.500|42|8.00|TN01|R9|2|I", String.Join("|", Dc.Rows(0).ItemArray.Select(Function(v) v.ToString())))
        Dim Bc = Rows("select DCNo,RefNo,Lok from BControl", TranDb).Rows(0)
        ' After the save the lock flag reads 'N'.
        Assert.Equal("42|8|N", Bc(0) & "|" & Val(Bc(1)) & "|" & Bc(2))
        Assert.Contains("RecIssNo    :42", File.ReadAllLines(Path.Combine(conset.SKCurDir, "SupSalPrint.txt")))
        ' Only the grid's first row remains, so the screen is ready for the next DC.
        Assert.Equal(1, F.Msf.Rows.Count)
    End Sub

    <Fact>
    Public Sub AnUnwritablePrintNoteAfterTheSaveLeavesTheDCSavedOnce()
        WithUnwritablePrintNote(Sub()
            Dim F = Open()
            F.TxtDcNo.Text = "D-101" : F.CmbParty.Text = "ABC GASES`5"
            AddItem(F, "LOX", "5")
            Using Box As New Dialogs("Yes")
                ' The Enter must raise an exception, yet only after both prompts have shown.
                Assert.ThrowsAny(Of Exception)(Sub() Press(F.TxtRefNo, Keys.Enter))
                Assert.Equal("Do You Want Save|DC IssueNo : 42", String.Join("|", Box.Messages))
            End Using
        End Sub)
        ' Single() fails on zero rows or on more than one, so this proves the DC was stored
        ' exactly once.
        Assert.Equal("D-101", Rows("select DCNo from GasDC", TranDb).Rows.Cast(Of DataRow).Single()(0))
        Dim Bc = Rows("select DCNo,RefNo,Lok from BControl", TranDb).Rows(0)
        ' The counters moved by one step each, as in a normal save.
        Assert.Equal("42|8|N", Bc(0) & "|" & Val(Bc(1)) & "|" & Bc(2))
    End Sub

    <Fact>
    Public Sub ViewListsTheDCsTheFiltersLeave()
        ' Three DCs: D-1 and D-2 for party 5, D-3 for party 6; D-1 and D-3 share vehicle TN01.
        ' Only D-1 meets both filters set below.
        For Each V In {"5,'D-1','TN01','R1',10,1", "5,'D-2','TN02','R2',20,2", "6,'D-3','TN01','R1',30,3"}
            Exec("insert into GasDC (CusCode,DCNo,Vehicle,ReferNo,Weight,RecIssNo,RDate,SerialNo,BillNo,RefNo,YearControl,Branch,De) values (" & V & ",'" & Format(Today, "dd/MMM/yyyy") & "','LOX','DC1-A2',1,'A',2,'N')", TranDb)
        Next
        Dim F = Open()
        ' With no filters set, the first View lists all three DCs.
        F.CmdView.PerformClick()
        Assert.True(F.FrameView.Visible)
        Assert.Equal(3, CType(F.DataProduct.DataSource, DataTable).Rows.Count)
        F.CmbEParty.Text = "ABC GASES`5" : F.TxtVVehicle.Text = "TN01"
        F.CmdView.PerformClick()
        Dim View = CType(F.DataProduct.DataSource, DataTable)
        ' The quantity is compared through Val so that its number format cannot affect the result.
        Assert.Equal("D-1|ABC GASES|10", String.Join("|", View.Rows.Cast(Of DataRow)().Select(Function(r) r("DCNo") & "|" & r("CusName") & "|" & Val(r("QTY")))))
    End Sub

    <Fact>
    Public Sub ExitLeavesTheScreenOpenAndListsIt()
        Dim F = Open()
        ' The source is cleared first, so the list checked below must come from the exit.
        Main.DataProduct.DataSource = Nothing
        F.CmdExit.PerformClick()
        Assert.True(conset.VFrmBulkDC And Not F.IsDisposed)
        Assert.Contains("BULK DC", CType(Main.DataProduct.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) r("Name").ToString()))
    End Sub

    ''' <summary>
    ''' Each case breaks one rule: no party, a date one day ahead, and no item. Each must give its
    ''' own message.
    ''' </summary>
    <Theory>
    <InlineData("", 0, True, "Invalid Party Name")>
    <InlineData("ABC GASES`5", 1, True, "Not Accept Future Date")>
    <InlineData("ABC GASES`5", 0, False, "Invalid DC Items")>
    Public Sub SaveRefusesABadDC(ByVal Party As String, ByVal DaysAhead As Integer, ByVal WithItem As Boolean, ByVal Message As String)
        Dim F = Open()
        Using Box As New Dialogs()
            F.CmbParty.Text = Party
            F.DtpDcDate.Value = Today.AddDays(DaysAhead)
            If WithItem Then AddItem(F, "LOX", "5")
            Press(F.TxtRefNo, Keys.Enter)
            Assert.Equal(Message, Trim(String.Join("|", Box.Messages)))
        End Using
        ' A refused save writes no GasDC row.
        Assert.Equal(0, Rows("select * from GasDC", TranDb).Rows.Count)
    End Sub
End Class
