Partial Public Class FrmBulkInvoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints the invoice heading to file number 1, so that file must already be open. Company
    ''' details go in the left column, customer details in the right, then the bill number and date,
    ''' then the item column headings.
    ''' </summary>
    Private Sub CompanyHead()
        Dim StrLine As String
        PrintLine(1, Chr(27) + "C#")
        PrintLine(1, Chr(27) + "" + Chr(18))
        PrintLine(1, Chr(27) + "jZ")
        PrintLine(1, Chr(27) + "j" + Chr(180))
        PrintLine(1, Chr(27) + "j" + Chr(180))
        Dim ii() As String
        ReDim ii(10)
        Dim Cname As String
        Cname = StrHead
        ' The name is padded to centre it in 40 columns. For example, a 20-character name gets (40
        ' - 20) / 2 = 10 leading spaces.
        Cname = Space(Format((40 - Len(Cname)) / 2, "0")) + Cname
        PrintLine(1, Chr(27) + "! " + Cname + Chr(27) + "!" + Chr(1))
        ii(0) = LSet(Trim(conset.COM), 20)
        ii(1) = LSet(CusName, 22)
        PrintLine(1, Chr(27) + Chr(14) + Chr(27) + "G" + ii(0) + Space(4) + ii(1) + Chr(27) + "H")
        ' Blank address parts are left out along with their separators, so a missing add1 leaves
        ' no stray leading comma.
        Cname = IIf(Trim(conset.add1) = "", "", conset.add1 + ", ") & IIf(Trim(conset.add2) = "", "", conset.add2 + ",")
        ii(0) = LSet(Cname, 47)
        ii(1) = LSet(IIf(Trim(CDoorno) = "", "", Trim((CDoorno)) + " ") & Trim(CAdd1), 48)
        ' Each address line is a 47-wide company column, one space, then a 48-wide customer
        ' column.
        PrintLine(1, ii(0) + Space(1) + ii(1))
        Cname = Trim(conset.area)
        ii(0) = LSet(Cname, 47)
        Cname = Trim(CAdd2)
        ii(1) = LSet(Cname, 48)
        PrintLine(1, ii(0) + Space(1) + ii(1))
        Cname = Trim(conset.city)
        ii(0) = LSet(Cname, 47)
        Cname = Trim(CArea)
        ii(1) = LSet(Cname, 48)
        PrintLine(1, ii(0) + Space(1) + ii(1))
        Cname = "Phone : " + Trim(conset.phone)
        ii(0) = LSet(Cname, 47)
        Cname = Trim(CCity) & IIf(Trim(CPincode) = "", "", "-" + CPincode)
        ii(1) = LSet(Cname, 48)
        PrintLine(1, ii(0) + Space(1) + ii(1))
        ii(0) = LSet("GST No : 00AAAAA0000A1Z0", 47)
        ii(1) = LSet(IIf(Trim(CTinNo) = "", "", "Tin No. " + Trim(CTinNo)), 48)
        PrintLine(1, ii(0) + Space(1) + ii(1))
        ii(0) = LSet("UDAYAM Reg. XX-00-0000000", 47)
        PrintLine(1, ii(0))
        ii(0) = LSet("DL.No : XX00000000", 47)
        ' The comma separator appears only when both phone and cell are filled, giving for example
        ' "Ph: 1234, 5678".
        Cname = "Ph: " + CPhone & IIf(Trim(CPhone) <> "" And Trim(CCell) <> "", ", ", "") & CCell
        ii(1) = LSet(Cname, 48)
        PrintLine(1, ii(0) + Space(1) + ii(1))
        Cname = "------------------------------------------------------------------------------------------------"
        PrintLine(1, Cname)
        ii(0) = LSet("Inv.No: " + Trim(CBillNo), 20)
        ii(1) = RSet("Date  : " + CBillDate, 28)
        ' ii(5) has not been set yet, so it adds an empty string between the number and the date.
        PrintLine(1, Chr(27) + Chr(14) + Chr(27) + "G" + ii(0) + ii(5) + ii(1) + Chr(27) + "H")
        Cname = "------------------------------------------------------------------------------------------------"
        PrintLine(1, Cname)
        ii(0) = LSet("D.C No", 11)
        ii(1) = LSet("D.C Date", 11)
        ii(2) = LSet("Description", 33)
        If CupeMeter = True Then
            ii(3) = RSet("Qty in CuM", 10)
        Else
            ii(3) = RSet("Qty", 10)
        End If
        ii(4) = RSet("Rate", 8)
        ii(5) = RSet("Vat %", 8)
        ii(6) = RSet("Amount", 15)
        ' The heading widths add up to 11+11+33+10+8+8+15 = 96 characters.
        PrintLine(1, ii(0) + ii(1) + ii(2) + ii(3) + ii(4) + ii(5) + ii(6))
        Cname = "------------------------------------------------------------------------------------------------"
        PrintLine(1, Cname)
        IntLineSet = 0
    End Sub

    ''' <summary>
    ''' Exit minimizes the form instead of closing it, so the FormClosed handler, which clears
    ''' VFrmBulkInvoice, does not run.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True

        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

End Class
