' Draws one page of a tax invoice each time the print document raises its PrintPage event, and
' runs again for every page while it sets HasMorePages. The voucher keys come from a text file in
' conset.SKCurDir. The header and bill-to details come from SQL queries, the item rows from the
' MsfPrint grid starting at PrnLine, and the footer figures from running totals plus collection
' queries. Pagination depends on state held outside the method: PrnLine marks the next grid row,
' and PresentLine and PrintedLine let later pages skip footer lines already printed. Every page
' redraws the border, letterhead, invoice details and bill-to block before it continues.
Imports System.Drawing.Printing

Partial Public Class FrmGasInvoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All layout is absolute: a line index J is turned into a y position as CLI + J * extra, which
    ''' is 10 + 20 * J, and x positions are offsets from voyy + 10 + 5, which is 10. Any early Exit
    ''' Sub still runs the Finally block, so the fonts and the pen are released on every path.
    ''' </summary>
    Private Sub SKPrint_PrintPage(sender As Object, e As PrintPageEventArgs) Handles SKPrint.PrintPage
        PrintUnits(e.Graphics)

        Dim portrait As Boolean
        Dim ary As String() = New String(5) {}
        Dim ItemFont9B As New Font("Lucida Console", 10, FontStyle.Regular)
        Dim blackPen As New Pen(Color.Black, 1)
        ' Margins are zeroed before drawing so the fixed coordinates below line up with the page's
        ' top-left corner on later pages.
        SKPrint.DefaultPageSettings.Margins.Top = 0
        SKPrint.DefaultPageSettings.Margins.Left = 0
        Dim voyx As Integer = 9
        Dim stlineY As Integer, SubTotAmount As Double
        Dim J As Integer
        Dim PCode, Refno, FileNo, VehNo, Place, DateIn, DateOut As String
        Dim fpath, FpathR, FpathB, foldername As String
        Dim SalRefNo, SalRecIssNo, TranTotAmount, SalTotAmount, GrandTotAmount As Double
        Dim vDate, VoucherDate As Date
        Dim VoucherYearControl As String
        Dim VoyXpo As Integer = 9

        Dim FNWord As New StringFormat
        FNWord.Alignment = StringAlignment.Near

        Dim FFWord As New StringFormat
        FFWord.Alignment = StringAlignment.Far

        Dim CFWord As New StringFormat
        CFWord.Alignment = StringAlignment.Center

        Dim recCus As New System.Drawing.RectangleF(80, 0, 150, 15)
        Dim stlineX, endlineY, endlineX, stlineYY, curY As Integer
        stlineX = 1120
        endlineY = 786
        ' Page border with voyx = VoyXpo = 9, stlineX = 1120 and endlineY = 786: the left edge is
        ' (9,9)-(9,1120), the right edge is (786,9)-(786,1120), the bottom is (9,1120)-(786,1120)
        ' and the top is (9,9)-(786,9).
        e.Graphics.DrawLine(blackPen, voyx, VoyXpo, VoyXpo, stlineX)
        e.Graphics.DrawLine(blackPen, endlineY, VoyXpo, endlineY, stlineX)
        e.Graphics.DrawLine(blackPen, VoyXpo, stlineX, endlineY, stlineX)
        e.Graphics.DrawLine(blackPen, voyx, VoyXpo, endlineY, VoyXpo)


        SalTotAmount = 0
        TranTotAmount = 0
        GrandTotAmount = 0
        SubTotAmount = 0

        ' The file is read line by line, and only its first five lines are used, by position:
        ' reference number, receipt/issue number, a code, year control and voucher date. Any
        ' further lines are read and ignored. If the file has fewer lines, the later fields keep
        ' their defaults.
        FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        J = 0
        VoucherYearControl = ""
        Do While Not EOF(1)
            J = J + 1
            conset.ap = LineInput(1)
            If J = 1 Then
                ' Each value is the text after the first colon, so "RefNo:125" yields "125". When
                ' there is no colon, InStr returns 0 and Mid$ starts at 1, so the whole line is
                ' used. Assigning to the Double fields needs text that VB can convert to a number.
                SalRefNo = Mid$(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf J = 2 Then
                SalRecIssNo = Mid$(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf J = 3 Then
                PCode = Mid$(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf J = 4 Then
                VoucherYearControl = Mid$(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf J = 5 Then
                ' The text converts implicitly to a Date, and vDate then holds that date after a
                ' round trip through the dd/MMM/yyyy text form. vDate filters every query below
                ' and is printed as the invoice date and the date of supply.
                VoucherDate = Mid$(conset.ap, InStr(1, conset.ap, ":") + 1)
                vDate = VoucherDate.ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)


        Dim Font12bold As New Font("Arial", 8, FontStyle.Regular)
        Dim Font10bold As New Font("Arial", 6, FontStyle.Bold)
        Dim Font10 As New Font("Arial", 10, FontStyle.Regular)
        Dim Font14B As New Font("Arial", 12, FontStyle.Bold)
        Dim fontBold As New Font("Arial", 10, FontStyle.Bold)
        Dim Fontbold10 As New Font("Arial", 8, FontStyle.Bold)
        Dim fontbold14 As New Font("Arial", 14, FontStyle.Bold)
        Dim font10Down As New Font("Arial", 10, FontStyle.Regular)

        Dim FontTitle As New Font("Times New Roman", 22, FontStyle.Bold)
        ' The Lucida Console font created above is replaced with Arial 10 for the header labels.
        ' ItemFont9B is reassigned again before the item rows.
        ItemFont9B.Dispose()
        ItemFont9B = New Font("Arial", 10, FontStyle.Regular)
        Dim recDes As RectangleF
        ' Everything from here on sits inside Try so that the Finally block disposes the fonts and
        ' the pen, including on each early page-break exit.
        Try

        Dim voy As Integer = -100
        Dim voyy As Integer = 75
        Dim voyyTax As Integer = 0
        ' portrait is never assigned in this method, so it keeps the Boolean default of False, and
        ' both this line and the later DefaultPageSettings assignments request non-landscape
        ' output.
        e.PageSettings.Landscape = portrait
        Dim ShowProduct, WordStrin1, ChQDueDate As String

        Dim ReadInvOutstand As SqlClient.SqlDataReader
        Dim CLI As Integer = 10
        Dim extra As Integer = 20
        ' These fixed offsets drive the layout: voyy = -5 shifts x, voy = 10 shifts y for rules
        ' and images, CLI = 10 is the top margin for text, and extra = 20 is the line height.
        voyy = -5
        voy = 10
        SKPrint.DefaultPageSettings.Landscape = portrait
        ChQDueDate = ""
        WordStrin1 = ""
        ' Looks up the matching Outstanding record by reference number, receipt/issue number, year
        ' control and date, skipping rows flagged 'Y' in de. Single quotes in the year control are
        ' doubled so they stay inside the SQL literal.
        ReadInvOutstand = SKDATA("Select *  from " & TRANDB & ".Dbo.OutStanding S with (nolock) where refno=" & Val(SalRefNo) & " and RecIssNo=" & Val(SalRecIssNo) & " and yearcontrol='" & Trim(VoucherYearControl).Replace("'", "''") & "' and isnull(s.de,'')<>'Y' and rdate='" & vDate.ToString("dd/MMM/yyyy") & "' ", MainCon)
        ' Only the first matching record is read. With no match, ChQDueDate stays empty.
        If ReadInvOutstand.Read = True Then
            ChQDueDate = Format(ReadInvOutstand!DueDate, "dd/MMM/yyyy")
        End If
        ReadInvOutstand.Close()

        J = 0
        Dim linepen As New Pen(Color.Black, 2)
        Dim rec As New Rectangle(30, 38, 120, 70)

        LoadPicture(PhotoLogo, conset.SKCurDir & "\Logo.jpg")
        ' The logo is drawn at x = 45, y = 30 (J = 0) and scaled to 120 x 70 whatever its size in
        ' the file.
        e.Graphics.DrawImage(PhotoLogo.Image, voyy + 50, J * extra + voy + 20, 120, 70)

        ShowProduct = "NORTHSTAR FUELS"
        recDes = New RectangleF(voyy + 10, J * extra + CLI + 0, 789, 30)
        ' The title and PrnHead share the same top line (J = 0). The title is centred across the
        ' 789-wide band and PrnHead is right-aligned in a 780-wide band, so they sit on one
        ' baseline at different edges.
        e.Graphics.DrawString(ShowProduct, FontTitle, Brushes.Black, recDes, CFWord)

        ShowProduct = Trim(PrnHead)
        recDes = New RectangleF(voyy + 10, J * extra + CLI + 0, 780, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, FFWord)

        J = J + 2

        ShowProduct = "12/4-A, MAIN BAZAAR STREET, "
        recDes = New RectangleF(voyy + 10, J * extra + CLI + 0, 789, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, CFWord)


        J = J + 1
        ShowProduct = "NORTH TOWN, SAMPLE CITY - 600 000."
        recDes = New RectangleF(voyy + 10, J * extra + CLI + 0, 789, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, CFWord)

        J = J + 1
        ShowProduct = "Phone : 0000-0000000, 0000000000, Email : info@northstarfuels.example"
        recDes = New RectangleF(voyy + 10, J * extra + CLI + 0, 789, 20)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, CFWord)

        J = J + 1
        ShowProduct = "GST No : 33XXXXX0000X0ZX  DL.No : TN00000000"
        recDes = New RectangleF(voyy + 10, J * extra + CLI + 0, 789, 15)
        e.Graphics.DrawString(ShowProduct, fontBold, Brushes.Black, recDes, CFWord)

        J = J + 1
        ShowProduct = "UDAYAM Reg. TN-00-0000000"
        recDes = New RectangleF(voyy + 10, J * extra + CLI + 0, 789, 15)
        e.Graphics.DrawString(ShowProduct, fontBold, Brushes.Black, recDes, CFWord)

        J = J + 1
        ' A horizontal rule sits at J * extra + voy + 17, which is 17 below the text top of line
        ' J. For example, J = 7 gives y = 167, just under the 15-high text box at y = 150.
        e.Graphics.DrawLine(blackPen, voyy + 14, J * extra + voy + 17, 789, J * extra + voy + 17)

        J = J + 1
        ShowProduct = "TAX INVOICE"
        recDes = New RectangleF(voyy + 10, J * extra + CLI + 0, 789, 15)
        e.Graphics.DrawString(ShowProduct, fontBold, Brushes.Black, recDes, CFWord)
        e.Graphics.DrawLine(blackPen, voyy + 14, J * extra + voy + 17, 789, J * extra + voy + 17)

        ' stlineY records where the two-column details block starts (y = 177 when J = 8), so the
        ' vertical divider drawn after the Place of Supply row can span from here.
        stlineY = J * extra + CLI + 0 + 17

        J = J + 1
        ShowProduct = "Invoice No"
        ' The details block uses two label columns: a left one at x = 15 with its colon at 105 and
        ' value at 115, and a right one at x = 415 with its colon at 540 and value at 550.
        recDes = New RectangleF(voyy + +10 + 5, CLI + 0 + (J * extra), 90, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = ":"
        recDes = New RectangleF(voyy + 10 + 5 + 90, CLI + 0 + (J * extra), 10, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ' The invoice number printed is the numeric value of the receipt/issue number read from
        ' the file, not the reference number.
        ShowProduct = Val(SalRecIssNo)
        recDes = New RectangleF(voyy + 10 + 5 + 90 + 10, CLI + 0 + (J * extra), 100, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = "Transport Mode"
        recDes = New RectangleF(voyy + 10 + 5 + 400, CLI + 0 + (J * extra), 125, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = ":"
        recDes = New RectangleF(voyy + 10 + 5 + 400 + 125, CLI + 0 + (J * extra), 10, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = ""
        recDes = New RectangleF(voyy + 10 + 5 + 400 + 125 + 10, CLI + 0 + (J * extra), 250, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        J = J + 1
        ShowProduct = "Invoice Date"
        recDes = New RectangleF(voyy + +10 + 5, CLI + 0 + (J * extra), 90, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = ":"
        recDes = New RectangleF(voyy + 10 + 5 + 90, CLI + 0 + (J * extra), 10, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = Format(vDate, "dd/MMM/yyyy")
        recDes = New RectangleF(voyy + 10 + 5 + 90 + 10, CLI + 0 + (J * extra), 100, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = "Vehicle Number"
        recDes = New RectangleF(voyy + 10 + 5 + 400, CLI + 0 + (J * extra), 125, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = ":"
        recDes = New RectangleF(voyy + 10 + 5 + 400 + 125, CLI + 0 + (J * extra), 10, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = ""
        recDes = New RectangleF(voyy + 10 + 5 + 400 + 125 + 10, CLI + 0 + (J * extra), 250, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        J = J + 1
        ShowProduct = "Opening"
        recDes = New RectangleF(voyy + +10 + 5, CLI + 0 + (J * extra), 125, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = ":"
        recDes = New RectangleF(voyy + 10 + 5 + 90, CLI + 0 + (J * extra), 10, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = "Date of Supply"
        recDes = New RectangleF(voyy + 10 + 5 + 400, CLI + 0 + (J * extra), 125, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = ":"
        recDes = New RectangleF(voyy + 10 + 5 + 400 + 125, CLI + 0 + (J * extra), 10, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = Format(vDate, "dd/MMM/yyyy")
        recDes = New RectangleF(voyy + 10 + 5 + 400 + 125 + 10, CLI + 0 + (J * extra), 250, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        J = J + 1
        ShowProduct = "State"
        recDes = New RectangleF(voyy + +10 + 5, CLI + 0 + (J * extra), 90, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = ":"
        recDes = New RectangleF(voyy + 10 + 5 + 90, CLI + 0 + (J * extra), 10, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = "TAMILNADU"
        recDes = New RectangleF(voyy + 10 + 5 + 90 + 10, CLI + 0 + (J * extra), 100, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = "Code :"
        ' Unlike the boxed strings, these two are drawn at a point (x = 255 and x = 305) with no
        ' StringFormat, so the text is not clipped to a box.
        e.Graphics.DrawString(ShowProduct, fontBold, Brushes.Black, voyy + 10 + 250, CLI + 0 + (J * extra))
        ShowProduct = "33"
        e.Graphics.DrawString(ShowProduct, fontBold, Brushes.Black, voyy + 10 + 300, CLI + 0 + (J * extra))

        ShowProduct = "Place of Supply"
        recDes = New RectangleF(voyy + 10 + 5 + 400, CLI + 0 + (J * extra), 125, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = ":"
        recDes = New RectangleF(voyy + 10 + 5 + 400 + 125, CLI + 0 + (J * extra), 10, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = Trim(city)
        recDes = New RectangleF(voyy + 10 + 5 + 400 + 125 + 10, CLI + 0 + (J * extra), 250, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)
        e.Graphics.DrawLine(blackPen, voyy + 14, J * extra + voy + 17, 789, J * extra + voy + 17)

        ' Vertical divider at x = 410 between the left and right detail columns, running from
        ' stlineY down to the rule just drawn under the Place of Supply row.
        e.Graphics.DrawLine(blackPen, voyy + 10 + 5 + 395, stlineY, voyy + 10 + 5 + 395, J * extra + voy + 17)

        J = J + 1
        ShowProduct = "Bill to Party"
        recDes = New RectangleF(voyy + +10 + 5, CLI + 0 + (J * extra), 789, 15)
        e.Graphics.DrawString(ShowProduct, fontBold, Brushes.Black, recDes, CFWord)

        e.Graphics.DrawLine(blackPen, voyy + 14, J * extra + voy + 17, 789, J * extra + voy + 17)

        ''Sales From Party
        ReadInvOutstand = SKDATA("Select top 1 C.Salutation,c.cuscode,C.NameT,c.cusname,c.doorno,c.add1,c.add2,c.add3,c.area,c.city,c.pincode,c.cell,c.phone,c.WholeSaleRate,C.TinNo,C.CstNo,C.GstNos,C.PanNo,C.State from customer C  with (nolock) where cuscode =(select top 1 cuscode from " & TRANDB & ".Dbo." & SalesTable & " S with (nolock) where refno=" & Val(SalRefNo) & " and RecIssNo=" & Val(SalRecIssNo) & " and yearcontrol='" & Trim(VoucherYearControl).Replace("'", "''") & "' and isnull(s.de,'')<>'Y' and rdate='" & vDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
        ' The customer query takes the customer code from the first matching sales row and then
        ' the first customer with that code. If nothing matches, the whole bill-to block is
        ' skipped and J does not advance for it.
        If ReadInvOutstand.Read = True Then
            J = J + 1
            ShowProduct = "Name"
            recDes = New RectangleF(voyy + +10 + 5, CLI + 0 + (J * extra), 75, 15)
            e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

            ShowProduct = ":"
            recDes = New RectangleF(voyy + 10 + 5 + 75, CLI + 0 + (J * extra), 10, 15)
            e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

            ' The name prints NameT when it is present and otherwise falls back to cusname.
            ' CusName always receives cusname so that other code can use it.
            ShowProduct = ReadInvOutstand!nameT & ""
            If Trim(ShowProduct) = "" Then
                ShowProduct = ReadInvOutstand!cusname & ""
            End If
            CusName = ReadInvOutstand!cusname & ""

            ' A non-empty salutation is joined to the name with a dot and no space, so "M/s" and
            ' "X" print as "M/s.X".
            ShowProduct = IIf(Trim(ReadInvOutstand!Salutation & "") = "", "", Trim(ReadInvOutstand!Salutation & "") & ".") & ShowProduct
            recDes = New RectangleF(voyy + 10 + 5 + 85, CLI + 0 + (J * extra), 700, 15)
            e.Graphics.DrawString(ShowProduct, fontBold, Brushes.Black, recDes, fnword)

            J = J + 1
            ShowProduct = "Address"
            recDes = New RectangleF(voyy + +10 + 5, CLI + 0 + (J * extra), 75, 15)
            e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

            ShowProduct = ":"
            recDes = New RectangleF(voyy + 10 + 5 + 75, CLI + 0 + (J * extra), 10, 15)
            e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

            ' Door number, Add1 and Add2 are joined with commas, and the comma after an empty part
            ' is left out. Door "12", empty Add1 and Add2 "Road" print as "12,Road".
            ShowProduct = Trim(ReadInvOutstand!DoorNo & "") & IIf(Trim(ReadInvOutstand!DoorNo & "") = "", "", ",") & Trim(ReadInvOutstand!Add1 & "") & IIf(Trim(ReadInvOutstand!Add1 & "") = "", "", ",") & Trim(ReadInvOutstand!Add2 & "")
            recDes = New RectangleF(voyy + 10 + 5 + 85, CLI + 0 + (J * extra), 700, 15)
            e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

            J = J + 1
            ShowProduct = ":"
            recDes = New RectangleF(voyy + 10 + 5 + 75, CLI + 0 + (J * extra), 10, 15)
            e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

            ' The second address line reads City, then "-PinCode" only when a pin code is present,
            ' then " Phone : " and the phone, and then ", cell" only when a cell number is
            ' present. The outer Trim removes the leading space when City and the pin code are
            ' both empty.
            ShowProduct = Trim(Trim(ReadInvOutstand!City & "") & IIf(Trim(ReadInvOutstand!PinCode & "") = "", "", "-" & Trim(ReadInvOutstand!PinCode & "")) & " Phone : " & ReadInvOutstand!phone & IIf(Trim(ReadInvOutstand!Cell & "") = "", "", ", " & ReadInvOutstand!cell & ""))
            recDes = New RectangleF(voyy + 10 + 5 + 85, CLI + 0 + (J * extra), 704, 15)
            e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)
            J = J + 1
            ShowProduct = "GST No"
            recDes = New RectangleF(voyy + +10 + 5, CLI + 0 + (J * extra), 75, 15)
            e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

            ShowProduct = ":"
            recDes = New RectangleF(voyy + 10 + 5 + 75, CLI + 0 + (J * extra), 10, 15)
            e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

            ShowProduct = Trim(ReadInvOutstand!GstNos & "")
            recDes = New RectangleF(voyy + 10 + 5 + 85, CLI + 0 + (J * extra), 704, 15)
            e.Graphics.DrawString(ShowProduct, fontBold, Brushes.Black, recDes, fnword)

            J = J + 1
            ShowProduct = "State"
            recDes = New RectangleF(voyy + +10 + 5, CLI + 0 + (J * extra), 75, 15)
            e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

            ShowProduct = ":"
            recDes = New RectangleF(voyy + 10 + 5 + 75, CLI + 0 + (J * extra), 10, 15)
            e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

            ShowProduct = Trim(ReadInvOutstand!State & "")
            recDes = New RectangleF(voyy + 10 + 5 + 85, CLI + 0 + (J * extra), 510, 15)
            e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)
            ShowProduct = "Code :"
            e.Graphics.DrawString(ShowProduct, fontBold, Brushes.Black, voyy + 10 + 600, CLI + 0 + (J * extra))
            ShowProduct = "33"
            e.Graphics.DrawString(ShowProduct, fontBold, Brushes.Black, voyy + 10 + 650, CLI + 0 + (J * extra))
        End If
        ReadInvOutstand.Close()
        J = J + 1
        e.Graphics.DrawLine(blackPen, voyy + 14, J * extra + voy + 10, 789, J * extra + voy + 10)

        ' stlineY moves to the top of the item table. Later it is reset at each footer section so
        ' the right-hand divider starts from there.
        stlineY = J * extra + voy + 17
        ''''sales description

        J = J + 1
        ShowProduct = "SNo"
        ' Column grid for the item table, as x position and width: SNo 10/30, DC.No 40/50, Dc.Date
        ' 90/70, description 160/135, HSN 300/80, UOM 380/40, quantity 400–460, rate 460/60,
        ' amount 520/80, tax 600/100 and total 700/90. The data cells below reuse the same x
        ' positions.
        recDes = New RectangleF(voyy + 10 + 5, CLI + 0 + (J * extra), 30, 15)
        e.Graphics.DrawString(ShowProduct, Fontbold10, Brushes.Black, recDes, FNWord)

        ShowProduct = "DC.No"
        recDes = New RectangleF(voyy + 10 + 5 + 30, CLI + 0 + (J * extra), 50, 15)
        e.Graphics.DrawString(ShowProduct, Fontbold10, Brushes.Black, recDes, FNWord)

        ShowProduct = "Dc.Date"
        recDes = New RectangleF(voyy + 10 + 5 + 80, CLI + 0 + (J * extra), 70, 15)
        e.Graphics.DrawString(ShowProduct, Fontbold10, Brushes.Black, recDes, FNWord)

        ShowProduct = "Product Description"
        recDes = New RectangleF(voyy + 10 + 5 + 150, CLI + 0 + (J * extra), 135, 15)
        e.Graphics.DrawString(ShowProduct, Fontbold10, Brushes.Black, recDes, CFWord)

        ShowProduct = "HSN CODE"
        recDes = New RectangleF(voyy + 10 + 5 + 285, CLI + 0 + (J * extra), 80, 15)
        e.Graphics.DrawString(ShowProduct, Fontbold10, Brushes.Black, recDes, CFWord)

        ShowProduct = "UOM"
        recDes = New RectangleF(voyy + 10 + 5 + 365, CLI + 0 + (J * extra), 40, 15)
        e.Graphics.DrawString(ShowProduct, Fontbold10, Brushes.Black, recDes, FNWord)

        ShowProduct = "Nos/Kgs/"
        ' The quantity heading is split over two text lines, 5 above and 10 below the row, so it
        ' fits the narrow column.
        recDes = New RectangleF(voyy + 10 + 5 + 385 + 5, CLI + 0 + (J * extra) - 5, 60, 15)
        e.Graphics.DrawString(ShowProduct, Fontbold10, Brushes.Black, recDes, CFWord)

        ShowProduct = "Cu.M/Ltr"
        recDes = New RectangleF(voyy + 10 + 5 + 385 + 5, CLI + 0 + (J * extra) + 10, 60, 15)
        e.Graphics.DrawString(ShowProduct, Fontbold10, Brushes.Black, recDes, CFWord)

        ShowProduct = "Rate "
        recDes = New RectangleF(voyy + 10 + 5 + 445, CLI + 0 + (J * extra), 60, 15)
        e.Graphics.DrawString(ShowProduct, Fontbold10, Brushes.Black, recDes, FFWord)

        ShowProduct = "Amount"
        recDes = New RectangleF(voyy + 10 + 5 + 505, CLI + 0 + (J * extra), 80, 15)
        e.Graphics.DrawString(ShowProduct, Fontbold10, Brushes.Black, recDes, FFWord)

        ' When IGST is True a single 100-wide IGST column is shown. Otherwise it is split into two
        ' 50-wide CGST and SGST columns at 600 and 650. The same flag picks the per-row tax cells
        ' and the tax lines in the footer.
        If IGST = True Then
            ShowProduct = "IGST"
            recDes = New RectangleF(voyy + 10 + 5 + 585, CLI + 0 + (J * extra), 100, 15)
            e.Graphics.DrawString(ShowProduct, Fontbold10, Brushes.Black, recDes, FFWord)
        Else
            ShowProduct = "CGST"
            recDes = New RectangleF(voyy + 10 + 5 + 585, CLI + 0 + (J * extra), 50, 15)
            e.Graphics.DrawString(ShowProduct, Fontbold10, Brushes.Black, recDes, FFWord)
            ShowProduct = "SGST"
            recDes = New RectangleF(voyy + 10 + 5 + 635, CLI + 0 + (J * extra), 50, 15)
            e.Graphics.DrawString(ShowProduct, Fontbold10, Brushes.Black, recDes, FFWord)
        End If

        ShowProduct = "Total  "
        recDes = New RectangleF(voyy + 10 + 5 + 685, CLI + 0 + (J * extra), 90, 15)
        e.Graphics.DrawString(ShowProduct, Fontbold10, Brushes.Black, recDes, FFWord)
        J = J + 1
        e.Graphics.DrawLine(blackPen, voyy + 14, J * extra + voy + 10, 789, J * extra + voy + 10)
        Dim LinetoPrint As Integer = 0
        ' The font is switched here for the rest of the page, and the Finally block disposes this
        ' last instance.
        ItemFont9B = New Font("Lucida Console", 9, FontStyle.Regular)
        With MsfPrint
            ' The loop starts at PrnLine and advances PrnLine for each row drawn, so a page that
            ' breaks mid-table leaves PrnLine on the next undrawn row, and the next PrintPage call
            ' resumes there. The header above is redrawn on every page.
            For K = PrnLine To .Rows.Count - 1
                PrnLine += 1
                LinetoPrint = LinetoPrint + 1
                J = J + 1
                ' The row layout read by this loop: index 0 is the serial number, 1 and 2 are the
                ' DC number and date, 3 description, 4 HSN, 5 UOM, 6 quantity, 7 rate, 8 amount, 9
                ' tax rate, 10 tax amount, 11 total and 12 remarks.
                ShowProduct = Trim(.Item(K, 0) & "")
                recDes = New RectangleF(voyy + 10 + 5, CLI + 0 + (J * extra), 30, 15)
                e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, FNWord)
                ShowProduct = Trim(.Item(K, 1) & "")
                recDes = New RectangleF(voyy + 10 + 5 + 30, CLI + 0 + (J * extra), 50, 15)
                e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, FNWord)
                ShowProduct = Trim(.Item(K, 2) & "")
                recDes = New RectangleF(voyy + 10 + 5 + 80, CLI + 0 + (J * extra), 70, 15)
                e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, FNWord)

                ' A row whose serial number is a positive number is an item line with all its
                ' columns. Any other row is treated as a text line, and only its description is
                ' printed across the wide 625 box from x = 160.
                If Val(Trim(.Item(K, 0) & "")) > 0 Then

                    ' Remarks is filled only once, from the first item row that has remarks, and
                    ' only while it is still empty. It is printed after the last row.
                    If Trim(Remarks) = "" Then
                        Remarks = Trim(.Item(K, 12) & "")
                    End If
                    ShowProduct = Trim(.Item(K, 3) & "")
                    recDes = New RectangleF(voyy + 10 + 5 + 150, CLI + 0 + (J * extra), 135, 15)
                    e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, FNWord)

                    ShowProduct = Trim(.Item(K, 4) & "")
                    recDes = New RectangleF(voyy + 10 + 5 + 285, CLI + 0 + (J * extra), 80, 15)
                    e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, fnword)

                    ShowProduct = Trim(.Item(K, 5) & "")
                    recDes = New RectangleF(voyy + 10 + 5 + 365, CLI + 0 + (J * extra), 40, 15)
                    e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, FNWord)

                    ShowProduct = Trim(.Item(K, 6) & "")
                    recDes = New RectangleF(voyy + 10 + 5 + 405, CLI + 0 + (J * extra), 40, 15)
                    e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, FFWord)

                    ShowProduct = Trim(.Item(K, 7) & "")
                    recDes = New RectangleF(voyy + 10 + 5 + 445, CLI + 0 + (J * extra), 60, 15)
                    e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, FFWord)

                    ShowProduct = Trim(.Item(K, 8) & "")
                    recDes = New RectangleF(voyy + 10 + 5 + 505, CLI + 0 + (J * extra), 80, 15)
                    e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, FFWord)

                    If IGST = True Then
                        ShowProduct = Val(Trim(.Item(K, 9) & "")) & " %"
                        recDes = New RectangleF(voyy + 10 + 5 + 585, CLI + 0 + (J * extra), 100, 15)
                        e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, FFWord)
                    Else
                        ' For the split case each half gets half the rate, so a rate of 18 prints
                        ' "9 %" under both CGST and SGST.
                        ShowProduct = Val(Trim(.Item(K, 9) & "")) / 2 & " %"
                        recDes = New RectangleF(voyy + 10 + 5 + 585, CLI + 0 + (J * extra), 50, 15)
                        e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, FFWord)
                        ShowProduct = Val(Trim(.Item(K, 9) & "")) / 2 & " %"
                        recDes = New RectangleF(voyy + 10 + 5 + 635, CLI + 0 + (J * extra), 50, 15)
                        e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, FFWord)
                    End If
                    ShowProduct = Trim(.Item(K, 11) & "")
                    recDes = New RectangleF(voyy + 10 + 5 + 685, CLI + 0 + (J * extra), 90, 15)
                    e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, FFWord)
                Else
                    ShowProduct = Trim(.Item(K, 3) & "")
                    recDes = New RectangleF(voyy + 10 + 5 + 150, CLI + 0 + (J * extra), 625, 15)
                    e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, fnword)
                End If
                ' The running totals add every row, item or text, whose columns convert to
                ' numbers, since Val of blank text gives 0. They are not reset in this method, so
                ' they carry over across pages and hold whole-invoice figures when the footer
                ' prints.
                TotPieces = Val(TotPieces) + Val(Trim(.Item(K, 6) & ""))
                Amount = Val(Amount) + Val(Trim(.Item(K, 8) & ""))
                TotAmount = Val(TotAmount) + Val(Trim(.Item(K, 11) & ""))
                Tax = Val(Tax) + Val(Trim(.Item(K, 10) & ""))
                ' Once J passes 53 (y = 10 + 20 * 54 = 1090, near the 1120 border) the page ends
                ' after the row just drawn. PresentLine is reset to 0 so the footer's skip-count
                ' logic restarts on the next page.
                If J > 53 Then
                    PresentLine = 0
                    e.HasMorePages = True '''''to print another page ..i set the flag to true..
                    SKPrint.DefaultPageSettings.Landscape = portrait
                    Exit Sub
                End If
            Next K
            ' From here each footer line follows one pattern: PresentLine counts its position in
            ' the footer, and the line is drawn only when PrintedLine is behind it. After a page
            ' break PresentLine restarts at 0 while PrintedLine keeps its count, so lines already
            ' printed on earlier pages are passed over and only new ones are drawn.
            ShowProduct = Trim(Remarks)
            If Trim(ShowProduct) <> "" Then
                PresentLine += 1
                If PrintedLine < PresentLine Then
                    PrintedLine += 1
                    J = J + 1
                    recDes = New RectangleF(voyy + 10 + 5 + 150, CLI + 0 + (J * extra), 625, 15)
                    e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, fnword)
                End If
            End If

            ' The closing rule under the item rows takes a footer slot of its own even though
            ' nothing but a line is drawn.
            PresentLine += 1
            If PrintedLine < PresentLine Then
                PrintedLine += 1
                J = J + 1
                e.Graphics.DrawLine(blackPen, voyy + 14, J * extra + voy + 10, 789, J * extra + voy + 10)
            End If
        End With

        ' The J > 53 check repeats after every footer line. Whichever line first crosses the limit
        ' is the last one drawn on this page, and the next call continues with the line after it.
        If J > 53 Then
            PresentLine = 0
            e.HasMorePages = True '''''to print another page ..i set the flag to true..
            SKPrint.DefaultPageSettings.Landscape = portrait
            Exit Sub
        End If

        ShowProduct = ""
        PresentLine += 1
        ' The TOTAL row prints the summed quantity, the pre-tax amount and the grand total of the
        ' rows with two decimals. For example, a quantity of 12.5 prints as 12.50.
        stlineY = J * extra + voy + 10
        If PrintedLine < PresentLine Then
            PrintedLine += 1
            J = J + 1
            ShowProduct = "TOTAL"
            recDes = New RectangleF(voyy + 10 + 5 + 30, CLI + 0 + (J * extra), 125, 15)
            e.Graphics.DrawString(ShowProduct, Fontbold10, Brushes.Black, recDes, FNWord)

            ShowProduct = Format(Val(TotPieces), "0.00")
            recDes = New RectangleF(voyy + 10 + 5 + 405, CLI + 0 + (J * extra), 40, 15)
            e.Graphics.DrawString(ShowProduct, Fontbold10, Brushes.Black, recDes, FFWord)

            ShowProduct = Format(Val(Amount), "0.00")
            recDes = New RectangleF(voyy + 10 + 5 + 505, CLI + 0 + (J * extra), 80, 15)
            e.Graphics.DrawString(ShowProduct, Fontbold10, Brushes.Black, recDes, FFWord)

            ShowProduct = Format(Val(TotAmount & ""), "0.00")
            recDes = New RectangleF(voyy + 10 + 5 + 685, CLI + 0 + (J * extra), 90, 15)
            e.Graphics.DrawString(ShowProduct, Fontbold10, Brushes.Black, recDes, FFWord)
        End If

        If J > 53 Then
            PresentLine = 0
            e.HasMorePages = True '''''to print another page ..i set the flag to true..
            SKPrint.DefaultPageSettings.Landscape = portrait
            Exit Sub
        End If

        PresentLine += 1
        If PrintedLine < PresentLine Then
            PrintedLine += 1
            J = J + 1
            ' This rule sits under the TOTAL row. Its stlineY (557) becomes the top of the
            ' vertical divider at x = 520 that separates the summary labels from the empty left
            ' area.
            e.Graphics.DrawLine(blackPen, voyy + 14, J * extra + voy + 10, 789, J * extra + voy + 10)
            e.Graphics.DrawLine(blackPen, voyy + 14, J * extra + voy + 10, 789, J * extra + voy + 10)

        End If
        If J > 53 Then
            PresentLine = 0
            e.HasMorePages = True '''''to print another page ..i set the flag to true..
            SKPrint.DefaultPageSettings.Landscape = portrait
            Exit Sub
        End If
        stlineY = J * extra + voy + 10

        PresentLine += 1
        If PrintedLine < PresentLine Then
            PrintedLine += 1
            J = J + 1
            ShowProduct = "Total Amount Before Tax "
            recDes = New RectangleF(voyy + 10 + 5 + 505, CLI + 0 + (J * extra), 180, 15)
            e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, fnword)

            ShowProduct = Format(Val(Amount), "0.00")
            recDes = New RectangleF(voyy + 10 + 5 + 685, CLI + 0 + (J * extra), 90, 15)
            e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, ffword)
        End If

        If J > 53 Then
            ' On a page break inside the summary the divider at x = 520 is closed down to one line
            ' below J, and stlineY moves to the current line so a continued summary starts a fresh
            ' divider segment.
            e.Graphics.DrawLine(blackPen, voyy + 10 + 5 + 505, stlineY, voyy + 10 + 5 + 505, (J + 1) * extra + voy + 10)
            stlineY = J * extra + voy + 10

            PresentLine = 0
            e.HasMorePages = True '''''to print another page ..i set the flag to true..
            SKPrint.DefaultPageSettings.Landscape = portrait
            Exit Sub
        End If

        ' The tax summary takes one slot for IGST or two for CGST and SGST, and each half is Tax /
        ' 2. For example, a Tax of 36.50 prints 18.25 on both lines.
        PresentLine += 1
        If IGST = True Then

            If PrintedLine < PresentLine Then
                PrintedLine += 1
                J = J + 1
                ShowProduct = "Add : IGST"
                recDes = New RectangleF(voyy + 10 + 5 + 505, CLI + 0 + (J * extra), 180, 15)
                e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, fnword)

                ShowProduct = Format(Val(Tax), "0.00")
                recDes = New RectangleF(voyy + 10 + 5 + 685, CLI + 0 + (J * extra), 90, 15)
                e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, ffword)
            End If

        Else
            If PrintedLine < PresentLine Then
                PrintedLine += 1
                J = J + 1
                ShowProduct = "Add : CGST"
                recDes = New RectangleF(voyy + 10 + 5 + 505, CLI + 0 + (J * extra), 180, 15)
                e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, fnword)

                ShowProduct = Format(Val(Tax) / 2, "0.00")
                recDes = New RectangleF(voyy + 10 + 5 + 685, CLI + 0 + (J * extra), 90, 15)
                e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, ffword)
            End If

            If J > 53 Then
                e.Graphics.DrawLine(blackPen, voyy + 10 + 5 + 505, stlineY, voyy + 10 + 5 + 505, (J + 1) * extra + voy + 10)
                stlineY = J * extra + voy + 10

                PresentLine = 0
                e.HasMorePages = True '''''to print another page ..i set the flag to true..
                SKPrint.DefaultPageSettings.Landscape = portrait
                Exit Sub
            End If

            PresentLine += 1
            If PrintedLine < PresentLine Then
                PrintedLine += 1
                J = J + 1
                ShowProduct = "Add : SGST"
                recDes = New RectangleF(voyy + 10 + 5 + 505, CLI + 0 + (J * extra), 180, 15)
                e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, fnword)

                ShowProduct = Format(Val(Tax) / 2, "0.00")
                recDes = New RectangleF(voyy + 10 + 5 + 685, CLI + 0 + (J * extra), 90, 15)
                e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, ffword)
            End If
        End If

        If J > 53 Then
            e.Graphics.DrawLine(blackPen, voyy + 10 + 5 + 505, stlineY, voyy + 10 + 5 + 505, (J + 1) * extra + voy + 10)
            stlineY = J * extra + voy + 10

            PresentLine = 0
            e.HasMorePages = True '''''to print another page ..i set the flag to true..
            SKPrint.DefaultPageSettings.Landscape = portrait
            Exit Sub
        End If

        ' Total Tax Amount always shows the full Tax, whatever the split above.
        PresentLine += 1
        If PrintedLine < PresentLine Then
            PrintedLine += 1
            J = J + 1
            ShowProduct = "Total Tax Amount"
            recDes = New RectangleF(voyy + 10 + 5 + 505, CLI + 0 + (J * extra), 180, 15)
            e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, fnword)

            ShowProduct = Format(Val(Tax), "0.00")
            recDes = New RectangleF(voyy + 10 + 5 + 685, CLI + 0 + (J * extra), 90, 15)
            e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, ffword)
        End If

        If J > 53 Then
            e.Graphics.DrawLine(blackPen, voyy + 10 + 5 + 505, stlineY, voyy + 10 + 5 + 505, (J + 1) * extra + voy + 10)
            stlineY = J * extra + voy + 10

            PresentLine = 0
            e.HasMorePages = True '''''to print another page ..i set the flag to true..
            SKPrint.DefaultPageSettings.Landscape = portrait
            Exit Sub
        End If

        ' TotAmount here is the sum of the rows' total column, before the collection adjustments
        ' below.
        PresentLine += 1
        If PrintedLine < PresentLine Then
            PrintedLine += 1
            J = J + 1
            ShowProduct = "Total Amount After Tax"
            recDes = New RectangleF(voyy + 10 + 5 + 505, CLI + 0 + (J * extra), 180, 15)
            e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, fnword)

            ShowProduct = Format(Val(TotAmount), "0.00")
            recDes = New RectangleF(voyy + 10 + 5 + 685, CLI + 0 + (J * extra), 90, 15)
            e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, ffword)
        End If
        If J > 53 Then
            e.Graphics.DrawLine(blackPen, voyy + 10 + 5 + 505, stlineY, voyy + 10 + 5 + 505, (J + 1) * extra + voy + 10)
            stlineY = J * extra + voy + 10
            PresentLine = 0
            e.HasMorePages = True '''''to print another page ..i set the flag to true..
            SKPrint.DefaultPageSettings.Landscape = portrait
            Exit Sub
        End If
        Dim sumname As String = ""


        ' Sums the collection entries for this voucher per flag and collection-master code,
        ' limited to the listed flags. 'R' entries count as positive and every other value of
        ' reciss as negative, so 500 received and 200 issued net to 300. Groups that net to zero
        ' are dropped.
        ReadInvOutstand = SKDATA("select (select top 1 collectionname from " & conset.MAINDB & ".dbo.CollectionMaster  with (nolock) where CODE=c.COLLMASTERCODE) NAMES,(select top 1 flagdetail from " & conset.MAINDB & ".dbo.flag  with (nolock) where flag=c.flag) Name,sum(case when reciss='R' then amount else -amount end) amount from " & CollectionTable & " c  with (nolock) where refno=" & Val(SalRefNo) & " and RecIssNo=" & Val(SalRecIssNo) & " and yearcontrol='" & Trim(VoucherYearControl).Replace("'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & vDate.ToString("dd/MMM/yyyy") & "' and isnull(flag,'') in('LS','OT','LO','CO','VO','VC') group by flag,COLLMASTERCODE having sum(case when reciss='R' then amount else -amount end) <>0 ", TranCon)
        Do While ReadInvOutstand.Read = True
            sumname = ""
            sumname = Format(Val(ReadInvOutstand!Amount & ""), "0.00")

            ' SubTotAmount collects these amounts, but it is reset to 0 after the loop, so the
            ' printed grand total is driven only by the additions to TotAmount.
            SubTotAmount = SubTotAmount + Val(Format(Val(ReadInvOutstand!Amount & ""), "0.00"))
            PresentLine += 1
            If PrintedLine < PresentLine Then
                PrintedLine += 1
                J = J + 1
                ShowProduct = Trim(ReadInvOutstand!name & "")
                recDes = New RectangleF(voyy + 10 + 5 + 505, CLI + 0 + (J * extra), 200, 15)
                e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, fnword)

                ShowProduct = Format(Val(ReadInvOutstand!Amount & ""), "0.00")
                recDes = New RectangleF(voyy + 10 + 5 + 685, CLI + 0 + (J * extra), 90, 15)
                e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, ffword)
                ' Each adjustment joins TotAmount only when its line is actually drawn. A resumed
                ' page skips lines it has already printed, so each amount is added once across
                ' pages.
                TotAmount += Val(ShowProduct)
            End If
            ' The reader is closed before the early exit because this loop is left in the middle
            ' of reading.
            If J > 53 Then
                e.Graphics.DrawLine(blackPen, voyy + 10 + 5 + 505, stlineY, voyy + 10 + 5 + 505, (J + 1) * extra + voy + 10)
                stlineY = J * extra + voy + 10
                PresentLine = 0
                e.HasMorePages = True '''''to print another page ..i set the flag to true..
                SKPrint.DefaultPageSettings.Landscape = portrait
                ReadInvOutstand.Close()
                Exit Sub
            End If
        Loop
        ReadInvOutstand.Close()

        SubTotAmount = 0

        ' Same netting as above, for the 'RO' flag alone, as one grouped line. Its amount joins
        ' TotAmount only when drawn, like the lines before it.
        ReadInvOutstand = SKDATA("select (select top 1 flagdetail from " & conset.MAINDB & ".dbo.flag  with (nolock) where flag=c.flag) Name,sum(case when reciss='R' then amount else -amount end) amount from " & CollectionTable & " c  with (nolock) where refno=" & Val(SalRefNo) & " and RecIssNo=" & Val(SalRecIssNo) & " and yearcontrol='" & Trim(VoucherYearControl).Replace("'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & vDate.ToString("dd/MMM/yyyy") & "' and isnull(flag,'') in('RO') group by flag having sum(case when reciss='R' then amount else -amount end) <>0 Order by Name ", TranCon)
        If ReadInvOutstand.Read = True Then
            SubTotAmount = 0
            sumname = ""
            sumname = Format(Val(ReadInvOutstand!Amount & ""), "0.00")
            SubTotAmount = SubTotAmount + Val(sumname)
            ' LSet pads or cuts the flag's description to exactly 15 characters before it is
            ' printed.
            sumname = LSet(ReadInvOutstand!name & "", 15)

            PresentLine += 1
            If PrintedLine < PresentLine Then
                PrintedLine += 1
                J = J + 1
                ShowProduct = sumname
                recDes = New RectangleF(voyy + 10 + 5 + 505, CLI + 0 + (J * extra), 200, 15)
                e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, fnword)

                ShowProduct = Format(Val(SubTotAmount), "0.00")
                recDes = New RectangleF(voyy + 10 + 5 + 685, CLI + 0 + (J * extra), 90, 15)
                e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, ffword)
                TotAmount += Val(SubTotAmount)
            End If
        Else
            ' When there is no 'RO' amount a blank slot is still taken, so PresentLine numbering
            ' for the lines after it stays the same on every page.
            ShowProduct = ""
            PresentLine += 1
            If PrintedLine < PresentLine Then
                PrintedLine += 1
                J = J + 1
            End If
        End If
        ReadInvOutstand.Close()

        If J > 53 Then
            e.Graphics.DrawLine(blackPen, voyy + 10 + 5 + 505, stlineY, voyy + 10 + 5 + 505, (J + 1) * extra + voy + 10)
            stlineY = J * extra + voy + 10
            PresentLine = 0
            e.HasMorePages = True '''''to print another page ..i set the flag to true..
            SKPrint.DefaultPageSettings.Landscape = portrait
            Exit Sub
        End If

        ' The grand total is rounded to a whole number here, so 1234.56 becomes 1235. The figure
        ' in words and the printed TOTAL AMOUNT both use this rounded value.
        TotAmount = Format(TotAmount, "0")
        PresentLine += 1
        If PrintedLine < PresentLine Then
            PrintedLine += 1
            J = J + 1
            ' The reverse charge line always prints 0 and does not change any total.
            ShowProduct = "GST on Reverse Charge"
            recDes = New RectangleF(voyy + 10 + 5 + 505, CLI + 0 + (J * extra), 200, 15)
            e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, fnword)

            ShowProduct = "0"
            recDes = New RectangleF(voyy + 10 + 5 + 685, CLI + 0 + (J * extra), 90, 15)
            e.Graphics.DrawString(ShowProduct, Font12bold, Brushes.Black, recDes, ffword)
        End If
        If J > 53 Then
            e.Graphics.DrawLine(blackPen, voyy + 10 + 5 + 505, stlineY, voyy + 10 + 5 + 505, (J + 1) * extra + voy + 10)
            stlineY = J * extra + voy + 10

            PresentLine = 0
            e.HasMorePages = True '''''to print another page ..i set the flag to true..
            SKPrint.DefaultPageSettings.Landscape = portrait
            Exit Sub
        End If

        PresentLine += 1
        If PrintedLine < PresentLine Then
            PrintedLine += 1
            J = J + 1
            e.Graphics.DrawLine(blackPen, voyy + 14, J * extra + voy + 10, 789, J * extra + voy + 10)
        End If
        If J > 53 Then
            e.Graphics.DrawLine(blackPen, voyy + 10 + 5 + 505, stlineY, voyy + 10 + 5 + 505, (J + 1) * extra + voy + 10)
            stlineY = J * extra + voy + 10

            PresentLine = 0
            e.HasMorePages = True '''''to print another page ..i set the flag to true..
            SKPrint.DefaultPageSettings.Landscape = portrait
            Exit Sub
        End If


        ''Total Amount In Words
        PresentLine += 1
        If PrintedLine < PresentLine Then
            PrintedLine += 1
            J = J + 1

            Dim WordString As String

            ' NoToWord receives the absolute value, so a negative total is written in words
            ' without its sign. The 34-high box lets the words wrap onto a second line.
            WordStrin1 = conset.SKPer.NoToWord(IIf(Val(TotAmount) < 0, Val(TotAmount) * -1, Val(TotAmount)))
            recDes = New RectangleF((voyy + 10) + 5 + 5, CLI + 5 + (J * extra), 500, 34)
            e.Graphics.DrawString(WordStrin1, Font12bold, Brushes.Black, recDes, cfWord)
            ''Total Amount
            ShowProduct = "TOTAL AMOUNT"
            recDes = New RectangleF(voyy + 10 + 5 + 505, CLI + 5 + (J * extra), 200, 15)
            e.Graphics.DrawString(ShowProduct, Fontbold10, Brushes.Black, recDes, fnword)

            ' The grand total prints in the 14-point bold font with group separators and two
            ' decimals, right-aligned to x = 775.
            ShowProduct = Format(Val(TotAmount), "#,##,##,##,###.00")
            recDes = New RectangleF(voyy + 10 + 5 + 625, CLI + 0 + (J * extra), 150, 25)
            e.Graphics.DrawString(ShowProduct, fontbold14, Brushes.Black, recDes, ffword)
        End If
        If J > 53 Then
            e.Graphics.DrawLine(blackPen, voyy + 10 + 5 + 505, stlineY, voyy + 10 + 5 + 505, (J + 1) * extra + voy + 10)
            stlineY = J * extra + voy + 10

            PresentLine = 0
            e.HasMorePages = True '''''to print another page ..i set the flag to true..
            SKPrint.DefaultPageSettings.Landscape = portrait
            Exit Sub
        End If

        PresentLine += 1
        If PrintedLine < PresentLine Then
            PrintedLine += 1
            J = J + 1
            e.Graphics.DrawLine(blackPen, voyy + 14, J * extra + voy + 10, 789, J * extra + voy + 10)
            ' This closes the summary area: a full-width rule, then the x = 520 divider finished
            ' from the last stlineY down to the same rule.
            e.Graphics.DrawLine(blackPen, voyy + 10 + 5 + 505, stlineY, voyy + 10 + 5 + 505, J * extra + voy + 10)
        End If
        If J > 47 Then
            PresentLine = 0
            e.HasMorePages = True '''''to print another page ..i set the flag to true..
            SKPrint.DefaultPageSettings.Landscape = portrait
            Exit Sub
        End If
        ' J is forced to 48 (y = 980) so the bank block always sits at the same place at the
        ' bottom of the last page, whatever the number of rows above it.
        J = 48

        e.Graphics.DrawLine(blackPen, voyy + 14, J * extra + voy + 10, 789, J * extra + voy + 10)

        J = 49
        ShowProduct = "BANK A/C Name"
        ' These labels are drawn at a point with GenericTypographic, which draws without the
        ' default padding, so they align at x = 10 with the boxed values.
        e.Graphics.DrawString(ShowProduct, font10, Brushes.Black, voyy + 15, J * extra + voy, StringFormat.GenericTypographic)
        ShowProduct = ":"
        recDes = New RectangleF(voyy + 10 + 5 + 125, CLI + 0 + (J * extra), 10, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = "NORTHSTAR FUELS"
        recDes = New RectangleF(voyy + 10 + 5 + 135, CLI + 0 + (J * extra), 250, 15)
        e.Graphics.DrawString(ShowProduct, font10, Brushes.Black, recDes, fnword)

        ShowProduct = "Ceritified that the particulars given above are true and correct"
        recDes = New RectangleF(voyy + 10 + 5 + 525, CLI + 0 + (J * extra), 255, 15)
        e.Graphics.DrawString(ShowProduct, Font10bold, Brushes.Black, recDes, fnword)

        J = J + 1
        ShowProduct = "BANK A/C No"
        e.Graphics.DrawString(ShowProduct, font10, Brushes.Black, voyy + 15, J * extra + voy, StringFormat.GenericTypographic)
        ShowProduct = ":"
        recDes = New RectangleF(voyy + 10 + 5 + 125, CLI + 0 + (J * extra), 10, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = "00000000000000"
        recDes = New RectangleF(voyy + 10 + 5 + 135, CLI + 0 + (J * extra), 250, 15)
        e.Graphics.DrawString(ShowProduct, font10, Brushes.Black, recDes, fnword)

        ' The signature image is scaled to 100 x 100 and drawn at x = 605, y = 1000, beside the
        ' bank account lines.
        LoadPicture(PhotoSign, conset.SKCurDir & "\Sign.jpg")
        e.Graphics.DrawImage(PhotoSign.Image, voyy + 610, J * extra + voy - 10, 100, 100)

        J = J + 1
        ShowProduct = "BANK NAME"
        e.Graphics.DrawString(ShowProduct, font10, Brushes.Black, voyy + 15, J * extra + voy, StringFormat.GenericTypographic)
        ShowProduct = ":"
        recDes = New RectangleF(voyy + 10 + 5 + 125, CLI + 0 + (J * extra), 10, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = "HDFC BANK"
        recDes = New RectangleF(voyy + 10 + 5 + 135, CLI + 0 + (J * extra), 250, 15)
        e.Graphics.DrawString(ShowProduct, font10, Brushes.Black, recDes, fnword)

        ShowProduct = "For " & conset.COM

        J = J + 1
        ShowProduct = "IFSC CODE"
        e.Graphics.DrawString(ShowProduct, font10, Brushes.Black, voyy + 15, J * extra + voy, StringFormat.GenericTypographic)
        ShowProduct = ":"
        recDes = New RectangleF(voyy + 10 + 5 + 125, CLI + 0 + (J * extra), 10, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = "HDFC0000000"
        recDes = New RectangleF(voyy + 10 + 5 + 135, CLI + 0 + (J * extra), 250, 15)
        e.Graphics.DrawString(ShowProduct, font10, Brushes.Black, recDes, fnword)

        J = J + 1
        ShowProduct = "BRANCH"
        e.Graphics.DrawString(ShowProduct, font10, Brushes.Black, voyy + 15, J * extra + voy, StringFormat.GenericTypographic)
        ShowProduct = ":"
        recDes = New RectangleF(voyy + 10 + 5 + 125, CLI + 0 + (J * extra), 10, 15)
        e.Graphics.DrawString(ShowProduct, ItemFont9B, Brushes.Black, recDes, fnword)

        ShowProduct = "MAIN ROAD, SAMPLE CITY"
        recDes = New RectangleF(voyy + 10 + 5 + 135, CLI + 0 + (J * extra), 250, 15)
        e.Graphics.DrawString(ShowProduct, font10, Brushes.Black, recDes, fnword)

        J = J + 1
        ShowProduct = "Subject to Sample City juridiction"
        e.Graphics.DrawString(ShowProduct, font10, Brushes.Black, voyy + 15, J * extra + voy + 10, StringFormat.GenericTypographic)

        ShowProduct = "This is a Computer Generated Invoice"
        e.Graphics.DrawString(ShowProduct, font10, Brushes.Black, voyy + 275, J * extra + voy + 10, StringFormat.GenericTypographic)

        ShowProduct = "Authorised Signatory"
        e.Graphics.DrawString(ShowProduct, font10, Brushes.Black, voyy + 600, J * extra + voy + 10, StringFormat.GenericTypographic)

        ' Reaching this line means every row and every footer line has been printed, so the print
        ' job ends here.
        e.HasMorePages = False
        Finally
            ' Disposes the fonts and the pen created in this method. The Finally block runs on
            ' normal completion and on every Exit Sub page break.
            For Each Item As IDisposable In New IDisposable() {ItemFont9B, blackPen, Font12bold, Font10bold, Font10, Font14B, fontBold, Fontbold10, fontbold14, font10Down, FontTitle}
                Item.Dispose()
            Next
        End Try

    End Sub

End Class
