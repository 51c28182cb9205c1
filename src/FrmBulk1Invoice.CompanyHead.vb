' Writes an invoice heading to output file number 1 as fixed-width text mixed with ESC/P printer
' control codes. The heading has the seller's details on the left and the customer's details on
' the right, then the invoice number and date, then the column headings. It reads form-level
' fields such as StrHead, COM, CusName, the C-prefixed customer fields and CupeMeter, so these
' must be filled before CompanyHead runs. At the end it resets IntLineSet to zero. CmdExit hands
' control back to MainForm by minimising this form rather than closing it.
Partial Public Class FrmBulk1Invoice
    Inherits System.Windows.Forms.Form

    Private Sub CompanyHead()
        Dim strline(10) As String
        Dim strTemp As String

        ' Printer setup: ESC C sets the page length and ESC j feeds the paper backwards before
        ' printing starts.
        PrintLine(1, Chr(27) & "C" & Chr(35))
        PrintLine(1, Chr(27) & Chr(18))
        PrintLine(1, Chr(27) & "jZ")
        PrintLine(1, Chr(27) & "j" & Chr(180))
        PrintLine(1, Chr(27) & "j" & Chr(180))

        strTemp = StrHead
        ' Centres the heading in 40 columns, for example a 20-character heading gets (40-20)/2 =
        ' 10 leading spaces.
        strTemp = Space(Format(((40 - Len(strTemp)) / 2), "0")) + strTemp

        ' ESC ! with a space prints the heading in the enlarged mode, and ESC ! Chr(1) switches
        ' that mode back off.
        PrintLine(1, Chr(27) & "! " & strTemp & Chr(27) & "!" & Chr(1))

        strline(0) = LSet(Trim(COM), 20)
        strline(1) = LSet(CusName, 22)

        PrintLine(1, Chr(27) & Chr(&HE) & Chr(27) + "G" & strline(0) & Space(4) & strline(1) & Chr(27) + "H")
        ' Blank address parts are skipped, so no stray comma is printed.
        strTemp = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        strline(0) = LSet(strTemp, 47)
        strline(1) = LSet(IIf(Trim(CDoorno) = "", "", Trim(CDoorno) & " ") & Trim(CAdd1), 48)

        ' Seller column is 47 characters, then one space, then the 48-character customer column,
        ' so each row is 96 characters.
        PrintLine(1, strline(0) & Space(1) & strline(1))

        strTemp = Trim(area)
        strline(0) = LSet(strTemp, 47)
        strTemp = Trim(CAdd2)
        strline(1) = LSet(strTemp, 48)
        PrintLine(1, strline(0) & Space(1) & strline(1))

        strTemp = Trim(city)

        strline(0) = LSet(strTemp, 47)
        strTemp = Trim(CArea)
        strline(1) = LSet(strTemp, 48)
        PrintLine(1, strline(0) & Space(1) & strline(1))

        strTemp = "Phone : " & Trim(phone)
        strline(0) = LSet(strTemp, 47)
        strTemp = Trim(CCity) & IIf(Trim(CPincode) = "", "", "-" & CPincode)
        strline(1) = LSet(strTemp, 48)
        PrintLine(1, strline(0) & Space(1) & strline(1))

        strline(0) = LSet("GST No : 33ABCDE1234F1Z5", 47)
        strTemp = IIf(Trim(CTinNo) = "", "", "Tin No. " & Trim(CTinNo))
        strline(1) = LSet(strTemp, 48)
        PrintLine(1, strline(0) & Space(1) & strline(1))

        strline(0) = LSet("UDAYAM Reg. TN-00-0000000", 47)
        PrintLine(1, strline(0))
        strline(0) = LSet("DL.No : TN00000000", 47)
        ' The comma is added only when both phone and cell are present, for example "Ph: 123,
        ' 456".
        strTemp = "Ph: " & CPhone & IIf(Trim(CPhone) <> "" And Trim(CCell) <> "", ", ", "") & CCell
        strline(1) = LSet(strTemp, 48)
        PrintLine(1, strline(0) & Space(1) & strline(1))

        strTemp = "------------------------------------------------------------------------------------------------"
        PrintLine(1, strTemp)

        strline(0) = LSet("Inv.No: " & Trim(CBillNo), 20)
        strline(1) = RSet("Date  : " & CBillDate, 28)

        PrintLine(1, Chr(27) & Chr(&HE) & Chr(27) + "G" & strline(0) & strline(5) & strline(1) & Chr(27) + "H")
        strTemp = "------------------------------------------------------------------------------------------------"

        PrintLine(1, strTemp)

        ' Column widths 11+11+33+10+8+8+15 add up to the same 96 characters.
        strline(0) = LSet("D.C No", 11)
        strline(1) = LSet("D.C Date", 11)
        strline(2) = LSet("Description", 33)
        If CupeMeter = True Then
            strline(3) = RSet("Qty in CuM", 10)
        Else
            strline(3) = RSet("Qty", 10)
        End If

        strline(4) = RSet("Rate", 8)
        strline(5) = RSet("Vat %", 8)
        strline(6) = RSet("Amount", 15)

        PrintLine(1, strline(0) & strline(1) & strline(2) & strline(3) & strline(4) & strline(5) & strline(6))

        strTemp = "------------------------------------------------------------------------------------------------"
        PrintLine(1, strTemp)
        ' Line counter restarts once the heading is printed.
        IntLineSet = 0
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        ' The form is minimised rather than closed, so it can be shown again with its state
        ' intact.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
End Class
