' Prints one sales bill whose keys are read from the first five lines of SupSalPrint.txt:
' reference number, receipt/issue number, bill date, year control and sale date. A Yes to the
' first print question fills the MsfPrint grid with grouped GasSales lines, a REPLACEMENT section
' and wrapped sub-product names, then calls SKPrint.Print once for each copy the user picks. A No
' writes a fixed-width text bill to SupSales.txt, with page breaks and a rounded total, and sends
' it to the printer through a batch file. Both paths filter GasSales on the same five keys and
' skip rows whose de flag is 'Y'. Both also use form-level fields such as R, IntLineSet and the
' customer fields.
Imports System.Data.SqlClient
Partial Public Class FrmBulk1Invoice
    Inherits System.Windows.Forms.Form

    Private Sub RecPrint()
        Dim SalDate As Date
        Dim RecisNo, RefNo As Double
        Dim SaRefNo As Double
        Dim SaBillDate As String = ""
        Dim BDCNo As String
        Dim YearControl As String = ""
        Dim SSQL As String = ""
        Dim Sno As Integer
        Dim SaBraNo As Double
        Dim Str As String = ""
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        Sno = 0
        Do While Not EOF(1)
            Sno = Sno + 1
            ap = LineInput(1)
            If Sno = 1 Then
                ' Mid from one past the first colon keeps the rest of the line. For "RefNo:42",
                ' InStr gives 6 and Mid from 7 returns "42", which is then converted to a Double.
                ' A line with no colon gives InStr 0, so the whole line is used.
                RefNo = Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1)
            ElseIf Sno = 2 Then
                RecisNo = Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1)
            ElseIf Sno = 3 Then
                SaBillDate = Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1)
            ElseIf Sno = 4 Then
                YearControl = Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1)
            ElseIf Sno = 5 Then
                SalDate = CDate(Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1))
                ' Formatting to day/month-name/year and parsing the text back drops any time part.
                ' SalDate is then a midnight value that matches the rdate comparisons below, which
                ' use the same format.
                SalDate = CDate(CDate(SalDate).ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)

        ' Reset on every call so an earlier Yes does not carry over. This method only sets the
        ' flag and never reads it.
        CupeMeter = False
        If MsgBox("Do You Want Print in Cupe Meter", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "D.Solsatro") = MsgBoxResult.Yes Then
            CupeMeter = True
        End If

        ' Yes takes the grid path, which ends in Exit Sub. No falls through to the text-file path
        ' further down.
        If MsgBox("Lazer", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            SalesTable = "GasSales"
            CollectionTable = "Collection"
            With MsfPrint
                .Clear()
                ' A count of 1 leaves only the header row. Each later row is added by growing
                ' Rows.Count and pointing .Row at the new last row.
                .Rows.Count = 1
                .Cols.Count = 15
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "SNo"
                .Item(.Row, 1) = "DcNo"
                .Item(.Row, 2) = "DcDate"
                .Item(.Row, 3) = "Description"
                .Item(.Row, 4) = "HSNCode"
                .Item(.Row, 5) = "UOM"
                .Item(.Row, 6) = "Pieces"
                .Item(.Row, 7) = "Rate"
                .Item(.Row, 8) = "Amount"
                .Item(.Row, 9) = "TaxPer"
                .Item(.Row, 10) = "Tax"
                .Item(.Row, 11) = "Total"
                ' IGST becomes True when at least one matching, undeleted GasSales row has TaxType
                ' OTHERSTATE. Only the first Read is checked, so one such row is enough.
                IGST = False
                Dim RsTmp As SqlDataReader = SKDATA("Select * from GasSales D where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecisNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & SalDate.ToString("dd/MMM/yyyy") & "' and isnull(TaxType,'')='OTHERSTATE' ", TranCon)
                If RsTmp.Read Then
                    IGST = True
                End If
                Dim SupCon As New SqlClient.SqlConnection
                Dim SupCmd As New SqlClient.SqlCommandBuilder
                Dim SupDa As New SqlClient.SqlDataAdapter
                Dim SupDt As New DataTable
                SupDt = New DataTable
                If SupCon.State Then SupCon.Close()
                SupCon.ConnectionString = TranStr
                SupCon.Open()
                ' Grouping by DC, dates, rate, tax rate, product and type merges rows of one DC
                ' with the same price into a single line. Pieces, amount, tax and total are
                ' summed. Units comes from the first SubProduct row for the TagType that has a
                ' non-blank unit. This branch takes non-replacement rows (DcType not 'R') and
                ' marks them with 0 in the Sno column.
                SSQL = "Select (select top 1 Unit from " & MAINDB & ".Dbo.SubProduct where TagType=D.TagType and isnull(Unit,'')<>'') Units,HsnCode,0 Sno,RDate,TagType,ProCode,TypeName,GasName,RecIssNo,BillNo,RefNo,YearControl,Branch," & _
                    "DcDate,DcNo,(select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=D.ProCode) ProName," & _
                    "(select top 1 Type from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) GasName," & _
                    "Sum(Pieces) Pieces,Rate,TaxPer,sum(Total) Total,Sum(Tax) Tax,Sum(Amount) " & _
                    "Amount  from GasSales D where isnull(DcType,'')<>'R' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecisNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & SalDate.ToString("dd/MMM/yyyy") & "' " & _
                    "group by HsnCode,DcNo,DcDate,Rate,TaxPer,TagType,ProCode,BillNo,RefNo,YearControl,Branch," & _
                    "TypeName,GasName,RecIssNo,ProCode,TagType,RDate "
                ' The second branch is the same query for DcType 'R' rows, marked 1. With the
                ' Order by Sno added next, all ordinary lines come before all replacement lines.
                ' Here Sno is a section marker, not a serial number.
                SSQL = SSQL & " union all " & _
                         "Select (select top 1 Unit from " & MAINDB & ".Dbo.SubProduct where TagType=D.TagType and isnull(Unit,'')<>'') Units,HsnCode,1 Sno,RDate,TagType,ProCode,TypeName,GasName,RecIssNo,BillNo,RefNo,YearControl,Branch," & _
                          "DcDate,DcNo,(select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=D.ProCode) ProName," & _
                          "(select top 1 Type from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) GasName," & _
                          "Sum(Pieces) Pieces,Rate,TaxPer,sum(Total) Total,Sum(Tax) Tax,Sum(Amount) " & _
                          "Amount  from GasSales D where isnull(DcType,'') ='R' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecisNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & SalDate.ToString("dd/MMM/yyyy") & "' " & _
                          "group by HsnCode,DcNo,DcDate,Rate,TaxPer,TagType,ProCode,BillNo,RefNo,YearControl,Branch," & _
                          "TypeName,GasName,RecIssNo,ProCode,TagType,RDate "
                SSQL = SSQL & " Order by Sno "
                SupDa = New SqlClient.SqlDataAdapter(SSQL, SupCon)
                SupCmd = New SqlClient.SqlCommandBuilder(SupDa)
                SupDa.Fill(SupDt)
                SupCon.Close()
                R = 0
                Dim DSno As Integer = 0
                Do While R < SupDt.Rows.Count
                    ' DSno makes the REPLACEMENT heading appear only once, just before the first
                    ' row marked 1. If there are no replacement rows, no heading is added.
                    If Val(Trim("" & SupDt.Rows(R).Item("SNo"))) = 1 And DSno = 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = ""
                        .Item(.Row, 1) = ""
                        .Item(.Row, 2) = ""
                        .Item(.Row, 3) = "REPLACEMENT"
                        .Item(.Row, 4) = ""
                        .Item(.Row, 5) = ""
                        .Item(.Row, 6) = ""
                        .Item(.Row, 7) = ""
                        .Item(.Row, 8) = ""
                        .Item(.Row, 9) = ""
                        .Item(.Row, 10) = ""
                        .Item(.Row, 11) = ""
                        DSno = DSno + 1
                    End If
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    ' The serial number is R+1, so numbering runs on across both sections and
                    ' skips the heading row. For example, two ordinary lines and one replacement
                    ' line print as 1, 2, heading, 3.
                    .Item(.Row, 0) = R + 1
                    .Item(.Row, 1) = Trim("" & SupDt.Rows(R).Item("DcNo"))
                    .Item(.Row, 2) = Format(SupDt.Rows(R).Item("DcDate"), "dd/MM/yyyy")
                    .Item(.Row, 3) = Trim("" & SupDt.Rows(R).Item("GasName"))
                    .Item(.Row, 4) = Trim("" & SupDt.Rows(R).Item("HSNCode"))
                    ' A blank unit is shown as "Nos".
                    .Item(.Row, 5) = IIf(Trim("" & SupDt.Rows(R).Item("Units")) = "", "Nos", Trim("" & SupDt.Rows(R).Item("Units")))
                    .Item(.Row, 6) = Format(Val("" & SupDt.Rows(R).Item("Pieces")), "0.00")
                    .Item(.Row, 7) = Format(Val("" & SupDt.Rows(R).Item("Rate")), "0.00")
                    .Item(.Row, 8) = Format(Val("" & SupDt.Rows(R).Item("Amount")), "0.00")
                    .Item(.Row, 9) = Format(Val("" & SupDt.Rows(R).Item("TaxPer")), "0.00")
                    .Item(.Row, 10) = Format(Val("" & SupDt.Rows(R).Item("Tax")), "0.00")
                    .Item(.Row, 11) = Format(Val("" & SupDt.Rows(R).Item("Total")), "0.00")

                    ' The first branch lists SubProduct names for the nonzero subcodes in GasDc
                    ' that match this DC line's DC number, date, gas, type, product and tag type.
                    ' They must also have been adjusted against this bill, meaning the same bill
                    ' number, branch, reference, date, receipt/issue number and year control.
                    SSQL = "Select SubProName from " & MAINDB & ".Dbo.SubProduct where Subcode in " & _
                 "(Select distinct SubCode from GasDc D where isnull(subcode,0)<>0 and isnull(de,'')<>'Y' and DCNo='" & Replace(Trim("" & SupDt.Rows(R).Item("DcNo")), "'", "''") & "' " & _
                 "and RDate='" & Format(SupDt.Rows(R).Item("DcDate"), "dd/MMM/yyyy") & "' and GasName='" & Replace(Trim("" & SupDt.Rows(R).Item("GasName")), "'", "''") & "' and TypeName='" & Replace(Trim("" & SupDt.Rows(R).Item("TypeName")), "'", "''") & "' and ProCode=" & Val(Trim("" & SupDt.Rows(R).Item("ProCode"))) & "" & _
                 ""
                    SSQL = SSQL & " and TagType=" & Val(Trim("" & SupDt.Rows(R).Item("TagType"))) & _
                    " and AdjtBillNo ='" & Replace(Trim(SupDt.Rows(R).Item("BillNo") & ""), "'", "''") & "' and AdjtBranch=" & _
                    "" & Val(Trim(SupDt.Rows(R).Item("Branch") & "")) & " and AdjtRefNo =" & _
                    "" & Val(SupDt.Rows(R).Item("RefNo") & "") & " and AdjtDate='" & Format(SupDt.Rows(R).Item("RDate"), "dd/MMM/yyyy") & "' " & _
                    "and AdjtRecIssNo=" & Val(SupDt.Rows(R).Item("RecIssNo") & "")
                    SSQL = SSQL & " and AdjtYearControl='" & Replace(Trim(SupDt.Rows(R).Item("YearControl") & ""), "'", "''") & "') "
                    ' The second branch covers GasDc rows with no subcode and shows their SerialNo
                    ' instead. It uses the same DC and adjustment keys but does not filter on
                    ' ProCode or TagType. The final Order by sorts the combined list.
                    SSQL = SSQL & " union all Select SerialNo as SubProName from GasDc D where isnull(SubCode,0)=0 and isnull(de,'')<>'Y' and DCNo='" & Replace(Trim("" & SupDt.Rows(R).Item("DcNo")), "'", "''") & "' " & _
                 "and RDate='" & Format(SupDt.Rows(R).Item("DcDate"), "dd/MMM/yyyy") & "' and GasName='" & Replace(Trim("" & SupDt.Rows(R).Item("GasName")), "'", "''") & "' and TypeName='" & Replace(Trim("" & SupDt.Rows(R).Item("TypeName")), "'", "''") & "' "
                    SSQL = SSQL & " and AdjtBillNo ='" & Replace(Trim(SupDt.Rows(R).Item("BillNo") & ""), "'", "''") & "' and AdjtBranch=" & _
                 "" & Val(Trim(SupDt.Rows(R).Item("Branch") & "")) & " and AdjtRefNo =" & _
                 "" & Val(SupDt.Rows(R).Item("RefNo") & "") & " and AdjtDate='" & Format(SupDt.Rows(R).Item("RDate"), "dd/MMM/yyyy") & "' " & _
                 "and AdjtRecIssNo=" & Val(SupDt.Rows(R).Item("RecIssNo") & "")
                    SSQL = SSQL & " and AdjtYearControl='" & Replace(Trim(SupDt.Rows(R).Item("YearControl") & ""), "'", "''") & "' "
                    SSQL = SSQL & " Order by SubProName "
                    RsTmp = SKDATA(SSQL, TranCon)
                    ' SubPro1 is reset for each DC line, so one line's names never run into the
                    ' next line's.
                    Str = "" : Dim SubPro1 As String = ""
                    Do While RsTmp.Read
                        Str = Trim(RsTmp.Item("SubProName") & "")
                        If Trim(SubPro1) = "" Then
                            SubPro1 = Str
                        Else
                            ' Names are packed with commas into description lines of at most 46
                            ' characters. If the line already holds 40 characters, adding a
                            ' 6-character name gives 40+1+6=47, so the 40-character line goes into
                            ' a new grid row and the new name starts the next one. A single name
                            ' longer than 46 still gets a line of its own.
                            If Len(SubPro1 & "," & Str) > 46 Then
                                .Rows.Count = .Rows.Count + 1
                                .Row = .Rows.Count - 1
                                .Item(.Row, 3) = SubPro1
                                SubPro1 = Str
                            Else
                                SubPro1 = SubPro1 & "," & Str
                            End If
                        End If
                    Loop
                    RsTmp.Close()
                    ' Flushes the last partly filled line of names, if any were found.
                    If Not Trim(SubPro1) = "" Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 3) = SubPro1
                    End If
                    R = R + 1
                Loop
            End With
            SKPrintDialog.ShowDialog()
            ' The printer picked in the dialog is copied to SKPrint. Each copy prints once, in
            ' portrait.
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
            SKPrint.PrinterSettings.Copies = 1
            SKPrint.DefaultPageSettings.Landscape = False

            If MsgBox("Do You Want ORIGINAL Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "S.Solsatro") = MsgBoxResult.Yes Then
                ' Each copy sets its own heading and zeroes the shared totals and line counters
                ' before Print. The next copy therefore starts from zero instead of from where the
                ' previous one stopped.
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
            If MsgBox("Do You Want DUPLICATE Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "S.Solsatro") = MsgBoxResult.Yes Then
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
            If MsgBox("Do You Want TRIPLICATE Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "S.Solsatro") = MsgBoxResult.Yes Then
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
            If MsgBox("Do You Want EXTRA COPY Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "S.Solsatro") = MsgBoxResult.Yes Then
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
            ' The grid path ends here, so the text-file code below runs only when the print
            ' question was answered No.
            Exit Sub
        End If

        Dim SKTitle As String = ""
        ' Opening in Output mode replaces any earlier SupSales.txt.
        FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        SKTitle = Trim(COM)

        ' The bill is titled CREDIT BILL if any matching, undeleted Collection row has Flag 'CR'.
        ' Otherwise it is titled CASH BILL.
        Dim Rs As SqlDataReader = SKDATA("Select * from Collection S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecisNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & SalDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='CR'", TranCon)
        If Rs.Read Then
            SKTitle = "CREDIT BILL"
        Else
            Rs.Close()
            SKTitle = "CASH BILL"
        End If

        StrHead = SKTitle
        ' The customer fields are cleared first, so a bill with no matching customer prints blanks
        ' instead of the previous bill's values.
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
        ' This runs on MainCon, so GasSales is named through TRANDB. The customer is the one on
        ' the first GasSales row returned for this bill.
        Rs = SKDATA("Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.GasSales S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecisNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & SalDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
        If Rs.Read Then
            CusName = "" & Rs.Item("cusname")
            CDoorno = Trim("" & Rs.Item("doorno"))
            CAdd1 = Trim("" & Rs.Item("add1"))
            CAdd2 = "" & Rs.Item("add2")
            CArea = Trim("" & Rs.Item("area"))
            CCity = Trim("" & Rs.Item("city"))
            CPincode = Trim("" & Rs.Item("pincode"))
            CTinNo = Trim("" & Rs.Item("TinNo"))
            CPhone = Trim("" & Rs.Item("phone"))
            CCell = Trim("" & Rs.Item("cell"))
        End If
        Rs.Close()
        ' The printed bill number is the receipt/issue number from the input file, not RefNo.
        CBillNo = Trim(RecisNo)
        CBillDate = Format(SalDate, "dd/MMM/yyyy")
        ' The heading is written before the first detail line. The same call follows every form
        ' feed below, so each new page starts with a heading.
        Call CompanyHead()

        Dim TxtCon As New SqlClient.SqlConnection
        Dim TxtCmd As New SqlClient.SqlCommandBuilder
        Dim TxtDa As New SqlClient.SqlDataAdapter
        Dim TxtDt As New DataTable

        TxtDt = New DataTable
        If TxtCon.State Then TxtCon.Close()
        TxtCon.ConnectionString = TranStr
        TxtCon.Open()
        ' Unlike the grid query, this one does not split rows by DcType, so replacement lines are
        ' mixed in with the others. It also groups without HsnCode and returns no amount or tax
        ' columns.
        TxtDa = New SqlClient.SqlDataAdapter("Select RDate,TagType,ProCode,TypeName,GasName,RecIssNo,BillNo,RefNo,YearControl,Branch," & _
                                             "DcDate,DcNo,(select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=D.ProCode) ProName," & _
                                             "(select top 1 Type from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) GasName," & _
                                             "Sum(Pieces) Pieces,Rate,TaxPer,sum(Total) Total from GasSales D where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecisNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & SalDate.ToString("dd/MMM/yyyy") & "' " & _
                                             "group by DcNo,DcDate,Rate,TaxPer,TagType,ProCode,BillNo,RefNo,YearControl,Branch," & _
                                             "TypeName,GasName,RecIssNo,ProCode,TagType,RDate ", TxtCon)
        TxtCmd = New SqlClient.SqlCommandBuilder(TxtDa)
        TxtDa.Fill(TxtDt)
        TxtCon.Close()

        Dim Tot As Double = 0
        R = 0
        Dim PrnRec(10) As String
        Do While R < TxtDt.Rows.Count
            ' IntLineSet counts the lines on the current page. The page-break checks below compare
            ' it against 17, and this method only ever increases it.
            IntLineSet = IntLineSet + 1
            ' Fixed column widths are 11, 11, 35, 8, 8, 8 and 15, making 96 characters in all.
            ' LSet pads or cuts text on the right. RSet right-aligns numbers, so a piece count of
            ' 5 becomes "    5.00".
            PrnRec(0) = LSet(Trim("" & TxtDt.Rows(R).Item("DcNo")), 11)
            PrnRec(1) = LSet(Format(TxtDt.Rows(R).Item("DcDate"), "dd/MM/yyyy"), 11)
            PrnRec(2) = LSet(Trim("" & TxtDt.Rows(R).Item("TypeName")) & "-" & Trim("" & TxtDt.Rows(R).Item("GasName")), 35)
            PrnRec(3) = RSet(Format(Val("" & TxtDt.Rows(R).Item("Pieces")), "0.00"), 8)
            PrnRec(4) = RSet(Format(Val("" & TxtDt.Rows(R).Item("Rate")), "0.00"), 8)
            PrnRec(5) = RSet(Format(Val("" & TxtDt.Rows(R).Item("TaxPer")), "0.00"), 8)
            PrnRec(6) = RSet(Format(Val("" & TxtDt.Rows(R).Item("Total")), "0.00"), 15)

            ' The running total uses the raw Total value, not the formatted text.
            Tot = Tot + Val("" & TxtDt.Rows(R).Item("Total"))
            PrintLine(1, PrnRec(0) & PrnRec(1) & PrnRec(2) & PrnRec(3) & PrnRec(4) & PrnRec(5) & PrnRec(6))

            SSQL = "Select SubProName from " & MAINDB & ".Dbo.SubProduct where Subcode in " & _
                     "(Select distinct SubCode from GasDc D where isnull(de,'')<>'Y' and DCNo='" & Replace(Trim("" & TxtDt.Rows(R).Item("DcNo")), "'", "''") & "' " & _
                     "and RDate='" & Format(TxtDt.Rows(R).Item("DcDate"), "dd/MMM/yyyy") & "' and GasName='" & Replace(Trim("" & TxtDt.Rows(R).Item("GasName")), "'", "''") & "' and TypeName='" & Replace(Trim("" & TxtDt.Rows(R).Item("TypeName")), "'", "''") & "' and ProCode=" & Val(Trim("" & TxtDt.Rows(R).Item("ProCode"))) & "" & _
                     ""
            SSQL = SSQL & " and TagType=" & Val(Trim("" & TxtDt.Rows(R).Item("TagType"))) & _
                        " and AdjtBillNo ='" & Replace(Trim(TxtDt.Rows(R).Item("BillNo") & ""), "'", "''") & "' and AdjtBranch=" & _
                        "" & Val(Trim(TxtDt.Rows(R).Item("Branch") & "")) & " and AdjtRefNo =" & _
                        "" & Val(TxtDt.Rows(R).Item("RefNo") & "") & " and AdjtDate='" & Format(TxtDt.Rows(R).Item("RDate"), "dd/MMM/yyyy") & "' " & _
                        "and AdjtRecIssNo=" & Val(TxtDt.Rows(R).Item("RecIssNo") & "")
            SSQL = SSQL & " and AdjtYearControl='" & Replace(Trim(TxtDt.Rows(R).Item("YearControl") & ""), "'", "''") & "') "
            SSQL = SSQL & " Order by SubProName "
            Rs = SKDATA(SSQL, TranCon)
            Str = "" : Dim SubPro2 As String = ""
            Do While Rs.Read
                Str = Trim(Rs.Item("SubProName") & "")
                If Trim(SubPro2) = "" Then
                    SubPro2 = Str
                Else
                    If Len(SubPro2 & "," & Str) > 46 Then
                        ' With 17 or more lines on the page, a "Bill Continue..." line is written
                        ' and a form feed (Chr(12)) ends the page. The wrapped name line then
                        ' starts on the new page under a fresh heading.
                        If IntLineSet >= 17 Then
                            PrintLine(1, "")
                            PrintLine(1, Space(40) & "Bill Continue...")
                            PrintLine(1, Chr(12))
                            Call CompanyHead()
                        End If
                        IntLineSet = IntLineSet + 1
                        ' Wrapped name lines are indented 11 spaces, the width of the DcNo column.
                        PrintLine(1, Space(11) & SubPro2)
                        SubPro2 = Str
                    Else
                        SubPro2 = SubPro2 & "," & Str
                    End If
                End If
            Loop
            Rs.Close()
            If IntLineSet >= 17 Then
                PrintLine(1, "")
                PrintLine(1, Space(40) & "Bill Continue...")
                PrintLine(1, Chr(12))
                Call CompanyHead()
            End If
            If Not Trim(SubPro2) = "" Then
                IntLineSet = IntLineSet + 1
                PrintLine(1, Space(11) & SubPro2)
            End If
            If IntLineSet >= 17 Then
                PrintLine(1, "")
                PrintLine(1, Space(40) & "Bill Continue...")
                PrintLine(1, Chr(12))
                Call CompanyHead()
            End If
            R = R + 1
        Loop
        If IntLineSet >= 17 Then
            PrintLine(1, "")
            PrintLine(1, Space(40) & "Bill Continue...")
            PrintLine(1, Chr(12))
            Call CompanyHead()
        End If

        If IntLineSet > 13 Then
            PrintLine(1, Space(40) & "Bill Continue...")
            PrintLine(1, Chr(12))
            Call CompanyHead()
        End If

        For I As Integer = IntLineSet + 1 To 13
            PrintLine(1, "")
        Next I
        SKTitle = "------------------------------------------------------------------------------------------------"
        PrintLine(1, SKTitle)
        PrnRec(0) = "TOTAL : Rs."
        ' Format with "0" rounds the total to a whole number before it is printed with two
        ' decimals. So 1234.56 becomes 1235 and prints as "1235.00".
        Tot = Format(Val(Tot), "0")
        PrnRec(1) = RSet(Format(Val(Tot), "0.00"), 12)
        ' The escape sequences around the total line are printer control codes. They are sent
        ' unchanged together with the text.
        PrintLine(1, Chr(27) & Chr(14) & Chr(27) & "G" & Space(25) & PrnRec(0) & PrnRec(1) & Chr(27) & "H")
        SKTitle = "------------------------------------------------------------------------------------------------"
        PrintLine(1, SKTitle)
        PrintLine(1, "Subject to Salem juridiction")
        PrintLine(1, "")
        PrintLine(1, "")
        PrintLine(1, Space(35) & "Customer's Signature                    For SOLTEVO GAZES")
        ' A final form feed ends the last page of the bill.
        PrintLine(1, Chr(12))
        FileClose(1)
        ' The batch file is written only when it is missing, so an existing SupSalPrint.Bat is
        ' reused unchanged.
        If Dir(SKCurDir & "\SupSalPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' "type ... >Prn" copies the text bill to the DOS printer device.
            PrintLine(1, "type " & SKCurDir & "\SupSales.txt>Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
PrintAgain:
        ' Each Yes runs the batch file again and asks again, giving as many copies as wanted. No
        ' is the default button, and answering No ends the method.
        If MsgBox("Do You Want Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro") = MsgBoxResult.Yes Then
            Shell(SKCurDir & "\SupSalPrint.Bat", AppWinStyle.MinimizedFocus)
            GoTo PrintAgain
        End If

    End Sub

End Class
