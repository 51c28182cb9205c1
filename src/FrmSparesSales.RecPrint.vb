Imports System.Data.SqlClient
Partial Public Class FrmSparesSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds a printed bill from the key file that SAVE writes just before calling this method,
    ''' then prints it one of two ways. Answering Yes to the first prompt sends up to four headed
    ''' copies through the SKPrint document. Answering No writes a fixed-width text bill to
    ''' SupSales.txt and sends it to the printer through a batch file. The text path looks up the
    ''' bill's rows in Collection by reference number, bill number, year code and date, so it finds
    ''' only rows already committed.
    ''' </summary>
    Private Sub RecPrint()
        Dim refno, Billno, CSD As Double
        Dim BillDate As Date
        Dim Tableprint, Additon As String
        Dim LineNo As Integer
        ' File number 1 is shared with SAVE, which closes it before calling here; opening it while
        ' still open would raise a runtime error. Each line holds a label, a colon and a value,
        ' and only the text after the first colon is kept.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        LineNo = 0
        ' Lines are matched by position, not by label, so the order written in SAVE must stay
        ' RefNo, RecIssNo, BillType, YearControl, BillDate. Lines past the fifth are read and
        ' ignored, and a shorter file leaves the remaining values at their defaults.
        While Not EOF(1)
            LineNo = LineNo + 1
            ap = LineInput(1)
            If LineNo = 1 Then
                ' For "RefNo       :125", InStr finds the colon at 13, Mid takes "125" and CDbl
                ' gives 125. With no colon InStr returns 0, so Mid starts at 1 and CDbl is handed
                ' the whole line, which throws on a label.
                refno = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf LineNo = 2 Then
                Billno = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf LineNo = 3 Then
                Tableprint = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf LineNo = 4 Then
                Additon = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf LineNo = 5 Then
                ' The text is converted to Date using the current culture. The next line formats
                ' it as dd/MMM/yyyy and assigns that string back, which converts it to a Date
                ' again.
                BillDate = Mid(ap, InStr(1, ap, ":") + 1)
                BillDate = BillDate.ToString("dd/MMM/yyyy")
            End If
        End While
        FileClose(1)
        ' Yes chooses the printer-dialog path and No the text-file path; nothing in the Yes branch
        ' writes SupSales.txt or runs the batch file.
        If MsgBox("Lazer", MsgBoxStyle.YesNo) = vbYes Then
            SalesTable = "GasSales"
            CollectionTable = "Collection"
            ' Cancelling the printer dialog ends the method with no copy printed.
            If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
            SKPrint.PrinterSettings.Copies = 1
            SKPrint.DefaultPageSettings.Landscape = False
            ' Each copy is offered separately. Before each Print the totals and line counters are
            ' zeroed and PrnHead is set to the copy's heading, so every copy starts from the same
            ' state rather than from where the previous one stopped.
            If MsgBox("Do You Want ORIGINAL Print", vbQuestion + MsgBoxStyle.YesNo, "A.Sample") = vbYes Then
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
            ' Orientation is set again before every copy so each Print uses portrait.
            SKPrint.DefaultPageSettings.Landscape = False
            If MsgBox("Do You Want DUPLICATE Print", vbQuestion + MsgBoxStyle.YesNo, "A.Sample") = vbYes Then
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
            If MsgBox("Do You Want TRIPLICATE Print", vbQuestion + MsgBoxStyle.YesNo, "A.Sample") = vbYes Then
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
            If MsgBox("Do You Want EXTRA COPY Print", vbQuestion + MsgBoxStyle.YesNo, "A.Sample") = vbYes Then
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
        Else
            ' Output mode recreates SupSales.txt on every text print, so it only ever holds the
            ' latest bill.
            FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            Dim PrnText, Tstring, DelLine As String
            PrnText = Trim(COM)
            PrnText = "SPARES BILL"
            ' StrHead gets the bill title before CompanyHead is first called.
            StrHead = PrnText
            Dim CusCode As Double = 0
            Dim SRS As SqlDataReader
            ' The SPARESSALESCODE parameter gives the account code that SAVE stores in CusCode on
            ' the bill's account row. The queries below use it to pick that row from the other
            ' rows sharing the same bill number.
            SRS = SKDATA("select * from paramcontrol where paramcode='SPARESSALESCODE'", MainCon)
            If SRS.Read Then
                If SRS("paramlong") IsNot DBNull.Value Then CusCode = Val(SRS("ParamLong") & "")
            End If
            SRS.Close()
            ' A missing or zero code stops printing. File 1 is closed first so the next FileOpen
            ' on that number does not fail.
            If Val(CusCode) = 0 Then
                MsgBox("Please Fill ParamControl Set SPARES SALES Account Code")
                FileClose(1)
                Exit Sub
            End If

            ' Customer fields are cleared so that a bill whose customer is not found prints blanks
            ' instead of the previous bill's details.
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
            ' The customer is found through the TCusCode of the first matching account row,
            ' skipping rows marked deleted (de = 'Y'). The year code has its quotes doubled for
            ' the SQL literal.
            SRS = SKDATA("Select * from customer where CusCode=(Select top 1 tcusCode from " & TRANDB & ".Dbo.Collection S where CusCode=" & CusCode & " and refno=" & Val(refno) & " and RecIssNo=" & Val(Billno) & " and yearcontrol='" & Replace(Trim(Additon), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
            If SRS.Read Then
                CusName = "" & SRS("cusname") & ""
                CDoorno = Trim("" & SRS("doorno") & "")
                CAdd1 = Trim("" & SRS("add1") & "")
                CAdd2 = "" & SRS("add2") & ""
                CArea = Trim("" & SRS("area") & "")
                CCity = Trim("" & SRS("city") & "")
                CPincode = Trim("" & SRS("pincode") & "")
                CTinNo = Trim("" & SRS("TinNo") & "")
                CPhone = Trim("" & SRS("phone") & "")
                CCell = Trim("" & SRS("cell") & "")
            End If
            SRS.Close()
            ' CBillNo and CBillDate are set before CompanyHead is called. IntLineSet counts body
            ' lines on the current page, so each PrintLine here is matched by an increment to keep
            ' the overflow checks below correct.
            CBillNo = Trim(Billno)
            CBillDate = Format(BillDate, "dd/MMM/yyyy")
            CompanyHead()
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            IntLineSet = IntLineSet + 3
            SRS = SKDATA("Select * from " & TRANDB & ".Dbo.Collection S where CusCode=" & CusCode & " and refno=" & Val(refno) & " and RecIssNo=" & Val(Billno) & " and yearcontrol='" & Replace(Trim(Additon), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' ", MainCon)
            If SRS.Read Then
                If UCase(Trim("" & SRS("RecIss") & "")) = "R" Then
                    CSD = Val("" & SRS("Amount") & "")
                Else
                    CSD = Val("" & SRS("Amount") & "") * -1
                End If
                PrnText = Trim("" & SRS("Remarks") & "")
                If Not Trim(PrnText) = "" Then
                    IntLineSet = IntLineSet + 1
                    ' Remarks are cut to 96 characters and centred. A 41-character remark leaves
                    ' 55, halved to 27.5, which converts to 28 leading spaces.
                    PrnText = Trim(Mid(Trim(PrnText), 1, 96))
                    PrnText = Space((96 - Len(PrnText)) / 2) & PrnText
                    PrintLine(1, PrnText)
                End If
                ' Once there are 17 body lines, the page is closed with a continuation note and a
                ' Chr(12) line, and CompanyHead starts the next page. The same check follows each
                ' optional line.
                If IntLineSet >= 17 Then
                    PrintLine(1, "")
                    PrintLine(1, Space(40) & "Bill Continue...")
                    PrintLine(1, Chr(12))
                    CompanyHead()
                End If
                PrnText = Trim("" & SRS("Remarks1") & "")
                If Not Trim(PrnText) = "" Then
                    IntLineSet = IntLineSet + 1
                    PrnText = Trim(Mid(Trim(PrnText), 1, 96))
                    PrnText = Space((96 - Len(PrnText)) / 2) & PrnText
                    PrintLine(1, PrnText)
                End If
                If IntLineSet >= 17 Then
                    PrintLine(1, "")
                    PrintLine(1, Space(40) & "Bill Continue...")
                    PrintLine(1, Chr(12))
                    CompanyHead()
                End If
                PrnText = Trim("" & SRS("Remarks2") & "")
                If Not Trim(PrnText) = "" Then
                    IntLineSet = IntLineSet + 1
                    PrnText = Trim(Mid(Trim(PrnText), 1, 96))
                    PrnText = Space((96 - Len(PrnText)) / 2) & PrnText
                    PrintLine(1, PrnText)
                End If
                If IntLineSet >= 17 Then
                    PrintLine(1, "")
                    PrintLine(1, Space(40) & "Bill Continue...")
                    PrintLine(1, Chr(12))
                    CompanyHead()
                End If
            End If
            SRS.Close()
            Tax = 0
            Dim Taxper As Double = 0
            ' Tax rows (flag 'T') are summed per category, with R rows positive and all other rows
            ' negative. This query has no CusCode filter, so the CGST and SGST halves that SAVE
            ' writes are added together. TaxPer keeps the rate of the last category read.
            SRS = SKDATA("Select (select top 1 Tax from Category where Categorycode=S.CategoryCode) TaxPer,sum(Case when RecIss='R' then Amount else -Amount end) Tax from " & TRANDB & ".Dbo.Collection S where flag='T' and refno=" & Val(refno) & " and RecIssNo=" & Val(Billno) & " and yearcontrol='" & Replace(Trim(Additon), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' Group by CategoryCode", MainCon)
            While SRS.Read
                Tax = Tax + Val("" & SRS("Tax") & "")
                Taxper = Val("" & SRS("TaxPer") & "")
            End While
            SRS.Close()
            If Not Val(Tax) = 0 Then
                ' The combined tax is split back into two equal halves for printing. A stored tax
                ' of 180.50 (two rows of 90.25) with a category rate of 18 prints as CGST % : 9
                ' AMT 90.25 and SGST % : 9 AMT 90.25.
                PrnText = "SPARES SALES " & Format(Val(CSD), "0.00") & " CGST % : " & Val(Taxper) / 2 & " AMT " & Format(Val(Tax) / 2, "0.00") & " SGST % : " & Val(Taxper) / 2 & " AMT " & Format(Val(Tax) / 2, "0.00")
                If Not Trim(PrnText) = "" Then
                    IntLineSet = IntLineSet + 1
                    PrnText = Trim(Mid(Trim(PrnText), 1, 96))
                    PrnText = Space((96 - Len(PrnText)) / 2) & PrnText
                    PrintLine(1, PrnText)
                End If
                If IntLineSet >= 17 Then
                    PrintLine(1, "")
                    PrintLine(1, Space(40) & "Bill Continue...")
                    PrintLine(1, Chr(12))
                    CompanyHead()
                End If
            End If
            ' Before the totals, a page past 17 lines is broken. A page past 13 lines gets a
            ' further continuation break so that the footer fits.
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
            Dim slno As Integer
            For slno = IntLineSet + 1 To 13
                PrintLine(1, "")
            Next
            DelLine = "------------------------------------------------------------------------------------------------"
            PrintLine(1, DelLine)
            ' The total adds tax to the account amount and is rounded to whole units before
            ' display. For example, 1180.40 becomes 1180 and prints as 1180.00, right-aligned in
            ' 12 characters by RSet.
            CSD = CSD + Tax
            Dim O(10) As String
            O(0) = "TOTAL : Rs."
            CSD = Format(Val(CSD), "0")
            O(1) = RSet(Format(Val(CSD), "0.00"), 12)
            ' The total text is wrapped in printer control sequences that pass through the file
            ' unchanged.
            PrintLine(1, Chr(27) + Chr(&HE) + Chr(27) + Chr(&H47) + Space(25) & O(0) + O(1) + Chr(&H1B) & "H")
            DelLine = "------------------------------------------------------------------------------------------------"
            PrintLine(1, DelLine)
            PrintLine(1, "Subject to Salem juridiction")
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, Space(35) & "Customer's Signature                      For ZENITH FUEL")
            PrintLine(1, Chr(12))
            FileClose(1)
            ' The batch file is written only when it is missing, so an existing SupSalPrint.Bat is
            ' reused as it stands and changes here apply only after it is deleted. The batch file
            ' copies SupSales.txt to the Prn device.
            If Dir(SKCurDir & "\SupSalPrint.Bat") = "" Then
                FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "type " & Chr(34) & SKCurDir & "\SupSales.txt" & Chr(34) & ">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            ' No is the default button. Each Yes runs the batch file again for another copy, and
            ' Shell returns without waiting for it to finish.
            Do While MsgBox("Do You Want Print", vbYesNo + vbDefaultButton2, "A.Sample") = vbYes
                Shell(SKCurDir & "\SupSalPrint.Bat")
            Loop
        End If
    End Sub

    Private Sub TxtChqNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter with a cheque number moves to the cheque date, resetting that date to now only while
    ''' LstName is empty. A blank cheque number skips straight to the remarks.
    ''' </summary>
    Private Sub TxtChqNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtChqNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Not Trim(TxtChqNo.Text) = "" Then
                If LstName.Items.Count < 1 Then
                    DtpChqdate.Value = Now
                End If
                DtpChqdate.Focus()
            Else
                TxtRemarks.Focus()
            End If
        End If
    End Sub

    Private Sub DtpBillDate_KeyDown1(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            TxtChqNo.Focus()
        End If
    End Sub

    Private Sub DtpChqdate_KeyDown(sender As Object, e As KeyEventArgs) Handles DtpChqdate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRemarks.Focus()
        End If
    End Sub
    ''' <summary>
    ''' All remark text is selected on entry so that typing replaces it.
    ''' </summary>
    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
        TxtRemarks.SelectionStart = 0
        TxtRemarks.SelectionLength = Len(TxtRemarks.Text)
    End Sub

    Private Sub TxtRemarks_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.GotFocus

    End Sub
    ''' <summary>
    ''' Enter chains the remark boxes, moving on to TxtRemarks1.
    ''' </summary>
    Private Sub TxtRemarks_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRemarks1.Focus()
        End If
    End Sub
    Private Sub TxtWeight_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            TxtRemarks.Focus()
        End If
    End Sub

    Private Sub CboBranch_Enter(sender As Object, e As EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
