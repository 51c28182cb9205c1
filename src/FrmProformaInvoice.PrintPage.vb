' Draws one printed page for a proforma invoice or receipt when the print document raises
' PrintPage. It first reads the invoice key (reference number, issue number, year control and
' date) from a text file in the working folder. It then runs SQL through conset.SKDATA on the
' transaction connection to fetch the customer, the invoice lines and the summed collection
' amounts. Every drawn item is placed by the row counter LiStartPoint times 20 plus a top offset,
' so each block must move or reset that counter before it draws. One layout, used when the company
' code matches a single hard-coded value, draws bordered rectangles and can add a
' collection-details section built in a per-node work table; the other uses padded fixed-width
' text columns.
Imports System.Data.SqlClient
Partial Public Class FrmProformaInvoice
    Inherits System.Windows.Forms.Form

    Private Sub SKPrint_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim StrTmp As String = ""
        Dim LiTmp As Integer
        Dim DsTmp As SqlClient.SqlDataReader
        Dim LiStartPoint As Integer = 0
        Dim MysPen As System.Drawing.Pen
        Dim MystringFormat As System.Drawing.StringFormat
        Dim SingleFont, SingleFontUN, SingleFont12, SingleFont12N, Font10, Font10B, TxtFont8, TxtFont8B, TxtFont9, TxtFont9B, PrnFont9, PrnFont9B, PrnFont14, PrnFont14B, TxtFont14B As Font
        Dim TxtBrush As SolidBrush
        Dim LiSno As Integer = 0
        Dim StrCOntrol As Boolean = False
        Dim StringFormats, StringFormatsFar As StringFormat
        Dim LiOrderNo As Integer = 0
        Dim StrPartyName, StrChqNo, StructData, StrChqDetails As String
        Dim IntTotNo, LiStart As Integer
        Dim LiTotNo As Integer = 0
        Dim LiStart1 As Integer = 0
        Dim LiStart2 As Integer = 0
        Dim StrAddress As String = ""
        Dim Amt As Double = 0.0
        Dim TotPieces As Double = 0.0
        Dim DiscPer As Double = 0.0
        Dim SingleFont1 As Boolean = False
        ' LiPoint and LiLeft are the top offset and left margin of the special-company layout; the
        ' other layout uses literal offsets (50, 60 and fixed x positions) instead.
        Dim LiPoint As Integer = 30
        Dim LiLeft As Integer = 60

        Dim StrRefName As String
        Dim LiRefNo As Double
        Dim DtRDate As Date
        Dim StrIRecIss As [String]
        Dim StrRecISS As [String]
        Dim IntStartPoint As Integer
        Dim CustDet As [String]




        ' For the special company code the layout moves down and right: a row at LiStartPoint 10
        ' lands at y = 10*20+38 = 238 instead of 10*20+30 = 230.
        If UCase(Trim(conset.compcode)) = "LANVALIO45" Then
            LiPoint = 38
            LiLeft = 80
        End If
        LiStartPoint = 0

        ' All three formats use LineLimit, so a line that would be cut partway by a layout
        ' rectangle's bottom is dropped whole; Near draws labels, Far right-aligns amounts and
        ' Center is used for headings.
        StringFormats = New StringFormat()
        StringFormats.Alignment = StringAlignment.Near
        StringFormats.FormatFlags = StringFormatFlags.LineLimit

        StringFormatsFar = New StringFormat()
        StringFormatsFar.Alignment = StringAlignment.Far
        StringFormatsFar.FormatFlags = StringFormatFlags.LineLimit

        MystringFormat = New StringFormat()
        MystringFormat.Alignment = StringAlignment.Center
        MystringFormat.FormatFlags = StringFormatFlags.LineLimit
        Dim rectname As New RectangleF(80, 0, 150, 15)
        MysPen = New System.Drawing.Pen(Color.Black, 1)
        ' Every font, pen and brush created here is released by DisposeAll, both at the normal end
        ' and on the early exit when the collection work table cannot be created, so any new one
        ' added must also be passed there.
        TxtFont8 = New Drawing.Font("BebasNeue-Bold", 6, FontStyle.Regular)
        TxtFont8B = New Drawing.Font("BebasNeue-Bold", 6, FontStyle.Bold)
        TxtFont9 = New Drawing.Font("BebasNeue-Bold", 8, FontStyle.Regular)
        TxtFont9B = New Drawing.Font("BebasNeue-Bold", 8, FontStyle.Bold)
        PrnFont9 = New Drawing.Font("BebasNeue-Bold", 9, FontStyle.Regular)
        PrnFont9B = New Drawing.Font("BebasNeue-Bold", 9, FontStyle.Bold)
        SingleFont = New Drawing.Font("BebasNeue-Bold", 10, FontStyle.Regular)
        SingleFontUN = New Drawing.Font("BebasNeue-Bold", 10, FontStyle.Bold)
        Font10 = New Drawing.Font("BebasNeue-Bold", 11, FontStyle.Regular)
        Font10B = New Drawing.Font("BebasNeue-Bold", 11, FontStyle.Bold)
        SingleFont12 = New Drawing.Font("Times New Roman", 12, FontStyle.Regular)
        SingleFont12N = New Drawing.Font("Times New Roman", 12, FontStyle.Bold)
        PrnFont14 = New Drawing.Font("BebasNeue-Bold", 14, FontStyle.Regular)
        PrnFont14B = New Drawing.Font("BebasNeue-Bold", 14, FontStyle.Bold)
        TxtFont14B = New Drawing.Font("Times New Roman", 16, FontStyle.Bold)

        Dim MyfontName12 As New Drawing.Font("Lucida Console", 10, FontStyle.Bold)
        Dim myBrush As New SolidBrush(Color.Black)
        Dim MyfontNameN As New Drawing.Font("Lucida Console", 8, FontStyle.Regular)

        FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        Dim LiLine As Integer
        LiLine = 0
        StrRefName = ""
        Do While Not EOF(1)
            LiLine = LiLine + 1
            conset.ap = LineInput(1)
            If LiLine = 1 Then
                ' LiRefNo is a Double, so the text is converted implicitly, and non-numeric text
                ' raises a conversion error here.
                LiRefNo = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf LiLine = 2 Then
                StrIRecIss = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf LiLine = 3 Then
                StrRecISS = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf LiLine = 4 Then
                StrRefName = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf LiLine = 5 Then
                ' Formatting as dd/MMM/yyyy and parsing back drops any time part, so DtRDate holds
                ' only the date that every later RDate comparison uses, formatted the same way in
                ' each query.
                Dim DtTDate As Date = CDate(Mid(conset.ap, InStr(1, conset.ap, ":") + 1))
                DtRDate = CDate(DtTDate.ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)
        ' Single quotes are doubled because StrRefName goes inside quoted SQL literals as
        ' YearControl in every query below; for example O'B becomes O''B.
        StrRefName = StrRefName.Replace("'", "''")
        ' The special layout prints no company header here. The other layout prints the company
        ' name and each non-blank address field from conset, one per 20-unit row from y = 50,
        ' skipping blank fields so no empty row is left.
        If UCase(Trim(conset.compcode)) = "LANVALIO45" Then
        Else
            LiStartPoint = 0
            e.Graphics.DrawString(Trim(conset.COM), TxtAddress1.Font, System.Drawing.Brushes.Black, 0, LiStartPoint * 20 + 50)
            LiStartPoint = LiStartPoint + 1
            If Not Trim(conset.add1) = "" Then
                e.Graphics.DrawString(Trim(conset.add1), TxtAddress1.Font, System.Drawing.Brushes.Black, 0, LiStartPoint * 20 + 50)
                LiStartPoint = LiStartPoint + 1
            End If
            If Not Trim(conset.add2) = "" Then
                e.Graphics.DrawString(Trim(conset.add2), TxtAddress1.Font, System.Drawing.Brushes.Black, 0, LiStartPoint * 20 + 50)
                LiStartPoint = LiStartPoint + 1
            End If
            If Not Trim(conset.area) = "" Then
                e.Graphics.DrawString(Trim(conset.area), TxtAddress1.Font, System.Drawing.Brushes.Black, 0, LiStartPoint * 20 + 50)
                LiStartPoint = LiStartPoint + 1
            End If
            If Not Trim(conset.city) = "" Then
                e.Graphics.DrawString(Trim(conset.city), TxtAddress1.Font, System.Drawing.Brushes.Black, 0, LiStartPoint * 20 + 50)
                LiStartPoint = LiStartPoint + 1
            End If
            If Not Trim(conset.phone) = "" Then
                e.Graphics.DrawString(Trim(conset.phone), TxtAddress1.Font, System.Drawing.Brushes.Black, 0, LiStartPoint * 20 + 50)
                LiStartPoint = LiStartPoint + 1
            End If
        End If
        LiTotNo = 0
        ' Fetches the customer whose code comes from the first proforma invoice row matching the
        ' file's key, leaving out rows whose de is 'Y'. If no row matches, the subquery yields
        ' NULL, the reader returns nothing and no customer block is printed.
        StructData = "Select * from " & conset.MAINDB & ".Dbo.Customer where cuscode=(select top 1 cuscode from ProformaInvoice I Where RecIssNo=" & Val(StrIRecIss) & " and YearControl='" & Trim(StrRefName) & "' and RefNo=" & Val(LiRefNo) & " and RDate='" & DtRDate.ToString("dd/MMM/yyyy") & "' and isnull(de,'')<>'Y') "

        StrPartyName = ""
        DsTmp = conset.SKDATA(StructData, TranCon)
        ' In the non-special layout the rule under the company header is drawn at row 9 (y =
        ' 9*20+60 = 240), then the counter resets to 10 so the customer block starts at y = 250.
        LiStartPoint = 8
        If UCase(Trim(conset.compcode)) = "LANVALIO45" Then
        Else
            LiStartPoint = LiStartPoint + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, 0, LiStartPoint * 20 + 60, 825, LiStartPoint * 20 + 60)
            LiStartPoint = 10
        End If


        ' Only the first customer row is used. Appending "" to each field turns a null into an
        ' empty string before Trim and the blank checks.
        If DsTmp.Read = True Then
            If UCase(Trim(conset.compcode)) = "LANVALIO45" Then
                ' The customer block starts at row 12 (y = 12*20+38 = 278), with "To" on that row
                ' and the name on the next.
                LiStartPoint = 12
                StrPartyName = "To"
                rectname = New RectangleF((LiLeft + 5), LiStartPoint * 20 + LiPoint, 475, 25)
                e.Graphics.DrawString(StrPartyName, SingleFontUN, Brushes.Black, rectname, StringFormats)
                LiStartPoint = LiStartPoint + 1
                ' A non-blank salutation is added with a period and no space, so Salutation "Dr"
                ' with Cusname "Name" gives "Dr.Name".
                StrPartyName = IIf(Trim(DsTmp("Salutation") & "") = "", "", Trim(DsTmp("Salutation") & "") & ".") & DsTmp("Cusname") & ""
                rectname = New RectangleF((LiLeft + 5), LiStartPoint * 20 + LiPoint, 475, 25)
                e.Graphics.DrawString(StrPartyName, SingleFontUN, Brushes.Black, rectname, StringFormats)


                ' The old font is disposed before the variable is pointed at the 9-point
                ' replacement, so the final DisposeAll releases the new one and the first is not
                ' left open.
                MyfontName12.Dispose()
                MyfontName12 = New Drawing.Font("Lucida Console", 9, FontStyle.Bold)
                StrPartyName = Trim(DsTmp("Cof") & "")
                If Trim(StrPartyName) <> "" Then
                    LiStartPoint = LiStartPoint + 1
                    rectname = New RectangleF((LiLeft + 5), LiStartPoint * 20 + LiPoint, 475, 20)
                    e.Graphics.DrawString(StrPartyName, PrnFont9, Brushes.Black, rectname, StringFormats)
                End If
                StrPartyName = ""
                StrPartyName = Trim(DsTmp("DoorNo") & "")
                ' Door number and Add1 are joined with ", " only when both are present. Unlike the
                ' lines after it, this text is not trimmed before appending, so the space stays:
                ' "12" and "Main" give "12, Main".
                If Not Trim(StrPartyName) = "" And Not Trim(DsTmp("Add1") & "") = "" Then
                    StrPartyName = StrPartyName & ", "
                End If
                StrPartyName = StrPartyName & Trim(DsTmp("Add1") & "")
                If Not Trim(StrPartyName) = "" Then
                    LiStartPoint = LiStartPoint + 1
                    rectname = New RectangleF((LiLeft + 5), LiStartPoint * 20 + LiPoint, 475, 20)
                    e.Graphics.DrawString(StrPartyName, PrnFont9, Brushes.Black, rectname, StringFormats)
                End If
                StrPartyName = Trim(DsTmp("Add2") & "")
                If Not Trim(StrPartyName) = "" And Not Trim(DsTmp("add3") & "") = "" Then
                    StrPartyName = StrPartyName & ", "
                End If
                ' Trim strips the trailing space of the separator, so Add2 "A" and add3 "B" print
                ' as "A,B".
                StrPartyName = Trim(StrPartyName) & Trim(DsTmp("add3") & "")
                If Not Trim(StrPartyName) = "" Then
                    LiStartPoint = LiStartPoint + 1
                    rectname = New RectangleF((LiLeft + 5), LiStartPoint * 20 + LiPoint, 475, 20)
                    e.Graphics.DrawString(StrPartyName, PrnFont9, Brushes.Black, rectname, StringFormats)
                End If
                StrPartyName = ""
                ' Builds Area, City, Pincode and State into one line, adding each separator only
                ' when both sides are present and trimming as above: "A", "B", "123", "S" give
                ' "A,B-123, S". When all four are blank the result is a single space, which the
                ' Trim check below skips.
                StrPartyName = Trim(DsTmp("Area") & "")
                If Not Trim(StrPartyName) = "" And Not Trim(DsTmp("City") & "") = "" Then
                    StrPartyName = StrPartyName & ", "
                End If
                StrPartyName = Trim(StrPartyName) & Trim(DsTmp("City") & "")
                If Not Trim(StrPartyName) = "" And Not Trim(DsTmp("Pincode") & "") = "" Then
                    StrPartyName = StrPartyName & "-"
                End If
                StrPartyName = Trim(StrPartyName) & Trim(DsTmp("Pincode") & "")
                If Not Trim(StrPartyName) = "" And Not Trim(DsTmp("State") & "") = "" Then
                    StrPartyName = StrPartyName & ", "
                End If
                StrPartyName = Trim(StrPartyName) & " " & Trim(DsTmp("State") & "")
                If Not Trim(StrPartyName) = "" And Not Trim(StrPartyName) = "-" Then
                    LiStartPoint = LiStartPoint + 1
                    rectname = New RectangleF((LiLeft + 5), LiStartPoint * 20 + LiPoint, 475, 20)
                    e.Graphics.DrawString(StrPartyName, PrnFont9, Brushes.Black, rectname, StringFormats)
                End If
                ' Cell and Phone share one line in the 10-point regular font. Blank fields produce
                ' no row, so the lines after them move up.
                StrPartyName = Trim(DsTmp("Cell") & "")
                If Not Trim(StrPartyName) = "" And Not Trim(DsTmp("Phone") & "") = "" Then
                    StrPartyName = StrPartyName & ", "
                End If
                StrPartyName = Trim(StrPartyName) & Trim(DsTmp("Phone") & "")
                If Not Trim(StrPartyName) = "" Then
                    LiStartPoint = LiStartPoint + 1
                    rectname = New RectangleF((LiLeft + 5), LiStartPoint * 20 + LiPoint, 475, 20)
                    e.Graphics.DrawString(StrPartyName, SingleFont, Brushes.Black, rectname, StringFormats)
                End If
                ' GSTIN and PAN are labelled only when present and joined by ", ", so a customer
                ' with only a PAN prints just "PAN NO : " and the number.
                StrPartyName = Trim(DsTmp("GstNos") & "")
                If Not Trim(Trim(DsTmp("GstNos") & "")) = "" Then
                    StrPartyName = "GSTIN : " & Trim(DsTmp("GstNos") & "")
                End If
                If Not Trim(StrPartyName) = "" And Not Trim(DsTmp("PanNo") & "") = "" Then
                    StrPartyName = StrPartyName & ", "
                End If
                If Not Trim(Trim(DsTmp("PanNo") & "")) = "" Then
                    StrPartyName = StrPartyName & "PAN NO : " & Trim(DsTmp("PanNo") & "")
                End If
                If Not Trim(StrPartyName) = "" Then
                    LiStartPoint = LiStartPoint + 1
                    rectname = New RectangleF((LiLeft + 5), LiStartPoint * 20 + LiPoint, 475, 20)
                    e.Graphics.DrawString(StrPartyName, SingleFontUN, Brushes.Black, rectname, StringFormats)
                End If
                StrPartyName = ""
            Else
                ' This layout draws the customer at x = 5 in the form's TxtFont12 font, starting
                ' at row 10 (y = 250) and moving down one row only for each non-blank field.
                StrPartyName = Trim(DsTmp("CusName") & "")
                e.Graphics.DrawString(StrPartyName, TxtFont12.Font, Brushes.Black, 5, LiStartPoint * 20 + 50)
                StrPartyName = Trim(DsTmp("sof") & "")
                If Not Trim(StrPartyName) = "" Then
                    LiStartPoint = LiStartPoint + 1
                    e.Graphics.DrawString(StrPartyName, TxtFont12.Font, Brushes.Black, 5, LiStartPoint * 20 + 50)
                End If
                StrPartyName = Trim(DsTmp("cof") & "")
                If Not Trim(StrPartyName) = "" Then
                    LiStartPoint = LiStartPoint + 1
                    e.Graphics.DrawString(StrPartyName, TxtFont12.Font, Brushes.Black, 5, LiStartPoint * 20 + 50)
                End If
                ' Door number and add1 are joined only when the door number is present, so a blank
                ' add1 still leaves the line ending in ", ".
                StrPartyName = Trim(DsTmp("DOORNO") & "")
                If Not Trim(StrPartyName) = "" Then
                    StrPartyName = StrPartyName & ", " & Trim(DsTmp("add1") & "")
                Else
                    StrPartyName = Trim(DsTmp("add1") & "")
                End If
                If Not Trim(StrPartyName) = "" Then
                    LiStartPoint = LiStartPoint + 1
                    e.Graphics.DrawString(StrPartyName, TxtFont12.Font, Brushes.Black, 5, LiStartPoint * 20 + 50)
                End If
                StrPartyName = Trim(DsTmp("add2") & "")
                If Not Trim(StrPartyName) = "" Then
                    LiStartPoint = LiStartPoint + 1
                    e.Graphics.DrawString(StrPartyName, TxtFont12.Font, Brushes.Black, 5, LiStartPoint * 20 + 50)
                End If

                StrPartyName = Trim(DsTmp("add3") & "")
                If Not Trim(StrPartyName) = "" Then
                    LiStartPoint = LiStartPoint + 1
                    e.Graphics.DrawString(StrPartyName, TxtFont12.Font, Brushes.Black, 5, LiStartPoint * 20 + 50)
                End If
                StrPartyName = Trim(DsTmp("area") & "")
                If Not Trim(StrPartyName) = "" Then
                    LiStartPoint = LiStartPoint + 1
                    e.Graphics.DrawString(StrPartyName, TxtFont12.Font, Brushes.Black, 5, LiStartPoint * 20 + 50)
                End If
                ' City and pincode are joined as city-pincode, so a blank city with pincode 123
                ' prints "-123".
                StrPartyName = Trim(DsTmp("PinCode") & "")
                If Not Trim(StrPartyName) = "" Then
                    StrPartyName = Trim(DsTmp("city") & "") & "-" & StrPartyName
                Else
                    StrPartyName = Trim(DsTmp("city") & "")
                End If
                If Not Trim(StrPartyName) = "" Then
                    LiStartPoint = LiStartPoint + 1
                    e.Graphics.DrawString(StrPartyName, TxtFont12.Font, Brushes.Black, 5, LiStartPoint * 20 + 50)
                End If
                ' Cell and phone are joined with ", " when both exist; otherwise whichever one is
                ' present prints alone.
                If Not Trim(DsTmp("Cell") & "") = "" And Not Trim(DsTmp("Phone") & "") = "" Then
                    StrPartyName = Trim(DsTmp("Cell") & "") & ", " & Trim(DsTmp("Phone") & "")
                ElseIf Not Trim(DsTmp("Cell") & "") = "" Then
                    StrPartyName = Trim(DsTmp("Cell") & "")
                ElseIf Not Trim(DsTmp("phone") & "") = "" Then
                    StrPartyName = Trim(DsTmp("Phone") & "")
                Else
                    StrPartyName = ""
                End If
                If Not Trim(StrPartyName) = "" Then
                    LiStartPoint = LiStartPoint + 1
                    e.Graphics.DrawString(StrPartyName, TxtFont12.Font, Brushes.Black, 5, LiStartPoint * 20 + 50)
                End If
            End If
        End If
        ' Reads every line of the invoice, each with its flag's description looked up in the main
        ' database's Flag table. It uses the same key and de filter as the customer query, so both
        ' result sets refer to the same invoice.
        StructData = "Select (Select Top 1 FlagDetail from " & conset.MAINDB & ".Dbo.Flag where Flag=I.Flag) FlagDetails,* from ProformaInvoice I Where RecIssNo=" & Val(StrIRecIss) & " and YearControl='" & Trim(StrRefName) & "' and RefNo=" & Val(LiRefNo) & " and RDate='" & DtRDate.ToString("dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
        DsTmp = conset.SKDATA(StructData, TranCon)
        ' Item rows start from row 10 in both layouts; the special layout moves the counter itself
        ' inside the first-row block.
        LiStartPoint = 10


        ' R counts the rows read in this loop. The header block runs only while R is still 0, so
        ' the headings, bill number, date and payment details come from the first invoice row
        ' alone.
        R = 0
        StrChqDetails = ""
        Do While DsTmp.Read = True
            If R = 0 Then
                If UCase(Trim(conset.compcode)) = "LANVALIO45" Then
                    ' The title is the first row's flag description followed by "RECEIPT", centred
                    ' across 675 units at row 20 (y = 20*20+38 = 438). The counter then goes back
                    ' to row 10 so the bill number and date sit beside the customer block.
                    LiStartPoint = 20
                    StructData = Trim(DsTmp("FlagDetails") & "") & " RECEIPT"
                    rectname = New RectangleF(LiLeft + 5, LiStartPoint * 20 + LiPoint, 675, 40)
                    e.Graphics.DrawString(StructData, TxtFont14B, Brushes.Black, rectname, MystringFormat)
                    LiStartPoint = LiStartPoint + 2
                    LiStartPoint = 10
                    StructData = "BILL NO"
                    rectname = New RectangleF(LiLeft + 5, LiStartPoint * 20 + LiPoint, 100, 20)
                    e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormats)
                    StructData = ":"
                    rectname = New RectangleF(LiLeft + 5 + 100, LiStartPoint * 20 + LiPoint, 10, 20)
                    e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormats)
                    ' The bill number is a fixed prefix, the issue number and a year span built
                    ' from YearControl and the next number. For example, RecIssNo 15 with
                    ' YearControl "23" gives ".../15/23-24"; a non-numeric YearControl has Val 0,
                    ' so the span ends in "-1".
                    StructData = "LANVALIO/" & Val(DsTmp("RecIssNo") & "") & "/" & Trim(DsTmp("YearControl") & "") & "-" & (Val(DsTmp("YearControl") & "") + 1)
                    rectname = New RectangleF(LiLeft + 5 + 110, LiStartPoint * 20 + LiPoint, 150, 20)
                    e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormats)


                    StructData = Format(DsTmp("RDate"), "dd/MMM/yyyy")
                    rectname = New RectangleF(LiLeft + 440 + 150, LiStartPoint * 20 + LiPoint, 200, 20)
                    e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormats)

                    ' The table heading starts at row 23. LiStart1 keeps the y of its top rule
                    ' (23*20+38-8 = 490) so the vertical column lines drawn after the totals can
                    ' start there.
                    LiStartPoint = 22
                    LiStartPoint = LiStartPoint + 1
                    LiStart1 = LiStartPoint * 20 + LiPoint - 8
                    e.Graphics.DrawLine(System.Drawing.Pens.Gray, LiLeft, LiStartPoint * 20 + LiPoint - 8, 735, LiStartPoint * 20 + LiPoint - 8)
                    ' The column rectangles are S.No from LiLeft+5 (width 60), Particulars from
                    ' LiLeft+70 (width 450) and Amount from LiLeft+525 (width 125); item rows,
                    ' totals and collection rows reuse these x positions.
                    StructData = "S.No"
                    rectname = New RectangleF(LiLeft + 5, LiStartPoint * 20 + LiPoint, 60, 20)
                    e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, MystringFormat)

                    StructData = "Particulars"
                    rectname = New RectangleF(LiLeft + 5 + 65, LiStartPoint * 20 + LiPoint, 450, 20)
                    e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, MystringFormat)

                    StructData = "Amount"
                    rectname = New RectangleF(LiLeft + 5 + 65 + 455, LiStartPoint * 20 + LiPoint, 125, 20)
                    e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, MystringFormat)
                    LiStartPoint = LiStartPoint + 1
                    e.Graphics.DrawLine(System.Drawing.Pens.Gray, LiLeft, LiStartPoint * 20 + LiPoint + 5, 735, LiStartPoint * 20 + LiPoint + 5)
                    ' The payment text for the footer comes from the first row's flag: Q gives a
                    ' cheque date and number, O an online date and number, and anything else
                    ' leaves it blank.
                    If UCase(Trim(DsTmp("flag") & "")) = "Q" Then
                        StrChqDetails = "Cheque Date : " & Format(DsTmp("ChqDate"), "dd/MMM/yyyy") & ", No : " & Trim(DsTmp("chqNo") & "")
                    ElseIf UCase(Trim(DsTmp("flag") & "")) = "O" Then
                        StrChqDetails = "Online Date : " & Format(DsTmp("ChqDate"), "dd/MMM/yyyy") & ", No : " & Trim(DsTmp("chqNo") & "")
                    Else
                        StrChqDetails = ""
                    End If
                Else
                    ' This header prints label, colon and value at x = 500, 620 and 630, one row
                    ' each, from row 10 beside the customer block. The ChqDetails row is added
                    ' only for flag Q and pushes the later rows down by one.
                    StructData = "Invoice No"
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 500, LiStartPoint * 20 + 50)
                    e.Graphics.DrawString(":", TxtFont12.Font, Brushes.Black, 620, LiStartPoint * 20 + 50)
                    StructData = Val(DsTmp("RecIssNo") & "")
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 630, LiStartPoint * 20 + 50)
                    LiStartPoint = LiStartPoint + 1
                    StructData = "Date"
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 500, LiStartPoint * 20 + 50)
                    e.Graphics.DrawString(":", TxtFont12.Font, Brushes.Black, 620, LiStartPoint * 20 + 50)
                    StructData = Format(DsTmp("RDate"), "dd/MMM/yyyy")
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 630, LiStartPoint * 20 + 50)
                    LiStartPoint = LiStartPoint + 1
                    StructData = "Terms"
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 500, LiStartPoint * 20 + 50)
                    e.Graphics.DrawString(":", TxtFont12.Font, Brushes.Black, 620, LiStartPoint * 20 + 50)
                    StructData = Trim(DsTmp("FlagDetails") & "")
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 630, LiStartPoint * 20 + 50)
                    If UCase(Trim(DsTmp("flag") & "")) = "Q" Then
                        LiStartPoint = LiStartPoint + 1
                        StructData = "ChqDetails"
                        e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 500, LiStartPoint * 20 + 50)
                        e.Graphics.DrawString(":", TxtFont12.Font, Brushes.Black, 620, LiStartPoint * 20 + 50)
                        StructData = Format(DsTmp("ChqDate"), "dd/MMM/yyyy") & " / " & Trim(DsTmp("chqNo") & "")
                        e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 630, LiStartPoint * 20 + 50)
                    End If
                    LiStartPoint = LiStartPoint + 1
                    StructData = "POrderNo"
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 500, LiStartPoint * 20 + 50)
                    e.Graphics.DrawString(":", TxtFont12.Font, Brushes.Black, 620, LiStartPoint * 20 + 50)
                    StructData = Trim(DsTmp("PONo") & "")
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 630, LiStartPoint * 20 + 50)
                    LiStartPoint = LiStartPoint + 1
                    StructData = "TransporterNo"
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 500, LiStartPoint * 20 + 50)
                    e.Graphics.DrawString(":", TxtFont12.Font, Brushes.Black, 620, LiStartPoint * 20 + 50)
                    StructData = Trim(DsTmp("TransporterNo") & "")
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 630, LiStartPoint * 20 + 50)
                    LiStartPoint = LiStartPoint + 1
                    StructData = "TrackNo"
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 500, LiStartPoint * 20 + 50)
                    e.Graphics.DrawString(":", TxtFont12.Font, Brushes.Black, 620, LiStartPoint * 20 + 50)
                    StructData = Trim(DsTmp("TrackNo") & "")
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 630, LiStartPoint * 20 + 50)
                    LiStartPoint = LiStartPoint + 1
                    StructData = "LRNo"
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 500, LiStartPoint * 20 + 50)
                    e.Graphics.DrawString(":", TxtFont12.Font, Brushes.Black, 620, LiStartPoint * 20 + 50)
                    StructData = Trim(DsTmp("LRNo") & "")
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 630, LiStartPoint * 20 + 50)

                    LiStartPoint = LiStartPoint + 1
                    StructData = "DCNo"
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 500, LiStartPoint * 20 + 50)
                    e.Graphics.DrawString(":", TxtFont12.Font, Brushes.Black, 620, LiStartPoint * 20 + 50)
                    StructData = Trim(DsTmp("DCNo") & "")
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 630, LiStartPoint * 20 + 50)

                    LiStartPoint = LiStartPoint + 1
                    e.Graphics.DrawLine(System.Drawing.Pens.Gray, 0, LiStartPoint * 20 + 60, 825, LiStartPoint * 20 + 60)
                    LiStartPoint = LiStartPoint + 1

                    ' The Qty, Unit, Rate, Tax and Amount headings sit above the padded text that
                    ' each item row draws from x = 375.
                    StructData = "Sno"
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 5, LiStartPoint * 20 + 50)
                    StructData = "Particulars"
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 60, LiStartPoint * 20 + 50)
                    StructData = "Qty"
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 390, LiStartPoint * 20 + 50)
                    StructData = "Unit"
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 440, LiStartPoint * 20 + 50)
                    StructData = "Rate"
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 540, LiStartPoint * 20 + 50)
                    StructData = "Tax"
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 610, LiStartPoint * 20 + 50)
                    StructData = "Amount"
                    e.Graphics.DrawString(StructData, TxtFont12.Font, Brushes.Black, 710, LiStartPoint * 20 + 50)
                    LiStartPoint = LiStartPoint + 1
                    e.Graphics.DrawLine(System.Drawing.Pens.Gray, 0, LiStartPoint * 20 + 60, 825, LiStartPoint * 20 + 60)
                End If
            End If
            ' Each item moves down one row, draws in the column rectangles, then moves down two
            ' more. An item therefore takes three rows (60 units), and its 40-tall Particulars
            ' rectangle leaves room for a second wrapped line.
            If UCase(Trim(conset.compcode)) = "LANVALIO45" Then
                LiStartPoint = LiStartPoint + 1
                LiTotNo = LiTotNo + 1
                StructData = LiTotNo
                rectname = New RectangleF(LiLeft + 5, LiStartPoint * 20 + LiPoint, 60, 20)
                e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormats)

                StructData = Trim(DsTmp("Particulars") & "")
                rectname = New RectangleF(LiLeft + 5 + 65, LiStartPoint * 20 + LiPoint, 450, 40)
                e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormats)

                ' Val turns a blank or null amount into 0, so such a row prints 0.00 and adds
                ' nothing to Amt.
                StructData = Format(Val(DsTmp("Amount") & ""), "0.00")
                rectname = New RectangleF(LiLeft + 5 + 65 + 455, LiStartPoint * 20 + LiPoint, 125, 20)
                e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormatsFar)
                LiStartPoint = LiStartPoint + 2
                e.Graphics.DrawLine(System.Drawing.Pens.Gray, LiLeft, LiStartPoint * 20 + LiPoint + 5, 735, LiStartPoint * 20 + LiPoint + 5)
                Amt = Val(Amt) + Val(DsTmp("Amount") & "")
                TotPieces = Val(TotPieces) + Val(DsTmp("pieces") & "")
                ' DiscPer is overwritten on every row, so after the loop it holds the last row's
                ' value; only the non-special layout prints it, in the DISC line.
                DiscPer = Val(DsTmp("DiscPer") & "")
            Else
                LiStartPoint = LiStartPoint + 1
                LiTotNo = LiTotNo + 1
                ' This builds fixed-width text: the serial padded to 5 and the particulars to 40.
                ' From x = 375 come pieces right-aligned in 6, unit in 6, rate in 10, tax in 6 and
                ' amount in 14, each after a space. The character columns line up only when the
                ' font is fixed-pitch.
                StructData = LSet(LiTotNo, 5)
                e.Graphics.DrawString(StructData, TxtFont10.Font, Brushes.Black, 5, LiStartPoint * 20 + 50)
                StructData = LSet(Trim(DsTmp("Particulars") & ""), 40)
                e.Graphics.DrawString(StructData, TxtFont10N.Font, Brushes.Black, 55, LiStartPoint * 20 + 50)

                StructData = " " & RSet(Val(DsTmp("Pieces") & ""), 6)
                StructData = StructData & " " & LSet(Trim(DsTmp("Unit") & ""), 6)
                StructData = StructData & " " & RSet(Format(Val(DsTmp("Rate") & ""), "0.00"), 10)
                ' A zero tax prints only the percent sign: TaxPer 0 gives "     %" and TaxPer 18
                ' gives "   18%".
                StructData = StructData & " " & RSet(IIf(Val(DsTmp("TaxPer") & "") = 0, "", Val(DsTmp("TaxPer") & "")) & "%", 6)
                StructData = StructData & " " & RSet(Format(Val(DsTmp("Amount") & ""), "0.00"), 14)
                Amt = Val(Amt) + Val(DsTmp("Amount") & "")
                TotPieces = Val(TotPieces) + Val(DsTmp("pieces") & "")
                DiscPer = Val(DsTmp("DiscPer") & "")
                e.Graphics.DrawString(StructData, TxtFont10.Font, Brushes.Black, 375, LiStartPoint * 20 + 50)
            End If
            R = R + 1
        Loop
        ' The totals show the sum of item amounts first, then tax, discount and round off from the
        ' Collection table, each only when non-zero.
        If UCase(Trim(conset.compcode)) = "LANVALIO45" Then
            LiStartPoint = LiStartPoint + 1
            StructData = "TOTAL"
            rectname = New RectangleF(LiLeft + 5 + 65 + 300, LiStartPoint * 20 + LiPoint, 150, 40)
            e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormats)

            StructData = Format(Val(Amt), "0.00")
            rectname = New RectangleF(LiLeft + 5 + 65 + 455, LiStartPoint * 20 + LiPoint, 125, 20)
            e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormatsFar)
            LiStartPoint = LiStartPoint + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, LiLeft, LiStartPoint * 20 + LiPoint + 5, 735, LiStartPoint * 20 + LiPoint + 5)

            ' These are Collection sums for the same key. Total adds the other flags positively
            ' when reciss is 'I' and negatively otherwise. Tax (flag T), Discount (LS) and
            ' RoundOff (RO) add positively when reciss is 'R', and flag S rows count in none of
            ' them.
            StructData = "Select sum(case when flag not in('S','T','LS','RO') then (case when reciss='I' then amount else -Amount end) else 0 end) Total," & _
                "sum(case when flag='T' then (case when reciss='R' then amount else -Amount end) else 0 end) Tax," & _
                "sum(case when flag='LS' then (case when reciss='R' then amount else -Amount end) else 0 end) Discount," & _
                "sum(case when flag='RO' then (case when reciss='R' then amount else -Amount end) else 0 end) RoundOff " & _
                "from Collection I Where RecIssNo=" & Val(StrIRecIss) & " and YearControl='" & Trim(StrRefName) & "' and RefNo=" & Val(LiRefNo) & " and RDate='" & DtRDate.ToString("dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
            DsTmp = conset.SKDATA(StructData, TranCon)
            If DsTmp.Read = True Then
                If Not Val(DsTmp("Tax") & "") = 0 Then
                    LiStartPoint = LiStartPoint + 1
                    StructData = "TAX"
                    rectname = New RectangleF(LiLeft + 5 + 65 + 300, LiStartPoint * 20 + LiPoint, 150, 40)
                    e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormats)

                    StructData = Format(Val(DsTmp("Tax") & ""), "0.00")
                    rectname = New RectangleF(LiLeft + 5 + 65 + 455, LiStartPoint * 20 + LiPoint, 125, 20)
                    e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormatsFar)
                End If
                If Not Val(DsTmp("Discount") & "") = 0 Then
                    LiStartPoint = LiStartPoint + 1
                    StructData = "DISCOUNT"
                    rectname = New RectangleF(LiLeft + 5 + 65 + 300, LiStartPoint * 20 + LiPoint, 150, 40)
                    e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormats)

                    StructData = Format(Val(DsTmp("Discount") & ""), "0.00")
                    rectname = New RectangleF(LiLeft + 5 + 65 + 455, LiStartPoint * 20 + LiPoint, 125, 20)
                    e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormatsFar)
                End If
                If Not Val(DsTmp("RoundOff") & "") = 0 Then
                    LiStartPoint = LiStartPoint + 1
                    StructData = "ROUND OFF"
                    rectname = New RectangleF(LiLeft + 5 + 65 + 300, LiStartPoint * 20 + LiPoint, 150, 40)
                    e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormats)

                    StructData = Format(Val(DsTmp("RoundOff") & ""), "0.00")
                    rectname = New RectangleF(LiLeft + 5 + 65 + 455, LiStartPoint * 20 + LiPoint, 125, 20)
                    e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormatsFar)
                End If
                ' A second TOTAL is printed, and Amt is replaced by the collection Total, only
                ' when that Total is non-zero and some adjustment exists. For example, items
                ' summing 1000 with Tax 180 and Total 1180 print 1180 and the words use 1180; with
                ' no adjustments the words use the item sum 1000.
                If Not Val(DsTmp("Total") & "") = 0 And (Not Val(DsTmp("Tax") & "") = 0 Or Not Val(DsTmp("Discount") & "") = 0 Or Not Val(DsTmp("RoundOff") & "") = 0) Then
                    LiStartPoint = LiStartPoint + 1
                    Amt = Val(DsTmp("Total") & "")
                    StructData = "TOTAL"
                    rectname = New RectangleF(LiLeft + 5 + 65 + 300, LiStartPoint * 20 + LiPoint, 150, 40)
                    e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormats)

                    StructData = Format(Val(DsTmp("Total") & ""), "0.00")
                    rectname = New RectangleF(LiLeft + 5 + 65 + 455, LiStartPoint * 20 + LiPoint, 125, 20)
                    e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormatsFar)
                    LiStartPoint = LiStartPoint + 1
                    e.Graphics.DrawLine(System.Drawing.Pens.Gray, LiLeft, LiStartPoint * 20 + LiPoint + 5, 735, LiStartPoint * 20 + LiPoint + 5)
                End If
            End If
            ' The prompt appears while the page is being drawn, so drawing waits for the answer.
            ' No skips straight to the column lines and the amount in words.
            If MsgBox("Collection Details Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "S.Solsatro") = MsgBoxResult.Yes Then
                ' The work table name carries this node's id, so each node clears and rebuilds its
                ' own SKColsPrint table in the transaction database.
                conset.SKCLEAR("SKColsPrint" & Trim(conset.Node_Id), TranCon)
                ' Every branch of the union computes Sno to rank payment kinds within a date: CH
                ' 0, R 1, Q 2, O 3, C 999, CR 1000 and any other flag 998.
                StructData = "select RDate,'' StrCompanyPrefix," & _
                "(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 " & _
                "when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno," & _
                "sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & conset.MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details"

                ' The first branch takes flags outside the listed adjustment and payment kinds. It
                ' makes one total per RecIss, flag and date, described by the Flag table text.
                StructData = StructData & " into " & conset.TRANDB & ".Dbo.SKColsPrint" & Trim(conset.Node_Id) & _
                " from collection C where refno=" & Val(LiRefNo) & " and RecIssNo=" & Val(StrIRecIss) & " and yearcontrol='" & Trim(StrRefName) & "' " & _
                "and isnull(de,'')<>'Y' and rdate='" & DtRDate.ToString("dd/MMM/yyyy") & "' " & _
                " and flag not in('RO','S','T','LS','P','SA','SR','CH','R','O','Q','ADI') " & _
                " group By RecIss,Flag,RDate  "
                StructData = StructData & " Union All "
                ' CH rows are also grouped by SavNo and described as the flag text, a dash and the
                ' SavNo.
                StructData = StructData & " select RDate,'' StrCompanyPrefix," & _
                "(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 " & _
                "when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno," & _
                "sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & conset.MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) + '-' + isnull(SavNo,'')  COLLATE Latin1_General_CI_AI Details "

                StructData = StructData & " from collection C where refno=" & Val(LiRefNo) & " and RecIssNo=" & Val(StrIRecIss) & " and yearcontrol='" & Trim(StrRefName) & "' " & _
                "and isnull(de,'')<>'Y' and rdate='" & DtRDate.ToString("dd/MMM/yyyy") & "' " & _
                " and flag in('CH') " & _
                " group By RecIss,Flag,isnull(SavNo,''),RDate "
                StructData = StructData & " Union All "
                ' ADI rows take their date and description from the earliest OutStanding row for
                ' their BillNo, shown as "ADVANCE ADJUSTED NO : " with the number, " DT : " and a
                ' dd/mm/yyyy date. With no such row the description is just the prefix and the
                ' date is NULL.
                StructData = StructData & " select (select Top 1 RDate from OutStanding where BillNo=isnull(C.BillNo,'') and isnull(de,'')<>'Y' Order by RDate) RDate," & _
                  "'' StrCompanyPrefix," & _
                "(case when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 " & _
                "when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno," & _
                "sum(Amount) Amounts,RecIss,flag Flags,'ADVANCE ADJUSTED NO : ' +  isnull((select Top 1 cast(isnull(RecIssNo,0) as varchar(50)) + ' DT : ' + convert(varchar,RDate,103) from OutStanding where " & _
                "BillNo=isnull(C.BillNo,'') and isnull(de,'')<>'Y' Order by RDate),'') Details from collection C where refno=" & Val(LiRefNo) & " and RecIssNo=" & Val(StrIRecIss) & " and yearcontrol='" & Trim(StrRefName) & "' " & _
                "and isnull(de,'')<>'Y' and rdate='" & DtRDate.ToString("dd/MMM/yyyy") & "' " & _
                " and flag in('ADI') " & _
                " group By RecIss,Flag,isnull(BillNo,''),RDate "
                StructData = StructData & " Union All "
                ' Q rows are grouped per cheque number and remarks and described as "CHEQUE", the
                ' remarks, a dash and the number.
                StructData = StructData & " select RDate,'' StrCompanyPrefix," & _
                "(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 " & _
                "when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno," & _
                "sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CHEQUE' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details "
                StructData = StructData & " from collection C where refno=" & Val(LiRefNo) & " and RecIssNo=" & Val(StrIRecIss) & " and yearcontrol='" & Trim(StrRefName) & "' " & _
                "and isnull(de,'')<>'Y' and rdate='" & DtRDate.ToString("dd/MMM/yyyy") & "' " & _
                " and flag in('Q') " & _
                " group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,''),RDate "
                StructData = StructData & " Union All "
                ' R and O rows use the same grouping; R is labelled "CARD", while O gets no label,
                ' so its text starts with a space.
                StructData = StructData & " select RDate,'' StrCompanyPrefix," & _
                "(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 " & _
                "when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno," & _
                "sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CARD' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details "
                StructData = StructData & " from collection C where refno=" & Val(LiRefNo) & " and RecIssNo=" & Val(StrIRecIss) & " and yearcontrol='" & Trim(StrRefName) & "' " & _
                "and isnull(de,'')<>'Y' and rdate='" & DtRDate.ToString("dd/MMM/yyyy") & "' " & _
                " and flag in('R','O') " & _
                " group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,''),RDate "

                ' The ORDER BY applies to the whole union: date, then the Sno rank, then the
                ' description. The read-back query below sorts the same way.
                StructData = StructData & " Order by RDate,sno,Details "
                ' If the work table cannot be created, the drawing resources are released and the
                ' handler returns at once, so the column lines, amount in words and signature
                ' block are not drawn.
                If conset.SKCREATE(StructData, TranCon) = False Then
                    MsgBox("Create Error Kindly ReTry")
                    DisposeAll(MysPen, myBrush, MyfontName12, MyfontNameN, TxtFont8, TxtFont8B, TxtFont9, TxtFont9B, PrnFont9, PrnFont9B, SingleFont, SingleFontUN, Font10, Font10B, SingleFont12, SingleFont12N, PrnFont14, PrnFont14B, TxtFont14B)
                    Exit Sub
                End If
                StructData = "Select * from SKColsPrint" & Trim(conset.Node_Id) & "  Order by RDate,sno,Details"
                StrTmp = ""
                DsTmp = conset.SKDATA(StructData, TranCon)
                R = 0
                Do While DsTmp.Read = True
                    StructData = Trim(DsTmp("Details") & "")
                    ' RecIss 'R' amounts print negated, and a CASH description becomes "TO PAY";
                    ' other rows print as stored, and CASH becomes "CASH RECEIVED". For example,
                    ' Amounts 500 with RecIss R prints -500.00.
                    If UCase(Trim(DsTmp("RecIss") & "")) = "R" Then
                        If UCase(Trim(DsTmp("Details") & "")) = "CASH" Then
                            StructData = "TO PAY"
                        Else

                        End If
                        StrTmp = Format(Val(Trim(DsTmp("Amounts") & "")) * -1, "0.00")
                    Else
                        If UCase(Trim(DsTmp("Details") & "")) = "CASH" Then
                            StructData = "CASH RECEIVED"
                        End If
                        StrTmp = Format(Val(Trim(DsTmp("Amounts") & "")), "0.00")
                    End If

                    ' Each collection row takes one row and is drawn in the Particulars and Amount
                    ' rectangles of the item table.
                    LiStartPoint = LiStartPoint + 1
                    rectname = New RectangleF(LiLeft + 5 + 65, LiStartPoint * 20 + LiPoint, 450, 40)
                    e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormats)
                    StructData = StrTmp


                    rectname = New RectangleF(LiLeft + 5 + 65 + 455, LiStartPoint * 20 + LiPoint, 125, 20)
                    e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormatsFar)

                    R = R + 1
                Loop

                ' The closing rule is drawn only when at least one collection row was printed.
                If R > 0 Then
                    LiStartPoint = LiStartPoint + 1
                    e.Graphics.DrawLine(System.Drawing.Pens.Gray, LiLeft, LiStartPoint * 20 + LiPoint + 5, 735, LiStartPoint * 20 + LiPoint + 5)
                End If
            Else
            End If
            ' The four vertical column lines run from the top rule at LiStart1 down to the last
            ' row. With LiLeft 80 they fall at x = 80, 143, 603 and 735, and the last one meets
            ' the right end of the horizontal rules.
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, LiLeft, LiStart1, LiLeft, LiStartPoint * 20 + LiPoint + 5)
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, LiLeft + 63, LiStart1, LiLeft + 63, LiStartPoint * 20 + LiPoint + 5)
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, LiLeft + 65 + 458, LiStart1, LiLeft + 65 + 458, LiStartPoint * 20 + LiPoint + 5)
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, LiLeft + 65 + 455 + 135, LiStart1, LiLeft + 65 + 455 + 135, LiStartPoint * 20 + LiPoint + 5)
            LiStartPoint = LiStartPoint + 1
            ' Amt is turned into words by conset.SKPer.NoToWord and wrapped in parentheses, so it
            ' reflects the collection Total when the second TOTAL was printed.
            StructData = "(" & conset.SKPer.NoToWord(Val(Amt)) & ")"

            rectname = New RectangleF(LiLeft + 5, LiStartPoint * 20 + LiPoint, 675, 40)
            e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormats)
            ' The payment details from the first invoice row print two rows below the amount in
            ' words.
            If Not Trim(StrChqDetails) = "" Then
                LiStartPoint = LiStartPoint + 2

                StructData = StrChqDetails


                rectname = New RectangleF(LiLeft + 5, LiStartPoint * 20 + LiPoint, 675, 40)
                e.Graphics.DrawString(StructData, SingleFont, Brushes.Black, rectname, StringFormats)
            End If
        Else

            ' The non-special totals draw a rule, then one line with the total pieces and the sum
            ' of item amounts.
            LiStartPoint = LiStartPoint + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, 0, LiStartPoint * 20 + 60, 825, LiStartPoint * 20 + 60)
            LiStartPoint = LiStartPoint + 1

            ' RSet("Total Qty", 40) right-aligns the label within the particulars width. The
            ' totals text starts at x = 375 like the item rows, and RSet(TotPieces, 7) covers the
            ' same seven characters as the leading space plus the six-wide pieces field. The
            ' 25-character label then spans the unit, rate and tax fields (7 + 11 + 7), which puts
            ' the amount under the item amounts.
            StructData = RSet("Total Qty", 40)
            e.Graphics.DrawString(StructData, TxtFont10.Font, Brushes.Black, 55, LiStartPoint * 20 + 50)
            StructData = RSet(TotPieces, 7)
            StructData = StructData & "            TOTAL  AMOUNT"
            StructData = StructData & " " & RSet(Format(Val(Amt), "0.00"), 14)
            e.Graphics.DrawString(StructData, TxtFont10.Font, Brushes.Black, 375, LiStartPoint * 20 + 50)

            ' Here Total counts only flags Q and C, positive for reciss 'I'; tax, discount and
            ' round off use the same sign rules as the special layout.
            StructData = "Select sum(case when flag in('Q','C') then (case when reciss='I' then amount else -Amount end) else 0 end) Total," & _
                "sum(case when flag='T' then (case when reciss='R' then amount else -Amount end) else 0 end) Tax," & _
                "sum(case when flag='LS' then (case when reciss='R' then amount else -Amount end) else 0 end) Discount," & _
                "sum(case when flag='RO' then (case when reciss='R' then amount else -Amount end) else 0 end) RoundOff " & _
                "from Collection I Where RecIssNo=" & Val(StrIRecIss) & " and YearControl='" & Trim(StrRefName) & "' and RefNo=" & Val(LiRefNo) & " and RDate='" & DtRDate.ToString("dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
            DsTmp = conset.SKDATA(StructData, TranCon)
            If DsTmp.Read = True Then
                ' Each adjustment line has a 33-character prefix (19 spaces plus a 14-character
                ' label area). That matches the 32 characters of the totals line plus its
                ' separating space, so every amount lands in the same 14-wide column.
                If Not Val(DsTmp("Tax") & "") = 0 Then
                    StructData = Val(DsTmp("Tax") & "")
                    LiStartPoint = LiStartPoint + 1
                    StructData = Space(19) & "TAX" & Space(11) & RSet(Format(Val(StructData), "0.00"), 14)
                    e.Graphics.DrawString(StructData, TxtFont10.Font, Brushes.Black, 375, LiStartPoint * 20 + 50)
                End If
                If Not Val(DsTmp("Discount") & "") = 0 Then
                    StructData = Val(DsTmp("Discount") & "")
                    LiStartPoint = LiStartPoint + 1
                    ' DISC shows the last item row's DiscPer as "n%" padded to 9, or blanks when
                    ' it is zero; DiscPer 5 gives "DISC 5%" followed by seven spaces.
                    StructData = Space(19) & "DISC " & LSet(IIf(Val(DiscPer) = 0, Space(5), Val(DiscPer) & "%"), 9) & RSet(Format(Val(StructData), "0.00"), 14)
                    e.Graphics.DrawString(StructData, TxtFont10.Font, Brushes.Black, 375, LiStartPoint * 20 + 50)
                End If
                If Not Val(DsTmp("RoundOff") & "") = 0 Then
                    StructData = Val(DsTmp("RoundOff") & "")
                    LiStartPoint = LiStartPoint + 1
                    StructData = Space(19) & "ROUND OFF     " & RSet(Format(Val(StructData), "0.00"), 14)
                    e.Graphics.DrawString(StructData, TxtFont10.Font, Brushes.Black, 375, LiStartPoint * 20 + 50)
                End If
                ' NETT prints the collection Total whenever it is non-zero, even when no
                ' adjustment line was printed.
                If Not Val(DsTmp("Total") & "") = 0 Then
                    StructData = Val(DsTmp("Total") & "")
                    LiStartPoint = LiStartPoint + 1
                    StructData = Space(19) & "NETT          " & RSet(Format(Val(StructData), "0.00"), 14)
                    e.Graphics.DrawString(StructData, TxtFont10.Font, Brushes.Black, 375, LiStartPoint * 20 + 50)
                End If
                LiStartPoint = LiStartPoint + 1
                e.Graphics.DrawLine(System.Drawing.Pens.Gray, 0, LiStartPoint * 20 + 60, 825, LiStartPoint * 20 + 60)
            End If

        End If


        ' Raises the counter to at least row 42 before the signature block. After the +1, a
        ' counter of 30 becomes 42 (y = 42*20+38 = 878), while 45 stays 45, so short invoices
        ' still sign at the same height.
        If UCase(Trim(conset.compcode)) = "LANVALIO45" Then
            LiStartPoint = LiStartPoint + 1
            IntTotNo = LiStartPoint
            Do While IntTotNo <= 41
                LiStartPoint = LiStartPoint + 1
                IntTotNo = IntTotNo + 1
            Loop
            ' "For" is right-aligned in a 390-wide rectangle and the company name in a 625-wide
            ' one on the same row, so they read as one line ending at x = LiLeft+630. The
            ' signature title is four rows lower.
            StructData = "For"
            rectname = New RectangleF(LiLeft + 5, LiStartPoint * 20 + LiPoint, 390, 40)
            e.Graphics.DrawString(StructData, SingleFont12, Brushes.Black, rectname, StringFormatsFar)
            StructData = "LANVALIO SOFTWARE SERVICES"
            rectname = New RectangleF(LiLeft + 5, LiStartPoint * 20 + LiPoint, 625, 40)
            e.Graphics.DrawString(StructData, SingleFont12N, Brushes.Black, rectname, StringFormatsFar)
            LiStartPoint = LiStartPoint + 4
            StructData = "PROPRIETOR"
            rectname = New RectangleF(LiLeft + 5, LiStartPoint * 20 + LiPoint, 625, 40)
            e.Graphics.DrawString(StructData, SingleFont12, Brushes.Black, rectname, StringFormatsFar)
        Else
            ' This layout raises the counter to at least row 46 (y = 46*20+50 = 970) and draws the
            ' signature lines at x = 600, four rows apart.
            LiStartPoint = LiStartPoint + 1
            LiTotNo = LiStartPoint
            Do While LiTotNo <= 45
                LiStartPoint = LiStartPoint + 1
                LiTotNo = LiTotNo + 1
            Loop
            StructData = "For LANVALIO SOFTWARE SERVICES"
            e.Graphics.DrawString(StructData, TxtFont10.Font, Brushes.Black, 600, LiStartPoint * 20 + 50)
            LiStartPoint = LiStartPoint + 4
            StructData = "Authorised Signature"
            e.Graphics.DrawString(StructData, TxtFont10.Font, Brushes.Black, 600, LiStartPoint * 20 + 50)
        End If
        ' Releases the drawing resources created above. The handler never sets e.HasMorePages, so
        ' printing ends after this one page, and rows past the page bottom are not printed.
        DisposeAll(MysPen, myBrush, MyfontName12, MyfontNameN, TxtFont8, TxtFont8B, TxtFont9, TxtFont9B, PrnFont9, PrnFont9B, SingleFont, SingleFontUN, Font10, Font10B, SingleFont12, SingleFont12N, PrnFont14, PrnFont14B, TxtFont14B)
        SKPrint.Dispose()

    End Sub
End Class
