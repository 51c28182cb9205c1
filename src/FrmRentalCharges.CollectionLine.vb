' Builds a collection entry for the rental charges form and saves it, and prints a text bill
' header. When Enter is pressed in TxtRemarks2, the handler rebuilds the LstAdd grid. It then
' picks GST ledger codes from the Category row that matches the tax percent, and resolves an
' account code from paramcontrol or from the party or bank combo text. It adds one row and calls
' Calc and then SAVE. CompanyHead writes the company and customer header to file number 1, so the
' caller must open that file first.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.SqlServer.Management.Smo
Partial Public Class FrmRentalCharges
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Posts one collection line on Enter; every validation failure shows a message and leaves
    ''' without calling Calc or SAVE.
    ''' </summary>
    Private Sub TxtRemarks2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtRemarks2.KeyDown
        Dim PartyCode As Double
        Dim Rdr1 As SqlDataReader
        Dim Str2 As String
        If e.KeyCode = Keys.Enter Then
            With LstAdd
                ' Clear on a ListView drops columns as well as items, so the columns are added
                ' again on each Enter; zero-width columns stay hidden but carry data for later
                ' reading.
                .Clear()
                .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                .Columns.Add("PartyCode", 0, HorizontalAlignment.Right)
                .Columns.Add("Amount", 105, HorizontalAlignment.Right)
                .Columns.Add("Flag", 0, HorizontalAlignment.Right)
                .Columns.Add("R/I", 0, HorizontalAlignment.Right)
                .Columns.Add("Name", 100, HorizontalAlignment.Left)
                .Columns.Add("Remarks", 300, HorizontalAlignment.Left)
                .Columns.Add("ChqNo", 100, HorizontalAlignment.Left)
                .Columns.Add("ChqDate", 100, HorizontalAlignment.Left)

                ' A zero or non-numeric amount exits after the grid is already cleared, so LstAdd
                ' is left empty.
                If Val(TxtAmount.Text) = 0 Then Exit Sub
                PartyCode = 0
                CategoryCode = ""
                SALESACCODE = 0
                CGSTCODE = 0
                SGSTCODE = 0
                IGSTCODE = 0

                ' Only 0, 5, 12, 18 and 28 percent map to a category; for example "12" gives
                ' GST12, and an empty box reads as 0 and gives GSTEX.
                If Val(TxtTaxPer.Text) = 0 Then
                    CategoryCode = "GSTEX"
                ElseIf Val(TxtTaxPer.Text) = 5 Then
                    CategoryCode = "GST5P"
                ElseIf Val(TxtTaxPer.Text) = 12 Then
                    CategoryCode = "GST12"
                ElseIf Val(TxtTaxPer.Text) = 18 Then
                    CategoryCode = "GST18"
                ElseIf Val(TxtTaxPer.Text) = 28 Then
                    CategoryCode = "GST28"
                Else
                    MsgBox("Tax Not Map in Category")
                    Exit Sub
                End If
                ' A NULL active flag counts as active, because isnull turns it into an empty
                ' string, which differs from 'N'.
                Rdr1 = SKDATA("select * from Category where CategoryCode='" & Trim(CategoryCode) & "' and isnull(active,'')<>'N'", MainCon)
                If Rdr1.Read Then
                    SALESACCODE = Val(Rdr1("SalesCode") & "")
                    CGSTCODE = Val(Rdr1("SalTaxCGSTCode") & "")
                    SGSTCODE = Val(Rdr1("SalTaxSGSTCode") & "")
                    IGSTCODE = Val(Rdr1("SalTaxIGSTCode") & "")
                End If
                Rdr1.Close()
                ' All three GST codes must be set, though IGST and CGST/SGST would not both apply
                ' to one sale; SALESACCODE is read but not checked here.
                If Val(CGSTCODE) = 0 Then MsgBox("CGSTCODE NOT MAP IN CATEGORY") : Exit Sub
                If Val(SGSTCODE) = 0 Then MsgBox("SGSTCODE NOT MAP IN CATEGORY") : Exit Sub
                If Val(IGSTCODE) = 0 Then MsgBox("IGSTCODE NOT MAP IN CATEGORY") : Exit Sub

                ' Each branch fills the subitems in column order: PartyCode, Amount, Flag, R/I,
                ' then the collection mode (under the Name header), Remarks, ChqNo and ChqDate.
                If Trim(CboColl.Text) = "CASH" Or Trim(CboColl.Text) = "PETTYCASH" Then
                    Str2 = "select * from paramcontrol where paramcode='CASHCODE'"
                    Rdr1 = SKDATA(Str2, MainCon)
                    If Rdr1.Read Then
                        ' A missing paramcontrol row or a NULL paramlong leaves PartyCode at 0,
                        ' which the next check rejects.
                        If Not Rdr1("paramlong") Is DBNull.Value Then PartyCode = Rdr1("ParamLong")
                    End If
                    Rdr1.Close()
                    ' Focus moves to TxtBal so the user can correct the entry after the message.
                    If Val(PartyCode) = 0 Then MsgBox("Please Fill ParamControl Set Cash Account Code") : TxtBal.Focus() : Exit Sub
                    .Items.Add(.Items.Count + 1)
                    ' SubItems.Add(0) creates the subitem with the text "0", and the assignment
                    ' then replaces that text.
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(PartyCode)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "C"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = ""
                ElseIf Trim(CboColl.Text) = "CREDIT BALANCE" Then
                    .Items.Add(.Items.Count + 1)
                    ' The party code is the number after the backtick in CmbParty; for "ABC`1024",
                    ' InStr gives 4, Mid takes "1024" and Val gives 1024. With no backtick, Val
                    ' reads the whole name and usually gives 0.
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(Trim(Mid$(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "CR"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = ""

                ElseIf Trim(CboColl.Text) = "CREDITCARD" Then
                    ' Card and cheque rows carry the cheque number and date; cash and
                    ' credit-balance rows leave both blank.
                    PartyCode = 0
                    Str2 = "select * from paramcontrol where paramcode='CREDITCARDCODE'"
                    Rdr1 = SKDATA(Str2, MainCon)
                    If Rdr1.Read Then
                        If Not Rdr1("paramlong") Is DBNull.Value Then PartyCode = Rdr1("ParamLong")
                    End If
                    Rdr1.Close()
                    If Val(PartyCode) = 0 Then MsgBox("Please Fill ParamControl Set CREDIT CARD Account Code") : TxtBal.Focus() : Exit Sub
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(PartyCode)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(TxtChqNo.Text)
                    ' Writes the date as a two-digit day, an abbreviated month name and a
                    ' four-digit year, separated by slashes.
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(DtpChqdate.Value, "dd/MMM/yyyy")
                ElseIf Trim(CboColl.Text) = "CHEQUE" Or Trim(CboColl.Text) = "ONLINE" Then
                    PartyCode = 0
                    Str2 = "select * from paramcontrol where paramcode='BANKCODE'"
                    Rdr1 = SKDATA(Str2, MainCon)
                    If Rdr1.Read Then
                        If Not Rdr1("paramlong") Is DBNull.Value Then PartyCode = Rdr1("ParamLong")
                    End If
                    Rdr1.Close()
                    ' BANKCODE is required even when the bank combo holds its own code, and that
                    ' code then replaces it.
                    If Val(PartyCode) = 0 Then MsgBox("Please Fill ParamControl Set BANK Account Code") : TxtBal.Focus() : Exit Sub
                    .Items.Add(.Items.Count + 1)
                    ' The bank's code after the backtick overrides the paramcontrol bank code;
                    ' without a backtick the paramcontrol code stays.
                    If InStr(Trim(CboBank.Text), "`") > 0 Then PartyCode = Val(Trim(Mid$(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(PartyCode)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "Q"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(TxtChqNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(DtpChqdate.Value, "dd/MMM/yyyy")
                End If
                Calc()
                SAVE()
            End With
        End If
    End Sub

    Private Sub TxtRemarks1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks1.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRemarks1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks1.KeyDown
        ' Enter here only moves to TxtRemarks2, whose Enter key runs the posting.
        If e.KeyCode = Keys.Enter Then TxtRemarks2.Focus()
    End Sub

    Private Sub TxtRemarks1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks1.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRemarks2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks2.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Writes the bill header as fixed-width text lines with printer control bytes to file number
    ''' 1. The left column has the company details (44 wide) and the right column has the customer
    ''' details (51 wide), separated by one space.
    ''' </summary>
    Sub CompanyHead()
        Dim S() As String
        Dim Str As String
        PrintLine(1, Chr(27) & "C" & Chr(35))
        PrintLine(1, Chr(27) & Chr(18))
        PrintLine(1, Chr(27) & "jZ")
        PrintLine(1, Chr(27) & "j" & Chr(180))
        PrintLine(1, Chr(27) & "j" & Chr(180))

        ReDim S(10)
        Str = StrHead
        ' Centres StrHead in 40 characters; a 10-character heading gets (40-10)/2 = 15 leading
        ' spaces. A heading longer than 40 gives a negative count, which Space rejects.
        Str = Space(Format((40 - Len(Str)) / 2, "0")) & Str

        PrintLine(1, Chr(27) + "! " + Str + Chr(27) + "!" + Chr(1))
        ' LSet pads short text with spaces and cuts long text, so each column keeps its width.
        S(0) = LSet(Trim(COM), 20)
        S(1) = LSet(CusName, 40)

        PrintLine(1, Chr(27) + Chr(14) + Chr(27) + "G" + S(0) + Chr(15) + Space(4) + S(1) + Chr(27) + "H" + Chr(27) + "! " + Chr(27) + "!" + Chr(1))
        ' Empty parts are skipped; add1 "12 Main St" and add2 "Town" give "12 Main St, Town,".
        Str = IIf(Trim(add1) = "", "", add1 + ", ") & IIf(Trim(add2) = "", "", add2 + ",")
        S(0) = LSet(Str, 44)
        S(1) = LSet(IIf(Trim(CDoorno) = "", "", Trim(CDoorno) & " ") & Trim(CAdd1), 51)
        PrintLine(1, S(0) + Space(1) + S(1))
        Str = Trim(area)
        S(0) = LSet(Str, 44)
        Str = Trim(CAdd2)
        S(1) = LSet(Str, 51)
        PrintLine(1, S(0) + Space(1) + S(1))

        Str = Trim(city)
        S(0) = LSet(Str, 44)
        Str = Trim(CArea)
        S(1) = LSet(Str, 51)
        PrintLine(1, S(0) + Space(1) + S(1))
        Str = "Phone : " + Trim(phone)
        S(0) = LSet(Str, 44)
        Str = Trim(CCity) & IIf(Trim(CPincode) = "", "", "-" & CPincode)
        S(1) = LSet(Str, 51)
        PrintLine(1, S(0) + Space(1) + S(1))
        S(0) = LSet("GST No: 33ABCDE1234F1Z5", 44)
        S(1) = LSet(IIf(Trim(CTinNo) = "", "", "Tin No. " + Trim(CTinNo)), 51)
        PrintLine(1, S(0) + Space(1) + S(1))
        S(0) = LSet("UDAYAM Reg. TN-00-0000000", 44)
        PrintLine(1, S(0))
        S(0) = LSet("DL.No : TN00000000", 44)
        ' The comma is added only when both phone and cell are present; otherwise the result is
        ' "Ph: " followed by whichever one exists.
        Str = "Ph: " & CPhone & IIf(Trim(CPhone) = "" Or Trim(CCell) = "", "", ", ") & CCell
        S(1) = LSet(Str, 51)
        PrintLine(1, S(0) + Space(1) + S(1))
        Str = "------------------------------------------------------------------------------------------------"
        PrintLine(1, Str)
        S(0) = LSet("Inv.No: " + Trim(CBillNo), 20)
        S(1) = RSet("Date  : " + CBillDate, 28)
        ' S(5) is never assigned, so it adds nothing; the date is right-aligned in 28 characters
        ' after the 20-character invoice field.
        PrintLine(1, Chr(27) + Chr(14) + Chr(27) + "G" + S(0) + S(5) + S(1) + Chr(27) + "H")
        Str = "------------------------------------------------------------------------------------------------"
        PrintLine(1, Str)
        ' Resets the shared IntLineSet counter to 0 once the header is written.
        IntLineSet = 0

    End Sub
End Class
