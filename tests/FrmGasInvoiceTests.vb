Imports System.IO
Imports RENRIVIK

''' <summary>FrmGasInvoice (INVOICE ENTRY): a new invoice, saving one with its taxes and totals, the
''' view, the DC import, the bill, the export, exit and the import from the paired server.</summary>
Public Class FrmGasInvoiceTests
    Implements IDisposable
    Private Shared ReadOnly Main As MainForm = RENRIVIK.My.MyProject.Forms.MainForm

    Public Sub Dispose() Implements IDisposable.Dispose
        RENRIVIK.My.MyProject.Forms.FrmGasInvoice.Close()
    End Sub

    Public Sub New()
        TestEnv.Start()
    End Sub

    ' A party with a rate for D-type oxygen, the ledger codes, a counter on this node, and two
    ' cylinders of DC 11 not yet billed.
    Private Shared Sub Data()
        For Each T In {"Branch", "CashCounter", "Customer", "Category", "ParamControl", "TagType", "Product", "SubProduct", "CylinderRateMaster"}
            Exec("delete from " & T)
        Next
        For Each T In {"GasDC", "GasSales", "Collection", "OutStanding", "BranchBControl", "AcHeadMaster"}
            Exec("delete from " & T, TranDb)
        Next
        Exec("insert into Branch (BranchCode,Branch,Active) values (1,'MAIN','Y')")
        Exec("insert into CashCounter (CashCounter,CashCounterCode,Node_Id,BranchCode,Active) values ('COUNTER','1','0001',1,'Y')")
        Exec("insert into Customer (CusCode,CusName,Category,Add1,City,De) values (101,'ABC WELDING','','1 MAIN ROAD','SALEM','')")
        Exec("insert into Category (CategoryCode,Tax,SalesCode,SalTaxCode,SalTaxCGSTCode,SalTaxSGSTCode,SalTaxIGSTCode) values ('GASES',18,11,12,13,14,15)")
        Exec("insert into ParamControl (ParamCode,ParamLong) values ('ROUNDOFFCODE',21)")
        Exec("insert into ParamControl (ParamCode,ParamLong) values ('DiscountCode',22)")
        Exec("insert into ParamControl (ParamCode,ParamLong) values ('CASHCODE',23)")
        Exec("insert into TagType (TagTypeCode,Type,HSNCodeG,CategoryG) values (1,'OXYGEN','28044090','GASES')")
        Exec("insert into Product (ProCode,ProName) values (5,'D TYPE')")
        Exec("insert into SubProduct (SubCode,SubProName,ProCode,TagType) values (1,'CYL-A',5,1)")
        Exec("insert into SubProduct (SubCode,SubProName,ProCode,TagType) values (2,'CYL-B',5,1)")
        Exec("insert into CylinderRateMaster (Rno,CusCode,TagType,ProCode,FrDate,Rate,Active,De) values (1,101,1,5,'01/Jan/2020',250,'Y','')")
        Exec("insert into AcHeadMaster (CusCode,De) values (101,'')", TranDb)
        Exec("update BControl set YearControl='25',Lok='',RefNo=0", TranDb)
        Exec("insert into BranchBControl (BranchCodes,Lok,SalesNo) values (1,'',0)", TranDb)
        For Sub1 = 1 To 2
            Exec("insert into GasDC (CusCode,RDate,DCNo,BillNo,RefNo,RecIssNo,YearControl,GasName,TypeName,SubCode,ProCode,TagType,Branch,De) values (101,'" & Format(Today, "dd/MMM/yyyy") & "','11','DC1',1,1,'25','OXYGEN','D TYPE'," & Sub1 & ",5,1,1,'')", TranDb)
        Next
    End Sub

    ' Opens the screen as MainForm's menu does.
    Private Shared Function Open() As FrmGasInvoice
        Main.MnuInvoices.PerformClick()
        Return RENRIVIK.My.MyProject.Forms.FrmGasInvoice
    End Function

    ' Picks DC 11 for the party: DC_NO Enter lists its lines, Space marks the first, Enter brings it in.
    Private Shared Sub ImportDc(ByVal F As FrmGasInvoice)
        F.CmbParty.Text = "ABC WELDING`101"
        F.TxtDcNo.Text = "11"
        Press(F.TxtDcNo, Keys.Enter)
        F.DataSearch.CurrentCell = F.DataSearch(0, 0)
        Press(F.DataSearch, Keys.Space)
        Press(F.DataSearch, Keys.Enter)
    End Sub

    ' Saves DC 11 as invoice 1 through the screen (Enter on TOTAL), not printing it.
    Private Shared Function Saved() As FrmGasInvoice
        Saved = Open()
        Using Box As New Dialogs("Yes", "OK", "No")
            ImportDc(Saved)
            Press(Saved.TxtTotal, Keys.Enter)
        End Using
    End Function

    ' The ledger lines of the invoices: account, flag, tax and amount.
    Private Shared Function Ledger() As String
        Return String.Join("|", Rows("select CusCode,Flag,TaxID,Amount from Collection order by CusCode", TranDb).Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0)) & ":" & r(1) & ":" & r(2) & ":" & Format(r(3), "0.00")))
    End Function

    <Fact>
    Public Sub AddStartsANewInvoice()
        Data()
        Dim F = Open()
        Using Box As New Dialogs()
            ImportDc(F)
            Assert.Equal("590.00", F.TxtTotal.Text)
            F.CmdAdd.PerformClick()
            Assert.Empty(Box.Messages)
        End Using
        Assert.Equal({1, 22}, {F.Msf.Rows.Count, F.Msf.Cols.Count})
        Assert.Equal({"", "", "", "LOCAL GST"}, {F.TxtTotal.Text, F.TxtTotQty.Text, F.TxtDcNo.Text, F.CboTaxType.Text})
        Assert.Contains("COUNTER", F.CboCashCounter.Text)
    End Sub

    <Fact>
    Public Sub SavesACashInvoiceWithItsTaxes()
        Data()
        Dim F = Open()
        Using Box As New Dialogs("Yes", "OK", "No")
            ImportDc(F)
            Assert.Equal({"OXYGEN", "D TYPE", "2", "250", "500.00", "18.00", "90.0", "590.00"}, {F.Msf(1, 3), F.Msf(1, 4), F.Msf(1, 7), F.Msf(1, 8) & "", F.Msf(1, 9), F.Msf(1, 10), F.Msf(1, 11), F.Msf(1, 12)})
            F.TxtDiscount.Text = "0.40"
            Press(F.TxtDiscount, Keys.Enter)
            Press(F.TxtRndOff, Keys.Enter)
            Assert.Equal("590.00", F.TxtTotal.Text)
            Press(F.TxtTotal, Keys.Enter)
            Assert.Equal({"Do You Want Save", "Sales No : 1", "Do You Want Print"}, Box.Messages)
        End Using
        Assert.Equal(1, F.Msf.Rows.Count)
        Dim Sale = Rows("select BillNo,Pieces,Rate,Amount,TaxPer,Tax,Total,Discount,RoundOff,TaxType,BillType from GasSales", TranDb)
        Assert.Equal(1, Sale.Rows.Count)
        Assert.Equal({"SA11-251", "LOCAL GST", "C"}, {Sale.Rows(0)("BillNo"), Sale.Rows(0)("TaxType"), Sale.Rows(0)("BillType")})
        Assert.Equal({2D, 250D, 500D, 18D, 90D, 590D, 0.4D, 0.4D}, Enumerable.Range(1, 8).Select(Function(i) CDec(Sale.Rows(0)(i))).ToArray())
        Assert.Equal("11:S::500.00|13:T:CGST:45.00|14:T:SGST:45.00|21:RO::0.40|22:LS::0.40|23:C::590.00", Ledger())
        Assert.Equal(2, Rows("select * from GasDC where Adjt='Y' and AdjtRecIssNo=1 and AdjtBillNo='SA11-251'", TranDb).Rows.Count)
        Assert.Equal({"N", "1"}, {Rows("select Lok from BControl", TranDb).Rows(0)(0), Rows("select SalesNo from BranchBControl", TranDb).Rows(0)(0) & ""})
    End Sub

    <Fact>
    Public Sub SavesACreditInvoiceToAnotherStateWithIgstAndItsOutstanding()
        Data()
        Dim F = Open()
        Using Box As New Dialogs("Yes", "OK", "No")
            ImportDc(F)
            F.CboBillType.Text = "CREDIT"
            F.CboTaxType.Text = "OTHERSTATE"
            Press(F.TxtTotal, Keys.Enter)
        End Using
        Assert.Equal("11:S::500.00|15:T:IGST:90.00|101:CR::590.00", Ledger())
        Dim Owed = Rows("select CusCode,Amount,BillNo,DueDate,RDate from OutStanding", TranDb)
        Assert.Equal({101D, 590D}, {CDec(Owed.Rows(0)("CusCode")), CDec(Owed.Rows(0)("Amount"))})
        Assert.Equal(Today.AddDays(7), CDate(Owed.Rows(0)("DueDate")))
        Assert.Equal("CR", Rows("select BillType from GasSales", TranDb).Rows(0)(0))
    End Sub

    ' BControl's year control a letter, as the bill numbers and the ledger lines hold it as text: the ledger is written.
    <Fact>
    Public Sub SavesTheLedgerUnderALetterYearControl()
        Data()
        Exec("update BControl set YearControl='A'", TranDb)
        Saved()
        Assert.Equal("SA11-A1", Rows("select BillNo from GasSales", TranDb).Rows(0)(0))
        Assert.Equal("11:S::500.00|13:T:CGST:45.00|14:T:SGST:45.00|23:C::590.00", Ledger())
    End Sub

    ' Yes to "Do You Want Print" after the save, then the text bill: its batch file's "type ...>Prn"
    ' sends SupSales.txt to the printer (CUPS' PDF printer, a PDF in ~/PDF a moment later) and the
    ' screen is cleared for the next invoice.
    <Fact>
    Public Sub PrintsTheTextBillAfterSaving()
        Data()
        Dim F = Open()
        Dim Since As Date = Now
        Using Box As New Dialogs("Yes", "OK", "Yes", "No", "No", "Yes", "No")
            ImportDc(F)
            Press(F.TxtTotal, Keys.Enter)
            Assert.Equal({"Do You Want Save", "Sales No : 1", "Do You Want Print", "Do You Want Print in Cupe Meter", "Lazer", "Do You Want Print", "Do You Want Print"}, Box.Messages)
        End Using
        Assert.Equal({1, 1}, {F.Msf.Rows.Count, Rows("select distinct RecIssNo from GasSales", TranDb).Rows.Count})
        Dim Bill As String = Printed(Since, "TOTAL : Rs.")
        For Each Part In {"ABC WELDING", "D TYPE-OXYGEN", "TOTAL : Rs.", "590.00"}
            Assert.Contains(Part, Bill)
        Next
    End Sub

    ' The same with Yes to "Lazer": SKPrint's page (PrintDocument) goes to the printer, drawn where
    ' it is on Windows (the frame, the party, the lines and the total all on the page).
    <Fact>
    Public Sub PrintsTheLaserBillAfterSaving()
        Data()
        Dim F = Open()
        Dim Since As Date = Now
        Using Box As New Dialogs("Yes", "OK", "Yes", "No", "Yes", "Yes", "No", "No", "No"), Print As New CommonBox("")
            ImportDc(F)
            Press(F.TxtTotal, Keys.Enter)
            Assert.Equal({"Do You Want Save", "Sales No : 1", "Do You Want Print", "Do You Want Print in Cupe Meter", "Lazer", "Do You Want ORIGINAL Print", "Do You Want DUPLICATE Print", "Do You Want TRIPLICATE Print", "Do You Want EXTRA COPY Print"}, Box.Messages)
        End Using
        Assert.Equal(1, F.Msf.Rows.Count)
        Dim Bill As String = Printed(Since, "ORIGINAL")
        For Each Part In {"ABC WELDING", "D TYPE-OXYGEN", "CYL-A,CYL-B", "TOTAL AMOUNT", "590.00"}
            Assert.Contains(Part, Bill)
        Next
    End Sub

    ' The text (pdftotext -layout) of the PDF that CUPS' PDF printer writes from Since on holding
    ' Part; its jobs are asynchronous, so it is waited for, up to a minute.
    Private Shared Function Printed(ByVal Since As Date, ByVal Part As String) As String
        Dim Until As Date = Now.AddSeconds(60)
        Do Until Now > Until
            Threading.Thread.Sleep(500)
            For Each Pdf In New DirectoryInfo(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")).GetFiles("*.pdf").Where(Function(i) i.LastWriteTime >= Since)
                Printed = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("pdftotext", "-layout """ & Pdf.FullName & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd()
                If Printed.Contains(Part) Then Return Printed
            Next
        Loop
        Return ""
    End Function

    ' Mono's DataGridView, on Enter on the DC list's last line, added a row to the list, and the
    ' next search of the session lost its last DC: a single one gave "No Record Found".
    <Fact>
    Public Sub TheNextDcSearchListsEveryDcAfterEnterOnTheListsLastLine()
        Data()
        Exec("insert into GasDC (CusCode,RDate,DCNo,BillNo,RefNo,RecIssNo,YearControl,GasName,TypeName,SubCode,ProCode,TagType,Branch,De) values (101,'" & Format(Today, "dd/MMM/yyyy") & "','12','DC2',2,2,'25','OXYGEN','D TYPE',1,5,1,1,'')", TranDb)
        Dim F = Saved()
        Using Box As New Dialogs()
            F.CmbParty.Text = "ABC WELDING`101"
            F.TxtDcNo.Text = "12"
            Press(F.TxtDcNo, Keys.Enter)
            Assert.Empty(Box.Messages)
        End Using
        Assert.Equal({"2", "12"}, {F.DataSearch.Rows.Count & "", F.DataSearch(0, 0).Value & ""})
    End Sub

    ' T with 2.25% on the 500.00 line: the tax keeps two decimals, as the R key's does.
    <Fact>
    Public Sub TaxPercentageOnALineKeepsTwoDecimals()
        Data()
        Dim F = Open()
        Using Box As New Dialogs(), Answer As New InputAnswer("2.25")
            ImportDc(F)
            F.Msf.Row = 1
            Press(F.Msf, Keys.T)
        End Using
        Assert.Equal({"11.25", "511.25", "511.25"}, {F.Msf(1, 11) & "", F.Msf(1, 12) & "", F.TxtTotal.Text})
    End Sub

    <Fact>
    Public Sub DeleteOnAnEmptyGridRemovesNothing()
        Data()
        Dim F = Open()
        Using Box As New Dialogs("Yes")
            Press(F.Msf, Keys.Delete)
            Assert.Equal({"Confirm Delete"}, Box.Messages)
        End Using
        Assert.Equal(1, F.Msf.Rows.Count)
    End Sub

    <Fact>
    Public Sub RefusesAnInvoiceWithoutAPartyOrWithoutItems()
        Data()
        Dim F = Open()
        Using Box As New Dialogs("OK", "OK", "OK")
            ImportDc(F)
            F.CmbParty.Text = ""
            Press(F.TxtTotal, Keys.Enter)
            F.CmdAdd.PerformClick()
            F.CmbParty.Text = "ABC WELDING`101"
            Press(F.TxtTotal, Keys.Enter)
            Assert.Equal({"Invalid Party Name", "Invalid Items"}, Box.Messages)
        End Using
        Assert.Equal(0, Rows("select * from GasSales", TranDb).Rows.Count)
        Assert.Equal(0, Rows("select * from GasDC where Adjt='Y'", TranDb).Rows.Count)
    End Sub

    <Fact>
    Public Sub ViewListsTheInvoicesOfTheChosenPartyAndDc()
        Data()
        Dim F = Saved()
        Exec("insert into GasSales (CusCode,RDate,DCNo,Pieces,Amount,Tax,Total,BillNo,RecIssNo,RefNo,YearControl,Branch,EntryPoint) values (102,'" & Format(Today, "dd/MMM/yyyy") & "','12',1,100,18,118,'SA12-251',2,2,'25',1,'INVOICE ENTRY')", TranDb)
        F.CmdView.PerformClick()
        Assert.True(F.FrameView.Visible)
        Assert.Equal(4, F.MsfView.Rows.Count)
        Assert.Equal({"TOTAL", "708"}, {F.MsfView(3, "CusName"), Format(F.MsfView(3, "Total"), "0")})
        F.CmbEParty.Text = "ABC WELDING`101"
        F.TxtVDCNo.Text = "11"
        F.CmdView.PerformClick()
        Assert.Equal({"ABC WELDING", "SA11-251", "590.00", "TOTAL"}, {F.MsfView(1, "CusName"), F.MsfView(1, "BillNo"), Format(F.MsfView(1, "Total"), "0.00"), F.MsfView(2, "CusName")})
        Assert.Equal(3, F.MsfView.Rows.Count)
        F.TxtVDCNo.Text = "12"
        F.CmdView.PerformClick()
        Assert.Equal(2, F.MsfView.Rows.Count)
    End Sub

    ' Two bills with a discount and a round-off each: the TOTAL row is the sum of the bills'.
    <Fact>
    Public Sub ViewTotalAddsEveryBillsDiscountAndRoundOff()
        Data()
        Dim F = Open()
        For Each Bill In {"1,590,10,0.4", "2,118,3,0.2"}
            Exec("insert into GasSales (CusCode,RDate,DCNo,Pieces,Amount,Tax,RecIssNo,Total,Discount,RoundOff,BillNo,RefNo,YearControl,Branch,EntryPoint) values (101,'" & Format(Today, "dd/MMM/yyyy") & "','11',1,100,18," & Bill & ",'SA',1,'25',1,'INVOICE ENTRY')", TranDb)
        Next
        F.CmdView.PerformClick()
        Assert.Equal({"580.40", "115.20", "TOTAL", "695.60"}, {Format(F.MsfView(1, "Total"), "0.00"), Format(F.MsfView(2, "Total"), "0.00"), F.MsfView(3, "CusName"), Format(F.MsfView(3, "Total"), "0.00")})
    End Sub

    <Fact>
    Public Sub PrintsTheBillAsTextFromTheView()
        Data()
        Dim F = Saved()
        F.CmdView.PerformClick()
        F.MsfView.Row = 1
        Using Box As New Dialogs("No", "No", "No")
            Press(F.MsfView, Keys.D)
            Assert.Equal({"Do You Want Print in Cupe Meter", "Lazer", "Do You Want Print"}, Box.Messages)
        End Using
        Assert.Equal({"RefNo       :1", "RecIssNo    :1", "BillType    :J", "YearControl :25", "BillDate    :" & Format(Today, "dd/MMM/yyyy")}, File.ReadAllLines(Path.Combine(SKCurDir, "SupSalPrint.txt")))
        Dim Bill = File.ReadAllText(Path.Combine(SKCurDir, "SupSales.txt"))
        For Each Part In {"ABC WELDING", "1 MAIN ROAD", "Inv.No: 1", "D TYPE-OXYGEN", "CYL-A,CYL-B", "590.00", "TOTAL : Rs.", "Customer's Signature"}
            Assert.Contains(Part, Bill)
        Next
    End Sub

    ' The text bill is headed CASH BILL with no credit (CR) ledger line, CREDIT BILL with one.
    <Fact>
    Public Sub PrintHeadsTheBillCashOrCredit()
        Data()
        Dim F = Saved()
        F.CmdView.PerformClick()
        F.MsfView.Row = 1
        For Each Head In {"CASH BILL", "CREDIT BILL"}
            Using Box As New Dialogs("No", "No", "No")
                Press(F.MsfView, Keys.D)
            End Using
            Assert.Contains(Head, File.ReadAllText(Path.Combine(SKCurDir, "SupSales.txt")))
            Exec("update Collection set Flag='CR' where Flag='C'", TranDb)
        Next
    End Sub

    ' The copies are declined: the printed page is PrintsTheLaserBillAfterSaving's.
    <Fact>
    Public Sub PrintsTheLaserBillsLinesAndSerials()
        Data()
        Dim F = Saved()
        F.CmdView.PerformClick()
        F.MsfView.Row = 1
        Using Box As New Dialogs("No", "Yes", "No", "No", "No", "No"), Print As New CommonBox("")
            Press(F.MsfView, Keys.D)
            Assert.Equal({"Do You Want Print in Cupe Meter", "Lazer", "Do You Want ORIGINAL Print", "Do You Want DUPLICATE Print", "Do You Want TRIPLICATE Print", "Do You Want EXTRA COPY Print"}, Box.Messages)
        End Using
        Assert.Equal({"1", "11", Format(Today, "dd/MM/yyyy"), "D TYPE-OXYGEN", "28044090", "Nos", "2.00", "250.00", "500.00", "18.00", "90.00", "590.00"}, Enumerable.Range(0, 12).Select(Function(c) F.MsfPrint(1, c) & "").ToArray())
        Assert.Equal("CYL-A,CYL-B", F.MsfPrint(2, 3))
    End Sub

    <Fact>
    Public Sub ExportsTheViewToExcel()
        Data()
        Dim F = Saved()
        F.CmdView.PerformClick()
        Dim Sheet = Path.Combine(SKCurDir, "sales.xls")
        Using Box As New Dialogs(), Save As New CommonBox(Sheet)
            Press(F.MsfView, Keys.F4)
            Assert.Empty(Box.Messages)
        End Using
        Dim Lines = File.ReadAllLines(Sheet)
        Assert.Equal(3, Lines.Length)
        Assert.StartsWith("CusName" & vbTab & "RecDate", Lines(0))
        Assert.StartsWith("ABC WELDING" & vbTab, Lines(1))
        Assert.True(Application.OpenForms.Cast(Of Form).Any(Function(w) w.Text = "sales.xls" AndAlso w.Visible))
    End Sub

    ' Exit keeps the screen open (minimised: Mono under Xvfb reports no window state) and refreshes
    ' MainForm's list of the screens opened.
    <Fact>
    Public Sub ExitLeavesTheScreenOpenAndListsIt()
        Data()
        Exec("delete from ViewMaster")
        Dim F = Open()
        Main.DataProduct.DataSource = Nothing
        F.CmdExit.PerformClick()
        Assert.True(VFrmGasInvoice And Not F.IsDisposed)
        Assert.Equal(Main.MnuInvoices.Text, Main.DataProduct(0, 0).Value)
    End Sub

    ' The import from the paired server asks a password and runs only on a paired machine: here it
    ' stops before it touches a table.
    <Fact>
    Public Sub ImportRefusesAWrongPasswordAndAnUnpairedMachine()
        Data()
        Dim F = Open()
        Using Box As New Dialogs("secret", "OK", "your_import_password", "OK")
            F.CmdImport.PerformClick()
            F.CmdImport.PerformClick()
            Assert.Equal({"Enter Password", "Invalid Password", "Enter Password", "Import Configuration Failed"}, Box.Messages)
        End Using
        Assert.Equal(2, Rows("select * from GasDC", TranDb).Rows.Count)
        Assert.Equal(1, Rows("select * from Customer").Rows.Count)
    End Sub
End Class

' Answers VB's InputBox, under Mono a plain Form with a text box and OK, with the texts given in order.
Friend Class InputAnswer
    Implements IDisposable
    Private ReadOnly Answers As Queue(Of String)
    Private WithEvents Ticker As New Timer With {.Interval = 150}

    Public Sub New(ParamArray Answer As String())
        Answers = New Queue(Of String)(Answer)
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each Open As Form In Application.OpenForms.Cast(Of Form).Where(Function(w) w.GetType() Is GetType(Form) AndAlso w.Visible AndAlso w.Controls.OfType(Of TextBox).Any()).ToList()
            Open.Controls.OfType(Of TextBox).First().Text = If(Answers.Count > 0, Answers.Dequeue(), "")
            Open.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Stop()
    End Sub
End Class

' Answers the common dialogs a job opens: Save As gets the file name given and Save, Print and Page
' Setup get OK, a print preview is closed.
Friend Class CommonBox
    Implements IDisposable
    Private ReadOnly FileName As String
    Private WithEvents Ticker As New Timer With {.Interval = 150}

    Public Sub New(ByVal FileName As String)
        Me.FileName = FileName
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each Open As Form In Application.OpenForms.Cast(Of Form).Where(Function(w) w.GetType().Name = "DialogForm" AndAlso w.Visible).ToList()
            Dim Buttons = Open.Controls.OfType(Of Button)()
            If Open.Text = "Save As" Then
                Open.Controls.OfType(Of ComboBox).Where(Function(c) c.GetType() Is GetType(ComboBox)).ElementAt(1).Text = FileName
                Buttons.First(Function(b) b.Text = "Save").PerformClick()
            Else
                Buttons.First(Function(b) b.Text = "OK").PerformClick()
            End If
        Next
        For Each Preview In Application.OpenForms.OfType(Of PrintPreviewDialog)().Where(Function(w) w.Visible).ToList()
            Preview.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Stop()
    End Sub
End Class
