' Prints a gas sales invoice whose keys are read from SupSalPrint.txt, either through SKPrint or
' as a plain-text file for a character printer. The keys (reference number, RecIssNo, year control
' and bill date) filter GasSales rows, which are grouped into ordinary lines followed by
' replacement lines. In the first branch those lines, each followed by the serial or sub-product
' names packed beneath it, fill the MsfPrint grid, and SKPrint runs once for each copy label the
' user accepts. In the second branch the same kind of lines are written to SupSales.txt with page
' breaks, a total and a footer. A batch file then copies that text to the printer.
Imports System.Data.SqlClient

Partial Public Class FrmGasInvoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The "Lazer" prompt chooses the branch. Both branches use the same five keys and the same SQL
    ''' filters on GasSales, so a change to one filter usually belongs in both.
    ''' </summary>
    Private Sub RecPrint()
        Dim PreInvDate As Date
        Dim PreInvNo, PreRecIssNo As Double
        Dim lintsno, lintexit As Integer
        Dim SqlConnectionObj As SqlConnection
        Dim SqlCommandBuilderObj As SqlCommandBuilder
        Dim SqlDataAdapterObj As SqlDataAdapter
        Dim DtGet As DataTable
        Dim Rs1 As SqlClient.SqlDataReader
        Dim BillTotal As Double
        Dim OKPutDetails(10) As String
        Dim CurFile As String
        Dim strYearControl As String
        BillTotal = 0
        CurFile = ""
        Dim SqlStr As String
        strYearControl = ""
        ' Each of the first five lines is expected as "label:value". Only the text after the first
        ' colon is kept. If a line has no colon, InStr returns 0 and Mid starts at position 1, so
        ' the whole line is used. Lines after the fifth are read but ignored.
        FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        lintsno = 0
        Do While Not EOF(1)
            lintsno = lintsno + 1
            conset.ap = LineInput(1)
            If lintsno = 1 Then
                ' CDbl throws if the text after the colon is not numeric, and nothing here catches
                ' it.
                PreInvNo = CDbl(Mid(conset.ap, InStr(1, conset.ap, ":") + 1))
            ElseIf lintsno = 2 Then
                PreRecIssNo = CDbl(Mid(conset.ap, InStr(1, conset.ap, ":") + 1))
            ElseIf lintsno = 3 Then
                CurFile = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf lintsno = 4 Then
                ' Single quotes are doubled because this value is placed inside quoted SQL
                ' literals below.
                strYearControl = Replace(Mid(conset.ap, InStr(1, conset.ap, ":") + 1), "'", "''")
            ElseIf lintsno = 5 Then
                ' The round trip through "dd/MMM/yyyy" drops any time part. The date then matches
                ' the same format used in every rdate comparison.
                PreInvDate = CDate(Mid(conset.ap, InStr(1, conset.ap, ":") + 1))
                PreInvDate = CDate(PreInvDate.ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)

        ' CupeMeter defaults to False and becomes True only on a Yes. The default button is No.
        CupeMeter = False
        If MsgBox("Do You Want Print in Cupe Meter", vbQuestion + vbDefaultButton2 + vbYesNo, "P.Ramesh") = vbYes Then CupeMeter = True

        If MsgBox("Lazer", vbYesNo) = vbYes Then
            SalesTable = "GasSales"
            CollectionTable = "Collection"
            With MsfPrint
                .Clear()
                ' The grid is reset to one header row of 13 columns. Each data row is appended by
                ' growing Rows.Count and pointing Row at the new last row.
                .Rows.Count = 1 : .Cols.Count = 13 : .Row = .Rows.Count - 1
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
                .Item(.Row, 12) = "Remarks"

                SqlConnectionObj = New SqlConnection : SqlCommandBuilderObj = New SqlCommandBuilder : SqlDataAdapterObj = New SqlDataAdapter
                DtGet = New DataTable : DtGet = New DataTable
                If SqlConnectionObj.State Then SqlConnectionObj.Close()
                SqlConnectionObj.ConnectionString = TranStr : SqlConnectionObj.Open()
                ' IGST is set if at least one live row of this bill has TaxType OTHERSTATE. It is
                ' reset first, so a previous bill's value does not carry over.
                IGST = False
                Rs1 = SKDATA("Select * from GasSales D where refno=" & Val(PreInvNo) & " and RecIssNo=" & Val(PreRecIssNo) & " and yearcontrol='" & Trim(strYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & PreInvDate.ToString("dd/MMM/yyyy") & "' and isnull(TaxType,'')='OTHERSTATE' ", TranCon)
                If Rs1.Read = True Then IGST = True
                Rs1.Close()
                ' The first half returns non-replacement rows (DcType not 'R') as Sno 0. Its gas
                ' name is rewritten for display: a CO2 name for a customer whose category is
                ' HOSPITAL becomes 'CO2 GAS-MEDICAL', and HSN 28044010 with tagtype 1 becomes
                ' 'OXYGEN-MEDICAL'. GasName1 keeps the raw name, because the serial lookup below
                ' must match GasDc on it.
                SqlStr = "Select (select top 1 Unit from " & MAINDB & ".Dbo.SubProduct where TagType=D.TagType and isnull(Unit,'')<>'') Units,HsnCode,0 Sno,RDate,TagType,ProCode,TypeName,(case when gasname in('CARBON DIOXIDE','CO2 GAS') then (Case when isnull((select top 1 category from " & MAINDB & ".dbo.Customer where Cuscode=d.cuscode),'')='HOSPITAL' then 'CO2 GAS-MEDICAL' else ISNULL(GasName,'') end) else (case when hsncode='28044010' and tagtype=1 then 'OXYGEN-MEDICAL' else gasname end) end) GasName,RecIssNo,BillNo,RefNo,YearControl,Branch,DcDate,DcNo,cast(DcNo as int) as DCNo1,(select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=D.ProCode) ProName,(select top 1 Type from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) GasName0,Sum(Pieces) Pieces,Rate,TaxPer,sum(Total) Total,Sum(Tax) Tax,Sum(Amount) Amount,GasName GasName1,isnull(Remarks,'') Remarks  from GasSales D where isnull(DcType,'')<>'R' and refno=" & Val(PreInvNo) & " and RecIssNo=" & Val(PreRecIssNo) & " and yearcontrol='" & Trim(strYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & PreInvDate.ToString("dd/MMM/yyyy") & "' group by CusCode,isnull(Remarks,''),HsnCode,DcNo,cast(DcNo as int),DcDate,Rate,TaxPer,TagType,ProCode,BillNo,RefNo,YearControl,Branch,TypeName,(case when hsncode='28044010' and tagtype=1 then 'OXYGEN-MEDICAL' else gasname end),RecIssNo,ProCode,TagType,RDate,GasName "
                ' The second half returns replacement rows (DcType 'R') as Sno 1, without
                ' renaming.
                SqlStr = SqlStr & " union all Select (select top 1 Unit from " & MAINDB & ".Dbo.SubProduct where TagType=D.TagType and isnull(Unit,'')<>'') Units,HsnCode,1 Sno,RDate,TagType,ProCode,TypeName,GasName,RecIssNo,BillNo,RefNo,YearControl,Branch,DcDate,DcNo,cast(DcNo as int) as DCNo1,(select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=D.ProCode) ProName,(select top 1 Type from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) GasName0,Sum(Pieces) Pieces,Rate,TaxPer,sum(Total) Total,Sum(Tax) Tax,Sum(Amount) Amount,GasName GasName1,isnull(Remarks,'') Remarks  from GasSales D where isnull(DcType,'') ='R' and refno=" & Val(PreInvNo) & " and RecIssNo=" & Val(PreRecIssNo) & " and yearcontrol='" & Trim(strYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & PreInvDate.ToString("dd/MMM/yyyy") & "' group by isnull(Remarks,''),HsnCode,DcNo,cast(DcNo as int),DcDate,Rate,TaxPer,TagType,ProCode,BillNo,RefNo,YearControl,Branch,TypeName,GasName,RecIssNo,ProCode,TagType,RDate "
                ' Sorting by Sno puts all replacement rows after the ordinary ones. Sorting on the
                ' integer cast of DcNo orders "9" before "10", which text ordering would not do.
                SqlStr = SqlStr & " Order by Sno,DcDate,DcNo1 "
                SqlDataAdapterObj = New SqlDataAdapter(SqlStr, SqlConnectionObj)
                SqlCommandBuilderObj = New SqlCommandBuilder(SqlDataAdapterObj)
                SqlDataAdapterObj.Fill(DtGet) : R = 0 : lintexit = 0
                SqlConnectionObj.Close()
                Do While R < DtGet.Rows.Count
                    ' The REPLACEMENT heading row is inserted once, just before the first Sno 1
                    ' row. lintexit stops it from repeating. If there are no replacement rows, no
                    ' heading appears.
                    If Val(Trim(DtGet.Rows(R).Item("SNo") & "")) = 1 And lintexit = 0 Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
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
                        lintexit = lintexit + 1
                    End If
                    .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                    ' The serial number is R + 1, so it counts data rows only. The heading row and
                    ' the name rows below are not counted.
                    .Item(.Row, 0) = R + 1
                    .Item(.Row, 1) = Trim(DtGet.Rows(R).Item("DcNo") & "")
                    .Item(.Row, 2) = Format((DtGet.Rows(R).Item("DcDate")), "dd/MM/yyyy")
                    .Item(.Row, 3) = Trim(DtGet.Rows(R).Item("TypeName") & "") & "-" & Trim(DtGet.Rows(R).Item("GasName") & "")
                    .Item(.Row, 4) = Trim(DtGet.Rows(R).Item("HSNCode") & "")
                    ' A blank unit from SubProduct falls back to "Nos".
                    .Item(.Row, 5) = IIf(Trim(DtGet.Rows(R).Item("Units") & "") = "", "Nos", Trim(DtGet.Rows(R).Item("Units") & ""))
                    .Item(.Row, 6) = Format(Val(DtGet.Rows(R).Item("Pieces") & ""), "0.00")
                    .Item(.Row, 7) = Format(Val(DtGet.Rows(R).Item("Rate") & ""), "0.00")
                    .Item(.Row, 8) = Format(Val(DtGet.Rows(R).Item("Amount") & ""), "0.00")
                    .Item(.Row, 9) = Format(Val(DtGet.Rows(R).Item("TaxPer") & ""), "0.00")
                    .Item(.Row, 10) = Format(Val(DtGet.Rows(R).Item("Tax") & ""), "0.00")
                    .Item(.Row, 11) = Format(Val(DtGet.Rows(R).Item("Total") & ""), "0.00")
                    .Item(.Row, 12) = Trim(DtGet.Rows(R).Item("Remarks") & "")

                    ' Builds the list of names shown under this line. The first half maps GasDc
                    ' SubCode values to SubProduct names. The second half, after the union, takes
                    ' SerialNo directly where SubCode is 0 or null. Both halves match the DC
                    ' number and date, and the Adjt* columns that tie GasDc rows to this bill.
                    SqlStr = "Select SubProName from " & MAINDB & ".Dbo.SubProduct where Subcode in (Select distinct SubCode from GasDc D where isnull(subcode,0)<>0 and isnull(de,'')<>'Y' and DCNo='" & Replace(Trim(DtGet.Rows(R).Item("DcNo") & ""), "'", "''") & "' and RDate='" & Format(DtGet.Rows(R).Item("DcDate"), "dd/MMM/yyyy") & "' and GasName='" & Replace(Trim(DtGet.Rows(R).Item("GasName1") & ""), "'", "''") & "' and TypeName='" & Replace(Trim(DtGet.Rows(R).Item("TypeName") & ""), "'", "''") & "' and ProCode=" & Val(Trim(DtGet.Rows(R).Item("ProCode") & "")) & ""
                    SqlStr = SqlStr & " and TagType=" & Val(Trim(DtGet.Rows(R).Item("TagType") & "")) & " and AdjtBillNo ='" & Replace(Trim(DtGet.Rows(R).Item("BillNo") & ""), "'", "''") & "' and AdjtBranch=" & Val(Trim(DtGet.Rows(R).Item("Branch") & "")) & " and AdjtRefNo =" & Val(DtGet.Rows(R).Item("RefNo") & "") & " and AdjtDate='" & Format((DtGet.Rows(R).Item("RDate")), "dd/MMM/yyyy") & "' and AdjtRecIssNo=" & Val(DtGet.Rows(R).Item("RecIssNo") & "")
                    SqlStr = SqlStr & " and AdjtYearControl='" & Replace(Trim((DtGet.Rows(R).Item("YearControl") & "")), "'", "''") & "') "
                    SqlStr = SqlStr & " union all Select SerialNo as SubProName from GasDc D where isnull(SubCode,0)=0 and isnull(de,'')<>'Y' and DCNo='" & Replace(Trim(DtGet.Rows(R).Item("DcNo") & ""), "'", "''") & "' and RDate='" & Format(DtGet.Rows(R).Item("DcDate"), "dd/MMM/yyyy") & "' and GasName='" & Replace(Trim(DtGet.Rows(R).Item("GasName1") & ""), "'", "''") & "' and TypeName='" & Replace(Trim(DtGet.Rows(R).Item("TypeName") & ""), "'", "''") & "' "
                    SqlStr = SqlStr & " and AdjtBillNo ='" & Replace(Trim(DtGet.Rows(R).Item("BillNo") & ""), "'", "''") & "' and AdjtBranch=" & Val(Trim(DtGet.Rows(R).Item("Branch") & "")) & " and AdjtRefNo =" & Val(DtGet.Rows(R).Item("RefNo") & "") & " and AdjtDate='" & Format((DtGet.Rows(R).Item("RDate")), "dd/MMM/yyyy") & "' and AdjtRecIssNo=" & Val(DtGet.Rows(R).Item("RecIssNo") & "")
                    SqlStr = SqlStr & " and AdjtYearControl='" & Replace(Trim((DtGet.Rows(R).Item("YearControl") & "")), "'", "''") & "' "
                    SqlStr = SqlStr & " Order by SubProName "

                    Rs1 = SKDATA(SqlStr, TranCon)
                    Dim PrdForm As String
                    Dim PrdTo As String
                    PrdForm = "" : PrdTo = ""
                    ' Names are packed into comma-separated strings of at most 46 characters. For
                    ' example, if PrdTo holds 42 characters and the next name has 4, then 42 + 1 +
                    ' 4 = 47 > 46. PrdTo goes to its own row in the Description column, and the
                    ' new name starts the next string. A single name longer than 46 still stands
                    ' alone.
                    Do While Rs1.Read = True
                        PrdForm = Trim(Rs1.Item("SubProName") & "")
                        If Trim(PrdTo) = "" Then
                            PrdTo = PrdForm
                        Else
                            If Len(PrdTo & "," & PrdForm) > 46 Then
                                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                                .Item(.Row, 3) = PrdTo
                                PrdTo = PrdForm
                            Else
                                PrdTo = PrdTo & "," & PrdForm
                            End If
                        End If
                    Loop : Rs1.Close()
                    ' Writes the last partial string, which the loop only builds up and never
                    ' flushes.
                    If Trim(PrdTo) <> "" Then
                        .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                        .Item(.Row, 3) = PrdTo
                    End If
                    R = R + 1
                Loop
            End With
            ' Cancelling the printer dialog leaves without printing any copy. The grid stays
            ' filled.
            If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
            SKPrint.PrinterSettings.Copies = 1
            SKPrint.DefaultPageSettings.Landscape = False
            If MsgBox("Do You Want ORIGINAL Print", vbQuestion + vbYesNo, "K.Ramesh") = MsgBoxResult.Yes Then
                PrnHead = "ORIGINAL"
                ' Totals and line counters are zeroed before each Print so every copy starts its
                ' page layout and sums fresh. PrnHead carries the copy label.
                TotAmount = 0 : TotPieces = 0 : Amount = 0 : Tax = 0 : PrnLine = 0 : PrintedLine = 0 : PresentLine = 0 : Remarks = ""
                SKPrint.Print()
            End If
            SKPrint.DefaultPageSettings.Landscape = False
            If MsgBox("Do You Want DUPLICATE Print", vbQuestion + vbYesNo, "K.Ramesh") = MsgBoxResult.Yes Then
                PrnHead = "DUPLICATE"
                TotAmount = 0 : TotPieces = 0 : Amount = 0 : Tax = 0 : PrnLine = 0 : PrintedLine = 0 : PresentLine = 0 : Remarks = ""
                SKPrint.Print()
            End If
            SKPrint.DefaultPageSettings.Landscape = False
            If MsgBox("Do You Want TRIPLICATE Print", vbQuestion + vbYesNo, "K.Ramesh") = MsgBoxResult.Yes Then
                PrnHead = "TRIPLICATE"
                TotAmount = 0 : TotPieces = 0 : Amount = 0 : Tax = 0 : PrnLine = 0 : PrintedLine = 0 : PresentLine = 0 : Remarks = ""
                SKPrint.Print()
            End If
            SKPrint.DefaultPageSettings.Landscape = False
            If MsgBox("Do You Want EXTRA COPY Print", vbQuestion + vbYesNo, "K.Ramesh") = MsgBoxResult.Yes Then
                PrnHead = "EXTRA COPY"
                TotAmount = 0 : TotPieces = 0 : Amount = 0 : Tax = 0 : PrnLine = 0 : PrintedLine = 0 : PresentLine = 0 : Remarks = ""
                SKPrint.Print()
            End If
        Else
            ' Output mode truncates SupSales.txt, so each run replaces the previous bill's text.
            FileOpen(1, conset.SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            SqlStr = Trim(COM)
            Rs1 = SKDATA("Select * from Collection S where refno=" & Val(PreInvNo) & " and RecIssNo=" & Val(PreRecIssNo) & " and yearcontrol='" & Trim(strYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & PreInvDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='CR'", TranCon)
            ' A bill counts as credit if any matching Collection row has Flag CR. Otherwise it is
            ' a cash bill.
            If Rs1.Read = True Then SqlStr = "CREDIT BILL" Else Rs1.Close() : SqlStr = "CASH BILL"
            Rs1.Close()
            StrHead = SqlStr
            ' Customer fields are cleared first, so a bill whose customer is not found prints
            ' blank address lines.
            CusName = "" : CDoorno = "" : CAdd1 = "" : CAdd2 = "" : CArea = "" : CCity = "" : CPincode = "" : CPhone = "" : CCell = "" : CTinNo = "" : CBillDate = "" : CBillNo = ""
            ' The customer is taken from the first matching GasSales row. The query runs on
            ' MainCon and reaches GasSales through TRANDB.
            Rs1 = SKDATA("Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.GasSales S where refno=" & Val(PreInvNo) & " and RecIssNo=" & Val(PreRecIssNo) & " and yearcontrol='" & Trim(strYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & PreInvDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
            If Rs1.Read = True Then
                CusName = Rs1.Item("cusname") & ""
                CDoorno = Trim(Rs1.Item("doorno") & "")
                CAdd1 = Trim(Rs1.Item("add1") & "")
                CAdd2 = Rs1.Item("add2") & ""
                CArea = Trim(Rs1.Item("area") & "")
                CCity = Trim(Rs1.Item("city") & "")
                CPincode = Trim(Rs1.Item("pincode") & "")
                CTinNo = Trim(Rs1.Item("TinNo") & "")
                CPhone = Trim(Rs1.Item("phone") & "")
                CCell = Trim(Rs1.Item("cell") & "")
            End If : Rs1.Close()
            ' The printed bill number is RecIssNo, not the reference number.
            CBillNo = Trim(PreRecIssNo) : CBillDate = Format((PreInvDate), "dd/MMM/yyyy")
            ' CompanyHead is called before the first line and again after every form feed below.
            ' IntLineSet counts body lines on the current page, and this method only ever
            ' increases it.
            CompanyHead()

            SqlConnectionObj = New SqlConnection : SqlCommandBuilderObj = New SqlCommandBuilder : SqlDataAdapterObj = New SqlDataAdapter
            DtGet = New DataTable : DtGet = New DataTable
            If SqlConnectionObj.State Then SqlConnectionObj.Close()
            SqlConnectionObj.ConnectionString = TranStr : SqlConnectionObj.Open()
            ' This is the same ordinary/replacement split as the laser query, without units, HSN,
            ' remarks or the medical renaming. Rows are ordered only by Sno.
            SqlStr = "Select 0 Sno,RDate,TagType,ProCode,TypeName,GasName,RecIssNo,BillNo,RefNo,YearControl,Branch,DcDate,DcNo,(select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=D.ProCode) ProName,(select top 1 Type from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) GasName,Sum(Pieces) Pieces,Rate,TaxPer,sum(Total) Total  from GasSales D where isnull(DcType,'')<>'R' and refno=" & Val(PreInvNo) & " and RecIssNo=" & Val(PreRecIssNo) & " and yearcontrol='" & Trim(strYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & PreInvDate.ToString("dd/MMM/yyyy") & "' group by DcNo,DcDate,Rate,TaxPer,TagType,ProCode,BillNo,RefNo,YearControl,Branch,TypeName,GasName,RecIssNo,ProCode,TagType,RDate "
            SqlStr = SqlStr & " union all Select 1 Sno,RDate,TagType,ProCode,TypeName,GasName,RecIssNo,BillNo,RefNo,YearControl,Branch,DcDate,DcNo,(select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=D.ProCode) ProName,(select top 1 Type from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) GasName,Sum(Pieces) Pieces,Rate,TaxPer,sum(Total) Total  from GasSales D where isnull(DcType,'') ='R' and refno=" & Val(PreInvNo) & " and RecIssNo=" & Val(PreRecIssNo) & " and yearcontrol='" & Trim(strYearControl) & "' and isnull(de,'')<>'Y' and rdate='" & PreInvDate.ToString("dd/MMM/yyyy") & "' group by DcNo,DcDate,Rate,TaxPer,TagType,ProCode,BillNo,RefNo,YearControl,Branch,TypeName,GasName,RecIssNo,TagType,RDate "
            SqlStr = SqlStr & " Order by Sno "
            SqlDataAdapterObj = New SqlDataAdapter(SqlStr, SqlConnectionObj)
            SqlCommandBuilderObj = New SqlCommandBuilder(SqlDataAdapterObj)
            SqlDataAdapterObj.Fill(DtGet) : R = 0 : lintexit = 0
            SqlConnectionObj.Close()
            Do While R < DtGet.Rows.Count
                ' As in the laser branch, one REPLACEMENT line precedes the first Sno 1 row. It
                ' uses up a body line and can itself trigger a page break.
                If Val(Trim(DtGet.Rows(R).Item("SNo") & "")) = 1 And lintexit = 0 Then
                    IntLineSet = IntLineSet + 1
                    OKPutDetails(0) = LSet("REPLACEMENT", 11)
                    OKPutDetails(1) = LSet("", 11)
                    OKPutDetails(2) = LSet("", 35)
                    OKPutDetails(3) = RSet("", 8)
                    OKPutDetails(4) = RSet("", 8)
                    OKPutDetails(5) = RSet("", 8)
                    OKPutDetails(6) = RSet("", 15)
                    PrintLine(1, OKPutDetails(0) & OKPutDetails(1) & OKPutDetails(2) & OKPutDetails(3) & OKPutDetails(4) & OKPutDetails(5) & OKPutDetails(6))
                    lintexit = lintexit + 1
                    ' At 17 body lines the page is closed with a blank line, "Bill Continue..."
                    ' and a form feed (Chr(12)), and the header is printed again.
                    If IntLineSet >= 17 Then
                        PrintLine(1, "")
                        PrintLine(1, Space(40) & "Bill Continue...")
                        PrintLine(1, Chr(12))
                        CompanyHead()
                    End If
                End If
                IntLineSet = IntLineSet + 1
                ' The fields are padded or cut to fixed widths (11, 11, 35, 8, 8, 8, 15), giving
                ' 96 characters per row. LSet aligns text left and RSet aligns numbers right.
                OKPutDetails(0) = LSet(Trim(DtGet.Rows(R).Item("DcNo") & ""), 11)
                OKPutDetails(1) = LSet(Format(DtGet.Rows(R).Item("DcDate"), "dd/MM/yyyy"), 11)
                OKPutDetails(2) = LSet(Trim(DtGet.Rows(R).Item("TypeName") & "") & "-" & Trim(DtGet.Rows(R).Item("GasName") & ""), 35)
                OKPutDetails(3) = RSet(Format(Val(DtGet.Rows(R).Item("Pieces") & ""), "0.00"), 8)
                OKPutDetails(4) = RSet(Format(Val(DtGet.Rows(R).Item("Rate") & ""), "0.00"), 8)
                OKPutDetails(5) = RSet(Format(Val(DtGet.Rows(R).Item("TaxPer") & ""), "0.00"), 8)
                ' BillTotal sums the unformatted Total of every row, replacement rows included.
                OKPutDetails(6) = RSet(Format(Val(DtGet.Rows(R).Item("Total") & ""), "0.00"), 15) : BillTotal = Val(BillTotal) + Val((DtGet.Rows(R).Item("Total") & ""))
                PrintLine(1, OKPutDetails(0) & OKPutDetails(1) & OKPutDetails(2) & OKPutDetails(3) & OKPutDetails(4) & OKPutDetails(5) & OKPutDetails(6))

                SqlStr = "Select SubProName from " & MAINDB & ".Dbo.SubProduct where Subcode in (Select distinct SubCode from GasDc D where isnull(subcode,0)<>0 and isnull(de,'')<>'Y' and DCNo='" & Replace(Trim(DtGet.Rows(R).Item("DcNo") & ""), "'", "''") & "' and RDate='" & Format(DtGet.Rows(R).Item("DcDate"), "dd/MMM/yyyy") & "' and GasName='" & Replace(Trim(DtGet.Rows(R).Item("GasName") & ""), "'", "''") & "' and TypeName='" & Replace(Trim(DtGet.Rows(R).Item("TypeName") & ""), "'", "''") & "' and ProCode=" & Val(Trim(DtGet.Rows(R).Item("ProCode") & "")) & ""
                SqlStr = SqlStr & " and TagType=" & Val(Trim(DtGet.Rows(R).Item("TagType") & "")) & " and AdjtBillNo ='" & Replace(Trim(DtGet.Rows(R).Item("BillNo") & ""), "'", "''") & "' and AdjtBranch=" & Val(Trim(DtGet.Rows(R).Item("Branch") & "")) & " and AdjtRefNo =" & Val(DtGet.Rows(R).Item("RefNo") & "") & " and AdjtDate='" & Format((DtGet.Rows(R).Item("RDate")), "dd/MMM/yyyy") & "' and AdjtRecIssNo=" & Val(DtGet.Rows(R).Item("RecIssNo") & "")
                SqlStr = SqlStr & " and AdjtYearControl='" & Replace(Trim((DtGet.Rows(R).Item("YearControl") & "")), "'", "''") & "') "
                SqlStr = SqlStr & " union all Select SerialNo as SubProName from GasDc D where isnull(SubCode,0)=0 and isnull(de,'')<>'Y' and DCNo='" & Replace(Trim(DtGet.Rows(R).Item("DcNo") & ""), "'", "''") & "' and RDate='" & Format(DtGet.Rows(R).Item("DcDate"), "dd/MMM/yyyy") & "' and GasName='" & Replace(Trim(DtGet.Rows(R).Item("GasName") & ""), "'", "''") & "' and TypeName='" & Replace(Trim(DtGet.Rows(R).Item("TypeName") & ""), "'", "''") & "' "
                SqlStr = SqlStr & " and AdjtBillNo ='" & Replace(Trim(DtGet.Rows(R).Item("BillNo") & ""), "'", "''") & "' and AdjtBranch=" & Val(Trim(DtGet.Rows(R).Item("Branch") & "")) & " and AdjtRefNo =" & Val(DtGet.Rows(R).Item("RefNo") & "") & " and AdjtDate='" & Format((DtGet.Rows(R).Item("RDate")), "dd/MMM/yyyy") & "' and AdjtRecIssNo=" & Val(DtGet.Rows(R).Item("RecIssNo") & "")
                SqlStr = SqlStr & " and AdjtYearControl='" & Replace(Trim((DtGet.Rows(R).Item("YearControl") & "")), "'", "''") & "' "
                SqlStr = SqlStr & " Order by SubProName "

                Rs1 = SKDATA(SqlStr, TranCon)
                Dim PrdForm As String
                Dim PrdTo As String
                PrdForm = "" : PrdTo = ""
                ' This uses the same 46-character packing as the laser branch. Here each full
                ' string is indented 11 spaces and counted as a body line, and the page-break
                ' check runs before the string is written.
                Do While Rs1.Read = True
                    PrdForm = Trim(Rs1.Item("SubProName") & "")
                    If Trim(PrdTo) = "" Then
                        PrdTo = PrdForm
                    Else
                        If Len(PrdTo & "," & PrdForm) > 46 Then
                            If IntLineSet >= 17 Then
                                PrintLine(1, "")
                                PrintLine(1, Space(40) & "Bill Continue...")
                                PrintLine(1, Chr(12))
                                CompanyHead()
                            End If
                            IntLineSet = IntLineSet + 1
                            PrintLine(1, Space(11) & PrdTo)
                            PrdTo = PrdForm
                        Else
                            PrdTo = PrdTo & "," & PrdForm
                        End If
                    End If
                Loop : Rs1.Close()
                ' The page checks before and after the last name string make sure no page ends up
                ' with more than 17 body lines.
                If IntLineSet >= 17 Then
                    PrintLine(1, "")
                    PrintLine(1, Space(40) & "Bill Continue...")
                    PrintLine(1, Chr(12))
                    CompanyHead()
                End If
                If Trim(PrdTo) <> "" Then IntLineSet = IntLineSet + 1 : PrintLine(1, Space(11) & PrdTo)
                If IntLineSet >= 17 Then
                    PrintLine(1, "")
                    PrintLine(1, Space(40) & "Bill Continue...")
                    PrintLine(1, Chr(12))
                    CompanyHead()
                End If
                R = R + 1
            Loop
            If IntLineSet >= 17 Then
                PrintLine(1, "")
                PrintLine(1, Space(40) & "Bill Continue...")
                PrintLine(1, Chr(12))
                CompanyHead()
            End If
            ' More than 13 body lines leave no room for the totals block, so the page is broken
            ' once more.
            If IntLineSet > 13 Then
                PrintLine(1, Space(40) & "Bill Continue...")
                PrintLine(1, Chr(12))
                CompanyHead()
            End If

            For lintsno = IntLineSet + 1 To 13
                PrintLine(1, "")
            Next
            PrintLine(1, "------------------------------------------------------------------------------------------------")
            ' The total is rounded to a whole number before it is shown with two decimals. For
            ' example, 1234.56 becomes 1235, printed as "1235.00".
            OKPutDetails(0) = "TOTAL : Rs." : BillTotal = Format(Val(BillTotal), "0")
            OKPutDetails(1) = RSet(Format(Val(BillTotal), "0.00"), 12)
            ' The label and amount are wrapped in printer escape sequences built from Chr(27).
            PrintLine(1, Chr(27) & Chr(14) & Chr(27) & Chr(71) & Space(25) & OKPutDetails(0) & OKPutDetails(1) & Chr(27) & Chr(72))
            PrintLine(1, "------------------------------------------------------------------------------------------------")
            PrintLine(1, "Subject to Salem juridiction")
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, Space(35) & "Customer's Signature                      For SAMPLE GASES")
            PrintLine(1, Chr(12))
            FileClose(1)
            ' The batch file is written only if it does not already exist. It copies SupSales.txt
            ' to the Prn device and then exits.
            If Dir(conset.SKCurDir & "\SupSalPrint.Bat", FileAttribute.Normal) = "" Then
                FileOpen(1, conset.SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "type " & conset.SKCurDir & "\SupSales.txt>Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
StartPrint:
            ' After each Yes the batch file is run and the question is asked again, so the user
            ' can print as many copies as needed. No ends the method.
            If MsgBox("Do You Want Print", vbDefaultButton2 + vbYesNo, "K.Ramesh") = MsgBoxResult.Yes Then
                Shell(conset.SKCurDir & "\SupSalPrint.Bat")
                GoTo StartPrint
            End If
        End If
    End Sub
End Class
