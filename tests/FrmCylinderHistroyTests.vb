Imports System.IO
Imports RENRIVIK

''' <summary>FrmCylinderHistroy (CYLINDER HISTORY): a serial number's DCs, receipts and invoices, their print and export, and exit.</summary>
Public Class FrmCylinderHistroyTests
    Implements IDisposable
    Private ReadOnly Main As MainForm = RENRIVIK.My.MyProject.Forms.MainForm
    ''' <summary>
    ''' F is set once in the constructor and is shared by Grid, each test and Dispose.
    ''' </summary>
    Private F As FrmCylinderHistroy

    Public Sub New()
        TestEnv.Start()
        Exec("delete from Customer") : Exec("delete from SubProduct")
        Exec("insert into Customer (CusCode,CusName,De) values (5,'ABC GASES','N')")
        Exec("insert into SubProduct (SubCode,SubProName,Active,Taged) values (11,'LOX','Y','Y')")
        Exec("insert into SubProduct (SubCode,SubProName,Active,Taged) values (21,'O2 47L','Y','N')")
        Exec("delete from GasDC", TranDb)
        Dim Day As String = Format(Today, "dd/MMM/yyyy"), Before As String = Format(Today.AddDays(-5), "dd/MMM/yyyy")
        ' Serial CY1 has DC D-1, dated five days back, received and adjusted today under
        ' AdjtRecIssNo 9, and an open DC D-2. CY2 has D-3. D-4 belongs to the tagged sub product
        ' 11.
        Exec("insert into GasDC (CusCode,SubCode,SerialNo,GasName,DCNo,RDate,RecdDate,AdjtDate,AdjtRecIssNo) values (5,21,'CY1','OXYGEN','D-1','" & Before & "','" & Day & "','" & Day & "',9)", TranDb)
        Exec("insert into GasDC (CusCode,SubCode,SerialNo,GasName,DCNo,RDate) values (5,21,'CY1','OXYGEN','D-2','" & Day & "')", TranDb)
        Exec("insert into GasDC (CusCode,SubCode,SerialNo,GasName,DCNo,RDate) values (5,21,'CY2','OXYGEN','D-3','" & Day & "')", TranDb)
        Exec("insert into GasDC (CusCode,SubCode,SerialNo,GasName,DCNo,RDate,Weight) values (5,11,'LOX','OXYGEN','D-4','" & Day & "',10)", TranDb)
        Main.MnuCylinderHistroy.PerformClick()
        F = RENRIVIK.My.MyProject.Forms.FrmCylinderHistroy
        ' The 30-day range covers every seeded date.
        F.DtpFrDate.Value = Today.AddDays(-30) : F.DtpToDate.Value = Today
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        F.Close()
    End Sub

    ' The grid's rows as "Sno SerialNo GasName DcNo CusName BillNo RecdDate", the header row left out.
    Private Function Grid() As String
        Dim L As New List(Of String)
        For R As Integer = 1 To F.Msf.Rows.Count - 1
            ' Msf is indexed by column name here, and & "" turns an empty cell into an empty
            ' string.
            L.Add(String.Join(" ", {"Sno", "SerialNo", "GasName", "DcNo", "CusName", "BillNo", "RecdDate"}.Select(Function(C) F.Msf(R, C) & "")))
        Next
        Return String.Join("|", L)
    End Function

    <Fact>
    Public Sub ViewShowsTheSerialsDeliveriesUnderItsHeading()
        F.TxtSLNo.Text = "CY1"
        F.CmdView.PerformClick()
        ' The first row is the serial's heading, with CY1 in the GasName column. D-1 shows 9 as
        ' BillNo and today as RecdDate, while D-2 leaves both blank.
        Assert.Equal("0 1 CY1    |1 CY1 OXYGEN D-1 ABC GASES 9 " & Format(Today, "dd/MM/yyyy") & "|1 CY1 OXYGEN D-2 ABC GASES  ", Grid())
    End Sub

    <Fact>
    Public Sub NoSerialNumberShowsEverySerial()
        F.TxtSLNo.Text = ""
        F.CmdView.PerformClick()
        ' With no serial, each serial gets a heading row followed by its DCs. D-4, the tagged sub
        ' product's DC, is not listed.
        Assert.Equal("CY1|OXYGEN|OXYGEN|CY2|OXYGEN", String.Join("|", Enumerable.Range(1, F.Msf.Rows.Count - 1).Select(Function(R) F.Msf(R, "GasName"))))
        Assert.Equal("|D-1|D-2||D-3", String.Join("|", Enumerable.Range(1, F.Msf.Rows.Count - 1).Select(Function(R) F.Msf(R, "DcNo"))))
    End Sub

    <Fact>
    Public Sub F4ExportsTheGridAndOpensItInExcel()
        F.TxtSLNo.Text = "CY2"
        F.CmdView.PerformClick()
        Dim SaveAs As String = Path.Combine(conset.SKCurDir, "hist.xls")
        ' The export is expected to be written to SaveAs.
        Using New FileAnswer(SaveAs)
            Press(F.Msf, Keys.F4)
        End Using
        ' Three lines: column headings, the CY2 heading row, then its DC row at index 2.
        Assert.Equal(3, File.ReadAllLines(SaveAs).Length)
        Assert.Contains(vbTab & "CY2" & vbTab & "OXYGEN" & vbTab, File.ReadAllLines(SaveAs)(2))
        ' Single() fails unless exactly one open form has this title.
        Dim Sheet = Application.OpenForms.Cast(Of Form).Single(Function(o) o.Text = "hist.xls")
        Sheet.Close()
    End Sub

    <Fact>
    Public Sub PSendsTheGridToThePrinter()
        F.CmdView.PerformClick()
        Using Box As New Dialogs(), Print As New CommonBox("")
            Press(F.Msf, Keys.P)
            Assert.Empty(Box.Messages)
        End Using
        ' The print job is identified by its document name.
        Assert.Equal("CYLINDERHISTORY", F.Msf.PrintParameters.PrintDocument.DocumentName)
    End Sub

    <Fact>
    Public Sub ExitLeavesTheScreenOpenAndListsIt()
        Main.DataProduct.DataSource = Nothing
        F.CmdExit.PerformClick()
        Assert.True(conset.VFrmCylinderHistroy And Not F.IsDisposed)
        ' The menu list spells the entry as "CYLINDER HISTROY".
        Assert.Contains("CYLINDER HISTROY", CType(Main.DataProduct.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) r("Name").ToString()))
    End Sub
End Class
