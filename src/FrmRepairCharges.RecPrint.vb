' RecPrint prints a repair-charges receipt. It reads five "label:value" lines from
' SupSalPrint.txt, then asks whether to use the graphics print path. A Yes prints up to four
' headed copies through SKPrint and returns. A No builds a fixed-width text bill in SupSales.txt
' from the customer and Collection tables and sends it to the printer through a batch file. Both
' paths rely on form-level state (PrnHead, running totals, IntLineSet, the C* customer fields),
' and file number 1 is reused, so each FileOpen must be matched by a FileClose before the next.
' The key handlers move focus between the cheque, date and remarks fields when Enter is pressed.
Imports RENRIVIK.conset
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared

Partial Public Class FrmRepairCharges
    Inherits System.Windows.Forms.Form

    Private Sub RecPrint()
        Dim ord(10) As String
        Dim CustCode As Double = 0
        Dim Cmd As SqlDataReader
        Dim Drd As SqlDataReader
        Dim AmtEnt, BillDay, LinNo, RemBillNo, BillTot As Double
        Dim ChqDate, BillDate As Date
        Dim ChqNo, ChqBank, Yearcontrol As String
        Dim R1, TaxPer As Double
        Dim Cno As Integer
        Dim LineCount As Integer
        Dim StrText As String

        AmtEnt = 0
        ChqBank = ""
        Yearcontrol = ""
        ' File number 1 is closed before the text-bill path reopens the same number for output;
        ' opening it twice without closing would fail.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        LineCount = 0
        Do Until EOF(1)
            LineCount = LineCount + 1
            ap = LineInput(1)
            ' Each value is the text after the first colon, so "RefNo:125" gives "125". If a line
            ' has no colon, InStr returns 0 and Mid starts at 1, which keeps the whole line. Lines
            ' after the fifth are read but ignored.
            If LineCount = 1 Then
                R1 = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf LineCount = 2 Then
                LinNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf LineCount = 3 Then
                ChqBank = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf LineCount = 4 Then
                Yearcontrol = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf LineCount = 5 Then
                ' The string converts implicitly to Date. Formatting it and converting back drops
                ' any time part, so later query dates compare by day only.
                BillDate = Mid(ap, InStr(1, ap, ":") + 1)
                BillDate = BillDate.ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)

        ' On Yes, SKPrint prints the bill and the sub exits without writing SupSales.txt.
        If MsgBox("Lazer", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            CollectionTable = "Collection"

            SKPrintDialog.ShowDialog()
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
            SKPrint.PrinterSettings.Copies = 1
            SKPrint.DefaultPageSettings.Landscape = False

            If MsgBox("Do You Want ORIGINAL Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "J.Doe") = MsgBoxResult.Yes Then
                PrnHead = "ORIGINAL"
                ' Totals and line counters are reset before every Print, so each copy (ORIGINAL,
                ' DUPLICATE and so on) starts from zero instead of carrying over the previous
                ' copy's figures.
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
            If MsgBox("Do You Want DUPLICATE Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "J.Doe") = MsgBoxResult.Yes Then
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
            If MsgBox("Do You Want TRIPLICATE Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "J.Doe") = MsgBoxResult.Yes Then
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
            If MsgBox("Do You Want EXTRA COPY Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "J.Doe") = MsgBoxResult.Yes Then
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

        FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        StrHead = Trim(COM)
        StrHead = "REPAIR BILL"
        Amount = 0
        ' The parameter row supplies the repair-charges account code. If the row is missing, the
        ' value is null, or the code is zero, the sub closes the already-opened output file and
        ' stops before writing any bill text.
        Cmd = SKDATA("select * from paramcontrol where paramcode='REPAIRCHARGESCODE'", MainCon)
        If Cmd.Read Then
            If Not Cmd("paramlong") Is DBNull.Value Then
                CustCode = Val(Cmd("ParamLong") & "")
            End If
        End If

        If Val(CustCode) = 0 Then
            MsgBox("Please Fill ParamControl Set REPAIR CHARGES Account Code")
            FileClose(1)
            Exit Sub
        End If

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
        ' The customer is taken from the tcusCode of the first non-deleted Collection row (de not
        ' 'Y') that matches the account, receipt number, RecIssNo, year control and date. Single
        ' quotes in the year control are doubled. If no row matches, the customer fields stay
        ' empty.
        Cmd = SKDATA("Select * from customer where CusCode=(Select top 1 tcusCode from " & TRANDB & ".Dbo.Collection S where CusCode=" & CustCode & " and refno=" & Val(R1) & " and RecIssNo=" & Val(LinNo) & " and yearcontrol='" & Replace(Trim(Yearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
        If Cmd.Read Then
            CusName = Cmd("cusname") & ""
            CDoorno = Trim(Cmd("doorno") & "")
            CAdd1 = Trim(Cmd("add1") & "")
            CAdd2 = Cmd("add2") & ""
            CArea = Trim(Cmd("area") & "")
            CCity = Trim(Cmd("city") & "")
            CPincode = Trim(Cmd("pincode") & "")
            CTinNo = Trim(Cmd("TinNo") & "")
            CPhone = Trim(Cmd("phone") & "")
            CCell = Trim(Cmd("cell") & "")
        End If
        Cmd.Close()
        ' LinNo is a Double, so Trim converts it to text; for example, 12 becomes "12".
        CBillNo = Trim(LinNo)
        CBillDate = Format(BillDate, "dd/MMM/yyyy")
        CompanyHead()
        PrintLine(1, "")
        PrintLine(1, "")
        PrintLine(1, "")


        ' The three blank lines above count toward IntLineSet, the line position used for page
        ' breaks.
        IntLineSet = IntLineSet + 3
        Cmd = SKDATA("Select * from " & TRANDB & ".Dbo.Collection S where CusCode=" & CustCode & " and refno=" & Val(R1) & " and RecIssNo=" & Val(LinNo) & " and yearcontrol='" & Replace(Trim(Yearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' ", MainCon)
        If Cmd.Read Then
            ' Receipt rows ('R') count as positive and every other RecIss value is negated, so an
            ' amount of 500 with RecIss 'I' gives -500.
            If UCase(Trim(Cmd("RecIss") & "")) = "R" Then
                AmtEnt = Val(Cmd("Amount") & "")
            Else
                AmtEnt = Val(Cmd("Amount") & "") * -1
            End If
            StrText = Trim(Cmd("Remarks") & "")
            If Trim(StrText) <> "" Then
                IntLineSet = IntLineSet + 1
                ' Remarks are cut to 96 characters and centred. A 40-character text gets
                ' Space(28). For odd gaps, such as 55/2 = 27.5, the value is rounded to an
                ' Integer.
                StrText = Trim(Mid(Trim(StrText), 1, 96))
                StrText = Space((96 - Len(StrText)) / 2) & StrText
                PrintLine(1, StrText)
            End If
            ' Once 17 lines are used, a continuation note and a form feed (Chr(12)) end the page,
            ' and CompanyHead writes the heading again.
            If IntLineSet >= 17 Then
                PrintLine(1, "")
                PrintLine(1, Space(40) & "Bill Continue...")
                PrintLine(1, Chr(12))
                CompanyHead()
            End If
            StrText = Trim(Cmd("Remarks1") & "")
            If Trim(StrText) <> "" Then
                IntLineSet = IntLineSet + 1
                StrText = Trim(Mid(Trim(StrText), 1, 96))
                StrText = Space((96 - Len(StrText)) / 2) & StrText
                PrintLine(1, StrText)
            End If
            If IntLineSet >= 17 Then
                PrintLine(1, "")
                PrintLine(1, Space(40) & "Bill Continue...")
                PrintLine(1, Chr(12))
                CompanyHead()
            End If
            StrText = Trim(Cmd("Remarks2") & "")
            If Trim(StrText) <> "" Then
                IntLineSet = IntLineSet + 1
                StrText = Trim(Mid(Trim(StrText), 1, 96))
                StrText = Space((96 - Len(StrText)) / 2) & StrText
                PrintLine(1, StrText)
            End If
            If IntLineSet >= 17 Then
                PrintLine(1, "")
                PrintLine(1, Space(40) & "Bill Continue...")
                PrintLine(1, Chr(12))
                CompanyHead()
            End If
        End If
        Tax = 0
        TaxPer = 0

        ' Only rows flagged 'T' are summed, grouped by category, with receipts positive and others
        ' negative. Only the first group is read.
        Cmd = SKDATA("Select (select top 1 Tax from Category where Categorycode=S.CategoryCode) TaxPer,sum(Case when RecIss='R' then Amount else -Amount end) Tax from " & TRANDB & ".Dbo.Collection S where flag='T' and refno=" & Val(R1) & " and RecIssNo=" & Val(LinNo) & " and yearcontrol='" & Replace(Trim(Yearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' Group by CategoryCode", MainCon)
        If Cmd.Read Then
            Tax = Val(Cmd("Tax") & "")
            TaxPer = Val(Cmd("TaxPer") & "")
        End If
        If Val(Tax) <> 0 Then
            ' The tax rate and amount are split evenly between CGST and SGST. For example, TaxPer
            ' 18 and Tax 90 give "CGST % : 9 AMT 45.00 SGST % : 9 AMT 45.00".
            StrText = "Repair Charges " & Format(Val(AmtEnt), "0.00") & " CGST % : " & Val(TaxPer) / 2 & " AMT " & Format(Val(Tax) / 2, "0.00") & " SGST % : " & Val(TaxPer) / 2 & " AMT " & Format(Val(Tax) / 2, "0.00")

            If Trim(StrText) <> "" Then
                IntLineSet = IntLineSet + 1
                StrText = Trim(Mid(Trim(StrText), 1, 96))
                StrText = Space((96 - Len(StrText)) / 2) & StrText
                PrintLine(1, StrText)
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
        ' More than 13 used lines leaves no room for the total block, so it moves to a new page.
        If IntLineSet > 13 Then
            PrintLine(1, Space(40) & "Bill Continue...")
            PrintLine(1, Chr(12))
            CompanyHead()
        End If


        For Cno = IntLineSet + 1 To 13
            PrintLine(1, "")
        Next
        StrText = "------------------------------------------------------------------------------------------------"
        PrintLine(1, StrText)

        ' The tax is added and the total is rounded to whole units before being shown with two
        ' decimals. For example, 1180.6 becomes "1181" and then "1181.00", right-aligned in 12
        ' characters.
        AmtEnt = AmtEnt + Tax
        ord(0) = "TOTAL : Rs."
        AmtEnt = Format(Val(AmtEnt), "0")
        ord(1) = RSet(Format(Val(AmtEnt), "0.00"), 12)

        ' Printer control characters surround the total line and are written straight into the
        ' text file.
        PrintLine(1, Chr(27) & Chr(14) & Chr(27) & Chr(71) & Space(25) & ord(0) & ord(1) & Chr(27) & Chr(72))
        StrText = "------------------------------------------------------------------------------------------------"
        PrintLine(1, StrText)
        PrintLine(1, "Subject to Salem juridiction")
        PrintLine(1, "")
        PrintLine(1, "")
        PrintLine(1, Space(35) & "Customer's Signature                      For NORTHWIND FUELS")
        PrintLine(1, Chr(12)) 'form feed
        FileClose(1)

        ' The batch file is created only when it does not exist; an existing one is reused
        ' unchanged. It types SupSales.txt to the Prn device.
        If Dir(SKCurDir & "\SupSalPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type " & Chr(34) & SKCurDir & "\SupSales.txt" & Chr(34) & ">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Each Yes runs the batch again for another copy. No is the default button, so pressing
        ' Enter stops printing.
        Do While MsgBox("Do You Want Print", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes
            Shell(SKCurDir & "\SupSalPrint.Bat")
        Loop

    End Sub

    ''' <summary>
    ''' BackColorSk is called with 1 on entry, the same call TxtRemarks makes.
    ''' </summary>
    Private Sub TxtChqNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChqNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqNo.KeyDown
        ' A non-blank cheque number sends focus to the cheque date, which is set to now only while
        ' LstName is empty. A blank cheque number skips straight to the remarks.
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtChqNo.Text) <> "" Then
                If LstName.Items.Count < 1 Then
                    DtpChqdate.Value = Now
                End If
                DtpChqdate.Focus()
            Else
                TxtRemarks.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause; when attached, Enter moves focus to the cheque number.
    ''' </summary>
    Private Sub DtpBillDate_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            TxtChqNo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter on the cheque date moves focus on to the remarks.
    ''' </summary>
    Private Sub DtpChqdate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChqdate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRemarks.Focus()
        End If
    End Sub


    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
        ' All existing text is selected on entry, so typing replaces the remark instead of adding
        ' to it.
        TxtRemarks.SelectionStart = 0
        TxtRemarks.SelectionLength = Len(TxtRemarks.Text)
    End Sub

    Private Sub TxtRemarks_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.GotFocus


    End Sub


End Class
