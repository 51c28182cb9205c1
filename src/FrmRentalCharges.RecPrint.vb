' Prints a rental receipt, or its copies, chosen by five "label:value" lines read from
' SupSalPrint.txt: reference number, receipt serial, customer code, year control and receipt date.
' When the user answers Yes to "Lazer", it clears the shared print counters and calls
' SKPrint.Print once for each copy heading chosen. Otherwise it writes a fixed-width text bill to
' SupSales.txt and prints it through a batch file that types it to Prn. That bill is built from
' Collection rows and the customer record; IntLineSet counts lines used so page breaks and the
' footer position can be judged. The remaining handlers set field colours on entry and move focus
' between the cheque, date and remarks fields when Enter is pressed.
Partial Public Class FrmRentalCharges
    Inherits System.Windows.Forms.Form

    Private Sub RecPrint()
        Dim parain, paraSno As Double
        Dim paraDate, dr As Date
        Dim i As Integer
        Dim Bline, BLine1, CustCode As String
        Dim Paracash, Paramisc, TaxAmt, TaxPer As Double
        Dim BillAmount As Double
        Dim ParaYearControl As String
        Dim array(10) As String
        BillAmount = 0
        CustCode = ""
        ParaYearControl = ""
        ' Line position decides meaning, so the parameter file must list its five values in this
        ' exact order; extra lines are read but ignored.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        i = 0
        Do While Not EOF(1)
            i = i + 1
            ap = LineInput(1)
            ' Keeps the text after the first colon, e.g. "Refno:125" gives "125"; if a line has no
            ' colon InStr returns 0 and the whole line is kept.
            If i = 1 Then parain = Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1)
            If i = 2 Then paraSno = Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1)
            If i = 3 Then CustCode = Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1)
            If i = 4 Then ParaYearControl = Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1)
            ' Formatting the date and parsing it back drops any time of day, so the later rdate
            ' comparisons match on the date alone.
            If i = 5 Then dr = Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1) : paraDate = CDate(dr.ToString("dd/MMM/yyyy"))
        Loop
        FileClose(1)
        ' Yes takes the SKPrint path and returns at the Exit Sub below, so the text bill is never
        ' built in that case.
        If MsgBox("Lazer", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            SalesTable = "GasSales"
            CollectionTable = "Collection"

            If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName

            SKPrint.PrinterSettings.Copies = 1
            SKPrint.DefaultPageSettings.Landscape = False
            If MsgBox("Do You Want ORIGINAL Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "M.Example") = MsgBoxResult.Yes Then
                ' PrnHead labels the copy, and the counters are zeroed before every Print so one
                ' copy's running totals and line positions do not carry into the next.
                PrnHead = "ORIGINAL"

                TotAmount = 0
                TotPieces = 0
                Amount = 0
                Tax = 0
                PrnLine = 0
                PrintedLine = 0
                PresentLine = 0
                SKPrint.Print()
            End If

            SKPrint.DefaultPageSettings.Landscape = False
            If MsgBox("Do You Want DUPLICATE Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "M.Example") = MsgBoxResult.Yes Then
                PrnHead = "DUPLICATE"

                TotAmount = 0
                TotPieces = 0
                Amount = 0
                Tax = 0
                PrnLine = 0
                PrintedLine = 0
                PresentLine = 0

                SKPrint.Print()
            End If

            SKPrint.DefaultPageSettings.Landscape = False

            If MsgBox("Do You Want TRIPLICATE Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "M.Example") = MsgBoxResult.Yes Then
                PrnHead = "TRIPLICATE"

                TotAmount = 0
                TotPieces = 0
                Amount = 0
                Tax = 0
                PrnLine = 0
                PrintedLine = 0
                PresentLine = 0

                SKPrint.Print()
            End If
            SKPrint.DefaultPageSettings.Landscape = False

            If MsgBox("Do You Want EXTRA COPY Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "M.Example") = MsgBoxResult.Yes Then
                PrnHead = "EXTRA COPY"

                TotAmount = 0
                TotPieces = 0
                Amount = 0
                Tax = 0
                PrnLine = 0
                PrintedLine = 0
                PresentLine = 0

                SKPrint.Print()
            End If

            Exit Sub
        End If

        ' The text bill path: everything written to file 1 until the Finally below becomes
        ' SupSales.txt, which the batch file later sends to the printer.
        FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        Try
        Bline = Trim(COM)

        Bline = "RENTAL BILL"

        StrHead = Bline

        Paramisc = 0
        Dim DrMisc As SqlClient.SqlDataReader
        ' The collection account code for rental charges comes from paramcontrol; a missing row, a
        ' null value or zero stops the bill, because every Collection query below filters on it.
        DrMisc = SKDATA("select * from paramcontrol where paramcode='RENTALCHARGESCODE'", MainCon)
        If DrMisc.Read Then
            If Not DrMisc("paramlong") Is DBNull.Value Then
                Paramisc = Val(DrMisc("ParamLong") & "")
            End If
        End If
        DrMisc.Close()
        If Val(Paramisc) = 0 Then
            MsgBox("Please Fill ParamControl Set RENTAL CHARGES Account Code")
            FileClose(1)
            Exit Sub
        End If

        ' Customer fields are cleared first so a failed lookup prints blanks rather than the
        ' previous bill's customer.
        CusName = ""
        CDoorno = ""
        CAdd1 = ""
        CAdd2 = ""
        CArea = ""
        CCity = ""
        CPincode = ""
        CPhone = ""
        CCell = ""
        CTinNo = ""
        CBillDate = ""
        CBillNo = ""
        Dim D As SqlClient.SqlDataReader
        ' The customer is the tcusCode of the first non-deleted Collection row matching account,
        ' reference, serial, year and date; quotes in the year control are doubled so they stay
        ' inside the SQL literal.
        D = SKDATA("Select * from customer where CusCode=(Select top 1 tcusCode from " & TRANDB & ".Dbo.Collection S where CusCode=" & Paramisc & " and refno=" & Val(parain) & " and RecIssNo=" & Val(paraSno) & " and yearcontrol='" & Replace(Trim(ParaYearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & paraDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
        If D.Read Then
            CusName = D("cusname") & ""
            CDoorno = Trim(D("doorno") & "")
            CAdd1 = Trim(D("add1") & "")
            CAdd2 = D("add2") & ""
            CArea = Trim(D("area") & "")
            CCity = Trim(D("city") & "")
            CPincode = Trim(D("pincode") & "")
            CTinNo = Trim(D("TinNo") & "")
            CPhone = Trim(D("phone") & "")
            CCell = Trim(D("cell") & "")
        End If
        D.Close()


        CBillNo = Trim(paraSno)
        CBillDate = Format(paraDate, "dd/MMM/yyyy")

        CompanyHead()


        PrintLine(1, "")
        PrintLine(1, "")
        PrintLine(1, "")

        ' The three blank lines are added to IntLineSet so the page-break tests below see the true
        ' number of lines used.
        IntLineSet = IntLineSet + 3

        D = SKDATA("Select * from " & TRANDB & ".Dbo.Collection S where CusCode=" & Paramisc & " and refno=" & Val(parain) & " and RecIssNo=" & Val(paraSno) & " and yearcontrol='" & Replace(Trim(ParaYearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & paraDate.ToString("dd/MMM/yyyy") & "' ", MainCon)
        If D.Read Then
            ' Receipts (RecIss "R") count positive and anything else is negated, e.g. an issue row
            ' of 500 gives a BillAmount of -500.
            If UCase(Trim(D("RecIss") & "")) = "R" Then
                BillAmount = Val(D("Amount") & "")
            Else
                BillAmount = Val(D("Amount") & "") * -1
            End If

            Bline = Trim(D("Remarks") & "")
            If Trim(Bline) <> "" Then

                IntLineSet = IntLineSet + 1
                ' Each remark is cut to the 96-column width and centred, e.g. a 40-character
                ' remark gets (96-40)/2 = 28 leading spaces.
                Bline = Trim(Mid(Trim(Bline), 1, 96))
                Bline = Space((96 - Len(Bline)) / 2) & Bline
                PrintLine(1, Bline)

            End If
            ' Once 17 or more lines are used, the page is closed with a continuation note and a
            ' form feed (Chr(12)), and a new header is printed before the next line.
            If IntLineSet >= 17 Then
                PrintLine(1, "")
                PrintLine(1, Space(40) & "Bill Continue...")
                PrintLine(1, Chr(12))
                CompanyHead()
            End If


            Bline = Trim(D("Remarks1") & "")
            If Trim(Bline) <> "" Then

                IntLineSet = IntLineSet + 1
                Bline = Trim(Mid(Trim(Bline), 1, 96))
                Bline = Space((96 - Len(Bline)) / 2) & Bline
                PrintLine(1, Bline)

            End If
            If IntLineSet >= 17 Then
                PrintLine(1, "")
                PrintLine(1, Space(40) & "Bill Continue...")
                PrintLine(1, Chr(12))
                CompanyHead()
            End If

            Bline = Trim(D("Remarks2") & "")
            If Trim(Bline) <> "" Then

                IntLineSet = IntLineSet + 1
                Bline = Trim(Mid(Trim(Bline), 1, 96))
                Bline = Space((96 - Len(Bline)) / 2) & Bline
                PrintLine(1, Bline)

            End If
            If IntLineSet >= 17 Then
                PrintLine(1, "")
                PrintLine(1, Space(40) & "Bill Continue...")
                PrintLine(1, Chr(12))
                CompanyHead()
            End If

        End If


        D.Close()
        Tax = 0
        TaxPer = 0
        ' Tax sums the flag "T" rows, receipts positive and others negative, grouped by category
        ' with that category's Tax rate; only the first group returned is read.
        D = SKDATA("Select (select top 1 Tax from Category where Categorycode=S.CategoryCode) TaxPer,sum(Case when RecIss='R' then Amount else -Amount end) Tax from " & TRANDB & ".Dbo.Collection S where flag='T' and refno=" & Val(parain) & " and RecIssNo=" & Val(paraSno) & " and yearcontrol='" & Replace(Trim(ParaYearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & paraDate.ToString("dd/MMM/yyyy") & "' Group by CategoryCode", MainCon)
        If D.Read Then
            Tax = Val(D("Tax") & "")
            TaxPer = Val(D("TaxPer") & "")
        End If
        D.Close()
        If Val(Tax) <> 0 Then
            ' The tax is split evenly between CGST and SGST, e.g. TaxPer 18 and Tax 90 print "CGST
            ' % : 9 AMT 45.00 SGST % : 9 AMT 45.00".
            Bline = "Rental Charges " & Format(Val(BillAmount), "0.00") & _
                    " CGST % : " & Val(TaxPer) / 2 & _
                    " AMT " & Format(Val(Tax) / 2, "0.00") & _
                    " SGST % : " & Val(TaxPer) / 2 & _
                    " AMT " & Format(Val(Tax) / 2, "0.00")

            If Trim(Bline) <> "" Then

                IntLineSet = IntLineSet + 1
                Bline = Trim(Mid(Trim(Bline), 1, 96))
                Bline = Space((96 - Len(Bline)) / 2) & Bline
                PrintLine(1, Bline)

            End If
            If IntLineSet >= 17 Then
                PrintLine(1, "")
                PrintLine(1, Space(40) & "Bill Continue...")
                PrintLine(1, Chr(12))
                CompanyHead()
            End If
        End If

        If IntLineSet >= 17 Then
            PrintLine(1, "")
            PrintLine(1, Space(40) & "Bill Continue...")
            PrintLine(1, Chr(12))
            CompanyHead()
        End If
        If IntLineSet > 13 Then
            PrintLine(1, Space(40) & "Bill Continue...")
            PrintLine(1, Chr(12))
            CompanyHead()
        End If
        ' Blank lines pad the page to 13 lines so the total block starts at the same place on
        ' every bill; if IntLineSet is 13 or more, no padding is written.
        For i = IntLineSet + 1 To 13
            PrintLine(1, "")
        Next
        Bline = "------------------------------------------------------------------------------------------------"
        PrintLine(1, Bline)
        BillAmount = BillAmount + Tax
        array(0) = "TOTAL : Rs."
        ' The total, including tax, is rounded to whole rupees before printing, e.g. 1062.4
        ' becomes 1062 and prints as "1062.00".
        BillAmount = Format(Val(BillAmount), "0")
        ' RSet right-aligns the amount in a 12-character field so the figures line up after the
        ' label.
        array(1) = RSet(Format(Val(BillAmount), "0.00"), 12)
        ' The total line is wrapped in printer escape sequences, with ESC H at the end cancelling
        ' the ESC G set before the text.
        PrintLine(1, Chr(27) & Chr(14) & Chr(27) & "G" & Space(25) & array(0) & array(1) & Chr(27) & "H")
        Bline = "------------------------------------------------------------------------------------------------"
        PrintLine(1, Bline)
        PrintLine(1, "Subject to Salem juridiction")
        PrintLine(1, "")
        PrintLine(1, "")
        PrintLine(1, Space(35) & "Customer's Signature                      For NORTHWIND FUELS")
        PrintLine(1, Chr(12))
        Finally
            ' Closing in Finally releases file 1 even when a query or write fails partway through
            ' the bill.
            FileClose(1)
        End Try

        ' The batch file is created only when it is absent, so an existing SupSalPrint.Bat is run
        ' as it stands.
        If Dir(SKCurDir & "\SupSalPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SupSales.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)

        End If
        ' The bill can be sent again as many times as the user answers Yes; No, the default
        ' button, ends the loop.
        Do While True
            If MsgBox("Do You Want Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "M.Example") = MsgBoxResult.Yes Then
                ' Window style 2 runs the batch minimized with focus, and the Shell call does not
                ' wait for the printing to finish.
                Shell(SKCurDir & "\SupSalPrint.Bat", 2)
            Else
                Exit Do
            End If
        Loop


    End Sub
    Private Sub TxtChqNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtChqNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtChqNo.Text) <> "" Then
                ' A cheque number moves focus to the cheque date, which is set to now only when
                ' LstName is empty; a blank cheque number skips straight to the remarks.
                If LstName.Items.Count < 1 Then DtpChqdate.Value = Now
                DtpChqdate.Focus()
            Else
                TxtRemarks.Focus()
            End If
        End If
    End Sub
    Private Sub DtpBillDate_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then TxtChqNo.Focus()
    End Sub
    Private Sub DtpChqdate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChqdate.KeyDown
        If e.KeyCode = Keys.Enter Then TxtRemarks.Focus()
    End Sub
    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
        ' Selecting the whole text on entry lets typed input replace the old remark.
        TxtRemarks.SelectionStart = 0
        TxtRemarks.SelectionLength = Len(TxtRemarks.Text)
    End Sub

    Private Sub TxtRemarks_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.GotFocus
    End Sub


    ''' <summary>
    ''' Enter moves from the first remarks field to TxtRemarks1.
    ''' </summary>
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then TxtRemarks1.Focus()
    End Sub
    Private Sub TxtWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then TxtRemarks.Focus()
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
