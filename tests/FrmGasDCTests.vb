Imports System.IO
Imports System.Drawing
Imports RENRIVIK

''' <summary>FrmGasDC (DC ENTRY) jobs, on the screen MainForm's MnuDCEntry opens (and restores).</summary>
Public Class FrmGasDCTests
    Implements IDisposable
    Private ReadOnly Frm As FrmGasDC

    ''' <summary>
    ''' DCNo 41 and RefNo 100 make the next DC 42 and the next reference 101. The three untagged
    ''' cylinders OX-1 to OX-3 have SubCode 11 to 13, product 1 and tag type 4, and only party 5 has
    ''' an account head.
    ''' </summary>
    Public Sub New()
        TestEnv.Start()
        Exec("delete from Branch; insert into Branch (BranchCode,Branch,Active) values (2,'MAIN','Y')")
        Exec("delete from CashCounter; insert into CashCounter (CashCounter,CashCounterCode,Node_Id,BranchCode,Active) values ('C1','3','0001',2,'Y')")
        Exec("delete from Customer; insert into Customer (CusCode,CusName) values (5,'RAVI GASES'); insert into Customer (CusCode,CusName) values (6,'ANU AGENCY')")
        Exec("delete from Product; insert into Product (ProCode,ProName,Active) values (1,'D TYPE','Y')")
        Exec("delete from TagType; insert into TagType (TagTypeCode,Type,Active) values (4,'OXYGEN','Y')")
        Exec("delete from SubProduct; delete from ParamControl")
        For Each Cyl In {"11,'OX-1'", "12,'OX-2'", "13,'OX-3'"}
            Exec("insert into SubProduct (SubCode,SubProName,ProCode,TagType,Active,Taged) values (" & Cyl & ",1,4,'Y','N')")
        Next
        Exec("delete from GasDC; delete from AcHeadMaster; insert into AcHeadMaster (CusCode,De) values (5,'N'); update BControl set DCNo=41,RefNo=100,YearControl='A',Lok='N'", TranDb)
        ' The screen is opened through the menu inside a Dialogs scope, which takes any prompt
        ' raised while it loads.
        Using New Dialogs()
            RENRIVIK.My.MyProject.Forms.MainForm.MnuDCEntry.PerformClick()
        End Using
        Frm = RENRIVIK.My.MyProject.Forms.FrmGasDC
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The screen is closed only while its open flag is set.
        If VFrmGasDC Then Frm.Close()
    End Sub

    ''' <summary>A row's values joined by |, numbers without trailing zeros.</summary>
    Private Shared Function Line(ByVal Row As DataRow) As String
        Return String.Join("|", Row.ItemArray.Select(Function(v) If(TypeOf v Is Decimal, CDec(v).ToString("0.##"), v & "")))
    End Function

    ''' <summary>An issued cylinder (GasDC row) of a DC dated Days ago.</summary>
    Private Shared Sub Issue(ByVal CusCode As Integer, ByVal Days As Integer, ByVal DcNo As String, ByVal Serial As String, ByVal RecIssNo As Integer, ByVal DcQty As Integer, ByVal EmptyQty As Integer, Optional ByVal Vehicle As String = "TN01", Optional ByVal ReferNo As String = "R1")
        ' RefNo is RecIssNo plus 50 and the bill number is DC3, then RecIssNo, then -A2, so
        ' RecIssNo 30 gives RefNo 80 and bill DC330-A2. SubCode is 10 plus the value of the serial
        ' from its fourth character on, so OX-1 maps to 11, matching the seeded cylinders. Days
        ' counts back from today.
        Exec("insert into GasDC (CusCode,RDate,DCNo,BillNo,RefNo,RecIssNo,YearControl,Branch,SerialNo,TypeName,GasName,SubCode,Vehicle,ReferNo,DCQty,EmptyQty,Flag,BType,De) values (" &
             CusCode & ",'" & Today.AddDays(-Days).ToString("dd/MMM/yyyy") & "','" & DcNo & "','DC3" & RecIssNo & "-A2'," & (RecIssNo + 50) & "," & RecIssNo & ",'A',2,'" & Serial &
             "','D TYPE','OXYGEN'," & (10 + Val(Mid(Serial, 4))) & ",'" & Vehicle & "','" & ReferNo & "'," & DcQty & "," & EmptyQty & ",'DC','DC','N')", TranDb)
    End Sub

    Private Sub Scan(ByVal Serial As String)
        ' Enter on the serial box adds that cylinder to the grid.
        Frm.TxtSLNo.Text = Serial
        Press(Frm.TxtSLNo, Keys.Enter)
    End Sub

    ''' <summary>The DC view for the last Days days, with the filters as set.</summary>
    Private Sub View(ByVal Days As Integer)
        Frm.CmdView.PerformClick()
        Frm.DtpFrDate.Value = Today.AddDays(-Days) : Frm.DtpToDate.Value = Today
        Frm.cmdOK.PerformClick()
    End Sub

    Private Function ViewRows() As String
        ' Row 0 is the header, so rows start at 1. Each entry is the serial and the party name,
        ' and a total row has no serial.
        Return String.Join(";", Enumerable.Range(1, Frm.MsfView.Rows.Count - 1).Select(Function(r) Frm.MsfView(r, "SerialNo") & "/" & Frm.MsfView(r, "CusName")))
    End Function

    <Fact>
    Public Sub NewDCClearsTheEntry()
        Frm.CmdAdd.PerformClick()
        Frm.TxtDcNo.Text = "OLD" : Frm.TxtVehicle.Text = "TN09"
        ' A cylinder is scanned so the grid has a line for Add to clear.
        Scan("OX-1")
        Frm.CmdAdd.PerformClick()
        Assert.Equal("", Frm.TxtDcNo.Text & Frm.TxtVehicle.Text)
        ' The header row is rebuilt with RNo, Serial_No, Type and Gas in its first four columns.
        Assert.Equal("RNo|Serial_No|Type|Gas", String.Join("|", Enumerable.Range(0, 4).Select(Function(c) Frm.Msf(0, c))))
        Assert.Equal(1, Frm.Msf.Rows.Count)
    End Sub

    <Fact>
    Public Sub SavesADCOfSeveralCylinders()
        ' A day-old DC OLD of OX-3, with DCQty 1 and no empties, is outstanding, so it appears in
        ' the empty list once the party is taken.
        Issue(5, 1, "OLD", "OX-3", 30, 1, 0)
        Frm.CmdAdd.PerformClick()
        Frm.DtpDcDate.Value = Today : Frm.TxtDcNo.Text = "DC-7" : Frm.TxtVehicle.Text = "TN05" : Frm.TxtRefNo.Text = "REF9" : Frm.TxtEmptyCylinder.Text = "1"
        Press(Frm.CmbParty, Keys.F1)
        Press(Frm.CmbParty, Keys.Enter)
        Frm.MSFEmpty.Row = 1
        ' Space on the first empty-list row marks the old DC as receiving the empty entered above.
        Press(Frm.MSFEmpty, Keys.Space)
        Scan("OX-1") : Scan("OX-2")
        Using Box As New Dialogs("Yes", "OK")
            ' Enter on the reference box saves.
            Press(Frm.TxtRefNo, Keys.Enter)
            Assert.Equal("Do You Want Save|DC IssueNo : 42", String.Join("|", Box.Messages))
        End Using
        Dim Dc = Rows("select SerialNo,BillNo,RecIssNo,RefNo,DCQty,EmptyQty,CusCode,Vehicle,ReferNo,DCType,RecIss,SubCode from GasDC where DCNo='DC-7' order by SerialNo", TranDb)
        ' Both cylinders share the bill and the numbers of DC 42 with RefNo 101. DCQty is the two
        ' cylinders scanned and EmptyQty is the one typed.
        Assert.Equal("OX-1|DC342-A2|42|101|2|1|5|TN05|REF9|N|I|11;OX-2|DC342-A2|42|101|2|1|5|TN05|REF9|N|I|12", String.Join(";", Dc.Rows.Cast(Of DataRow).Select(AddressOf Line)))
        ' The old DC is stamped with the new DC number and issue number 42.
        Assert.Equal("DC-7|42", Line(Rows("select RecdDcNo,RecdRecIssNo from GasDC where DCNo='OLD'", TranDb).Rows(0)))
        Assert.Equal("42|101|N", Line(Rows("select DCNo,RefNo,Lok from BControl", TranDb).Rows(0)))
        ' The printed note holds the issue number.
        Assert.Contains("RecIssNo    :42", File.ReadAllText(Path.Combine(SKCurDir, "SupSalPrint.txt")))
        ' Only the header row remains after the save.
        Assert.Equal(1, Frm.Msf.Rows.Count)
    End Sub

    <Fact>
    Public Sub APartyTypedWithLeadingSpacesIsTakenAndSaved()
        Frm.CmdAdd.PerformClick()
        ' The leading spaces stay in the text, and the save is expected to take party 5 all the
        ' same.
        Frm.DtpDcDate.Value = Today : Frm.CmbParty.Text = "  RAVI GASES`5"
        Using Box As New Dialogs("Yes", "OK")
            Press(Frm.CmbParty, Keys.Enter)
            Scan("OX-1")
            Press(Frm.TxtRefNo, Keys.Enter)
            Assert.Equal("Do You Want Save|DC IssueNo : 42", String.Join("|", Box.Messages))
        End Using
        Assert.Equal("OX-1|5", Line(Rows("select SerialNo,CusCode from GasDC", TranDb).Rows(0)))
    End Sub

    <Fact>
    Public Sub ANewCylinderIsAddedAndATagTypeWithoutItsCodeIsRefused()
        Frm.CmdAdd.PerformClick()
        Using New Dialogs("Yes")
            ' NEW-9 is not among the seeded cylinders. Answering Yes accepts adding it, which
            ' brings up the product and tag type boxes set next.
            Scan("NEW-9")
        End Using
        Frm.CboProduct.Text = "D TYPE`1" : Frm.CboTagType.Text = "OXYGEN"
        Using Box As New Dialogs()
            ' OXYGEN without its backtick code cannot be resolved, so it is refused.
            Press(Frm.CboTagType, Keys.Enter)
            Assert.Equal({"Invalid TYPE"}, Box.Messages)
        End Using
        Frm.CboTagType.Text = "OXYGEN`4"
        ' With the code, the new cylinder goes into grid row 1 with its product and gas.
        Press(Frm.CboTagType, Keys.Enter)
        Assert.Equal("NEW-9|D TYPE|OXYGEN", String.Join("|", Enumerable.Range(1, 3).Select(Function(c) Frm.Msf(1, c))))
    End Sub

    ''' <summary>The messages a save gives for the entry as set (the DC of OX-1 for RAVI GASES, today, unless changed).</summary>
    Private Function SaveMessages(ByVal Change As Action) As String
        Frm.CmdAdd.PerformClick()
        Frm.DtpDcDate.Value = Today : Frm.CmbParty.Text = "RAVI GASES`5"
        Scan("OX-1")
        ' The change runs last, after a valid party, today's date and one cylinder are set, so the
        ' messages reflect only that change.
        Change()
        Using Box As New Dialogs("Yes", "OK")
            Press(Frm.TxtRefNo, Keys.Enter)
            SaveMessages = String.Join("|", Box.Messages)
        End Using
        ' This check runs after the messages are read, for every refused save.
        Assert.Equal(0, Rows("select * from GasDC", TranDb).Rows.Count)
    End Function

    <Fact>
    Public Sub SaveRejectsAnInvalidParty()
        ' Without the backtick code, the party name is refused.
        Assert.Equal("Invalid Party Name", SaveMessages(Sub() Frm.CmbParty.Text = "RAVI GASES"))
    End Sub

    <Fact>
    Public Sub SaveRejectsAFutureDate()
        ' The expected message keeps its trailing space.
        Assert.Equal("Not Accept Future Date ", SaveMessages(Sub() Frm.DtpDcDate.Value = Today.AddDays(1)))
    End Sub

    <Fact>
    Public Sub SaveRejectsADCWithNoItems()
        ' Setting the row count to 1 leaves only the header, dropping the scanned cylinder.
        Assert.Equal("Invalid DC Items", SaveMessages(Sub() Frm.Msf.Rows.Count = 1))
    End Sub

    <Fact>
    Public Sub ViewFiltersTheDCs()
        ' D1 of party 5, two days back, holds OX-1 and OX-2. D2 of party 6 holds OX-3 on another
        ' vehicle and reference. D0 of party 5 is ten days back.
        Issue(5, 2, "D1", "OX-1", 30, 2, 0)
        Issue(5, 2, "D1", "OX-2", 30, 2, 0)
        Issue(6, 1, "D2", "OX-3", 31, 1, 0, "TN02", "R2")
        Issue(6, 10, "D0", "OX-1", 29, 1, 0)
        Frm.CmbEParty.Text = "RAVI GASES`5"
        ' Party 5 over three days keeps D1's two cylinders, and a type total row counts them; D0
        ' falls before the period.
        View(3)
        Assert.Equal("OX-1/RAVI GASES;OX-2/RAVI GASES;/D TYPE TOTAL [ 2 ]", ViewRows())
        ' The party filter is cleared, and the DC, serial, vehicle and reference filters all point
        ' at D2, so only OX-3 remains.
        Frm.CmbEParty.Text = "" : Frm.TxtVDCNo.Text = "D2" : Frm.TxtVSLNo.Text = "OX-3" : Frm.TxtVVehicle.Text = "TN02" : Frm.TxtVRefNo.Text = "R2"
        View(3)
        Assert.Equal("OX-3/ANU AGENCY;/D TYPE TOTAL [ 1 ]", ViewRows())
    End Sub

    <Fact>
    Public Sub EmptyReportGivesOpeningChallansAndBalances()
        ' D0 falls before the three-day period with DCQty 3 and EmptyQty 1, so party 5 opens with
        ' 3 - 1 = 2.
        Issue(5, 10, "D0", "OX-1", 29, 3, 1)
        Issue(5, 2, "D1", "OX-1", 30, 2, 0)
        Issue(5, 2, "D1", "OX-2", 30, 2, 0)
        Issue(6, 1, "D2", "OX-3", 31, 1, 0)
        Frm.CmdView.PerformClick()
        Frm.DtpFrDate.Value = Today.AddDays(-3) : Frm.DtpToDate.Value = Today
        Frm.cmdEmptyReport.PerformClick()
        Dim Report = Enumerable.Range(1, Frm.MsfView.Rows.Count - 1).Select(Function(r) Frm.MsfView(r, "Details") & "=" & Frm.MsfView(r, "BalanceQty"))
        ' For party 5, the opening 2 plus D1 counted once at its DCQty 2 gives 4, although D1 has
        ' two rows. For party 6, D2 gives 1. The grand total is 4 + 1 = 5, and the party heading
        ' rows have a blank balance.
        Assert.Equal("ANU AGENCY=;D2=1;BALANCE=1;RAVI GASES=;OPENING=2;D1=2;BALANCE=4;GRAND TOTAL=5", String.Join(";", Report))
    End Sub

    <Fact>
    Public Sub ViewExportsToExcel()
        Issue(5, 1, "D1", "OX-1", 30, 1, 0)
        View(3)
        ' The tick count makes the file name new on every run.
        Dim Sheet = Path.Combine(SKCurDir, "dcview" & Now.Ticks & ".xls")
        Using New FileAnswer(Sheet)
            Press(Frm.MsfView, Keys.F4)
        End Using
        Assert.Contains("OX-1", File.ReadAllText(Sheet))
        ' The export is expected to open in a visible window titled with the file name.
        Assert.Contains(Application.OpenForms.Cast(Of Form), Function(f) f.Text = Path.GetFileName(Sheet) AndAlso f.Visible)
    End Sub

    ''' <summary>The photo frame of the first DC in the view (Alt+P), with the placeholder image in the working folder.</summary>
    Private Sub PhotoFrame()
        ' An 8 by 8 image is written as the placeholder the photo frame shows.
        Using Blank As New Bitmap(8, 8)
            Blank.Save(Path.Combine(SKCurDir, "lantalor.jpg"), Imaging.ImageFormat.Jpeg)
        End Using
        ' PICTUREPATH points saved photos to a pics folder under the working folder.
        Exec("insert into ParamControl (ParamCode,ParamText) values ('PICTUREPATH','" & Path.Combine(SKCurDir, "pics") & "')")
        Issue(5, 1, "D1", "OX-1", 30, 1, 0)
        View(3)
        Frm.MsfView.Row = 1
        ' Alt+P on the first view row opens the photo frame for that DC.
        Press(Frm.MsfView, Keys.P Or Keys.Alt)
        Assert.True(Frm.FramePicture.Visible)
    End Sub

    <Fact>
    Public Sub CameraSnapshotIsSavedAsTheDCPhotoAndShownByS()
        PhotoFrame()
        ' The camera button shows the live picture box; Snap hides it and leaves the shot in
        ' 0001.jpg.
        Frm.cmdCamara.PerformClick()
        Assert.True(Frm.PhotoPicture1.Visible)
        Frm.cmdSnap.PerformClick()
        Assert.False(Frm.PhotoPicture1.Visible)
        ' Backslashes are turned into slashes so the path compares the same on any platform.
        Assert.Equal(Path.Combine(SKCurDir, "0001.jpg"), Frm.PhotoPicture.ImageLocation.Replace("\", "/"))
        Using Box As New Dialogs()
            Frm.CmdPictureSave.PerformClick()
            Assert.Equal("UpDate Over", String.Join("|", Box.Messages))
        End Using
        Dim Name = Rows("select PictPath from GasDC", TranDb).Rows(0)(0)
        ' The photo is named by the DC's RefNo followed by its bill number, built by Issue from
        ' RecIssNo 30.
        Assert.Equal(Frm.MsfView(1, "RefNo") & "DC330-A2", Name)
        ' The photo is saved under a DC folder beneath PICTUREPATH.
        Assert.True(File.Exists(Path.Combine(SKCurDir, "pics", "DC", Name & ".jpg")))
        ' S on the DC's row shows the photo saved for it.
        Press(Frm.MsfView, Keys.S)
        Assert.EndsWith(Name & ".jpg", Frm.PhotoPictureV.ImageLocation)
    End Sub

    <Fact>
    Public Sub PhotoFromAFileThenCleared()
        PhotoFrame()
        Dim Chosen = Path.Combine(SKCurDir, "chosen.png")
        Using Pic As New Bitmap(5, 5)
            Pic.Save(Chosen, Imaging.ImageFormat.Png)
        End Using
        Using New FileAnswer(Chosen)
            ' FileAnswer supplies the chosen file to the open dialog.
            Frm.cmdFile.PerformClick()
        End Using
        Assert.Equal(New Size(5, 5), Frm.PhotoPicture.Image.Size)
        ' The chosen file is copied byte for byte to 0001.jpg, whatever its format.
        Assert.Equal(File.ReadAllBytes(Chosen), File.ReadAllBytes(Path.Combine(SKCurDir, "0001.jpg")))
        Frm.cmdphotoclear.PerformClick()
        ' Clearing puts back the 8 by 8 placeholder.
        Assert.Equal(New Size(8, 8), Frm.PhotoPicture.Image.Size)
    End Sub

    <Fact>
    Public Sub ExitKeepsTheScreenLoadedAndRefreshesTheViewList()
        Dim Main = RENRIVIK.My.MyProject.Forms.MainForm
        ' Picture1 is hidden first, so seeing it visible afterwards shows that exit restores it.
        Main.Picture1.Visible = False
        Frm.CmdExit.PerformClick()
        ' Minimized is not read back under Xvfb (no window manager); the screen stays loaded.
        Assert.True(VFrmGasDC AndAlso Not Frm.IsDisposed AndAlso Main.Picture1.Visible)
        ' Exit adds the DC ENTRY row to the main list.
        Assert.Contains(Main.DataProduct.Rows.Cast(Of DataGridViewRow), Function(r) r.Cells(0).Value = "DC ENTRY")
    End Sub
End Class
