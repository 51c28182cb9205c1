' Prints one page of a tax invoice each time SKPrint raises PrintPage, drawing straight onto the
' page Graphics at fixed coordinates. The invoice key (reference number, issue number, year
' control and invoice date) comes from SupSalPrint.txt in SKCurDir. That key drives SQL lookups
' for transport details, the due date, the customer and extra collection charges, while the item
' rows come from the MsfPrint grid. Every call redraws the heading and customer block, resumes the
' item rows at PrnLine and resumes the summary steps after PrintedLine. Those class-level counters
' and the running totals (TotPieces, Amount, Tax, TotAmount) therefore carry state from one page
' to the next. When rows pass the page limit the handler sets HasMorePages and returns, and the
' next call continues from there.
Imports System.Data.SqlClient

Partial Public Class FrmBulk1Invoice

    ''' <summary>
    ''' Each call starts again from the top, so a continuation page carries the same heading, party
    ''' details and column titles as the first page. Rows sit on a 20-unit grid indexed by y, and
    ''' the text of row y starts at 10 + y * 20. Once the item rows run out, the summary lines are
    ''' gated by PresentLine and PrintedLine. Every early Exit Sub sets e.HasMorePages, so
    ''' PrintDocument calls this handler again for the next page.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        PrintUnits(e.Graphics)
        ' These three alignments serve every boxed DrawString below: sf left-aligns labels and
        ' text, sfRight pushes numbers to the right edge of their box, and sfCenter centres titles
        ' across the box width.
        Dim sf As New StringFormat()
        sf.Alignment = StringAlignment.Near
        Dim sfRight As New StringFormat()
        sfRight.Alignment = StringAlignment.Far
        Dim m_rectPrintingArea As RectangleF
        Dim sfCenter As New StringFormat()
        sfCenter.Alignment = StringAlignment.Center
        m_rectPrintingArea = New RectangleF(80, 0, 150, 15)
        Dim InvDate As Date
        Dim RecIssNo As Double
        Dim Refno As Double
        Dim DueDate As String
        Dim Vehicle, TransportDetails, DespatchDate As String
        Dim LPrint As String
        Dim YearControl As String
        Dim TotQty, TotFreight, TotWeight, SrvNet As Double
        Dim Line() As String = New String(5) {}
        Dim p As New Font("Lucida Console", 10, FontStyle.Regular)
        Dim pen As New Pen(Color.Black, 1)
        SKPrint.DefaultPageSettings.Margins.Top = 0
        SKPrint.DefaultPageSettings.Margins.Left = 0
        ' The four lines draw a page border with corners (9, 9) and (786, 1120). The row limit
        ' used by the page-break tests keeps content above it: the last row that can be drawn is y
        ' = 54, whose text starts at 10 + 54 * 20 = 1090.
        Dim LeftMargin As Integer = 9         ' X
        Dim TopMargin As Integer = 9          ' Y 
        Dim LinePos As Integer = 1120
        Dim RightMargin As Integer = 786
        e.Graphics.DrawLine(pen, LeftMargin, TopMargin, TopMargin, LinePos)
        e.Graphics.DrawLine(pen, RightMargin, TopMargin, RightMargin, LinePos)
        e.Graphics.DrawLine(pen, TopMargin, LinePos, RightMargin, LinePos)
        e.Graphics.DrawLine(pen, LeftMargin, TopMargin, RightMargin, TopMargin)
        TotQty = 0
        TotFreight = 0
        TotWeight = 0
        ' SrvNet is a scratch sum for collection amounts on this call; it is zeroed again before
        ' the RO query.
        SrvNet = 0

        ' The first five lines of SupSalPrint.txt hold, in fixed order, the reference number,
        ' issue number, curcode, year control and invoice date; later lines are read but ignored.
        ' The file is read again on every page, so its contents must stay the same until the last
        ' page is printed. File number 1 is hard-coded, so no other file may hold that number
        ' while this runs.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Dim curcode As String
        Dim I As Integer
        I = 0
        YearControl = ""
        Do While Not EOF(1) ' Loop until end of file.
            I = I + 1
            SeaLine = LineInput(1) ' Read line into variable.
            ' Each value is the text after the first colon, so "RefNo:125" gives "125". When a
            ' line has no colon, InStr returns 0, Mid starts at position 1 and the whole line is
            ' taken. The first two values go into Double variables, so non-numeric text there
            ' raises a conversion error.
            If I = 1 Then
                refno = Mid(SeaLine, InStr(1, SeaLine, ":") + 1)
            ElseIf I = 2 Then
                RecIssNo = Mid(SeaLine, InStr(1, SeaLine, ":") + 1)
            ElseIf I = 3 Then
                curcode = Mid(SeaLine, InStr(1, SeaLine, ":") + 1)
            ElseIf I = 4 Then
                YearControl = Mid(SeaLine, InStr(1, SeaLine, ":") + 1)
            ElseIf I = 5 Then
                ' The date text is parsed with the current culture, formatted as dd/MMM/yyyy and
                ' converted back, which leaves InvDate with no time of day. The same format is
                ' used later to match rdate in every query.
                Dim Date1 As Date = Mid(SeaLine, InStr(1, SeaLine, ":") + 1)
                InvDate = (CType(Date1.ToString("dd/MMM/yyyy"), DateTime))
            End If
        Loop
        FileClose(1)
        Dim y As Integer
        Dim pf As New Font("Arial", 8, FontStyle.Regular)
        Dim pfBold As New Font("Arial", 6, FontStyle.Bold)
        Dim pfmiddle As New Font("Arial", 10, FontStyle.Regular)
        Dim pfBIG As New Font("Arial", 12, FontStyle.Bold)
        Dim pfHead As New Font("Arial", 10, FontStyle.Bold)
        Dim pfTN As New Font("Arial", 8, FontStyle.Bold)
        Dim pfCom As New Font("Arial", 14, FontStyle.Bold)
        Dim pfAdd As New Font("Arial", 10, FontStyle.Regular)
        Dim pfComN As New Font("Times New Roman", 22, FontStyle.Bold)
        p.Dispose()
        p = New Font("Arial", 10, FontStyle.Regular)
        Dim Colgap As Integer = -100
        Dim ColJump As Integer = 75
        Dim Length, FromDays As Integer
        Length = 0
        Dim sql As String
        TransportDetails = ""
        Dim ackline() As String = New String(8) {}

        ' Every query below repeats these filters: refno and RecIssNo as numbers through Val, and
        ' yearcontrol quoted with any single quotes doubled. Rows whose de flag is Y are excluded,
        ' and rdate is compared with a dd/MMM/yyyy literal whose month abbreviation follows the
        ' current culture. SKDATA takes the SQL text and a connection, and its result is read as a
        ' SqlDataReader of which only the first row is used.
        ackline(0) = "Select distinct isnull(Vehicle,'') Vehicle,isnull(TransportDetails,'') TransportDetails,isnull(DespatchDAte,'') DespatchDate from GasSales D where refno=" & Val(refno) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate=" & "'" & InvDate.ToString("dd/MMM/yyyy") & "' "
        sql = String.Concat(ackline)
        Dim dr_Tan As SqlDataReader = SKDATA(sql, TranCon)
        ' When no GasSales row matches, Vehicle and DespatchDate stay Nothing and TransportDetails
        ' stays empty. Trim returns an empty string for Nothing, so those fields print blank.
        If dr_Tan.Read Then
            Vehicle = Trim(dr_Tan("vehicle") & "")
            TransportDetails = Trim(dr_Tan("TransportDetails") & "")
            DespatchDate = Trim(dr_Tan("DespatchDate") & "")
        End If
        ' Portrait orientation is set on both this page's settings and the document defaults
        ' before anything is drawn.
        e.PageSettings.Landscape = False
        Dim ptrTop As Integer = 10
        ' From here on the left edge is ColJump + 10 = 5. Text rows sit at ptrTop + y * 20, and
        ' heading rules at 17 + y * 20 + Colgap, which is 17 units below the text of row y because
        ' ptrTop and Colgap are both 10.
        ColJump = -5
        Colgap = 10
        SKPrint.DefaultPageSettings.Landscape = False
        Dim Freq, Chequeno As String
        Chequeno = ""
        DueDate = ""
        ' Reads the first matching Outstanding row in TRANDB through MainCon with the same key
        ' filters; the nolock hint lets the read go ahead without waiting on locks, and DueDate
        ' stays empty when nothing matches.
        ackline(0) = "Select *  from " & TRANDB & ".Dbo.OutStanding S with (nolock) where refno=" & Val(refno) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(s.de,'')<>'Y' and rdate=" & "'" & InvDate.ToString("dd/MMM/yyyy") & "' "
        sql = String.Concat(ackline)
        Dim drsal As SqlDataReader = SKDATA(sql, MainCon)
        If drsal.Read Then
            DueDate = Format(drsal("DueDate"), "dd/MMM/yyyy")
        End If

        'Print Logo Basic Details in Left Side Of the page"

        y = 0
        Dim OvalPen As Pen = New Pen(Color.Black, 2)
        Dim myRectangle As Rectangle = New Rectangle(30, 38, 120, 70)
        ' Exit Sub inside Try still runs the Finally block, so the fonts and pens are disposed on
        ' every return, including the early returns that request another page.
        Try

        ' LoadPicture fills PhotoLogo from Logo.jpg in SKCurDir on every page, and the image is
        ' drawn 120 by 70 at (45, 30).
        LoadPicture(PhotoLogo, SKCurDir & "\Logo.jpg")

        e.Graphics.DrawImage(PhotoLogo.Image, ColJump + 50, y * 20 + Colgap + 20, 120, 70)

        ' Printed By Top Right

        LPrint = "EXAMPLE GAS AGENCY"

        ' The company name is centred across a 789-wide box starting at x = 5, on the top row at y
        ' = 10.
        m_rectPrintingArea = New RectangleF(ColJump + 10, y * 20 + ptrTop + 0, 789, 30)
        e.Graphics.DrawString(LPrint, pfComN, Brushes.Black, m_rectPrintingArea, sfCenter)

        ' PrnHead, a class-level value, shares the top row with the name but is right-aligned
        ' within 780 units, so it lands in the top right corner.
        LPrint = Trim(PrnHead)
        m_rectPrintingArea = New RectangleF(ColJump + 10, y * 20 + ptrTop + 0, 780, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sfRight)

        ' End Of Logo Printing

        y = y + 2
        ' Rows 2 to 6 hold the fixed address, contact and registration lines, each centred over
        ' the full width. y jumps by 2 before them to leave room under the large name.
        LPrint = "1/1-A, MAIN STREET, "


        m_rectPrintingArea = New RectangleF(ColJump + 10, y * 20 + ptrTop + 0, 789, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sfCenter)
        y = y + 1
        LPrint = "CENTRAL AREA, SAMPLE CITY - 600 001."
        m_rectPrintingArea = New RectangleF(ColJump + 10, y * 20 + ptrTop + 0, 789, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sfCenter)

        y = y + 1
        LPrint = "Phone : 0000-0000000, 0000000000, Email : accounts@gasagency.example"
        m_rectPrintingArea = New RectangleF(ColJump + 10, y * 20 + ptrTop + 0, 789, 20)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sfCenter)

        y = y + 1
        LPrint = "GST No : 33AAAAA0000A1Z0  DL.No : TN00000000"
        m_rectPrintingArea = New RectangleF(ColJump + 10, y * 20 + ptrTop + 0, 789, 15)
        e.Graphics.DrawString(LPrint, pfHead, Brushes.Black, m_rectPrintingArea, sfCenter)
        y = y + 1
        LPrint = "UDAYAM Reg. TN-00-0000000"
        m_rectPrintingArea = New RectangleF(ColJump + 10, y * 20 + ptrTop + 0, 789, 15)
        e.Graphics.DrawString(LPrint, pfHead, Brushes.Black, m_rectPrintingArea, sfCenter)

        y = y + 1
        ' With y = 7 this rule falls at 17 + 140 + 10 = 167, just below the row-6 text that starts
        ' at 130.
        e.Graphics.DrawLine(pen, ColJump + 14, 17 + ((y * 20) + Colgap), 789, 17 + ((y * 20) + Colgap))
        y = y + 1
        LPrint = "TAX INVOICE"
        m_rectPrintingArea = New RectangleF(ColJump + 10, y * 20 + ptrTop + 0, 789, 15)
        e.Graphics.DrawString(LPrint, pfHead, Brushes.Black, m_rectPrintingArea, sfCenter)

        ' The same formula with y = 8 puts this rule at 187, under the TAX INVOICE title.
        e.Graphics.DrawLine(pen, ColJump + 14, 17 + ((y * 20) + Colgap), 789, 17 + ((y * 20) + Colgap))

        ' Topline keeps 187 so that the vertical divider of the four-row detail block can start
        ' here once the block's bottom rule is drawn.
        Dim Topline As Integer = 17 + ((y * 20) + ptrTop) + 0

        ' Main Head Finished

        y = y + 1
        ' Left half of the detail block: the label sits at x = 10 in a 90-wide box, the colon at x
        ' = 100 and the value at x = 110. The right half repeats the pattern at 410, 535 and 545.
        ' RecIssNo is the number printed as the invoice number.
        LPrint = "Invoice No"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5, ptrTop + 0 + (y * 20), 90, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)
        LPrint = ":"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 90, ptrTop + 0 + (y * 20), 10, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)

        LPrint = Val(RecIssNo)
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 90 + 10, ptrTop + 0 + (y * 20), 100, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)


        LPrint = "Transport Mode"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 400, ptrTop + 0 + (y * 20), 125, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)
        LPrint = ":"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 525, ptrTop + 0 + (y * 20), 10, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)

        LPrint = Trim(TransportDetails)
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 525 + 10, ptrTop + 0 + (y * 20), 250, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)


        ' Row 2
        y = y + 1

        LPrint = "Invoice Date"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5, ptrTop + 0 + (y * 20), 90, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)
        LPrint = ":"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 90, ptrTop + 0 + (y * 20), 10, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)

        LPrint = Format(InvDate, "dd/MMM/yyyy")
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 90 + 10, ptrTop + 0 + (y * 20), 100, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)

        LPrint = "Vehicle Number"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 400, ptrTop + 0 + (y * 20), 125, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)
        LPrint = ":"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 525, ptrTop + 0 + (y * 20), 10, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)

        LPrint = Trim(Vehicle)
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 525 + 10, ptrTop + 0 + (y * 20), 250, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)


        ' Row 3
        y = y + 1


        LPrint = "Opening"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5, ptrTop + 0 + (y * 20), 125, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)

        LPrint = ":"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 90, ptrTop + 0 + (y * 20), 10, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)

        LPrint = "Date of Despatch"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 400, ptrTop + 0 + (y * 20), 125, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)
        LPrint = ":"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 525, ptrTop + 0 + (y * 20), 10, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)

        LPrint = Trim(DespatchDate)
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 525 + 10, ptrTop + 0 + (y * 20), 250, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)

        'Row 4

        y = y + 1

        LPrint = "State"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5, ptrTop + 0 + (y * 20), 90, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)
        LPrint = ":"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 90, ptrTop + 0 + (y * 20), 10, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)
        ' The seller's state name and state code 33 are fixed text, not read from data.
        LPrint = "TAMILNADU"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 90 + 10, ptrTop + 0 + (y * 20), 100, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)


        ' The code label and value are drawn at a point rather than in a rectangle, so their text
        ' is neither clipped nor wrapped.
        LPrint = "Code :"
        e.Graphics.DrawString(LPrint, pfHead, Brushes.Black, ColJump + 10 + 250, ptrTop + 0 + (y * 20))
        LPrint = "33"
        e.Graphics.DrawString(LPrint, pfHead, Brushes.Black, ColJump + 10 + 300, ptrTop + 0 + (y * 20))

        LPrint = "Place of Supply"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 400, ptrTop + 0 + (y * 20), 125, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)
        LPrint = ":"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 525, ptrTop + 0 + (y * 20), 10, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)

        ' The inner subquery takes the first cuscode from SalesTable in TRANDB under the same key
        ' filters. StateTin comes from the first Params row for the customer's state. When no
        ' customer row comes back, Place of Supply falls back to the class-level City.
        ackline(0) = "Select top 1  (Select top 1 TinCode from Params where State=C.State) StateTin,C.Salutation,c.cuscode,C.NameT,c.cusname,c.doorno,c.add1,c.add2,c.add3,c.area,c.city,c.pincode,c.cell,c.phone,c.WholeSaleRate,C.TinNo,C.CstNo,C.GstNos,C.PanNo,C.State from customer C  with (nolock) where cuscode =(select top 1 cuscode from " & TRANDB & ".Dbo." & SalesTable & " S with (nolock) where refno=" & Val(refno) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(s.de,'')<>'Y' and rdate=" & "'" & InvDate.ToString("dd/MMM/yyyy") & "') "
        sql = String.Concat(ackline)
        drSal = SKDATA(sql, MainCon)
        If drSal.Read Then
            LPrint = Trim(drSal("city") & "")
        Else
            LPrint = Trim(City)
        End If
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 525 + 10, ptrTop + 0 + (y * 20), 250, 15)
        e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)

        ' The bottom rule of the detail block is at 17 + 12 * 20 + 10 = 267. The vertical divider
        ' at x = 405 runs from Topline (187) down to it, separating the left and right halves.
        e.Graphics.DrawLine(pen, ColJump + 14, 17 + ((y * 20) + Colgap), 789, 17 + ((y * 20) + Colgap))
        e.Graphics.DrawLine(pen, ColJump + 10 + 5 + 395, Topline, ColJump + 10 + 5 + 395, 17 + ((y * 20) + Colgap))

        y = y + 1

        LPrint = "Bill to Party"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5, ptrTop + 0 + (y * 20), 789, 15)
        e.Graphics.DrawString(LPrint, pfHead, Brushes.Black, m_rectPrintingArea, sfCenter)

        e.Graphics.DrawLine(pen, ColJump + 14, 17 + ((y * 20) + Colgap), 789, 17 + ((y * 20) + Colgap))

        ' The same customer query runs again, this time to fill the Bill to Party block. With no
        ' matching row the whole block is skipped, y stays at 13 and the item table moves up by
        ' five rows.
        ackline(0) = "Select top 1  (Select top 1 TinCode from Params where State=C.State) StateTin,C.Salutation,c.cuscode,C.NameT,c.cusname,c.doorno,c.add1,c.add2,c.add3,c.area,c.city,c.pincode,c.cell,c.phone,c.WholeSaleRate,C.TinNo,C.CstNo,C.GstNos,C.PanNo,C.State from customer C  with (nolock) where cuscode =(select top 1 cuscode from " & TRANDB & ".Dbo." & SalesTable & " S with (nolock) where refno=" & Val(refno) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(s.de,'')<>'Y' and rdate=" & "'" & InvDate.ToString("dd/MMM/yyyy") & "') "
        sql = String.Concat(ackline)
        drSal = SKDATA(sql, MainCon)
        If drSal.Read Then

            y = y + 1


            LPrint = "Name"
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5, ptrTop + 0 + (y * 20), 75, 15)
            e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)
            LPrint = ":"
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 75, ptrTop + 0 + (y * 20), 10, 15)
            e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)

            ' NameT is preferred, and cusname is printed only when NameT is blank. The class-level
            ' CusName is set from cusname whichever name is printed.
            LPrint = drSal("nameT") & ""
            If Trim(LPrint) = "" Then LPrint = drSal("cusname") & ""

            CusName = drSal("cusname") & ""
            ' A non-blank salutation is prefixed with a dot and no space, so "Mr" and "ABC" print
            ' as "Mr.ABC".
            LPrint = (IIf(Trim(drSal("Salutation") & "") = "", "", Trim(drSal("Salutation") & "") + ".")) & LPrint
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 85, ptrTop + 0 + (y * 20), 700, 15)
            e.Graphics.DrawString(LPrint, pfHead, Brushes.Black, m_rectPrintingArea, sf)

            y = y + 1


            LPrint = "Address"
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5, ptrTop + 0 + (y * 20), 75, 15)
            e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)
            LPrint = ":"
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 75, ptrTop + 0 + (y * 20), 10, 15)
            e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)

            ' Door number, Add1 and Add2 are joined with commas, each comma added only after a
            ' non-blank part. Door "12", a blank Add1 and Add2 "Y" give "12,Y".
            LPrint = Trim(drSal("DoorNo") & "") & IIf(Trim(drSal("DoorNo") & "") = "", "", ",") & Trim(drSal("Add1") & "") & IIf(Trim(drSal("Add1") & "") = "", "", ",") & Trim(drSal("Add2") & "")
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 85, ptrTop + 0 + (y * 20), 700, 15)
            e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)

            y = y + 1


            LPrint = ":"
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 75, ptrTop + 0 + (y * 20), 10, 15)
            e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)
            ' City comes first, then "-" and the PinCode when one is present, then " Phone : " and
            ' the phone, then ", " and the cell number when Cell is non-blank. The outer Trim
            ' removes only leading and trailing spaces of the whole line.
            LPrint = Trim(Trim(drSal("City") & "") & IIf(Trim(drSal("PinCode") & "") = "", "", "-" & Trim(drSal("PinCode") & "")) & " Phone : " & drSal("phone") & IIf(Trim(drSal("Cell") & "") = "", "", ", " & drSal("cell") & ""))
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 85, ptrTop + 0 + (y * 20), 704, 15)
            e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)

            y = y + 1

            LPrint = "GST No"
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5, ptrTop + 0 + (y * 20), 75, 15)
            e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)
            LPrint = ":"
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 75, ptrTop + 0 + (y * 20), 10, 15)
            e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)

            LPrint = Trim(drSal("GstNos") & "")
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 85, ptrTop + 0 + (y * 20), 704, 15)
            e.Graphics.DrawString(LPrint, pfHead, Brushes.Black, m_rectPrintingArea, sf)

            y = y + 1

            LPrint = "State"
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5, ptrTop + 0 + (y * 20), 75, 15)
            e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)
            LPrint = ":"
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 75, ptrTop + 0 + (y * 20), 10, 15)
            e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)

            LPrint = Trim(drSal("State") & "")
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 85, ptrTop + 0 + (y * 20), 510, 15)
            e.Graphics.DrawString(LPrint, pfAdd, Brushes.Black, m_rectPrintingArea, sf)

            LPrint = "Code :"
            e.Graphics.DrawString(LPrint, pfHead, Brushes.Black, ColJump + 10 + 600, ptrTop + 0 + (y * 20))
            ' StateTin falls back to "33", the same code printed for the seller's state, when the
            ' Params lookup finds nothing.
            LPrint = IIf(Trim(drSal("StateTin") & "") = "", "33", Trim(drSal("StateTin") & ""))
            e.Graphics.DrawString(LPrint, pfHead, Brushes.Black, ColJump + 10 + 650, ptrTop + 0 + (y * 20))

        End If

        ' drSal is closed here, before it is reassigned for the collection queries.
        drSal.Close()

        y = y + 1

        ' Table rules use 10 + y * 20 + Colgap, which is 20 + y * 20: 10 units below the text top
        ' of the freshly advanced row y. With y = 19 the rule is at 400.
        e.Graphics.DrawLine(pen, ColJump + 14, 10 + ((y * 20) + Colgap), 789, 10 + ((y * 20) + Colgap))
        Topline = 17 + ((y * 20) + Colgap)


        y = y + 1

        ' These column positions are shared with the item rows: SNo 10, DC.No 40, Dc.Date 90,
        ' description 160, HSN 290, UOM 370, quantity 400, rate 450, amount 510, tax 590 (split
        ' into 590 and 640 for CGST and SGST) and total from 690 to 780.
        LPrint = "SNo"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5, ptrTop + 0 + (y * 20), 30, 15)
        e.Graphics.DrawString(LPrint, pfTN, Brushes.Black, m_rectPrintingArea, sf)

        LPrint = "DC.No"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 30, ptrTop + 0 + (y * 20), 50, 15)
        e.Graphics.DrawString(LPrint, pfTN, Brushes.Black, m_rectPrintingArea, sf)

        LPrint = "Dc.Date"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 80, ptrTop + 0 + (y * 20), 70, 15)
        e.Graphics.DrawString(LPrint, pfTN, Brushes.Black, m_rectPrintingArea, sf)

        LPrint = "Product Description"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 150, ptrTop + 0 + (y * 20), 135, 15)
        e.Graphics.DrawString(LPrint, pfTN, Brushes.Black, m_rectPrintingArea, sfCenter)

        LPrint = "HSN CODE"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 285, ptrTop + 0 + (y * 20), 80, 15)
        e.Graphics.DrawString(LPrint, pfTN, Brushes.Black, m_rectPrintingArea, sfCenter)

        LPrint = "UOM"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 365, ptrTop + 0 + (y * 20), 40, 15)
        e.Graphics.DrawString(LPrint, pfTN, Brushes.Black, m_rectPrintingArea, sf)

        ' The quantity heading is split over two lines, one 5 units above and one 10 units below
        ' the row's text top.
        LPrint = "Nos/Kgs/"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 385 + 5, ptrTop + 0 + (y * 20) - 5, 60, 15)
        e.Graphics.DrawString(LPrint, pfTN, Brushes.Black, m_rectPrintingArea, sfCenter)

        LPrint = "Cu.M/Ltr"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 385 + 5, ptrTop + 0 + (y * 20) + 10, 60, 15)
        e.Graphics.DrawString(LPrint, pfTN, Brushes.Black, m_rectPrintingArea, sfCenter)

        LPrint = "Rate "
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 445, ptrTop + 0 + (y * 20), 60, 15)
        e.Graphics.DrawString(LPrint, pfTN, Brushes.Black, m_rectPrintingArea, sfRight)

        LPrint = "Amount"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 505, ptrTop + 0 + (y * 20), 80, 15)
        e.Graphics.DrawString(LPrint, pfTN, Brushes.Black, m_rectPrintingArea, sfRight)
        ' When IGST is set, one 100-wide tax column is drawn; otherwise the same space is split
        ' into CGST and SGST columns 50 wide each. IGST must keep one value for the whole job,
        ' because it also decides how many summary steps are counted further down.
        If IGST = True Then
            LPrint = "IGST"
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 585, ptrTop + 0 + (y * 20), 100, 15)
            e.Graphics.DrawString(LPrint, pfTN, Brushes.Black, m_rectPrintingArea, sfRight)
        Else
            LPrint = "CGST"
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 585, ptrTop + 0 + (y * 20), 50, 15)
            e.Graphics.DrawString(LPrint, pfTN, Brushes.Black, m_rectPrintingArea, sfRight)
            LPrint = "SGST"
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 635, ptrTop + 0 + (y * 20), 50, 15)
            e.Graphics.DrawString(LPrint, pfTN, Brushes.Black, m_rectPrintingArea, sfRight)

        End If

        LPrint = "Total  "
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 685, ptrTop + 0 + (y * 20), 90, 15)
        e.Graphics.DrawString(LPrint, pfTN, Brushes.Black, m_rectPrintingArea, sfRight)
        y = y + 1
        e.Graphics.DrawLine(pen, ColJump + 14, 10 + ((y * 20) + Colgap), 789, 10 + ((y * 20) + Colgap))

        Dim K As Integer
        K = 0
        ' p becomes a 9-point Lucida Console font; from here on it is used only for the colons in
        ' the bank block.
        p.Dispose()
        p = New Font("Lucida Console", 9, FontStyle.Regular)

        'Print The Collection Down

        For B As Integer = PrnLine To MsfPrint.Rows.Count - 1
            ' PrnLine, a class-level field, moves past row B before the row is drawn. If the page
            ' ends after row B, the next page starts at B + 1, so no row is printed or totalled
            ' twice.
            PrnLine = B + 1
            K = K + 1
            y = y + 1


            LPrint = Trim(MsfPrint(B, 0) & "")
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5, ptrTop + 0 + (y * 20), 30, 15)
            e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sf)

            LPrint = Trim(MsfPrint(B, 1) & "")
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 30, ptrTop + 0 + (y * 20), 50, 15)
            e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sf)

            LPrint = Trim(MsfPrint(B, 2) & "")
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 80, ptrTop + 0 + (y * 20), 70, 15)
            e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sf)
            ' A row whose column 0 is a positive number is a full item line. Any other row (blank
            ' or zero serial) prints only its column 3 text, in a single 625-wide box spanning the
            ' description through total columns.
            If Val(Trim(MsfPrint(B, 0) & "")) > 0 Then
                LPrint = Trim(MsfPrint(B, 3) & "")
                m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 150, ptrTop + 0 + (y * 20), 135, 15)
                e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sf)


                LPrint = Trim(MsfPrint(B, 4) & "")
                m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 285, ptrTop + 0 + (y * 20), 80, 15)
                e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sf)

                LPrint = Trim(MsfPrint(B, 5) & "")
                m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 365, ptrTop + 0 + (y * 20), 40, 15)
                e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sf)

                LPrint = Trim(MsfPrint(B, 6) & "")
                m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 405, ptrTop + 0 + (y * 20), 50, 15)
                e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sfRight)

                LPrint = Trim(MsfPrint(B, 7) & "")
                m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 455, ptrTop + 0 + (y * 20), 50, 15)
                e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sfRight)

                LPrint = Trim(MsfPrint(B, 8) & "")
                m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 505, ptrTop + 0 + (y * 20), 80, 15)
                e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sfRight)
                If IGST = True Then
                    ' Column 9 holds the tax rate. IGST prints it whole; otherwise it is halved
                    ' for each of CGST and SGST, so 18 prints as "9 %" twice.
                    LPrint = Val(Trim(MsfPrint(B, 9) & "")) & " %"
                    m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 585, ptrTop + 0 + (y * 20), 100, 15)
                    e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sfRight)
                Else
                    LPrint = Val(Trim(MsfPrint(B, 9) & "")) / 2 & " %"
                    m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 585, ptrTop + 0 + (y * 20), 50, 15)
                    e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sfRight)
                    LPrint = Val(Trim(MsfPrint(B, 9) & "")) / 2 & " %"
                    m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 635, ptrTop + 0 + (y * 20), 50, 15)
                    e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sfRight)

                End If
                LPrint = Trim(MsfPrint(B, 11) & "")
                m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 685, ptrTop + 0 + (y * 20), 90, 15)
                e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sfRight)


            Else
                LPrint = Trim(MsfPrint(B, 3) & "")
                m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 150, ptrTop + 0 + (y * 20), 625, 15)
                e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sf)

            End If

            ' These running totals are class-level and are never zeroed in this method, so they
            ' accumulate across pages. TotPieces takes column 6, Amount column 8, TotAmount column
            ' 11 and Tax column 10. Rows without a serial are added too, and Val makes a blank
            ' cell count as 0.
            TotPieces = Val(TotPieces) + Val(Trim(MsfPrint(B, 6) & ""))
            Amount = Val(Amount) + Val(Trim(MsfPrint(B, 8) & ""))
            TotAmount = Val(TotAmount) + Val(Trim(MsfPrint(B, 11) & ""))
            Tax = Val(Tax) + Val(Trim(MsfPrint(B, 10) & ""))

            ' Once y passes 53 the page is full. PresentLine is reset so the summary steps recount
            ' from 1 on the next page, and HasMorePages asks for another call, which resumes the
            ' loop at PrnLine.
            If y > 53 Then
                PresentLine = 0
                e.HasMorePages = True
                SKPrint.DefaultPageSettings.Landscape = False
                Exit Sub
            End If
        Next


        ' From here on, each block first advances PresentLine, draws only when PrintedLine is
        ' behind it, and then advances PrintedLine. PrintedLine persists across pages, so after a
        ' break the next page walks the same steps and skips the ones already printed. If page 1
        ' printed three steps, PrintedLine is 3; on page 2, steps 1 to 3 draw nothing and step 4
        ' is the first to print.
        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            y = y + 1
            e.Graphics.DrawLine(pen, ColJump + 14, 10 + ((y * 20) + Colgap), 789, 10 + ((y * 20) + Colgap))
        End If
        If y > 53 Then
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        LPrint = ""
        PresentLine = PresentLine + 1
        Topline = 10 + ((y * 20) + Colgap)
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            y = y + 1


            ' The TOTAL row puts the quantity under the quantity column, the taxable amount under
            ' Amount and the sum of line totals under Total; the amounts get two decimals.
            LPrint = "TOTAL"
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 30, ptrTop + 0 + (y * 20), 125, 15)
            e.Graphics.DrawString(LPrint, pfTN, Brushes.Black, m_rectPrintingArea, sf)

            LPrint = Val(TotPieces)
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 405, ptrTop + 0 + (y * 20), 50, 15)
            e.Graphics.DrawString(LPrint, pfTN, Brushes.Black, m_rectPrintingArea, sfRight)

            LPrint = Format(Val(Amount), "0.00")
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 505, ptrTop + 0 + (y * 20), 80, 15)
            e.Graphics.DrawString(LPrint, pfTN, Brushes.Black, m_rectPrintingArea, sfRight)

            LPrint = Format(Val(TotAmount & ""), "0.00")
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 685, ptrTop + 0 + (y * 20), 90, 15)
            e.Graphics.DrawString(LPrint, pfTN, Brushes.Black, m_rectPrintingArea, sfRight)
        End If
        If y > 53 Then
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1

        ' This step draws the closing rule of the item table.
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            y = y + 1

            e.Graphics.DrawLine(pen, ColJump + 14, 10 + ((y * 20) + Colgap), 789, 10 + ((y * 20) + Colgap))
            e.Graphics.DrawLine(pen, ColJump + 14, 10 + ((y * 20) + Colgap), 789, 10 + ((y * 20) + Colgap))
        End If
        If y > 53 Then
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        ' Topline now marks the top of the summary block. Each page-break check from here on draws
        ' the vertical divider at x = 515 from Topline to one row below the current row before
        ' ending the page; with y = 54 the divider ends at 1120, the bottom border.
        Topline = 10 + ((y * 20) + Colgap)

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            y = y + 1


            ' Summary labels start at x = 515 in a 180-wide box, and their values are
            ' right-aligned in the Total column.
            LPrint = "Total Amount Before Tax "
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 505, ptrTop + 0 + (y * 20), 180, 15)
            e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sf)

            LPrint = Format(Val(Amount), "0.00")
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 685, ptrTop + 0 + (y * 20), 90, 15)
            e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sfRight)
        End If
        If y > 53 Then
            e.Graphics.DrawLine(pen, ColJump + 10 + 5 + 505, Topline, ColJump + 10 + 5 + 505, 10 + ((y + 1) * 20) + Colgap)
            Topline = 10 + ((y * 20) + Colgap)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1

        ' The IGST branch uses one tax step and the CGST/SGST branch uses two, so the number of
        ' summary steps depends on IGST.
        If IGST = True Then
            If PrintedLine < PresentLine Then
                PrintedLine = PrintedLine + 1
                y = y + 1

                LPrint = "Add : IGST"
                m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 505, ptrTop + 0 + (y * 20), 180, 15)
                e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sf)

                LPrint = Format(Val(Tax), "0.00")
                m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 685, ptrTop + 0 + (y * 20), 90, 15)
                e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sfRight)
            End If
        Else
            If PrintedLine < PresentLine Then
                PrintedLine = PrintedLine + 1
                y = y + 1

                LPrint = "Add : CGST"
                m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 505, ptrTop + 0 + (y * 20), 180, 15)
                e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sf)

                ' CGST and SGST each print half of the accumulated Tax, so 180.00 prints as 90.00
                ' on each line.
                LPrint = Format(Val(Tax) / 2, "0.00")
                m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 685, ptrTop + 0 + (y * 20), 90, 15)
                e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sfRight)
            End If
            If y > 53 Then
                e.Graphics.DrawLine(pen, ColJump + 10 + 5 + 505, Topline, ColJump + 10 + 5 + 505, 10 + ((y + 1) * 20) + Colgap)
                Topline = 10 + ((y * 20) + Colgap)
                PresentLine = 0
                e.HasMorePages = True
                SKPrint.DefaultPageSettings.Landscape = False
                Exit Sub
            End If
            PresentLine = PresentLine + 1

            If PrintedLine < PresentLine Then
                PrintedLine = PrintedLine + 1
                y = y + 1

                LPrint = "Add : SGST"
                m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 505, ptrTop + 0 + (y * 20), 180, 15)
                e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sf)

                LPrint = Format(Val(Tax) / 2, "0.00")
                m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 685, ptrTop + 0 + (y * 20), 90, 15)
                e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sfRight)


            End If
        End If
        If y > 53 Then
            e.Graphics.DrawLine(pen, ColJump + 10 + 5 + 505, Topline, ColJump + 10 + 5 + 505, 10 + ((y + 1) * 20) + Colgap)
            Topline = 10 + ((y * 20) + Colgap)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1

        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            y = y + 1

            ' Total Tax Amount shows the full accumulated Tax from column 10, whichever way it was
            ' split above.
            LPrint = "Total Tax Amount"
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 505, ptrTop + 0 + (y * 20), 180, 15)
            e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sf)

            LPrint = Format(Val(Tax), "0.00")
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 685, ptrTop + 0 + (y * 20), 90, 15)
            e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sfRight)
        End If
        If y > 53 Then
            e.Graphics.DrawLine(pen, ColJump + 10 + 5 + 505, Topline, ColJump + 10 + 5 + 505, 10 + ((y + 1) * 20) + Colgap)
            Topline = 10 + ((y * 20) + Colgap)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1

        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            y = y + 1

            ' At this point TotAmount is still just the sum of line totals; the extra charges
            ' below are added to it afterwards.
            LPrint = "Total Amount After Tax"
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 505, ptrTop + 0 + (y * 20), 180, 15)
            e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sf)

            LPrint = Format(Val(TotAmount), "0.00")
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 685, ptrTop + 0 + (y * 20), 90, 15)
            e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sfRight)

        End If
        If y > 53 Then
            e.Graphics.DrawLine(pen, ColJump + 10 + 5 + 505, Topline, ColJump + 10 + 5 + 505, 10 + ((y + 1) * 20) + Colgap)
            Topline = 10 + ((y * 20) + Colgap)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        Dim PackingForwardingPer As String = ""
        ' Extra charges come from CollectionTable: rows are grouped by flag and collection master
        ' code, amounts with reciss R count as positive and all others as negative, only the
        ' listed flag codes are taken, and groups netting to zero are dropped. Each group is its
        ' own summary step, labelled with its flag detail name.
        ackline(0) = "select (select top 1 collectionname from " & MAINDB & ".dbo.CollectionMaster  with (nolock) where CODE=c.COLLMASTERCODE) NAMES,(select top 1 flagdetail from " & MAINDB & ".dbo.flag  with (nolock) where flag=c.flag) Name,sum(case when reciss='R' then amount else -amount end) amount from " & CollectionTable & " c  with (nolock) where refno=" & Val(refno) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate=" & "'" & InvDate.ToString("dd/MMM/yyyy") & "' and isnull(flag,'') in('LS','OT','LO','CO','VO','VC') group by flag,COLLMASTERCODE having sum(case when reciss='R' then amount else -amount end) <>0 "
        sql = String.Concat(ackline)

        drSal = SKDATA(sql, TranCon)
        Do While drSal.Read

            LPrint = ""
            LPrint = Format(Val(drSal("Amount") & ""), "0.00")
            SrvNet = SrvNet + Val(Format(Val(drSal("Amount") & ""), "0.00"))
            PresentLine = PresentLine + 1
            If PrintedLine < PresentLine Then
                PrintedLine = PrintedLine + 1
                y = y + 1
                LPrint = Trim(drSal("name") & "")

                m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 505, ptrTop + 0 + (y * 20), 200, 15)
                e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sf)

                LPrint = Format(Val(drSal("Amount") & ""), "0.00")
                m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 685, ptrTop + 0 + (y * 20), 90, 15)
                e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sfRight)
                ' TotAmount grows only when a row is actually drawn. A row printed on an earlier
                ' page was added then, so skipping it now does not count it twice. The value is
                ' re-read from the two-decimal text, so it is rounded to two places first.
                TotAmount = TotAmount + Val(LPrint)

            End If
            If y > 53 Then
                e.Graphics.DrawLine(pen, ColJump + 10 + 5 + 505, Topline, ColJump + 10 + 5 + 505, 10 + ((y + 1) * 20) + Colgap)
                Topline = 10 + ((y * 20) + Colgap)
                PresentLine = 0
                e.HasMorePages = True
                SKPrint.DefaultPageSettings.Landscape = False
                Exit Sub
            End If
        Loop

        SrvNet = 0
        ' The RO flag is handled on its own. Only the first row is read, LSet pads or cuts its
        ' name to 15 characters, and its net amount is printed and added to TotAmount.
        ackline(0) = "select (select top 1 flagdetail from " & MAINDB & ".dbo.flag  with (nolock) where flag=c.flag) Name,sum(case when reciss='R' then amount else -amount end) amount from " & CollectionTable & " c  with (nolock) where refno=" & Val(refno) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate=" & "'" & InvDate.ToString("dd/MMM/yyyy") & "' and isnull(flag,'') in('RO') group by flag having sum(case when reciss='R' then amount else -amount end) <>0 Order by Name "
        sql = String.Concat(ackline)
        drSal = SKDATA(sql, TranCon)
        If drSal.Read Then


            SrvNet = 0
            LPrint = ""
            LPrint = Format(Val(drSal("Amount") & ""), "0.00")
            SrvNet = SrvNet + Val(LPrint)
            LPrint = LSet(drSal("name") & "", 15)
            PresentLine = PresentLine + 1
            If PrintedLine < PresentLine Then
                PrintedLine = PrintedLine + 1
                y = y + 1
                m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 505, ptrTop + 0 + (y * 20), 200, 15)
                e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sf)

                LPrint = Format(Val(SrvNet), "0.00")
                m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 685, ptrTop + 0 + (y * 20), 90, 15)
                e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sfRight)
                TotAmount = TotAmount + Val(SrvNet)

            End If
        Else
            ' With no RO row the step is still counted and a blank row is used up, so step
            ' numbering stays the same on every page.
            LPrint = ""
            PresentLine = PresentLine + 1
            If PrintedLine < PresentLine Then
                PrintedLine = PrintedLine + 1
                y = y + 1

            End If

        End If
        If y > 53 Then
            e.Graphics.DrawLine(pen, ColJump + 10 + 5 + 505, Topline, ColJump + 10 + 5 + 505, 10 + ((y + 1) * 20) + Colgap)
            Topline = 10 + ((y * 20) + Colgap)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        ' TotAmount is rounded to whole units before the grand total is printed, so 1234.56
        ' becomes 1235. Both the words and the figure use this rounded value.
        TotAmount = Format(TotAmount, "0")

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            y = y + 1

            ' The reverse-charge line always shows a fixed 0.
            LPrint = "GST on Reverse Charge"
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 505, ptrTop + 0 + (y * 20), 200, 15)
            e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sf)
            LPrint = "0"
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 685, ptrTop + 0 + (y * 20), 90, 15)
            e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sfRight)

        End If
        If y > 53 Then
            e.Graphics.DrawLine(pen, ColJump + 10 + 5 + 505, Topline, ColJump + 10 + 5 + 505, 10 + ((y + 1) * 20) + Colgap)
            Topline = 10 + ((y * 20) + Colgap)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            y = y + 1
            e.Graphics.DrawLine(pen, ColJump + 14, 10 + ((y * 20) + Colgap), 789, 10 + ((y * 20) + Colgap))
        End If
        If y > 53 Then
            e.Graphics.DrawLine(pen, ColJump + 10 + 5 + 505, Topline, ColJump + 10 + 5 + 505, 10 + ((y + 1) * 20) + Colgap)
            Topline = 10 + ((y * 20) + Colgap)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            y = y + 1

            ' NoToWord receives the absolute value, so a negative total is spelled without its
            ' sign. The words wrap inside a 500 by 34 box, centred, on the left side of the row.
            LPrint = conset.SKPer.NoToWord(IIf(Val(TotAmount) < 0, Val(TotAmount) * -1, Val(TotAmount)))

            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 5, ptrTop + 5 + (y * 20), 500, 34)
            e.Graphics.DrawString(LPrint, pf, Brushes.Black, m_rectPrintingArea, sfCenter)

            LPrint = "TOTAL AMOUNT"
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 505, ptrTop + 5 + (y * 20), 200, 15)
            e.Graphics.DrawString(LPrint, pfTN, Brushes.Black, m_rectPrintingArea, sf)

            ' The grand total is printed in the 14-point bold font with two decimals,
            ' right-aligned in a 150-wide box that ends at x = 785.
            LPrint = Format(Val(TotAmount), "#,##,##,##,###.00")
            m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 625, ptrTop + 0 + (y * 20), 150, 25)
            e.Graphics.DrawString(LPrint, pfCom, Brushes.Black, m_rectPrintingArea, sfRight)
        End If
        If y > 53 Then
            e.Graphics.DrawLine(pen, ColJump + 10 + 5 + 505, Topline, ColJump + 10 + 5 + 505, 10 + ((y + 1) * 20) + Colgap)
            Topline = 10 + ((y * 20) + Colgap)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1
        ' In the final summary step, the closing rule is drawn along with the x = 515 divider,
        ' which runs from Topline down to that rule.
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            y = y + 1
            e.Graphics.DrawLine(pen, ColJump + 14, 10 + ((y * 20) + Colgap), 789, 10 + ((y * 20) + Colgap))
            e.Graphics.DrawLine(pen, ColJump + 10 + 5 + 505, Topline, ColJump + 10 + 5 + 505, 10 + ((y * 20) + Colgap))

        End If
        ' The bank and signature block occupies the fixed rows 48 to 54. If the summary has
        ' already reached row 48, the block moves to a new page; that page redraws the heading,
        ' finds every item and step already printed, and reaches this point again with a smaller
        ' y.
        If y > 47 Then
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        ' The rule sits at 10 + 48 * 20 + 10 = 980, and the bank details start on row 49, whose
        ' text top is 990.
        y = 48
        e.Graphics.DrawLine(pen, ColJump + 14, 10 + ((y * 20) + Colgap), 789, 10 + ((y * 20) + Colgap))

        y = 49
        LPrint = "BANK A/C Name"
        ' These labels are drawn at a point, with GenericTypographic, at y * 20 + Colgap. That
        ' equals ptrTop + y * 20 because both offsets are 10, so the labels line up with the boxed
        ' values beside them.
        e.Graphics.DrawString(LPrint, pfmiddle, Brushes.Black, ColJump + 15, y * 20 + Colgap, StringFormat.GenericTypographic)
        LPrint = ":"

        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 125, ptrTop + 0 + (y * 20), 10, 15)
        e.Graphics.DrawString(LPrint, p, Brushes.Black, m_rectPrintingArea, sf)

        LPrint = "EXAMPLE GAS AGENCY"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 135, ptrTop + 0 + (y * 20), 250, 15)
        e.Graphics.DrawString(LPrint, pfmiddle, Brushes.Black, m_rectPrintingArea, sf)

        LPrint = "Ceritified that the particulars given above are true and correct"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 525, ptrTop + 0 + (y * 20), 255, 15)
        e.Graphics.DrawString(LPrint, pfBold, Brushes.Black, m_rectPrintingArea, sf)

        y = y + 1
        LPrint = "BANK A/C No"
        e.Graphics.DrawString(LPrint, pfmiddle, Brushes.Black, ColJump + 15, y * 20 + Colgap, StringFormat.GenericTypographic)
        LPrint = ":"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 125, ptrTop + 0 + (y * 20), 10, 15)
        e.Graphics.DrawString(LPrint, p, Brushes.Black, m_rectPrintingArea, sf)

        LPrint = "00000000000000"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 135, ptrTop + 0 + (y * 20), 250, 15)
        e.Graphics.DrawString(LPrint, pfmiddle, Brushes.Black, m_rectPrintingArea, sf)
        ' Sign.jpg is loaded into PhotoSign and drawn 100 by 100 at x = 605. It starts at 1000, 10
        ' units above the row-50 text, below the certification line on row 49.
        LoadPicture(PhotoSign, SKCurDir & "\Sign.jpg")
        e.Graphics.DrawImage(PhotoSign.Image, ColJump + 610, y * 20 + Colgap - 10, 100, 100)
        y = y + 1
        LPrint = "BANK NAME"
        e.Graphics.DrawString(LPrint, pfmiddle, Brushes.Black, ColJump + 15, y * 20 + Colgap, StringFormat.GenericTypographic)
        LPrint = ":"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 125, ptrTop + 0 + (y * 20), 10, 15)
        e.Graphics.DrawString(LPrint, p, Brushes.Black, m_rectPrintingArea, sf)

        LPrint = "HDFC BANK"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 135, ptrTop + 0 + (y * 20), 250, 15)
        e.Graphics.DrawString(LPrint, pfmiddle, Brushes.Black, m_rectPrintingArea, sf)

        LPrint = "For " & COM


        y = y + 1
        LPrint = "IFSC CODE"
        e.Graphics.DrawString(LPrint, pfmiddle, Brushes.Black, ColJump + 15, y * 20 + Colgap, StringFormat.GenericTypographic)
        LPrint = ":"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 125, ptrTop + 0 + (y * 20), 10, 15)
        e.Graphics.DrawString(LPrint, p, Brushes.Black, m_rectPrintingArea, sf)

        LPrint = "HDFC0000000"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 135, ptrTop + 0 + (y * 20), 250, 15)
        e.Graphics.DrawString(LPrint, pfmiddle, Brushes.Black, m_rectPrintingArea, sf)
        y = y + 1

        LPrint = "BRANCH"
        e.Graphics.DrawString(LPrint, pfmiddle, Brushes.Black, ColJump + 15, y * 20 + Colgap, StringFormat.GenericTypographic)
        LPrint = ":"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 125, ptrTop + 0 + (y * 20), 10, 15)
        e.Graphics.DrawString(LPrint, p, Brushes.Black, m_rectPrintingArea, sf)

        LPrint = "MAIN BRANCH, SAMPLE CITY"
        m_rectPrintingArea = New RectangleF(ColJump + 10 + 5 + 135, ptrTop + 0 + (y * 20), 250, 15)
        e.Graphics.DrawString(LPrint, pfmiddle, Brushes.Black, m_rectPrintingArea, sf)

        y = y + 1

        ' The last row, 54, is shifted 10 units lower than the others, so its text starts at 1100,
        ' inside the 1120 border.
        LPrint = "Subject to Sample City juridiction"
        e.Graphics.DrawString(LPrint, pfmiddle, Brushes.Black, ColJump + 15, y * 20 + Colgap + 10, StringFormat.GenericTypographic)

        LPrint = "This is a Computer Generated Invoice"
        e.Graphics.DrawString(LPrint, pfmiddle, Brushes.Black, ColJump + 275, y * 20 + Colgap + 10, StringFormat.GenericTypographic)

        LPrint = "Authorised Signatory"
        e.Graphics.DrawString(LPrint, pfmiddle, Brushes.Black, ColJump + 600, y * 20 + Colgap + 10, StringFormat.GenericTypographic)

        ' HasMorePages False ends the job. This method leaves PrnLine, PresentLine, PrintedLine
        ' and the running totals at their final values.
        e.HasMorePages = False
        Finally
            ' Every font and both pens are disposed here; p is whichever font was assigned to it
            ' last.
            p.Dispose()
            pf.Dispose()
            pfBold.Dispose()
            pfmiddle.Dispose()
            pfBIG.Dispose()
            pfHead.Dispose()
            pfTN.Dispose()
            pfCom.Dispose()
            pfAdd.Dispose()
            pfComN.Dispose()
            pen.Dispose()
            OvalPen.Dispose()
        End Try

    End Sub

End Class
