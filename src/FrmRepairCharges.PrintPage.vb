' Prints a repair bill through the SKPrint PrintPage event. The bill's keys are read from
' SupSalPrint.txt in SKCurDir. SKDATA over MainCon then fetches the outstanding row, the customer,
' the repair-charge row and the tax total, and each is drawn on a fixed grid of 20-unit rows
' counted by i. Every query repeats one filter on refno, RecIssNo, yearcontrol, rdate and a DE
' flag not equal to 'Y', so all parts describe one transaction. Summary rows are paged with the
' form-level counters PresentLine and PrintedLine, which persist between PrintPage calls, so
' PrintedLine must be zero when a job starts because this method never resets it. The bank and
' signature footer sits on fixed rows 48 to 54.
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Partial Public Class FrmRepairCharges
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' PRINT DETAILS 
    ''' ---------------------------------------------------------------------------------
    ''' GET PREVIOUS CREATED DETAILS AND START PRINTING SALES BILL
    ''' PRINT SALES BILL -- FOLLOW THE ORDER MENTIONED PAPER
    ''' </summary> 
 
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        PrintUnits(e.Graphics)
        Dim ADate As Date
        Dim refno As Double, RecIssNo As Double
        ' PF, PA and PC are the left, right and centred alignments passed with each layout
        ' rectangle. PA right-aligns every amount inside its 90-wide column, so two-decimal values
        ' line up on the right edge.
        Dim PF As New System.Drawing.StringFormat
        PF.Alignment = StringAlignment.Near
        Dim PA As New System.Drawing.StringFormat
        PA.Alignment = StringAlignment.Far
        Dim PC As New System.Drawing.StringFormat
        PC.Alignment = StringAlignment.Center
        Dim Addjustline As Integer
        Dim LeftMargin As Integer
        ' PrintLine is reassigned before each DrawString. Its width sets where text wraps or is
        ' cut off, and the alignment format decides where the text sits inside it.
        Dim PrintLine As New System.Drawing.RectangleF(80, 0, 150, 15)
        Dim ArrObj(5) As String
        Dim TBase As String
        Dim TAddress As String
        Dim Tcuscode As String
        Dim PrnHead As String
        Dim Font10Line As New Font("Lucida Console", 10, FontStyle.Regular)
        Dim PageBorderPen As New Pen(Color.Black, 1)
        Dim i As Integer
        Dim Taxtotal As Double, Amountotal As Double, cgstamt As Double, sGSTAmt As Double
        Dim Flag As String
        Dim yearcontrol As String
        ' Margins are zeroed on the document's default settings. Every position below is an
        ' absolute page coordinate that never reads the margins.
        SKPrint.DefaultPageSettings.Margins.Top = 0
        SKPrint.DefaultPageSettings.Margins.Left = 0
        ' The page frame runs from (9,9) to (786,1120). linex and liney are both 9, so the left
        ' edge, drawn with liney as its x, still lands at x 9.
        Dim linex As Integer = 9
        Dim liney As Integer = 9
        Dim liney2 As Integer = 1120 'lineY
        Dim linex2 As Integer = 786 'lineX
        e.Graphics.DrawLine(PageBorderPen, linex, liney, liney, liney2) 'LEFT VERTICAL
        e.Graphics.DrawLine(PageBorderPen, linex2, liney, linex2, liney2) 'RIGHT VERTICAL
        e.Graphics.DrawLine(PageBorderPen, liney, liney2, linex2, liney2) 'BELOW HORIZ
        e.Graphics.DrawLine(PageBorderPen, linex, liney, linex2, liney)
        Taxtotal = 0
        Amountotal = 0
        cgstamt = 0
        sGSTAmt = 0

        ' Only the first five lines of the key file are used; any further lines are read and
        ' ignored. Each value is the text after the line's first colon, so 'Ref:1234' gives
        ' '1234'. On a line with no colon, InStr returns 0 and Mid from position 1 keeps the whole
        ' line.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        i = 0
        yearcontrol = ""
        Dim Curdate As Date
        While Not EOF(1)
            i = i + 1
            ap = LineInput(1)
            If i = 1 Then
                ' refno and RecIssNo are Doubles, so the text is converted on assignment, and a
                ' non-numeric value throws here.
                refno = Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1)
            ElseIf i = 2 Then
                RecIssNo = Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1)
            ElseIf i = 3 Then
                Tcuscode = Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1)
            ElseIf i = 4 Then
                yearcontrol = Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1)
            ElseIf i = 5 Then
                ' The fifth line becomes a Date, and round-tripping it through dd/MMM/yyyy text
                ' drops any time of day. ADate therefore holds only the day that every query below
                ' compares with rdate.
                Curdate = Mid(ap, InStr(1, ap, ":", CompareMethod.Binary) + 1)
                ADate = CDate(Curdate.ToString("dd/MMM/yyyy"))
            End If
        End While
        ' FileClose frees file number 1 before any database work starts.
        FileClose(1)
        Dim Entry1 As New Font("Arial", 8, FontStyle.Regular)
        Dim Entry2 As New Font("Arial", 6, FontStyle.Bold)
        Dim Entry4 As New Font("Arial", 10, FontStyle.Regular)
        Dim Entry5 As New Font("Arial", 12, FontStyle.Bold)
        Dim Entry6 As New Font("Arial", 10, FontStyle.Bold)
        Dim Entry7 As New Font("Arial", 8, FontStyle.Bold)
        Dim Entry8 As New Font("Arial", 14, FontStyle.Bold)
        Dim Entry3 As New Font("Arial", 10, FontStyle.Regular)
        Dim Entry9 As New Font("Times New Roman", 22, FontStyle.Bold)
        Dim Entry10 As New Font("Arial", 10, FontStyle.Regular)
        Dim yPos As Integer
        yPos = -100
        LeftMargin = 75
        Addjustline = 0
        e.PageSettings.Landscape = False
        Dim TopMargin As Integer
        Dim Reclines As Integer
        TopMargin = 10
        ' LeftMargin and yPos are each assigned twice, and only the later values, -5 and 10, reach
        ' the drawing code. Positions written as LeftMargin + 10 + 5 therefore start at x 10.
        LeftMargin = -5
        ' TopMargin and yPos are both 10, so text at TopMargin + i*20 and rules at 17 + i*20 +
        ' yPos share one grid. Row 7's text spans 150 to 165 and its underline sits at 167.
        yPos = 10
        SKPrint.DefaultPageSettings.Landscape = False
        Dim BillNo As String
        BillNo = ""
        Dim CollDate As String
        CollDate = ""
        Dim Rs As SqlDataReader
        ' The numbers are passed through Val, and single quotes in yearcontrol are doubled so a
        ' quote stays inside the SQL string literal. CollDate takes the matching outstanding row's
        ' DueDate as dd/MMM/yyyy and stays empty when no row matches.
        Rs = SKDATA("Select *  from " & TRANDB & ".Dbo.OutStanding S with (nolock) where refno=" & Val(refno) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(yearcontrol), "'", "''") & "' and isnull(s.de,'')<>'Y' and rdate='" & ADate.ToString("dd/MMM/yyyy") & "' ", MainCon)
        If Rs.Read Then
            CollDate = Format(Rs.Item("DueDate"), "dd/MMM/yyyy")
        End If
        ' i now counts 20-unit rows from the top of the page. It restarts at 0 because the file
        ' loop above used it as a line counter.
        i = 0
        '''1st line
        Dim DPen As New Pen(Color.Black, 2)
        Dim Rect1 As New Rectangle(30, 38, 120, 70)
        LoadPicture(PhotoLogo, SKCurDir & "\Logo.jpg")
        ' PhotoLogo receives Logo.jpg from SKCurDir, and its Image is drawn 120 by 70 at x 45, y
        ' 30, beside the centred header lines.
        e.Graphics.DrawImage(PhotoLogo.Image, LeftMargin + 50, i * 20 + yPos + 20, 120, 70)
        PrnHead = "SAMPLE GASES"
        PrintLine = New RectangleF(LeftMargin + 10, i * 20 + TopMargin + 0, 789, 30)
        ' The title is centred across the 789-wide band, while Me.PrnHead is right-aligned in the
        ' same row. The 22-point title needs two rows, which is why i then advances by 2.
        e.Graphics.DrawString(PrnHead, Entry9, Brushes.Black, PrintLine, PC)
        PrnHead = Trim(Me.PrnHead)
        PrintLine = New RectangleF(LeftMargin + 10, i * 20 + TopMargin + 0, 780, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PA)
        i = i + 2

        PrnHead = "12-A, MAIN ROAD, "
        PrintLine = New RectangleF(LeftMargin + 10, i * 20 + TopMargin + 0, 789, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PC)
        i = i + 1

        PrnHead = "CITY CENTRE, SAMPLETOWN - 600 000."
        PrintLine = New RectangleF(LeftMargin + 10, i * 20 + TopMargin + 0, 789, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PC)
        i = i + 1

        PrnHead = "Phone : 0000-0000000, 9000000000, Email : info@samplegases.example"
        PrintLine = New RectangleF(LeftMargin + 10, i * 20 + TopMargin + 0, 789, 20)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PC)
        i = i + 1

        PrnHead = "GST No : 33AAAAA0000A1Z0  DL.No : TN00000000"
        PrintLine = New RectangleF(LeftMargin + 10, i * 20 + TopMargin + 0, 789, 15)
        e.Graphics.DrawString(PrnHead, Entry6, Brushes.Black, PrintLine, PC)
        i = i + 1

        PrnHead = "UDAYAM Reg. TN-00-0000000"
        PrintLine = New RectangleF(LeftMargin + 10, i * 20 + TopMargin + 0, 789, 15)
        e.Graphics.DrawString(PrnHead, Entry6, Brushes.Black, PrintLine, PC)
        i = i + 1
        ' Section rules run from x 9 to 789, just under the text of the current row.
        e.Graphics.DrawLine(PageBorderPen, LeftMargin + 14, 17 + (i * 20) + yPos, 789, 17 + (i * 20) + yPos)
        i = i + 1
        PrnHead = "REPAIR BILL"
        PrintLine = New RectangleF(LeftMargin + 10, i * 20 + TopMargin + 0, 789, 15)
        e.Graphics.DrawString(PrnHead, Entry6, Brushes.Black, PrintLine, PC)
        e.Graphics.DrawLine(PageBorderPen, LeftMargin + 14, 17 + (i * 20) + yPos, 789, 17 + (i * 20) + yPos)
        ' Reclines remembers the y of the rule under the bill title. The column divider drawn
        ' after the Place of Supply row runs from here down.
        Reclines = 17 + (i * 20) + TopMargin + 0
        i = i + 1
        ' Left-column rows put the label at x 10, the colon at x 100 and the value at x 110; the
        ' right column uses 410, 520 and 530. Transport Mode, Vehicle Number and Opening print no
        ' value.
        PrnHead = "Invoice No"
        PrintLine = New RectangleF(LeftMargin + 10 + 5, TopMargin + 0 + (i * 20), 90, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = ":"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 90, TopMargin + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        ' Val turns the Double into a plain number, so an invoice number of 1234 prints without
        ' decimals.
        PrnHead = Val(RecIssNo)
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 90 + 10, TopMargin + 0 + (i * 20), 100, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = "Transport Mode"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 400, TopMargin + 0 + (i * 20), 125, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = ":"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 525, TopMargin + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = ""
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 525 + 10, TopMargin + 0 + (i * 20), 250, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        i = i + 1
        PrnHead = "Invoice Date"
        PrintLine = New RectangleF(LeftMargin + 10 + 5, TopMargin + 0 + (i * 20), 90, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = ":"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 90, TopMargin + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = Format(ADate, "dd/MMM/yyyy")
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 90 + 10, TopMargin + 0 + (i * 20), 100, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = "Vehicle Number"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 400, TopMargin + 0 + (i * 20), 125, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = ":"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 525, TopMargin + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = ""
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 525 + 10, TopMargin + 0 + (i * 20), 250, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)
        i = i + 1
        PrnHead = "Opening"
        PrintLine = New RectangleF(LeftMargin + 10 + 5, TopMargin + 0 + (i * 20), 125, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = ":"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 90, TopMargin + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = "Date of Supply"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 400, TopMargin + 0 + (i * 20), 125, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = ":"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 525, TopMargin + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = Format(ADate, "dd/MMM/yyyy")
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 525 + 10, TopMargin + 0 + (i * 20), 250, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        i = i + 1
        PrnHead = "State"
        PrintLine = New RectangleF(LeftMargin + 10 + 5, TopMargin + 0 + (i * 20), 90, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = ":"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 90, TopMargin + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = "TAMILNADU"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 90 + 10, TopMargin + 0 + (i * 20), 100, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        ' Code and its value are drawn at a point instead of in a rectangle, so they never wrap.
        ' 33 is fixed text on both state rows.
        PrnHead = "Code :"
        e.Graphics.DrawString(PrnHead, Entry6, Brushes.Black, LeftMargin + 10 + 250, TopMargin + 0 + (i * 20))

        PrnHead = "33"
        e.Graphics.DrawString(PrnHead, Entry6, Brushes.Black, LeftMargin + 10 + 300, TopMargin + 0 + (i * 20))

        PrnHead = "Place of Supply"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 400, TopMargin + 0 + (i * 20), 125, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = ":"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 525, TopMargin + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        ' city is a form-level value. It is not the City column of the customer row read further
        ' down.
        PrnHead = Trim(city)
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 525 + 10, TopMargin + 0 + (i * 20), 250, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        e.Graphics.DrawLine(PageBorderPen, LeftMargin + 14, 17 + (i * 20) + yPos, 789, 17 + (i * 20) + yPos)
        ' This vertical divider at x 405 separates the two information columns. It runs from the
        ' rule under the bill title (Reclines) to the rule under this row.
        e.Graphics.DrawLine(PageBorderPen, LeftMargin + 10 + 5 + 395, Reclines, LeftMargin + 10 + 5 + 395, 17 + (i * 20) + yPos)
        i = i + 1
        PrnHead = "Bill to Party"
        PrintLine = New RectangleF(LeftMargin + 10 + 5, TopMargin + 0 + (i * 20), 789, 15)
        e.Graphics.DrawString(PrnHead, Entry6, Brushes.Black, PrintLine, PC)
        e.Graphics.DrawLine(PageBorderPen, LeftMargin + 14, 17 + (i * 20) + yPos, 789, 17 + (i * 20) + yPos)

        ' The customer is found through the Tcuscode column of the first matching row in the table
        ' named by CollectionTable, not through the Tcuscode read from the file. With no match,
        ' the whole party block is skipped and only the section rules follow.
        Rs = SKDATA("Select top 1 C.Salutation,c.cuscode,C.NameT,c.cusname,c.doorno,c.add1,c.add2,c.add3,c.area,c.city,c.pincode,c.cell,c.phone,c.WholeSaleRate,C.TinNo,C.CstNo,C.GstNos,C.PanNo,C.State from customer C  with (nolock) where cuscode =(select top 1 Tcuscode from " & TRANDB & ".Dbo." & CollectionTable & " S with (nolock) where refno=" & Val(refno) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(yearcontrol), "'", "''") & "' and isnull(s.de,'')<>'Y' and rdate='" & ADate.ToString("dd/MMM/yyyy") & "') ", MainCon)
        If Rs.Read Then
            i = i + 1
            PrnHead = "Name"
            PrintLine = New RectangleF(LeftMargin + 10 + 5, TopMargin + 0 + (i * 20), 75, 15)
            e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

            PrnHead = ":"
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 75, TopMargin + 0 + (i * 20), 10, 15)
            e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

            ' nameT is preferred, with cusname used when nameT is blank. A non-blank Salutation is
            ' prefixed with a dot, so 'Mr' and 'ABC' print as 'Mr.ABC'. CusName always gets
            ' cusname, whichever name is printed.
            PrnHead = Rs.Item("nameT") & ""
            If Trim(PrnHead) = "" Then
                PrnHead = Rs.Item("cusname") & ""
            End If
            CusName = Rs.Item("cusname") & ""
            PrnHead = IIf(Trim(Rs.Item("Salutation") & "") = "", "", Trim(Rs.Item("Salutation") & "") & ".") & PrnHead
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 85, TopMargin + 0 + (i * 20), 700, 15)
            e.Graphics.DrawString(PrnHead, Entry6, Brushes.Black, PrintLine, PF)

            i = i + 1
            PrnHead = "Address"
            PrintLine = New RectangleF(LeftMargin + 10 + 5, TopMargin + 0 + (i * 20), 75, 15)
            e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

            PrnHead = ":"
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 75, TopMargin + 0 + (i * 20), 10, 15)
            e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

            ' Each part is followed by a comma only when it is non-blank. DoorNo '12', a blank
            ' Add1 and Add2 'East St' give '12,East St'.
            PrnHead = Trim(Rs.Item("DoorNo") & "") & IIf(Trim(Rs.Item("DoorNo") & "") = "", "", ",") & Trim(Rs.Item("Add1") & "") & IIf(Trim(Rs.Item("Add1") & "") = "", "", ",") & Trim(Rs.Item("Add2") & "")
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 85, TopMargin + 0 + (i * 20), 700, 15)
            e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

            i = i + 1
            PrnHead = ":"
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 75, TopMargin + 0 + (i * 20), 10, 15)
            e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)
            ' The second address row has only the colon and the joined text: City, '-' and PinCode
            ' when present, ' Phone : ' and phone, then ', ' and cell when cell is non-blank. The
            ' Phone label prints even when phone is empty.
            PrnHead = Trim(Trim(Rs.Item("City") & "") & IIf(Trim(Rs.Item("PinCode") & "") = "", "", "-" & Trim(Rs.Item("PinCode") & "")) & " Phone : " & Rs.Item("phone") & IIf(Trim(Rs.Item("Cell") & "") = "", "", ", " & Rs.Item("cell") & ""))
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 85, TopMargin + 0 + (i * 20), 704, 15)
            e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

            i = i + 1
            PrnHead = "GST No"
            PrintLine = New RectangleF(LeftMargin + 10 + 5, TopMargin + 0 + (i * 20), 75, 15)
            e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

            PrnHead = ":"
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 75, TopMargin + 0 + (i * 20), 10, 15)
            e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

            PrnHead = Trim(Rs.Item("GstNos") & "")
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 85, TopMargin + 0 + (i * 20), 704, 15)
            e.Graphics.DrawString(PrnHead, Entry6, Brushes.Black, PrintLine, PF)

            i = i + 1
            PrnHead = "State"
            PrintLine = New RectangleF(LeftMargin + 10 + 5, TopMargin + 0 + (i * 20), 75, 15)
            e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

            PrnHead = ":"
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 75, TopMargin + 0 + (i * 20), 10, 15)
            e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

            PrnHead = Trim(Rs.Item("State") & "")
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 85, TopMargin + 0 + (i * 20), 510, 15)
            e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

            PrnHead = "Code :"
            e.Graphics.DrawString(PrnHead, Entry6, Brushes.Black, LeftMargin + 10 + 600, TopMargin + 0 + (i * 20))

            PrnHead = "33"
            e.Graphics.DrawString(PrnHead, Entry6, Brushes.Black, LeftMargin + 10 + 650, TopMargin + 0 + (i * 20))
        End If
        Rs.Close()
        i = i + 1
        e.Graphics.DrawLine(PageBorderPen, LeftMargin + 14, 10 + (i * 20) + yPos, 789, 10 + (i * 20) + yPos)
        Reclines = 17 + (i * 20) + yPos

        i = i + 1
        PrnHead = "Details"
        PrintLine = New RectangleF(LeftMargin + 10 + 5, TopMargin + 0 + (i * 20), 655, 15)
        e.Graphics.DrawString(PrnHead, Entry7, Brushes.Black, PrintLine, PF)

        PrnHead = "Amount  "
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 685, TopMargin + 0 + (i * 20), 90, 15)
        e.Graphics.DrawString(PrnHead, Entry7, Brushes.Black, PrintLine, PA)

        i = i + 1
        e.Graphics.DrawLine(PageBorderPen, LeftMargin + 14, 10 + (i * 20) + yPos, 789, 10 + (i * 20) + yPos)
        Dim SNo As Integer
        SNo = 0
        ' From here Entry10 is a 9-point Lucida Console, which is what the colon cells of the
        ' footer are drawn with.
        Entry10 = New Font("Lucida Console", 9, FontStyle.Regular)
        Dim SuspenseCode As Double
        SuspenseCode = 0
        ' The repair-charge account code comes from the REPAIRCHARGESCODE row of paramcontrol. A
        ' missing row, a null ParamLong or a value that Val reads as 0 all leave SuspenseCode at
        ' 0.
        Rs = SKDATA("select * from paramcontrol where paramcode='REPAIRCHARGESCODE'", MainCon)
        If Rs.Read Then
            If Not Rs.Item("paramlong") Is System.DBNull.Value Then SuspenseCode = Val(Rs.Item("ParamLong") & "")
        End If
        ' Without the account code, the page ends after the header and party block. HasMorePages
        ' is not set on this path, so the job stops with that partial page.
        If Val(SuspenseCode) = 0 Then
            MsgBox("Please Fill ParamControl Set REPAIR CHARGES Account Code")
            FileClose(1)
            Exit Sub
        End If
        ' This reads the charge row posted to the repair-charge account for this transaction; only
        ' the first matching row is printed.
        Rs = SKDATA("Select * from " & TRANDB & ".Dbo.Collection S where CusCode=" & SuspenseCode & " and refno=" & Val(refno) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(yearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & ADate.ToString("dd/MMM/yyyy") & "' ", MainCon)
        If Rs.Read Then
            PrnLine = PrnLine + 1
            SNo = SNo + 1
            ' i advances once before the remarks, leaving a blank row under the column titles.
            ' Each non-blank remark then takes its own row.
            i = i + 1

            ' RecIss 'R', trimmed and compared case-insensitively, counts as positive, and every
            ' other value counts as negative. An issue of 500 therefore gives Amount -500.
            If UCase(Trim(Rs.Item("RecIss") & "")) = "R" Then
                Amount = Val(Rs.Item("Amount") & "")
            Else
                Amount = Val(Rs.Item("Amount") & "") * -1
            End If

            ' Only Remarks carries the amount beside it. Remarks1 and Remarks2 are continuation
            ' rows without an amount, and blank remarks take no row.
            PrnHead = Trim(Rs.Item("Remarks") & "")
            If Not Trim(PrnHead) = "" Then
                i = i + 1
                PrintLine = New RectangleF(LeftMargin + 10 + 5, TopMargin + 0 + (i * 20), 655, 15)
                e.Graphics.DrawString(PrnHead, Entry1, Brushes.Black, PrintLine, PC)

                PrnHead = Format(Amount, "0.00")
                PrintLine = New RectangleF(LeftMargin + 10 + 5 + 685, TopMargin + 0 + (i * 20), 90, 15)
                e.Graphics.DrawString(PrnHead, Entry1, Brushes.Black, PrintLine, PA)
            End If

            PrnHead = Trim(Rs.Item("Remarks1") & "")
            If Not Trim(PrnHead) = "" Then
                i = i + 1
                PrintLine = New RectangleF(LeftMargin + 10 + 5, TopMargin + 0 + (i * 20), 655, 15)
                e.Graphics.DrawString(PrnHead, Entry1, Brushes.Black, PrintLine, PC)
            End If

            PrnHead = Trim(Rs.Item("Remarks2") & "")
            If Not Trim(PrnHead) = "" Then
                i = i + 1
                PrintLine = New RectangleF(LeftMargin + 10 + 5, TopMargin + 0 + (i * 20), 655, 15)
                e.Graphics.DrawString(PrnHead, Entry1, Brushes.Black, PrintLine, PC)
            End If


        End If
        Tax = 0
        Dim TaxPer As Double
        TaxPer = 0
        ' Tax rows are those with flag 'T'. They are summed per CategoryCode with receipts
        ' positive and others negative, and TaxPer is that category's Tax rate. Only the first
        ' group row returned is read into Tax and TaxPer.
        Rs = SKDATA("Select (select top 1 Tax from Category where Categorycode=S.CategoryCode) TaxPer,sum(Case when RecIss='R' then Amount else -Amount end) Tax from " & TRANDB & ".Dbo.Collection S where flag='T' and refno=" & Val(refno) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(yearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & ADate.ToString("dd/MMM/yyyy") & "' Group by CategoryCode", MainCon)
        If Rs.Read Then
            Tax = Val(Rs.Item("Tax") & "")
            TaxPer = Val(Rs.Item("TaxPer") & "")
        End If
        ' TotAmount is the charge plus the tax: a charge of 1000 with tax of 180 gives 1180.
        TotAmount = Amount + Tax

        ' Each summary row follows one pattern. PresentLine counts rows reached on this pass, and
        ' a row is drawn and counted in PrintedLine only if an earlier page has not drawn it. When
        ' i passes 53, the page ends with HasMorePages set and PresentLine reset to 0, so the next
        ' call replays the header and skips rows up to PrintedLine.
        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            e.Graphics.DrawLine(PageBorderPen, LeftMargin + 14, 10 + (i * 20) + yPos, 789, 10 + (i * 20) + yPos)
        End If
        If i > 53 Then
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        PrnHead = ""
        PresentLine = PresentLine + 1
        Reclines = 10 + (i * 20) + yPos
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1

            ' The TOTAL row shows TotAmount before it is rounded further down. The two empty
            ' strings occupy middle columns that carry no value on this bill.
            PrnHead = "TOTAL"
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 30, TopMargin + 0 + (i * 20), 125, 15)
            e.Graphics.DrawString(PrnHead, Entry7, Brushes.Black, PrintLine, PF)

            PrnHead = ""
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 10 + 395, TopMargin + 0 + (i * 20), 40, 15)
            e.Graphics.DrawString(PrnHead, Entry7, Brushes.Black, PrintLine, PA)

            PrnHead = ""
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 10 + 495, TopMargin + 0 + (i * 20), 80, 15)
            e.Graphics.DrawString(PrnHead, Entry7, Brushes.Black, PrintLine, PA)

            PrnHead = Format(Val(TotAmount & ""), "0.00")
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 685, TopMargin + 0 + (i * 20), 90, 15)
            e.Graphics.DrawString(PrnHead, Entry7, Brushes.Black, PrintLine, PA)
        End If
        If i > 53 Then
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            e.Graphics.DrawLine(PageBorderPen, LeftMargin + 14, 10 + (i * 20) + yPos, 789, 10 + (i * 20) + yPos)
            e.Graphics.DrawLine(PageBorderPen, LeftMargin + 14, 10 + (i * 20) + yPos, 789, 10 + (i * 20) + yPos)
        End If
        If i > 53 Then
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        ' Reclines now marks the top of the tax summary. The divider at x 515, between the words
        ' area and the tax labels, starts here both at the final rule and at any page break below.
        Reclines = 10 + (i * 20) + yPos
        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            PrnHead = "Total Amount Before Tax "
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 495 + 10, TopMargin + 0 + (i * 20), 180, 15)
            e.Graphics.DrawString(PrnHead, Entry1, Brushes.Black, PrintLine, PF)

            PrnHead = Format(Val(Amount), "0.00")
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 685, TopMargin + 0 + (i * 20), 90, 15)
            e.Graphics.DrawString(PrnHead, Entry1, Brushes.Black, PrintLine, PA)
        End If
        If i > 53 Then
            ' On a break inside the summary, the x 515 divider is drawn down to the next row's
            ' rule before the page ends. Reclines then moves to the current row so the divider on
            ' the next page has a start point.
            e.Graphics.DrawLine(PageBorderPen, LeftMargin + 10 + 5 + 505, Reclines, LeftMargin + 10 + 5 + 505, 10 + ((i + 1) * 20) + yPos)
            Reclines = 10 + (i * 20) + yPos
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            ' TaxPer and Tax are split evenly between CGST and SGST. A rate of 18 and tax of 180
            ' print 'CGST 9 %' with 90.00 here, and the same on the SGST row.
            PrnHead = "CGST " & Val(TaxPer) / 2 & " %"
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 495 + 10, TopMargin + 0 + (i * 20), 180, 15)
            e.Graphics.DrawString(PrnHead, Entry1, Brushes.Black, PrintLine, PF)

            PrnHead = Format(Val(Tax) / 2, "0.00")
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 685, TopMargin + 0 + (i * 20), 90, 15)
            e.Graphics.DrawString(PrnHead, Entry1, Brushes.Black, PrintLine, PA)
        End If
        If i > 53 Then
            e.Graphics.DrawLine(PageBorderPen, LeftMargin + 10 + 5 + 505, Reclines, LeftMargin + 10 + 5 + 505, 10 + ((i + 1) * 20) + yPos)
            Reclines = 10 + (i * 20) + yPos
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            PrnHead = "SGST " & Val(TaxPer) / 2 & " %"
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 495 + 10, TopMargin + 0 + (i * 20), 180, 15)
            e.Graphics.DrawString(PrnHead, Entry1, Brushes.Black, PrintLine, PF)

            PrnHead = Format(Val(Tax) / 2, "0.00")
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 685, TopMargin + 0 + (i * 20), 90, 15)
            e.Graphics.DrawString(PrnHead, Entry1, Brushes.Black, PrintLine, PA)
        End If
        If i > 53 Then
            e.Graphics.DrawLine(PageBorderPen, LeftMargin + 10 + 5 + 505, Reclines, LeftMargin + 10 + 5 + 505, 10 + ((i + 1) * 20) + yPos)
            Reclines = 10 + (i * 20) + yPos
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            PrnHead = "Total Tax Amount"
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 495 + 10, TopMargin + 0 + (i * 20), 180, 15)
            e.Graphics.DrawString(PrnHead, Entry1, Brushes.Black, PrintLine, PF)

            PrnHead = Format(Val(Tax), "0.00")
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 685, TopMargin + 0 + (i * 20), 90, 15)
            e.Graphics.DrawString(PrnHead, Entry1, Brushes.Black, PrintLine, PA)
        End If
        If i > 53 Then
            e.Graphics.DrawLine(PageBorderPen, LeftMargin + 10 + 5 + 505, Reclines, LeftMargin + 10 + 5 + 505, 10 + ((i + 1) * 20) + yPos)
            Reclines = 10 + (i * 20) + yPos
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If


        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            ' This row still shows TotAmount with its decimals, because the rounding happens only
            ' after it.
            PrnHead = "Total Amount After Tax"
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 495 + 10, TopMargin + 0 + (i * 20), 180, 15)
            e.Graphics.DrawString(PrnHead, Entry1, Brushes.Black, PrintLine, PF)

            PrnHead = Format(Val(TotAmount), "0.00")
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 685, TopMargin + 0 + (i * 20), 90, 15)
            e.Graphics.DrawString(PrnHead, Entry1, Brushes.Black, PrintLine, PA)
        End If
        If i > 53 Then
            e.Graphics.DrawLine(PageBorderPen, LeftMargin + 10 + 5 + 505, Reclines, LeftMargin + 10 + 5 + 505, 10 + ((i + 1) * 20) + yPos)
            Reclines = 10 + (i * 20) + yPos
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If


        Flag = ""
        If i > 53 Then
            e.Graphics.DrawLine(PageBorderPen, LeftMargin + 10 + 5 + 505, Reclines, LeftMargin + 10 + 5 + 505, 10 + ((i + 1) * 20) + yPos)
            Reclines = 10 + (i * 20) + yPos
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        ' TotAmount is replaced by its whole-number text form, so 1180.40 becomes 1180. The amount
        ' in words and TOTAL AMOUNT both use this rounded value.
        TotAmount = Format(TotAmount, "0")

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            ' The reverse-charge row always prints 0.
            PrnHead = "GST on Reverse Charge"
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 495 + 10, TopMargin + 0 + (i * 20), 200, 15)
            e.Graphics.DrawString(PrnHead, Entry1, Brushes.Black, PrintLine, PF)

            PrnHead = "0"
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 685, TopMargin + 0 + (i * 20), 90, 15)
            e.Graphics.DrawString(PrnHead, Entry1, Brushes.Black, PrintLine, PA)
        End If
        If i > 53 Then
            e.Graphics.DrawLine(PageBorderPen, LeftMargin + 10 + 5 + 505, Reclines, LeftMargin + 10 + 5 + 505, 10 + ((i + 1) * 20) + yPos)
            Reclines = 10 + (i * 20) + yPos
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            e.Graphics.DrawLine(PageBorderPen, LeftMargin + 14, 10 + (i * 20) + yPos, 789, 10 + (i * 20) + yPos)
        End If

        If i > 53 Then
            e.Graphics.DrawLine(PageBorderPen, LeftMargin + 10 + 5 + 505, Reclines, LeftMargin + 10 + 5 + 505, 10 + ((i + 1) * 20) + yPos)
            Reclines = 10 + (i * 20) + yPos
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            ' NoToWord receives the absolute value, so a negative total is spelled as its
            ' magnitude. The words get a 500-wide, 34-high box from x 15 to 515, which leaves room
            ' for two wrapped lines left of the divider.
            PrnHead = SKPer.NoToWord(IIf(Val(TotAmount) < 0, Val(TotAmount) * -1, Val(TotAmount)))
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 5, TopMargin + 5 + (i * 20), 500, 34)
            e.Graphics.DrawString(PrnHead, Entry1, Brushes.Black, PrintLine, PC)

            PrnHead = "TOTAL AMOUNT"
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 495 + 10, TopMargin + 5 + (i * 20), 200, 15)
            e.Graphics.DrawString(PrnHead, Entry7, Brushes.Black, PrintLine, PF)

            ' The large total is printed in 14-point bold in a 25-high box, with two decimals and
            ' digit grouping.
            PrnHead = Format(Val(TotAmount), "#,##,##,##,###.00")
            PrintLine = New RectangleF(LeftMargin + 10 + 5 + 495 + 130, TopMargin + 0 + (i * 20), 150, 25)
            e.Graphics.DrawString(PrnHead, Entry8, Brushes.Black, PrintLine, PA)
        End If
        If i > 53 Then
            e.Graphics.DrawLine(PageBorderPen, LeftMargin + 10 + 5 + 505, Reclines, LeftMargin + 10 + 5 + 505, 10 + ((i + 1) * 20) + yPos)
            Reclines = 10 + (i * 20) + yPos
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            e.Graphics.DrawLine(PageBorderPen, LeftMargin + 14, 10 + (i * 20) + yPos, 789, 10 + (i * 20) + yPos)

            ' The final rule closes the summary, and the x 515 divider is drawn from Reclines down
            ' to it.
            e.Graphics.DrawLine(PageBorderPen, LeftMargin + 10 + 5 + 505, Reclines, LeftMargin + 10 + 5 + 505, 10 + (i * 20) + yPos)
        End If
        ' The footer needs rows 48 to 54, so a summary that ends past row 47 moves the footer to a
        ' new page. That page redraws the header, party block and charge rows but skips the
        ' summary rows already counted.
        If i > 47 Then
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If


        ' The footer is pinned to absolute rows whatever row the summary ended on: a rule at row
        ' 48, then bank rows from row 49.
        i = 48
        e.Graphics.DrawLine(PageBorderPen, LeftMargin + 14, 10 + (i * 20) + yPos, 789, 10 + (i * 20) + yPos)
        i = 49
        PrnHead = "BANK A/C Name"
        ' Footer labels at x 10 use GenericTypographic at i*20 + yPos. This equals the TopMargin +
        ' i*20 used by the rectangles, because both offsets are 10.
        e.Graphics.DrawString(PrnHead, Entry4, Brushes.Black, LeftMargin + 15, i * 20 + yPos, StringFormat.GenericTypographic)

        PrnHead = ":"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 125, TopMargin + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = "SAMPLE GASES"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 135, TopMargin + 0 + (i * 20), 250, 15)
        e.Graphics.DrawString(PrnHead, Entry4, Brushes.Black, PrintLine, PF)

        PrnHead = "Ceritified that the particulars given above are true and correct"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 525, TopMargin + 0 + (i * 20), 255, 15)
        e.Graphics.DrawString(PrnHead, Entry2, Brushes.Black, PrintLine, PF)

        i = i + 1
        PrnHead = "BANK A/C No"
        e.Graphics.DrawString(PrnHead, Entry4, Brushes.Black, LeftMargin + 15, i * 20 + yPos, StringFormat.GenericTypographic)

        PrnHead = ":"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 125, TopMargin + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = "00000000000000"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 135, TopMargin + 0 + (i * 20), 250, 15)
        e.Graphics.DrawString(PrnHead, Entry4, Brushes.Black, PrintLine, PF)
        ' PhotoSign receives Sign.jpg from SKCurDir. It is drawn 100 by 100 at x 605, starting 10
        ' above the account-number row, so it spans y 1000 to 1100.
        LoadPicture(PhotoSign, SKCurDir & "\Sign.jpg")
        e.Graphics.DrawImage(PhotoSign.Image, LeftMargin + 610, i * 20 + yPos - 10, 100, 100)


        i = i + 1
        PrnHead = "BANK NAME"
        e.Graphics.DrawString(PrnHead, Entry4, Brushes.Black, LeftMargin + 15, i * 20 + yPos, StringFormat.GenericTypographic)

        PrnHead = ":"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 125, TopMargin + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = "HDFC BANK"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 135, TopMargin + 0 + (i * 20), 250, 15)
        e.Graphics.DrawString(PrnHead, Entry4, Brushes.Black, PrintLine, PF)

        PrnHead = "For " & COM

        i = i + 1
        PrnHead = "IFSC CODE"
        e.Graphics.DrawString(PrnHead, Entry4, Brushes.Black, LeftMargin + 15, i * 20 + yPos, StringFormat.GenericTypographic)

        PrnHead = ":"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 125, TopMargin + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = "HDFC0000000"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 135, TopMargin + 0 + (i * 20), 250, 15)
        e.Graphics.DrawString(PrnHead, Entry4, Brushes.Black, PrintLine, PF)

        i = i + 1
        PrnHead = "BRANCH"
        e.Graphics.DrawString(PrnHead, Entry4, Brushes.Black, LeftMargin + 15, i * 20 + yPos, StringFormat.GenericTypographic)

        PrnHead = ":"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 125, TopMargin + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(PrnHead, Entry10, Brushes.Black, PrintLine, PF)

        PrnHead = "MAIN BRANCH, SAMPLETOWN"
        PrintLine = New RectangleF(LeftMargin + 10 + 5 + 135, TopMargin + 0 + (i * 20), 250, 15)
        e.Graphics.DrawString(PrnHead, Entry4, Brushes.Black, PrintLine, PF)

        i = i + 1
        ' The closing row is drawn 10 below the grid at y 1100, which is exactly where the
        ' signature image ends.
        PrnHead = "Subject to Sampletown juridiction"
        e.Graphics.DrawString(PrnHead, Entry4, Brushes.Black, LeftMargin + 15, i * 20 + yPos + 10, StringFormat.GenericTypographic)

        PrnHead = "This is a Computer Generated Invoice"
        e.Graphics.DrawString(PrnHead, Entry4, Brushes.Black, LeftMargin + 275, i * 20 + yPos + 10, StringFormat.GenericTypographic)

        PrnHead = "Authorised Signatory"
        e.Graphics.DrawString(PrnHead, Entry4, Brushes.Black, LeftMargin + 600, i * 20 + yPos + 10, StringFormat.GenericTypographic)
        ' Clearing HasMorePages ends the job after this page. PrintedLine keeps the count of
        ' summary rows printed.
        e.HasMorePages = False


    End Sub




End Class
