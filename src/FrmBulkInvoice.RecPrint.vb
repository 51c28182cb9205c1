Imports System.Data.SqlClient
Partial Public Class FrmBulkInvoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints the bill named in SupSalPrint.txt (written by Save and by key D in the view): on the
    ''' laser printer through MsfPrint and SKPrint_PrintPage, or as SupSales.txt for the dot-matrix
    ''' printer with CompanyHead. Follows FrmBulk1Invoice's RecPrint, whose MsfPrint columns this
    ''' screen's SKPrint_PrintPage reads.
    ''' </summary>
    Private Sub RecPrint()
        Dim RefNo, RecIssNo As Double, YearControl As String = "", SalDate As Date, Sno As Integer
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        Do While Not EOF(1)
            Sno = Sno + 1
            ap = LineInput(1)
            ' Keeps the text after the first colon, so "RefNo:125" gives "125". A line without a
            ' colon has InStr 0, so Mid starts at 1 and the whole line is kept.
            ap = Mid(ap, InStr(1, ap, ":") + 1)
            If Sno = 1 Then RefNo = Val(ap)
            If Sno = 2 Then RecIssNo = Val(ap)
            If Sno = 4 Then YearControl = ap
            ' Formatting to dd/MMM/yyyy and parsing back drops any time part, so the rdate and
            ' AdjtDate equality tests match the stored date.
            If Sno = 5 Then SalDate = CDate(CDate(ap).ToString("dd/MMM/yyyy"))
        Loop
        FileClose(1)
        ' Shared by the GasSales and Collection queries. BillRows binds @p0 to @p3 in the order
        ' RefNo, RecIssNo, YearControl, SalDate, and rows marked de='Y' are left out.
        Dim Keys As String = " refno=@p0 and RecIssNo=@p1 and yearcontrol=@p2 and rdate=@p3 and isnull(de,'')<>'Y' "
        ' Gives one row per delivery note, gas, type, bill, tax type, rate and tax rate, with
        ' pieces, amount, tax and total summed. Units comes from the first SubProduct row with the
        ' same TagType and a non-blank unit.
        Dim Lines As DataTable = BillRows("Select (select top 1 Unit from " & MAINDB & ".Dbo.SubProduct where TagType=D.TagType and isnull(Unit,'')<>'') Units,CusCode,HsnCode,DcNo,DcDate,GasName,TypeName,BillNo,TaxType,Rate,TaxPer,Sum(Pieces) Pieces,Sum(Amount) Amount,Sum(Tax) Tax,Sum(Total) Total from GasSales D where" & Keys & "group by CusCode,HsnCode,DcNo,DcDate,GasName,TypeName,BillNo,TaxType,Rate,TaxPer order by DcDate,DcNo", RefNo, RecIssNo, YearControl, SalDate)

        CupeMeter = MsgBox("Do You Want Print in Cupe Meter", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.Yes
        IGST = False
        With MsfPrint
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 12
            Dim Head() As String = Split("SNo,DcNo,DcDate,Description,HSNCode,UOM,Pieces,Rate,Amount,TaxPer,Tax,Total", ",") ' 6 to 11 are also the bill's columns
            For C As Integer = 0 To 11
                .Item(0, C) = Head(C)
            Next
            For R = 0 To Lines.Rows.Count - 1
                Dim L As DataRow = Lines.Rows(R)
                ' IGST ends up True if any line is OTHERSTATE.
                If Trim(L("TaxType") & "") = "OTHERSTATE" Then IGST = True
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' Only bill lines get a serial in column 0. Narration rows leave it empty, and the
                ' dot-matrix loop uses this to tell the two kinds of row apart.
                .Item(.Row, 0) = R + 1
                .Item(.Row, 1) = Trim(L("DcNo") & "")
                .Item(.Row, 2) = Format(L("DcDate"), "dd/MM/yyyy")
                .Item(.Row, 3) = Trim(L("GasName") & "")
                .Item(.Row, 4) = Trim(L("HsnCode") & "")
                .Item(.Row, 5) = IIf(Trim(L("Units") & "") = "", "Nos", Trim(L("Units") & ""))
                For C As Integer = 6 To 11
                    ' A null value becomes "" and then Val gives 0, so it prints as "0.00".
                    .Item(.Row, C) = Format(Val(L(Head(C)) & ""), "0.00")
                Next
                ' The serials of the delivery notes this line billed, as narration rows of at most 46
                ' characters.
                Dim Serial As String = ""
                For Each S As DataRow In BillRows("select isnull((select SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=G.SubCode),SerialNo) SubProName from GasDC G where isnull(de,'')<>'Y' and AdjtRefNo=@p0 and AdjtRecIssNo=@p1 and AdjtYearControl=@p2 and AdjtDate=@p3 and AdjtBillNo=@p4 and DCNo=@p5 and GasName=@p6 and TypeName=@p7 order by 1", RefNo, RecIssNo, YearControl, SalDate, L("BillNo") & "", L("DcNo") & "", L("GasName") & "", L("TypeName") & "").Rows
                    ' Wraps before the joined text passes 46 characters. If Serial is 40
                    ' characters and the next serial is 6, then 40+1+6=47 and the first 40 go out
                    ' as their own row. A single serial longer than 46 is still kept whole.
                    If Serial <> "" And Len(Serial & "," & S(0)) > 46 Then
                        .Rows.Count = .Rows.Count + 1
                        .Item(.Rows.Count - 1, 3) = Serial
                        Serial = ""
                    End If
                    Serial = IIf(Serial = "", "", Serial & ",") & S(0)
                Next
                ' Writes out the serials still waiting after the last delivery note.
                If Serial <> "" Then .Rows.Count = .Rows.Count + 1 : .Item(.Rows.Count - 1, 3) = Serial
            Next
        End With

        ' The laser path ends with Exit Sub, so SupSales.txt is only written when Lazer is
        ' answered No.
        If MsgBox("Lazer", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            SalesTable = "GasSales"
            CollectionTable = "Collection"
            SKPrintDialog.ShowDialog()
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
            SKPrint.PrinterSettings.Copies = 1
            ' Each copy the user accepts is a separate one-copy print job, titled through PrnHead.
            For Each Copy As String In {"ORIGINAL", "DUPLICATE", "TRIPLICATE", "EXTRA COPY"}
                If MsgBox("Do You Want " & Copy & " Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                    PrnHead = Copy
                    ' Totals and counters are reset for each copy, so every job starts again from
                    ' MsfPrint row 1 with zero sums.
                    TotAmount = 0 : TotPieces = 0 : Amount = 0 : Tax = 0
                    ' Row 0 is the header, which SKPrint_PrintPage draws itself.
                    PrnLine = 1 : PrintedLine = 0 : PresentLine = 0
                    SKPrint.DefaultPageSettings.Landscape = False
                    SKPrint.Print()
                End If
            Next
            Exit Sub
        End If

        ' The bill is a credit bill when any Collection row with the same keys is flagged CR;
        ' otherwise it is a cash bill.
        StrHead = IIf(BillRows("Select * from Collection where" & Keys & "and isnull(Flag,'')='CR'", RefNo, RecIssNo, YearControl, SalDate).Rows.Count > 0, "CREDIT BILL", "CASH BILL")
        ' The fields are cleared first, so a bill with no lines or an unknown customer prints
        ' blank details and not those of an earlier bill.
        CusName = "" : CDoorno = "" : CAdd1 = "" : CAdd2 = "" : CArea = "" : CCity = "" : CPincode = "" : CPhone = "" : CCell = "" : CTinNo = ""
        If Lines.Rows.Count > 0 Then
            ' The customer is taken from the first line's CusCode.
            Dim Cus As DataTable = BillRows("Select * from " & MAINDB & ".Dbo.Customer where CusCode=@p0", Lines.Rows(0)("CusCode"))
            If Cus.Rows.Count > 0 Then
                With Cus.Rows(0)
                    CusName = Trim(.Item("CusName") & "") : CDoorno = Trim(.Item("DoorNo") & "") : CAdd1 = Trim(.Item("Add1") & "")
                    CAdd2 = Trim(.Item("Add2") & "") : CArea = Trim(.Item("Area") & "") : CCity = Trim(.Item("City") & "")
                    CPincode = Trim(.Item("PinCode") & "") : CTinNo = Trim(.Item("TinNo") & "") : CPhone = Trim(.Item("Phone") & "") : CCell = Trim(.Item("Cell") & "")
                End With
            End If
        End If
        CBillNo = RecIssNo
        CBillDate = Format(SalDate, "dd/MMM/yyyy")
        Dim Tot As Double = 0
        FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        CompanyHead()
        With MsfPrint
            ' Row 0 is the header and is skipped. Tot adds column 11, Total, from bill lines only.
            For R = 1 To .Rows.Count - 1
                ' 17 body lines a page: the bill goes on after a form feed under a new heading.
                If IntLineSet >= 17 Then PrintLine(1, "") : PrintLine(1, Space(40) & "Bill Continue...") : PrintLine(1, Chr(12)) : CompanyHead()
                IntLineSet = IntLineSet + 1
                If Val(.Item(R, 0) & "") > 0 Then
                    Tot = Tot + Val(.Item(R, 11) & "")
                    ' Fixed widths of 11, 11, 35, 8, 8, 8 and 15 hold DcNo, DcDate, description,
                    ' pieces, rate, tax rate and total. LSet and RSet pad or cut each value to its
                    ' width.
                    PrintLine(1, LSet(.Item(R, 1) & "", 11) & LSet(.Item(R, 2) & "", 11) & LSet(.Item(R, 3) & "", 35) & RSet(.Item(R, 6) & "", 8) & RSet(.Item(R, 7) & "", 8) & RSet(.Item(R, 9) & "", 8) & RSet(.Item(R, 11) & "", 15))
                Else
                    ' Narration rows print only their serial text, after 11 spaces.
                    PrintLine(1, Space(11) & .Item(R, 3))
                End If
            Next
        End With
        ' With more than 13 lines used, the footer will not fit, so it goes on a new page.
        If IntLineSet > 13 Then PrintLine(1, Space(40) & "Bill Continue...") : PrintLine(1, Chr(12)) : CompanyHead()
        ' Pads the page to 13 lines so the total sits at a fixed place. For example, with
        ' IntLineSet at 5, eight blank lines follow.
        For I As Integer = IntLineSet + 1 To 13
            PrintLine(1, "")
        Next
        PrintLine(1, StrDup(96, "-"))
        ' ESC SO double width, ESC G / ESC H double strike; the total is rounded to rupees.
        PrintLine(1, Chr(27) & Chr(14) & Chr(27) & "G" & Space(25) & "TOTAL : Rs." & RSet(Format(Val(Format(Tot, "0")), "0.00"), 12) & Chr(27) & "H")
        PrintLine(1, StrDup(96, "-"))
        PrintLine(1, "")
        PrintLine(1, "")
        PrintLine(1, Space(35) & "Customer's Signature                    For " & Trim(COM))
        PrintLine(1, Chr(12))
        FileClose(1)
        ' The batch file is only created when it is missing, so an existing one is reused as it
        ' is.
        If Dir(SKCurDir & "\SupSalPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' Copies the text file straight to the PRN printer device.
            PrintLine(1, "type " & SKCurDir & "\SupSales.txt>Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Each Yes runs the batch again and prints one more copy. No is the default button.
        Do While MsgBox("Do You Want Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes
            Shell(SKCurDir & "\SupSalPrint.Bat", AppWinStyle.MinimizedFocus)
        Loop
    End Sub

    ''' <summary>The rows of a query on the year database, its values given as @p0, @p1, ...</summary>
    Private Function BillRows(ByVal Sql As String, ByVal ParamArray Values() As Object) As DataTable
        BillRows = New DataTable
        ' Fill opens and closes the connection on TranStr itself.
        Dim Da As New SqlDataAdapter(Sql, TranStr)
        For I As Integer = 0 To Values.Length - 1
            ' Parameter names follow the order of Values. AddWithValue takes each type from its
            ' value, so a Date is sent as a datetime.
            Da.SelectCommand.Parameters.AddWithValue("@p" & I, Values(I))
        Next
        Da.Fill(BillRows)
    End Function
End Class
