Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class FrmGas1Invoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds and prints one sales bill. It reads the bill keys from SupSalPrint.txt, then takes
    ''' one of two paths depending on the "Lazer" answer. On Yes it fills the MsfPrint grid and
    ''' prints it through SKPrint once for each copy the user accepts. On No it writes a fixed-width
    ''' text file, SupSales.txt, and sends it to the printer through a batch file. Both paths use
    ''' the same refno, RecIssNo, yearcontrol, de and rdate filter on GasSales, so a change to that
    ''' filter has to be made in every query.
    ''' </summary>
    Private Sub RecPrint()
        Dim GasType As Double
        Dim HsnCode As String
        Dim RefNo As Double
        Dim BillNo As Double
        Dim BDate As Date
        Dim ConStr As String
        ' Only DetVal(0) and DetVal(1) are filled, as the label and the amount of the text path's
        ' total line.
        Dim DetVal(10) As String


        ' Running sum of the Total column of every row printed in the text path. It is rounded to
        ' a whole number just before it is printed.
        Dim TotTot As Double
        TotTot = 0
        Dim GSbTag As String
        GSbTag = ""
        Dim YearControl As String

        ' File number 1 is also used later to write SupSales.txt and the batch file, so this input
        ' handle must be closed before either is opened. Each line is read as "label:value" and
        ' the text after the first colon is kept. If a line has no colon, InStr returns 0 and Mid
        ' starts at position 1, so the whole line is kept; for example "RefNo:125" yields "125".
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        Dim I As Integer
        I = 0
        While Not EOF(1)
            I = I + 1
            ap = LineInput(1)
            If I = 1 Then
                RefNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 2 Then
                BillNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 3 Then
                GSbTag = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 4 Then
                YearControl = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 5 Then
                Dim DD As Date
                DD = Mid(ap, InStr(1, ap, ":") + 1)
                ' Turning the date into text and back into a Date drops any time of day, so the
                ' bill date compares as a plain date in the queries below.
                BDate = DD.ToString("dd/MMM/yyyy")
            End If
        End While
        FileClose(1)
        ' Form-level flag that is cleared here and set only on a Yes answer. Because
        ' vbDefaultButton2 is used, pressing Enter picks No.
        CupeMeter = False
        If MsgBox("Do You Want Print in Cupe Meter", vbQuestion + vbYesNo + vbDefaultButton2, "D.Mohan") = vbYes Then

            CupeMeter = True
        End If
        If MsgBox("Lazer", vbYesNo) = vbYes Then
            ' These form-level table names are assigned only in the grid path.
            SalesTable = "GasSales"
            CollectionTable = "Collection"
            ' The grid is reset to a single header row of 13 captions. Every data, heading and
            ' serial line is added as a new row below it, so row 0 is always the header.
            With MsfPrint
                .Clear()
                .Rows.Count = 1
                .Cols.Count = 13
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
                .Item(.Row, 12) = "Remarks"

                Dim Con As New SqlConnection

                Dim Cmd As New SqlCommandBuilder
                Dim Da As New SqlDataAdapter
                Dim Dt As New DataTable
                Dt = New DataTable

                ' Con is newly created, so State is Closed (0) and this close never runs here. The
                ' adapter below opens its own query on this connection.
                If Con.State Then Con.Close()
                Con.ConnectionString = TranStr
                Con.Open()
                ' IGST is cleared first and set True only when at least one non-deleted row of
                ' this bill has TaxType OTHERSTATE. Only the existence of a row is tested, by the
                ' first Read.
                IGST = False
                Dim ST As String()
                ReDim ST(8)
                ST(0) = "Select * from GasSales D where refno="
                ' Val makes the numeric keys plain numbers, so they are inserted unquoted into the
                ' SQL text.
                ST(1) = Val(RefNo)
                ST(2) = " and RecIssNo="
                ST(3) = Val(BillNo)
                ST(4) = " and yearcontrol='"
                ' SqlText doubles any single quote so the year text stays inside its quoted
                ' literal.
                ST(5) = SqlText(Trim(YearControl))
                ST(6) = "' and isnull(de,'')<>'Y' and rdate='"
                ' The date is written as dd/MMM/yyyy text inside quotes, and SQL Server converts
                ' it when comparing with rdate.
                ST(7) = BDate.ToString("dd/MMM/yyyy")
                ST(8) = "' and isnull(TaxType,'')='OTHERSTATE' "
                Dim k As SqlDataReader
                k = SKDATA(Join(ST, ""), TranCon)
                If k.Read Then
                    IGST = True
                End If
                k.Close()

                ' The main query has two halves joined by union all. Rows that are not DcType 'R'
                ' get Sno 0 and 'R' rows get Sno 1. Ordering by Sno first puts every normal line
                ' before every replacement line. Within each group, DcNo1 (DcNo cast to int)
                ' orders DC numbers numerically, so 10 comes after 9.
                ReDim ST(14)
                ' Grouping merges sale rows that share DC, date, rate, tax percentage, product,
                ' gas, type and remarks into one bill line and sums Pieces, Amount, Tax and Total.
                ' Units is the first non-empty Unit of the tag type in SubProduct. GasName is
                ' replaced by OXYGEN-MEDICAL only in this half, and only when hsncode is
                ' '28044010' and tagtype is 1. GasName1 keeps the stored gas name so the GasDc
                ' lookup below still matches.
                ST(0) = "Select (select top 1 Unit from " & MAINDB & ".Dbo.SubProduct where TagType=D.TagType and isnull(Unit,'')<>'') Units,HsnCode,0 Sno,RDate,TagType,ProCode,TypeName,(case when hsncode='28044010' and tagtype=1 then 'OXYGEN-MEDICAL' else gasname end) GasName,RecIssNo,BillNo,RefNo,YearControl,Branch,DcDate,DcNo,cast(DcNo as int) as DCNo1,(select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=D.ProCode) ProName,(select top 1 Type from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) GasName0,Sum(Pieces) Pieces,Rate,TaxPer,sum(Total) Total,Sum(Tax) Tax,Sum(Amount) Amount,GasName GasName1,isnull(Remarks,'') Remarks "
                ST(1) = " from GasSales D where isnull(DcType,'')<>'R' and refno="
                ST(2) = Val(RefNo)
                ST(3) = " and RecIssNo="
                ST(4) = Val(BillNo)
                ST(5) = " and yearcontrol='"
                ST(6) = SqlText(Trim(YearControl))
                ST(7) = "' and isnull(de,'')<>'Y' and rdate='"
                ST(8) = BDate.ToString("dd/MMM/yyyy")
                ST(9) = "' group by isnull(Remarks,''),HsnCode,DcNo,cast(DcNo as int),DcDate,Rate,TaxPer,TagType,ProCode,BillNo,RefNo,YearControl,Branch,TypeName,(case when hsncode='28044010' and tagtype=1 then 'OXYGEN-MEDICAL' else gasname end),RecIssNo,ProCode,TagType,RDate,GasName "
                ' Unused ST slots are Nothing, and Join adds nothing for them, so ReDim to a
                ' larger size before reuse is harmless.
                Dim StrConnect As String = Join(ST, "")
                ReDim ST(15)
                ST(0) = StrConnect
                ST(1) = " union all Select (select top 1 Unit from " & MAINDB & ".Dbo.SubProduct where TagType=D.TagType and isnull(Unit,'')<>'') Units,HsnCode,1 Sno,RDate,TagType,ProCode,TypeName,GasName,RecIssNo,BillNo,RefNo,YearControl,Branch,DcDate,DcNo,cast(DcNo as int) as DCNo1,(select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=D.ProCode) ProName,(select top 1 Type from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) GasName0,Sum(Pieces) Pieces,Rate,TaxPer,sum(Total) Total,Sum(Tax) Tax,Sum(Amount) Amount,GasName GasName1,isnull(Remarks,'') Remarks "
                ST(2) = " from GasSales D where isnull(DcType,'') ='R' and refno="
                ST(3) = Val(RefNo)
                ST(4) = " and RecIssNo="
                ST(5) = Val(BillNo)
                ST(6) = " and yearcontrol='"
                ST(7) = SqlText(Trim(YearControl))
                ST(8) = "' and isnull(de,'')<>'Y' and rdate='"
                ST(9) = BDate.ToString("dd/MMM/yyyy")
                ST(10) = "' group by isnull(Remarks,''),HsnCode,DcNo,cast(DcNo as int),DcDate,Rate,TaxPer,TagType,ProCode,BillNo,RefNo,YearControl,Branch,TypeName,GasName,RecIssNo,ProCode,TagType,RDate "
                StrConnect = Join(ST, "")
                StrConnect = StrConnect & " Order by Sno,DcDate,DcNo1 "
                Da = New SqlDataAdapter(StrConnect, Con)
                Cmd = New SqlCommandBuilder(Da)
                ' Fill loads the whole result into Dt, so the connection can be closed at once.
                ' The loop below works only on this in-memory table plus separate reader queries
                ' through TranCon.
                Da.Fill(Dt)
                Con.Close()
                ' CRow makes sure the REPLACEMENT heading row is added only once, just before the
                ' first Sno 1 row. Because of the ordering, that heading separates the two groups.
                ' If no replacement rows exist, no heading appears.
                Dim CRow As Integer
                CRow = 0
                For R = 0 To Dt.Rows.Count - 1
                    If Val(Trim(Dt.Rows(R).Item("SNo") & "")) = 1 And CRow = 0 Then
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
                        CRow = CRow + 1
                    End If
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    ' The serial number counts data rows only, so heading rows and serial-name
                    ' rows do not advance it. For example, three normal lines and one replacement
                    ' line are numbered 1 to 4.
                    .Item(.Row, 0) = R + 1
                    .Item(.Row, 1) = Trim(Dt.Rows(R).Item("DcNo") & "")
                    .Item(.Row, 2) = Format(Dt.Rows(R).Item("DcDate"), "dd/MM/yyyy")
                    .Item(.Row, 3) = Trim(Dt.Rows(R).Item("TypeName") & "") & "-" & Trim(Dt.Rows(R).Item("GasName") & "")
                    .Item(.Row, 4) = Trim(Dt.Rows(R).Item("HSNCode") & "")
                    ' When the tag type has no Unit in SubProduct, the row shows Nos.
                    .Item(.Row, 5) = IIf(Trim(Dt.Rows(R).Item("Units") & "") = "", "Nos", Trim(Dt.Rows(R).Item("Units") & ""))
                    ' A DBNull value joined with "" becomes empty text, and Val of that is 0, so
                    ' missing numbers print as 0.00.
                    .Item(.Row, 6) = Format(Val(Dt.Rows(R).Item("Pieces") & ""), "0.00")
                    .Item(.Row, 7) = Format(Val(Dt.Rows(R).Item("Rate") & ""), "0.00")
                    .Item(.Row, 8) = Format(Val(Dt.Rows(R).Item("Amount") & ""), "0.00")
                    .Item(.Row, 9) = Format(Val(Dt.Rows(R).Item("TaxPer") & ""), "0.00")
                    .Item(.Row, 10) = Format(Val(Dt.Rows(R).Item("Tax") & ""), "0.00")
                    .Item(.Row, 11) = Format(Val(Dt.Rows(R).Item("Total") & ""), "0.00")
                    .Item(.Row, 12) = Trim(Dt.Rows(R).Item("Remarks") & "")

                    ' For each bill line, a second query collects the cylinder identifiers to list
                    ' under it. The first half maps a nonzero GasDc SubCode to its SubProName. The
                    ' second half takes SerialNo directly from rows whose SubCode is 0. Both
                    ' halves match the DC number, match GasDc.RDate against the sale's DcDate,
                    ' match gas and type names, and require the Adjt fields to point back to this
                    ' bill. Only the first half also checks ProCode and TagType.
                    ReDim ST(12)
                    ST(0) = "Select SubProName from " & MAINDB & ".Dbo.SubProduct where Subcode in (Select distinct SubCode from " & "GasDc" & " D where isnull(subcode,0)<>0 and isnull(de,'')<>'Y' and DCNo='"
                    ST(1) = SqlText(Trim(Dt.Rows(R).Item("DcNo") & ""))
                    ST(2) = "' and RDate='"
                    ST(3) = Format(Dt.Rows(R).Item("DcDate"), "dd/MMM/yyyy")
                    ST(4) = "' and GasName='"
                    ST(5) = SqlText(Trim(Dt.Rows(R).Item("GasName1") & ""))
                    ST(6) = "' and TypeName='"
                    ST(7) = SqlText(Trim(Dt.Rows(R).Item("TypeName") & ""))
                    ST(8) = "' and ProCode="
                    ST(9) = Val(Trim(Dt.Rows(R).Item("ProCode") & ""))
                    ' ST(10) to ST(12) are empty or Nothing here, so this Join ends right after
                    ' the ProCode number.
                    ST(10) = ""
                    StrConnect = Join(ST, "")
                    ReDim ST(12)
                    ST(0) = StrConnect
                    ST(1) = " and TagType="
                    ST(2) = Val(Trim(Dt.Rows(R).Item("TagType") & ""))
                    ST(3) = " and AdjtBillNo ='"
                    ST(4) = SqlText(Trim(Dt.Rows(R).Item("BillNo") & ""))
                    ST(5) = "' and AdjtBranch="
                    ST(6) = Val(Trim(Dt.Rows(R).Item("Branch") & ""))
                    ST(7) = " and AdjtRefNo ="
                    ST(8) = Val(Dt.Rows(R).Item("RefNo") & "")
                    ST(9) = " and AdjtDate='"
                    ST(10) = Format(Dt.Rows(R).Item("RDate"), "dd/MMM/yyyy")
                    ST(11) = "' and AdjtRecIssNo="
                    ST(12) = Val(Dt.Rows(R).Item("RecIssNo") & "")
                    StrConnect = Join(ST, "")
                    ' The closing parenthesis ends the SubCode IN (...) subquery opened in ST(0).
                    StrConnect = StrConnect & " and AdjtYearControl='" & SqlText(Trim(Dt.Rows(R).Item("YearControl") & "")) & "') "

                    ReDim ST(9)
                    ST(0) = StrConnect
                    ' The second half renames SerialNo to SubProName so both halves give one
                    ' column and can share the Order by.
                    ST(1) = " union all Select SerialNo as SubProName from " & "GasDc" & " D where isnull(SubCode,0)=0 and isnull(de,'')<>'Y' and DCNo='"
                    ST(2) = SqlText(Trim(Dt.Rows(R).Item("DcNo") & ""))
                    ST(3) = "' and RDate='"
                    ST(4) = Format(Dt.Rows(R).Item("DcDate"), "dd/MMM/yyyy")
                    ST(5) = "' and GasName='"
                    ST(6) = SqlText(Trim(Dt.Rows(R).Item("GasName1") & ""))
                    ST(7) = "' and TypeName='"
                    ST(8) = SqlText(Trim(Dt.Rows(R).Item("TypeName") & ""))
                    ST(9) = "' "
                    StrConnect = Join(ST, "")
                    ReDim ST(10)
                    ST(0) = StrConnect
                    ST(1) = " and AdjtBillNo ='"
                    ST(2) = SqlText(Trim(Dt.Rows(R).Item("BillNo") & ""))
                    ST(3) = "' and AdjtBranch="
                    ST(4) = Val(Trim(Dt.Rows(R).Item("Branch") & ""))
                    ST(5) = " and AdjtRefNo ="
                    ST(6) = Val(Dt.Rows(R).Item("RefNo") & "")
                    ST(7) = " and AdjtDate='"
                    ST(8) = Format(Dt.Rows(R).Item("RDate"), "dd/MMM/yyyy")
                    ST(9) = "' and AdjtRecIssNo="
                    ST(10) = Val(Dt.Rows(R).Item("RecIssNo") & "")
                    StrConnect = Join(ST, "")
                    StrConnect = StrConnect & " and AdjtYearControl='" & SqlText(Trim(Dt.Rows(R).Item("YearControl") & "")) & "' "

                    ' The Order by applies to the whole union, so all names, mapped or raw, are
                    ' sorted together.
                    StrConnect = StrConnect & " Order by SubProName "
                    k = SKDATA(StrConnect, TranCon)
                    Dim SubProName As String = ""
                    Dim TotSubProName As String = ""
                    ' Names are packed into comma-separated lines of at most 46 characters. When
                    ' adding ",name" would exceed 46, the current line goes into column 3 of a new
                    ' grid row and a new line starts with that name. For example, 40 characters
                    ' plus a comma and an 8-character name make 49, so it is flushed. A single
                    ' name longer than 46 still occupies one line whole.
                    While k.Read
                        SubProName = Trim(k("SubProName") & "")
                        If Trim(TotSubProName) = "" Then
                            TotSubProName = SubProName
                        ElseIf Len(TotSubProName & "," & SubProName) > 46 Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 3) = TotSubProName
                            TotSubProName = SubProName
                        Else
                            TotSubProName = TotSubProName & "," & SubProName
                        End If
                    End While
                    k.Close()
                    ' Flushes the last partly filled line, which the loop itself never writes.
                    If Trim(TotSubProName) <> "" Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 3) = TotSubProName
                    End If
                Next

                ' Cancelling the printer dialog leaves the method with the grid filled and nothing
                ' printed.
                If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

                SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
                SKPrint.PrinterSettings.Copies = 1
                SKPrint.DefaultPageSettings.Landscape = False
                ' Each accepted copy zeroes the same form-level totals, line counters and remarks
                ' before calling Print, so every copy starts from identical state and differs only
                ' in PrnHead. Copies the user declines are skipped independently.
                If MsgBox("Do You Want ORIGINAL Print", vbQuestion + vbYesNo, "S.Mohan") = vbYes Then
                    PrnHead = "ORIGINAL"
                    TotAmount = 0
                    TotPieces = 0
                    Amount = 0
                    Tax = 0
                    PrnLine = 0
                    PrintedLine = 0
                    PresentLine = 0
                    Remarks = ""
                    SKPrint.Print()
                End If
                ' Landscape is set back to False before every copy, so each one prints in
                ' portrait.
                SKPrint.DefaultPageSettings.Landscape = False
                If MsgBox("Do You Want DUPLICATE Print", vbQuestion + vbYesNo, "S.Mohan") = vbYes Then
                    PrnHead = "DUPLICATE"
                    TotAmount = 0
                    TotPieces = 0
                    Amount = 0
                    Tax = 0
                    PrnLine = 0
                    PrintedLine = 0
                    PresentLine = 0
                    Remarks = ""
                    SKPrint.Print()
                End If
                SKPrint.DefaultPageSettings.Landscape = False
                If MsgBox("Do You Want TRIPLICATE Print", vbQuestion + vbYesNo, "S.Mohan") = vbYes Then
                    PrnHead = "TRIPLICATE"
                    TotAmount = 0
                    TotPieces = 0
                    Amount = 0
                    Tax = 0
                    PrnLine = 0
                    PrintedLine = 0
                    PresentLine = 0
                    Remarks = ""

                    SKPrint.Print()
                End If
                SKPrint.DefaultPageSettings.Landscape = False
                If MsgBox("Do You Want EXTRA COPY Print", vbQuestion + vbYesNo, "S.Mohan") = vbYes Then
                    PrnHead = "EXTRA COPY"
                    TotAmount = 0
                    TotPieces = 0
                    Amount = 0
                    Tax = 0
                    PrnLine = 0
                    PrintedLine = 0
                    PresentLine = 0
                    Remarks = ""
                    SKPrint.Print()
                End If
            End With
        Else
            ' Text path: fixed-width lines go to SupSales.txt on file number 1, which is free
            ' again because the input file was closed. The file is later sent to the printer by
            ' the batch file.
            FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))

            ConStr = Trim(COM)

            Dim s1 As String
            ' The bill is headed CREDIT BILL when a non-deleted Collection row with Flag CR exists
            ' for the same keys; otherwise it is headed CASH BILL.
            ConStr = "Select * from Collection S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & SqlText(Trim(YearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & BDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='CR'"
            Dim k As SqlDataReader
            k = SKDATA(ConStr, TranCon)
            If k.Read Then
                s1 = "CREDIT BILL"
                k.Close()
            Else
                k.Close()
                s1 = "CASH BILL"
            End If

            StrHead = s1

            ' Customer fields are cleared first, so a bill with no matching customer prints blanks
            ' rather than the values of the bill printed before it.
            CusName = "" : CDoorno = "" : CAdd1 = "" : CAdd2 = "" : CArea = "" : CCity = "" : CPincode = "" : CPhone = "" : CCell = "" : CTinNo = ""
            CBillDate = "" : CBillNo = ""
            ' The customer is the one whose code appears on the first matching GasSales row, read
            ' across databases through the TRANDB prefix on MainCon. CusName and CAdd2 are kept
            ' untrimmed.
            k = SKDATA("Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.GasSales S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & SqlText(Trim(YearControl)) & "' and isnull(de,'')<>'Y' and rdate='" & BDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
            If k.Read Then
                CusName = k("cusname") & ""
                CDoorno = Trim(k("doorno") & "")
                CAdd1 = Trim(k("add1") & "")
                CAdd2 = k("add2") & ""
                CArea = Trim(k("area") & "")
                CCity = Trim(k("city") & "")
                CPincode = Trim(k("pincode") & "")
                CTinNo = Trim(k("TinNo") & "")
                CPhone = Trim(k("phone") & "")
                CCell = Trim(k("cell") & "")
            End If
            k.Close()
            CBillNo = Trim(BillNo)
            CBillDate = Format(BDate, "dd/MMM/yyyy")
            ' CompanyHead runs before the first line and again after every form feed below, so
            ' every page starts with its output.
            Call CompanyHead()
            Dim Con As New SqlConnection
            Dim Cmd As New SqlCommandBuilder
            Dim Da As New SqlDataAdapter
            Dim Dt As New DataTable
            Dt = New DataTable

            If Con.State Then Con.Close()
            Con.ConnectionString = TranStr
            Con.Open()

            Dim ST As String()
            ReDim ST(12)
            ' This query has no Units, HSN, Amount, Tax or Remarks, and Remarks is not grouped, so
            ' lines that differ only in remarks merge here. Fill renames the second GasName column
            ' (the TagType name) to GasName1, so Item("GasName") below reads the stored gas name.
            ' Ordering by Sno alone leaves the order within each group to the server.
            ST(0) = "Select 0 Sno,RDate,TagType,ProCode,TypeName,GasName,RecIssNo,BillNo,RefNo,YearControl,Branch,DcDate,DcNo,(select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=D.ProCode) ProName,(select top 1 Type from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) GasName,Sum(Pieces) Pieces,Rate,TaxPer,sum(Total) Total "
            ST(1) = " from GasSales D where isnull(DcType,'')<>'R' and refno="
            ST(2) = Val(RefNo)
            ST(3) = " and RecIssNo="
            ST(4) = Val(BillNo)
            ST(5) = " and yearcontrol='"
            ST(6) = SqlText(Trim(YearControl))
            ST(7) = "' and isnull(de,'')<>'Y' and rdate='"
            ST(8) = BDate.ToString("dd/MMM/yyyy")
            ST(9) = "' group by DcNo,DcDate,Rate,TaxPer,TagType,ProCode,BillNo,RefNo,YearControl,Branch,TypeName,GasName,RecIssNo,ProCode,TagType,RDate "
            ConStr = Join(ST, "")
            ReDim ST(13)
            ST(0) = ConStr
            ST(1) = " union all Select 1 Sno,RDate,TagType,ProCode,TypeName,GasName,RecIssNo,BillNo,RefNo,YearControl,Branch,DcDate,DcNo,(select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=D.ProCode) ProName,(select top 1 Type from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) GasName,Sum(Pieces) Pieces,Rate,TaxPer,sum(Total) Total "
            ST(2) = " from GasSales D where isnull(DcType,'') ='R' and refno="
            ST(3) = Val(RefNo)
            ST(4) = " and RecIssNo="
            ST(5) = Val(BillNo)
            ST(6) = " and yearcontrol='"
            ST(7) = SqlText(Trim(YearControl))
            ST(8) = "' and isnull(de,'')<>'Y' and rdate='"
            ST(9) = BDate.ToString("dd/MMM/yyyy")
            ST(10) = "' group by DcNo,DcDate,Rate,TaxPer,TagType,ProCode,BillNo,RefNo,YearControl,Branch,TypeName,GasName,RecIssNo,TagType,RDate "
            ConStr = Join(ST, "")
            ConStr = ConStr & " Order by Sno "
            Da = New SqlDataAdapter(ConStr, Con)
            Cmd = New SqlCommandBuilder(Da)
            Da.Fill(Dt)
            Con.Close()
            Dim Prntln As Integer
            Dim CRow As Integer
            CRow = 0
            ' IntLineSet counts body lines on the current page and is not set in this method.
            ' Whenever it reaches 17, "Bill Continue..." and a form feed end the page and
            ' CompanyHead starts the next one.
            For R = 0 To Dt.Rows.Count - 1
                If Val(Trim(Dt.Rows(R).Item("SNo") & "")) = 1 And CRow = 0 Then
                    IntLineSet = IntLineSet + 1
                    Dim LRSet(6) As String
                    ' Column widths 11, 11, 35, 8, 8, 8 and 15 make a 96-character line. LSet and
                    ' RSet pad or cut text to width, so a description longer than 35 characters is
                    ' cut off.
                    LRSet(0) = LSet("REPLACEMENT", 11)
                    LRSet(1) = LSet("", 11)
                    LRSet(2) = LSet("", 35)
                    LRSet(3) = RSet("", 8)
                    LRSet(4) = RSet("", 8)
                    LRSet(5) = RSet("", 8)
                    LRSet(6) = RSet("", 15)
                    PrintLine(1, Join(LRSet, ""))
                    CRow = CRow + 1
                    If IntLineSet >= 17 Then
                        PrintLine(1, "")
                        PrintLine(1, Space(40) & "Bill Continue...")
                        PrintLine(1, vbFormFeed)
                        Call CompanyHead()
                    End If
                End If
                IntLineSet = IntLineSet + 1
                Dim LRSet1(6) As String
                LRSet1(0) = LSet(Trim(Dt.Rows(R).Item("DcNo") & ""), 11)
                LRSet1(1) = LSet(Format(Dt.Rows(R).Item("DcDate"), "dd/MM/yyyy"), 11)
                LRSet1(2) = LSet(Trim(Dt.Rows(R).Item("TypeName") & "") & "-" & Trim(Dt.Rows(R).Item("GasName") & ""), 35)
                LRSet1(3) = RSet(Format(Val(Dt.Rows(R).Item("Pieces") & ""), "0.00"), 8)
                LRSet1(4) = RSet(Format(Val(Dt.Rows(R).Item("Rate") & ""), "0.00"), 8)
                LRSet1(5) = RSet(Format(Val(Dt.Rows(R).Item("TaxPer") & ""), "0.00"), 8)
                LRSet1(6) = RSet(Format(Val(Dt.Rows(R).Item("Total") & ""), "0.00"), 15)
                ' Wrapping TotTot in Val does not change it; the row total is simply added.
                TotTot = Val(TotTot) + Val(Dt.Rows(R).Item("Total") & "")
                PrintLine(1, Join(LRSet1, ""))
                ReDim ST(12)
                ST(0) = "Select SubProName from " & MAINDB & ".Dbo.SubProduct where Subcode in (Select distinct SubCode from " & "GasDc" & " D where isnull(subcode,0)<>0 and isnull(de,'')<>'Y' and DCNo='"
                ST(1) = SqlText(Trim(Dt.Rows(R).Item("DcNo") & ""))
                ST(2) = "' and RDate='"
                ST(3) = Format(Dt.Rows(R).Item("DcDate"), "dd/MMM/yyyy")
                ST(4) = "' and GasName='"
                ST(5) = SqlText(Trim(Dt.Rows(R).Item("GasName") & ""))
                ST(6) = "' and TypeName='"
                ST(7) = SqlText(Trim(Dt.Rows(R).Item("TypeName") & ""))
                ST(8) = "' and ProCode="
                ST(9) = Val(Trim(Dt.Rows(R).Item("ProCode") & ""))
                ST(10) = ""
                ConStr = Join(ST, "")
                ReDim ST(12)
                ST(0) = ConStr
                ST(1) = " and TagType="
                ST(2) = Val(Trim(Dt.Rows(R).Item("TagType") & ""))
                ST(3) = " and AdjtBillNo ='"
                ST(4) = SqlText(Trim(Dt.Rows(R).Item("BillNo") & ""))
                ST(5) = "' and AdjtBranch="
                ST(6) = Val(Trim(Dt.Rows(R).Item("Branch") & ""))
                ST(7) = " and AdjtRefNo ="
                ST(8) = Val(Dt.Rows(R).Item("RefNo") & "")
                ST(9) = " and AdjtDate='"
                ST(10) = Format(Dt.Rows(R).Item("RDate"), "dd/MMM/yyyy")
                ST(11) = "' and AdjtRecIssNo="
                ST(12) = Val(Dt.Rows(R).Item("RecIssNo") & "")
                ConStr = Join(ST, "")
                ConStr = ConStr & " and AdjtYearControl='" & SqlText(Trim(Dt.Rows(R).Item("YearControl") & "")) & "') "
                ReDim ST(9)
                ST(0) = ConStr
                ST(1) = " union all Select SerialNo as SubProName from " & "GasDc" & " D where isnull(SubCode,0)=0 and isnull(de,'')<>'Y' and DCNo='"
                ST(2) = SqlText(Trim(Dt.Rows(R).Item("DcNo") & ""))
                ST(3) = "' and RDate='"
                ST(4) = Format(Dt.Rows(R).Item("DcDate"), "dd/MMM/yyyy")
                ST(5) = "' and GasName='"
                ST(6) = SqlText(Trim(Dt.Rows(R).Item("GasName") & ""))
                ST(7) = "' and TypeName='"
                ST(8) = SqlText(Trim(Dt.Rows(R).Item("TypeName") & ""))
                ST(9) = "' "
                ConStr = Join(ST, "")
                ReDim ST(10)
                ST(0) = ConStr
                ST(1) = " and AdjtBillNo ='"
                ST(2) = SqlText(Trim(Dt.Rows(R).Item("BillNo") & ""))
                ST(3) = "' and AdjtBranch="
                ST(4) = Val(Trim(Dt.Rows(R).Item("Branch") & ""))
                ST(5) = " and AdjtRefNo ="
                ST(6) = Val(Dt.Rows(R).Item("RefNo") & "")
                ST(7) = " and AdjtDate='"
                ST(8) = Format(Dt.Rows(R).Item("RDate"), "dd/MMM/yyyy")
                ST(9) = "' and AdjtRecIssNo="
                ST(10) = Val(Dt.Rows(R).Item("RecIssNo") & "")
                ConStr = Join(ST, "")
                ConStr = ConStr & " and AdjtYearControl='" & SqlText(Trim(Dt.Rows(R).Item("YearControl") & "")) & "' "
                ConStr = ConStr & " Order by SubProName "
                k = SKDATA(ConStr, TranCon)
                Dim SubProName As String = ""
                Dim TotSubProName As String = ""

                While k.Read
                    SubProName = Trim(k("SubProName") & "")
                    If Trim(TotSubProName) = "" Then
                        TotSubProName = SubProName
                    ElseIf Len(TotSubProName & "," & SubProName) > 46 Then
                        If IntLineSet >= 17 Then
                            PrintLine(1, "")
                            PrintLine(1, Space(40) & "Bill Continue...")
                            PrintLine(1, vbFormFeed)
                            Call CompanyHead()
                        End If
                        IntLineSet = IntLineSet + 1
                        ' An 11-space indent starts the names under the date column, past the DC
                        ' number column.
                        PrintLine(1, Space(11) & TotSubProName)
                        TotSubProName = SubProName
                    Else
                        TotSubProName = TotSubProName & "," & SubProName
                    End If
                End While
                k.Close()
                ' The page is checked again after the names loop, before the last partial line,
                ' and after it, so neither that line nor the next bill line goes past 17.
                If IntLineSet >= 17 Then
                    PrintLine(1, "")
                    PrintLine(1, Space(40) & "Bill Continue...")
                    PrintLine(1, vbFormFeed)
                    Call CompanyHead()
                End If
                If Trim(TotSubProName) <> "" Then
                    IntLineSet = IntLineSet + 1
                    PrintLine(1, Space(11) & TotSubProName)
                End If
                If IntLineSet >= 17 Then
                    PrintLine(1, "")
                    PrintLine(1, Space(40) & "Bill Continue...")
                    PrintLine(1, vbFormFeed)
                    Call CompanyHead()
                End If
            Next

            ' After the last line, a full page is broken first. Then, if more than 13 body lines
            ' are used, the total block does not fit and another page is started.
            If IntLineSet >= 17 Then
                PrintLine(1, "")
                PrintLine(1, Space(40) & "Bill Continue...")
                PrintLine(1, vbFormFeed)
                Call CompanyHead()
            End If
            If IntLineSet > 13 Then

                PrintLine(1, Space(40) & "Bill Continue...")
                PrintLine(1, vbFormFeed)
                Call CompanyHead()
            End If
            For Prntln = IntLineSet + 1 To 13
                PrintLine(1, "")
            Next
            ConStr = "------------------------------------------------------------------------------------------------"
            PrintLine(1, ConStr)
            DetVal(0) = "TOTAL : Rs."
            ' The total is first rounded to a whole number and then shown with two decimals; for
            ' example, 1234.56 becomes 1235 and prints as 1235.00, right-aligned in 12 characters.
            TotTot = Format(Val(TotTot), "0")
            DetVal(1) = RSet(Format(Val(TotTot), "0.00"), 12)
            ' Control characters are sent before and after the indented total text.
            PrintLine(1, Chr(27) & Chr(14) & Chr(27) & "G" & Space(25) & DetVal(0) & DetVal(1) & Chr(27) & "H")

            ConStr = "------------------------------------------------------------------------------------------------"
            PrintLine(1, ConStr)
            PrintLine(1, "Subject to Salem juridiction")
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, Space(35) & "Customer's Signature                      For NORTHWIND GASES")
            PrintLine(1, vbFormFeed)
            FileClose(1)
            Dim BatStr As String
            ' The batch file is written only if it does not exist yet. Later runs reuse whatever
            ' file is there, and its content copies SupSales.txt to the Prn device.
            If Dir(SKCurDir & "\SupSalPrint.Bat") = "" Then
                FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                BatStr = "type " & SKCurDir & "\SupSales.txt>Prn"
                PrintLine(1, BatStr)
                BatStr = "Exit"
                PrintLine(1, BatStr)
                FileClose(1)
            End If
            ' Each Yes runs the batch again, so the same text file can be printed as many times as
            ' the user wants. The default No ends the loop.
            Do
                If MsgBox("Do You Want Print", vbYesNo + vbDefaultButton2, "S.Mohan") = vbYes Then
                    Shell(SKCurDir & "\SupSalPrint.Bat")
                Else
                    Exit Do
                End If
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal; for example,
    ''' it's becomes it''s.
    ''' </summary>
    Private Function SqlText(ByVal Value As String) As String
        Return Replace(Value, "'", "''")
    End Function
End Class
