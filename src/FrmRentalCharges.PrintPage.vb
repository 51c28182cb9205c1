' Prints one page of a rental bill for the record named in SupSalPrint.txt, as the print
' document's PrintPage handler. It reads a reference, issue number, year control and date from
' that file. With them it queries the OutStanding, customer and Collection tables, then draws a
' fixed letterhead, a bill-to block, the rental detail line and a tax summary on 20-unit rows. The
' summary blocks are gated by the shared PresentLine and PrintedLine counters. When a page fills,
' the handler sets HasMorePages, and the next call redraws the header and skips blocks already
' printed. A fixed bank and signature footer closes the last page.
Imports System.Data.SqlClient
Partial Public Class FrmRentalCharges
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row index i drives almost every vertical position. Text rows sit at Tpos1 + i*20, so row 9
    ''' starts at y 190, and rules sit at 17 + i*20 + BPOS, just under the 15-high text box. Each
    ''' call starts i at zero again, so the letterhead and bill-to block are redrawn on every page.
    ''' PresentLine and PrintedLine live outside this method and carry progress from one page to the
    ''' next.
    ''' </summary>
    Private Sub SKPrint_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        PrintUnits(e.Graphics)
        ' Three alignments are reused for all cells: Str left-aligns labels and values, Stf
        ' right-aligns amounts against the right edge of their box, and Stc centres titles across
        ' the full width.
        Dim Str As New StringFormat()
        Str.Alignment = StringAlignment.Near

        Dim Stf As New StringFormat()
        Stf.Alignment = StringAlignment.Far

        Dim Stc As New StringFormat()
        Stc.Alignment = StringAlignment.Center

        Dim i As Integer
        Dim X As RectangleF = New RectangleF(80, 0, 150, 15)
        Dim rDate As Date
        Dim TPen As Pen
        Dim ItmFontsmall As Font
        Dim WStrLen As Integer
        Dim Rec(5) As String
        Dim Fields As String
        Dim Fval As String
        Dim RefNo As Double
        Dim RecIssno As Double
        Dim SupName As String
        Dim InvoiceDate As String
        Dim TaxPer As Double
        Dim TitName As String
        Dim Rsmain As SqlDataReader

        ItmFontsmall = New Font("Lucida Console", 10, FontStyle.Regular)

        TPen = New Pen(Color.Black, 1)

        SKPrint.DefaultPageSettings.Margins.Top = 0
        SKPrint.DefaultPageSettings.Margins.Left = 0
        Dim TPos, BPOS As Integer

        Dim PrnSetTop As Integer = 9
        Dim PrnSetRight As Integer
        Dim PrnSetLeft As Integer = 9
        Dim PrnSetBottom As Integer
        Dim Customer As String
        Dim tAmount As Double
        Dim Commission As Double
        Dim YearControl As String

        ' The border is a rectangle from (9, 9) to (786, 1120); the footer's last text line sits
        ' at y 1100, just inside the bottom edge.
        PrnSetBottom = 1120
        PrnSetRight = 786

        e.Graphics.DrawLine(TPen, PrnSetLeft, PrnSetTop, PrnSetTop, PrnSetBottom)
        e.Graphics.DrawLine(TPen, PrnSetRight, PrnSetTop, PrnSetRight, PrnSetBottom)
        e.Graphics.DrawLine(TPen, PrnSetTop, PrnSetBottom, PrnSetRight, PrnSetBottom)
        e.Graphics.DrawLine(TPen, PrnSetLeft, PrnSetTop, PrnSetRight, PrnSetTop)


        Dim SmFont As Font
        Dim STitFont As Font
        Dim STitBFont As Font
        Dim Etitfont As Font
        Dim Etitbigfont As Font
        Dim SigFont As Font
        Dim LogoFont As Font

        Dim Amt As Double

        Dim ToWord1 As String

        Dim PTotal As Double

        Dim GrossAmt As Double
        Dim gline As Integer

        PTotal = 0
        tAmount = 0
        Commission = 0
        Amt = 0
        ' The file is read line by line and only its first five lines are used; later lines are
        ' read and ignored. Each value is the text after the first colon, so "RefNo:125" gives
        ' 125. A line with no colon is taken whole, because InStr returns 0 and Mid then starts at
        ' position 1.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read,, Len(1))
        i = 0
        YearControl = ""
        Do While Not EOF(1)
            i = i + 1

            ap = LineInput(1)

            If i = 1 Then
                ' RefNo and RecIssno are Doubles, so the text is converted implicitly; non-numeric
                ' text raises an InvalidCastException here and nothing is drawn for the page.
                RefNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 2 Then
                RecIssno = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 3 Then
                SupName = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 4 Then
                YearControl = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 5 Then
                ' The date goes through a dd/MMM/yyyy string and back, so rDate keeps only the day
                ' with no time part; every later query compares rdate using this same format.
                Dim MDT As Date = Mid(ap, InStr(1, ap, ":") + 1)
                rDate = (CDate(MDT.ToString("dd/MMM/yyyy")))
            End If
        Loop
        FileClose(1)
        Dim Fnt As Font
        Fnt = New Font("Arial", 8, FontStyle.Regular)

        Dim FStf As Font
        ' The Try spans all drawing, so each Exit Sub taken at a page break or for the missing
        ' parameter still runs the Finally that disposes the fonts and pen.
        Try
        FStf = New Font("Arial", 6, FontStyle.Bold)

        SmFont = New Font("Arial", 10, FontStyle.Regular)

        STitFont = New Font("Arial", 12, FontStyle.Bold)

        STitBFont = New Font("Arial", 10, FontStyle.Bold)

        Etitfont = New Font("Arial", 8, FontStyle.Bold)

        Etitbigfont = New Font("Arial", 14, FontStyle.Bold)

        Sigfont = New Font("Arial", 10, FontStyle.Regular)

        Logofont = New Font("Times New Roman", 22, FontStyle.Bold)

        ' ItmFontsmall is swapped from Lucida Console to Arial 10 for the letterhead and header
        ' fields. The old instance is disposed first because only the last instance reaches
        ' DisposeAll in the Finally.
        ItmFontsmall.Dispose()
        ItmFontsmall = New Font("Arial", 10, FontStyle.Regular)

        BPOS = -100
        TPos = 75
        gline = 0

        e.PageSettings.Landscape = False
        Dim Tpos1 As Integer = 10
        ' TPos and tPos are the same variable. These values replace the ones set just above. With
        ' tPos at -5, tPos + 10 + 5 puts the left column at x 10, and the right-hand header column
        ' at x 410 with its values at x 545. BPOS equals Tpos1, so each rule falls 17 below the
        ' top of its row's text.
        TPos = -5
        BPOS = 10

        SKPrint.DefaultPageSettings.Landscape = False

        Customer = ""
        InvoiceDate = ""

        ' Text values are quoted with single quotes doubled, and RefNo and RecIssno pass through
        ' Val; rows whose de column is 'Y' are excluded here and in every later query. If a row
        ' matches, its DueDate is kept as InvoiceDate; otherwise InvoiceDate stays empty.
        Rsmain = SKDATA("Select *  from " & TranDB & ".Dbo.OutStanding S with (nolock) where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssno) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(s.de,'')<>'Y' and rdate='" & rDate.ToString("dd/MMM/yyyy") & "' ", MainCon)
        If Rsmain.Read Then
            InvoiceDate = Format(Rsmain("DueDate"), "dd/MMM/yyyy")
        End If
        ' Resetting i here makes the letterhead start on row 0 on every page.
        i = 0

        Dim TPen1 As Pen
        TPen1 = New Pen(Color.Black, 2)
        TPen1.Dispose()

        Dim rect1 As Rectangle
        rect1 = New Rectangle(30, 38, 120, 70)
        LoadPicture(PhotoLogo, SKCurDir & "\Logo.jpg")

        ' The logo fills a 120 by 70 box at (45, 30), left of the centred title; PhotoLogo must
        ' hold an image after LoadPicture, because DrawImage throws on a null image.
        e.Graphics.DrawImage(PhotoLogo.Image, tPos + 50, (i * 20) + BPOS + 20, 120, 70)

        TitName = "SOLTEVO GAZES"
        ' The firm name is centred over a 789-wide box on row 0, and PrnHead is drawn
        ' right-aligned on the same row, so both share the top line.
        X = New RectangleF(tPos + 10, (i * 20) + Tpos1 + 0, 789, 30)
        e.Graphics.DrawString(TitName, Logofont, Brushes.Black, X, Stc)

        TitName = Trim(PrnHead)
        X = New RectangleF(tPos + 10, (i * 20) + Tpos1 + 0, 780, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Stf)

        i = i + 2
        TitName = "1/1-A, MAIN STREET, "
        X = New RectangleF(tPos + 10, (i * 20) + Tpos1 + 0, 789, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Stc)

        i = i + 1
        TitName = "TOWN AREA, SALEM - 600 000."
        X = New RectangleF(tPos + 10, (i * 20) + Tpos1 + 0, 789, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Stc)

        i = i + 1
        TitName = "Phone : 0000-0000000, 0000000000, Email : office@gasagency.example"
        X = New RectangleF(tPos + 10, (i * 20) + Tpos1 + 0, 789, 20)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Stc)

        i = i + 1

        TitName = "GST No : 33AAAAA0000A1Z5  DL.No : TN00000000"
        X = New RectangleF(tPos + 10, (i * 20) + Tpos1 + 0, 789, 15)
        e.Graphics.DrawString(TitName, STitBFont, Brushes.Black, X, Stc)

        i = i + 1
        TitName = "UDAYAM Reg. TN-00-0000000"
        X = New RectangleF(tPos + 10, (i * 20) + Tpos1 + 0, 789, 15)
        e.Graphics.DrawString(TitName, STitBFont, Brushes.Black, X, Stc)

        i = i + 1

        ' i is 7 here, so this rule lands at y 17 + 140 + 10 = 167, just below the registration
        ' line on row 6.
        e.Graphics.DrawLine(TPen, tPos + 14, 17 + ((i * 20) + BPOS), 789, 17 + ((i * 20) + BPOS))

        i = i + 1
        TitName = "RENTAL BILL"
        X = New RectangleF(tPos + 10, (i * 20) + Tpos1 + 0, 789, 15)
        e.Graphics.DrawString(TitName, STitBFont, Brushes.Black, X, Stc)

        e.Graphics.DrawLine(TPen, tPos + 14, 17 + ((i * 20) + BPOS), 789, 17 + ((i * 20) + BPOS))

        ' gline keeps the y of the rule under the title (row 8, y 187) as the top of the column
        ' divider drawn after the State row.
        gline = 17 + (i * 20) + Tpos1 + 0
        i = i + 1
        '**** NEXT RECORD
        TitName = "Invoice No"
        X = New RectangleF(tPos + 10 + 5, Tpos1 + 0 + (i * 20), 90, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = ":"
        X = New RectangleF(tPos + 10 + 5 + 90, Tpos1 + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        ' The number printed as Invoice No is the issue number read from the file.
        TitName = Val(RecIssNo)
        X = New RectangleF(tPos + 10 + 5 + 90 + 10, Tpos1 + 0 + (i * 20), 100, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = "Transport Mode"
        X = New RectangleF(tPos + 10 + 5 + 400, Tpos1 + 0 + (i * 20), 125, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = ":"
        X = New RectangleF(tPos + 10 + 5 + 400 + 125, Tpos1 + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = ""
        ' Transport Mode here and Vehicle Number on the next row are drawn with empty values,
        ' leaving blank space after their colons.
        X = New RectangleF(tPos + 10 + 5 + 400 + 125 + 10, Tpos1 + 0 + (i * 20), 250, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        i = i + 1
        '**** NEXT RECORD
        TitName = "Invoice Date"
        X = New RectangleF(tPos + 10 + 5, Tpos1 + 0 + (i * 20), 90, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = ":"
        X = New RectangleF(tPos + 10 + 5 + 90, Tpos1 + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        ' Both Invoice Date and Date of Supply print rDate from the file.
        TitName = Format(rDate, "dd/MMM/yyyy")
        X = New RectangleF(tPos + 10 + 5 + 90 + 10, Tpos1 + 0 + (i * 20), 100, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = "Vehicle Number"
        X = New RectangleF(tPos + 10 + 5 + 400, Tpos1 + 0 + (i * 20), 125, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = ":"
        X = New RectangleF(tPos + 10 + 5 + 400 + 125, Tpos1 + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = ""
        X = New RectangleF(tPos + 10 + 5 + 400 + 125 + 10, Tpos1 + 0 + (i * 20), 250, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        i = i + 1
        '**** NEXT RECORD
        TitName = "Opening"
        X = New RectangleF(tPos + 10 + 5, Tpos1 + 0 + (i * 20), 125, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = ":"
        X = New RectangleF(tPos + 10 + 5 + 90, Tpos1 + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = "Date of Supply"
        X = New RectangleF(tPos + 10 + 5 + 400, Tpos1 + 0 + (i * 20), 125, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = ":"
        X = New RectangleF(tPos + 10 + 5 + 400 + 125, Tpos1 + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = Format(rDate, "dd/MMM/yyyy")
        X = New RectangleF(tPos + 10 + 5 + 400 + 125 + 10, Tpos1 + 0 + (i * 20), 250, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        i = i + 1
        '**** NEXT RECORD
        TitName = "State"
        X = New RectangleF(tPos + 10 + 5, Tpos1 + 0 + (i * 20), 90, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = ":"
        X = New RectangleF(tPos + 10 + 5 + 90, Tpos1 + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = "TAMILNADU"
        X = New RectangleF(tPos + 10 + 5 + 90 + 10, Tpos1 + 0 + (i * 20), 100, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = "Code :"
        ' The state code label and value are drawn at plain points (x 255 and x 305) rather than
        ' in boxes, in the bold 10-point font.
        e.Graphics.DrawString(TitName, STitBFont, Brushes.Black, tPos + 10 + 250, Tpos1 + 0 + (i * 20))

        TitName = "33"
        e.Graphics.DrawString(TitName, STitBFont, Brushes.Black, tPos + 10 + 300, Tpos1 + 0 + (i * 20))

        TitName = "Place of Supply"
        X = New RectangleF(tPos + 10 + 5 + 400, Tpos1 + 0 + (i * 20), 125, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = ":"
        X = New RectangleF(tPos + 10 + 5 + 400 + 125, Tpos1 + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        ' Place of Supply prints City, a value held outside this method, not the customer's city
        ' read below.
        TitName = Trim(City)
        X = New RectangleF(tPos + 10 + 5 + 400 + 125 + 10, Tpos1 + 0 + (i * 20), 250, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)


        e.Graphics.DrawLine(TPen, tPos + 14, 17 + ((i * 20) + BPOS), 789, 17 + ((i * 20) + BPOS))

        ' The divider at x 405 runs from gline under the title down to the rule below the State
        ' row, splitting the header fields into left and right columns.
        e.Graphics.DrawLine(TPen, tPos + 10 + 5 + 395, gline, tPos + 10 + 5 + 395, 17 + ((i * 20) + BPOS))

        i = i + 1
        TitName = "Bill to Party"
        X = New RectangleF(tPos + 10 + 5, Tpos1 + 0 + (i * 20), 789, 15)
        e.Graphics.DrawString(TitName, STitBFont, Brushes.Black, X, Stc)

        e.Graphics.DrawLine(TPen, tPos + 14, 17 + ((i * 20) + BPOS), 789, 17 + ((i * 20) + BPOS))

        ' The customer is found through the first Tcuscode in the table named by CollectionTable
        ' for the same reference, issue number, year control and date. If nothing matches, the
        ' whole bill-to block is skipped and i does not advance for it.
        Rsmain = SKDATA("Select top 1 C.Salutation,c.cuscode,C.NameT,c.cusname,c.doorno,c.add1,c.add2,c.add3,c.area,c.city,c.pincode,c.cell,c.phone,c.WholeSaleRate,C.TinNo,C.CstNo,C.GstNos,C.PanNo,C.State from customer C  with (nolock) where cuscode =(select top 1 Tcuscode from " & TranDB & ".Dbo." & CollectionTable & " S with (nolock) where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssno) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(s.de,'')<>'Y' and rdate='" & rDate.ToString("dd/MMM/yyyy") & "') ", MainCon)

        If Rsmain.Read Then

            i = i + 1
            '**** NEXT RECORD
            TitName = "Name"
            X = New RectangleF(tPos + 10 + 5, Tpos1 + 0 + (i * 20), 75, 15)
            e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

            TitName = ":"
            X = New RectangleF(tPos + 10 + 5 + 75, Tpos1 + 0 + (i * 20), 10, 15)
            e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

            ' NameT is preferred and cusname is the fallback when NameT is blank. A non-blank
            ' salutation is prefixed with a dot and no space, so "Dr" and "ABC" print as "Dr.ABC".
            ' CusName always receives cusname, whichever name is printed.
            TitName = Rsmain("nameT") & ""
            If Trim(TitName) = "" Then
                TitName = Rsmain("cusname") & ""
            End If
            CusName = Rsmain("cusname") & ""
            TitName = IIf(Trim(Rsmain("Salutation") & "") = "", "", Trim(Rsmain("Salutation") & "") & ".") & TitName
            X = New RectangleF(tPos + 10 + 5 + 85, Tpos1 + 0 + (i * 20), 700, 15)
            e.Graphics.DrawString(TitName, STitBFont, Brushes.Black, X, Str)


            i = i + 1
            '**** NEXT RECORD
            TitName = "Address"
            X = New RectangleF(tPos + 10 + 5, Tpos1 + 0 + (i * 20), 75, 15)
            e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

            TitName = ":"
            X = New RectangleF(tPos + 10 + 5 + 75, Tpos1 + 0 + (i * 20), 10, 15)
            e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

            ' Each address part is followed by a comma only when it is non-blank, so DoorNo "12",
            ' blank Add1 and Add2 "Main Road" give "12,Main Road".
            TitName = Trim(Rsmain("DoorNo") & "") & IIf(Trim(Rsmain("DoorNo") & "") = "", "", ",") & Trim(Rsmain("Add1") & "") & IIf(Trim(Rsmain("Add1") & "") = "", "", ",") & Trim(Rsmain("Add2") & "")
            X = New RectangleF(tPos + 10 + 5 + 85, Tpos1 + 0 + (i * 20), 700, 15)
            e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

            i = i + 1
            TitName = ":"
            X = New RectangleF(tPos + 10 + 5 + 75, Tpos1 + 0 + (i * 20), 10, 15)
            e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

            ' The second address row has only a colon and no label. City gets "-" plus the pin
            ' code only when a pin exists. " Phone : " is always added, and ", " with the cell
            ' number only when one is stored.
            TitName = Trim(Trim(Rsmain("City") & "") & IIf(Trim(Rsmain("PinCode") & "") = "", "", "-" & Trim(Rsmain("PinCode") & "")) & " Phone : " & Rsmain("phone") & IIf(Trim(Rsmain("Cell") & "") = "", "", ", " & Rsmain("cell") & ""))
            X = New RectangleF(tPos + 10 + 5 + 85, Tpos1 + 0 + (i * 20), 704, 15)
            e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

            i = i + 1
            '**** NEXT RECORD
            TitName = "GST No"
            X = New RectangleF(tPos + 10 + 5, Tpos1 + 0 + (i * 20), 75, 15)
            e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

            TitName = ":"
            X = New RectangleF(tPos + 10 + 5 + 75, Tpos1 + 0 + (i * 20), 10, 15)
            e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)


            TitName = Trim(Rsmain("GstNos") & "")
            X = New RectangleF(tPos + 10 + 5 + 85, Tpos1 + 0 + (i * 20), 704, 15)
            e.Graphics.DrawString(TitName, STitBFont, Brushes.Black, X, Str)

            i = i + 1
            '**** NEXT RECORD
            TitName = "State"
            X = New RectangleF(tPos + 10 + 5, Tpos1 + 0 + (i * 20), 75, 15)
            e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

            TitName = ":"
            X = New RectangleF(tPos + 10 + 5 + 75, Tpos1 + 0 + (i * 20), 10, 15)
            e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

            TitName = Trim(Rsmain("State") & "")
            X = New RectangleF(tPos + 10 + 5 + 85, Tpos1 + 0 + (i * 20), 510, 15)
            e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)


            ' The code beside the customer's state is the fixed text "33", not a value read from
            ' the row.
            TitName = "Code :"
            e.Graphics.DrawString(TitName, STitBFont, Brushes.Black, tPos + 10 + 600, Tpos1 + 0 + (i * 20))

            TitName = "33"
            e.Graphics.DrawString(TitName, STitBFont, Brushes.Black, tPos + 10 + 650, Tpos1 + 0 + (i * 20))

        End If
        Rsmain.Close()
        ' From here i continues from wherever the bill-to block stopped: with a customer found the
        ' Details heading falls on row 20 (y 410), and without one on row 15.
        i = i + 1
        e.Graphics.DrawLine(TPen, tPos + 14, 10 + ((i * 20) + BPOS), 789, 10 + ((i * 20) + BPOS))

        gline = 17 + (i * 20) + BPOS
        i = i + 1
        'Heading

        TitName = "Details"
        X = New RectangleF(tPos + 10 + 5, Tpos1 + 0 + (i * 20), 655, 15)
        e.Graphics.DrawString(TitName, Etitfont, Brushes.Black, X, Str)

        TitName = "Amount  "
        X = New RectangleF(tPos + 10 + 5 + 685, Tpos1 + 0 + (i * 20), 90, 15)
        e.Graphics.DrawString(TitName, Etitfont, Brushes.Black, X, Stf)

        i = i + 1
        e.Graphics.DrawLine(TPen, tPos + 14, 10 + ((i * 20) + BPOS), 789, 10 + ((i * 20) + BPOS))

        Dim NRow As Integer = 0

        ' From here ItmFontsmall is Lucida Console 9, which serves the colons in the bank footer.
        ' The Arial instance is disposed first so that the Finally disposes this one.
        ItmFontsmall.Dispose()
        ItmFontsmall = New Font("Lucida Console", 9, FontStyle.Regular)

        Dim RentalAccode As Double = 0

        ' The rental account code comes from ParamLong on the RENTALCHARGESCODE row; a missing
        ' row, a null value or a 0 all leave RentalAccode at 0.
        Rsmain = SKDATA("select * from paramcontrol where paramcode='RENTALCHARGESCODE'", MainCon)
        If Rsmain.Read Then
            If Rsmain("paramlong") IsNot DBNull.Value Then
                RentalAccode = Val(Rsmain("ParamLong") & "")
            End If
        End If
        ' When the code is 0 the user is told, and the handler exits with HasMorePages still
        ' false. That ends the print job with only the header and bill-to block on the page.
        If Val(RentalAccode) = 0 Then
            MsgBox("Please Fill ParamControl Set RENTAL CHARGES Account Code")
            FileClose(1)
            Exit Sub
        End If

        ' Only the first Collection row posted to the rental account for this reference is read.
        ' Amount is not assigned when no row matches, so the totals below then use whatever value
        ' Amount already holds.
        Rsmain = SKDATA("Select * from " & TranDB & ".Dbo.Collection S where CusCode=" & RentalAccode & " and refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssno) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & rDate.ToString("dd/MMM/yyyy") & "' ", MainCon)
        If Rsmain.Read Then
            PrnLine = PrnLine + 1
            NRow = NRow + 1
            ' i advances once for the record and again for each non-blank remark, so the row after
            ' the heading rule stays blank and the first remark prints on the one below it.
            i = i + 1

            ' The sign follows RecIss: "R" keeps the amount positive and anything else negates it,
            ' so an issue of 500 becomes -500 and reduces the bill.
            If UCase(Trim(Rsmain("RecIss") & "")) = "R" Then
                Amount = Val(Rsmain("Amount") & "")
            Else
                Amount = Val(Rsmain("Amount") & "") * (-1)
            End If

            ' Only the first remark line carries the amount at the right. Remarks1 and Remarks2
            ' are centred continuation lines without one, and a blank remark takes no row.
            TitName = Trim(Rsmain("Remarks") & "")
            If Trim(TitName) <> "" Then
                i = i + 1
                X = New RectangleF(tPos + 10 + 5, Tpos1 + 0 + (i * 20), 655, 15)
                e.Graphics.DrawString(TitName, Fnt, Brushes.Black, X, Stc)
                TitName = Format(Amount, "0.00")
                X = New RectangleF(tPos + 10 + 5 + 685, Tpos1 + 0 + (i * 20), 90, 15)
                e.Graphics.DrawString(TitName, Fnt, Brushes.Black, X, Stf)
            End If

            TitName = Trim(Rsmain("Remarks1") & "")
            If Trim(TitName) <> "" Then
                i = i + 1
                X = New RectangleF(tPos + 10 + 5, Tpos1 + 0 + (i * 20), 655, 15)
                e.Graphics.DrawString(TitName, Fnt, Brushes.Black, X, Stc)
            End If

            TitName = Trim(Rsmain("Remarks2") & "")
            If Trim(TitName) <> "" Then
                i = i + 1
                X = New RectangleF(tPos + 10 + 5, Tpos1 + 0 + (i * 20), 655, 15)
                e.Graphics.DrawString(TitName, Fnt, Brushes.Black, X, Stc)
            End If


        End If

        Tax = 0
        TaxPer = 0
        ' Tax sums every Collection row flagged 'T' for this reference, with the same
        ' receipt-positive, issue-negative sign rule, grouped by category. TaxPer is that
        ' category's Tax rate. Only the first group returned is read. With no tax rows both stay
        ' 0, and the total equals Amount.
        Rsmain = SKDATA("Select (select top 1 Tax from Category where Categorycode=S.CategoryCode) TaxPer,sum(Case when RecIss='R' then Amount else -Amount end) Tax from " & TranDB & ".Dbo.Collection S where flag='T' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssno) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & rDate.ToString("dd/MMM/yyyy") & "' Group by CategoryCode", MainCon)
        If Rsmain.Read Then
            Tax = Val(Rsmain("Tax") & "")
            TaxPer = Val(Rsmain("TaxPer") & "")
        End If
        ' Example: Amount 1000 and Tax 180 at TaxPer 18 give TotAmount 1180, and the summary
        ' prints CGST 9 % 90.00 and SGST 9 % 90.00.
        TotAmount = Amount + Tax

        ' Each summary block from here raises PresentLine and draws only while PrintedLine is
        ' behind it, then advances PrintedLine, so the twelve blocks are counted 1 to 12. On a
        ' break, PresentLine returns to 0, and the next page skips every block whose count is at
        ' or below PrintedLine. For example, a break after the CGST block (PrintedLine 5) makes
        ' the next page resume at SGST.
        PresentLine = PresentLine + 1

        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            e.Graphics.DrawLine(TPen, tPos + 14, 10 + ((i * 20) + BPOS), 789, 10 + ((i * 20) + BPOS))
        End If

        ' Row 53 is the last row a content block may use; passing it asks for another page and
        ' leaves the rest of this one blank.
        If i > 53 Then
            PresentLine = 0
            e.HasMorePages = True

            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        TitName = ""
        PresentLine = PresentLine + 1

        ' gline marks the top of the right-hand summary column, at the rule drawn by the first
        ' block, so the divider at x 515 can later run down from here.
        gline = 10 + ((i * 20) + BPOS)
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            TitName = "TOTAL"
            X = New RectangleF(tPos + 10 + 5 + 30, Tpos1 + 0 + (i * 20), 125, 15)
            e.Graphics.DrawString(TitName, Etitfont, Brushes.Black, X, Str)

            TitName = ""
            X = New RectangleF(tPos + 10 + 5 + 405, Tpos1 + 0 + (i * 20), 40, 15)
            e.Graphics.DrawString(TitName, Etitfont, Brushes.Black, X, Stf)

            TitName = ""
            X = New RectangleF(tPos + 10 + 5 + 505, Tpos1 + 0 + (i * 20), 80, 15)
            e.Graphics.DrawString(TitName, Etitfont, Brushes.Black, X, Stf)


            ' The TOTAL row prints TotAmount with two decimals, right-aligned in the amount column
            ' that spans x 695 to 785.
            TitName = Format(Val(CStr(TotAmount) & ""), "0.00")
            X = New RectangleF(tPos + 10 + 5 + 685, Tpos1 + 0 + (i * 20), 90, 15)
            e.Graphics.DrawString(TitName, Etitfont, Brushes.Black, X, Stf)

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
            e.Graphics.DrawLine(TPen, tPos + 14, 10 + ((i * 20) + BPOS), 789, 10 + ((i * 20) + BPOS))

            e.Graphics.DrawLine(TPen, tPos + 14, 10 + ((i * 20) + BPOS), 789, 10 + ((i * 20) + BPOS))

        End If
        If i > 53 Then
            PresentLine = 0
            e.HasMorePages = True

            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        gline = 10 + ((i * 20) + BPOS)

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            TitName = "Total Amount Before Tax "
            X = New RectangleF(tPos + 10 + 5 + 505, Tpos1 + 0 + (i * 20), 180, 15)
            e.Graphics.DrawString(TitName, Fnt, Brushes.Black, X, Str)

            TitName = Format(Val(Amount), "0.00")
            X = New RectangleF(tPos + 10 + 5 + 685, Tpos1 + 0 + (i * 20), 90, 15)
            e.Graphics.DrawString(TitName, Fnt, Brushes.Black, X, Stf)
        End If
        If i > 53 Then
            ' On a break inside the tax summary, the divider at x 515 is closed one row below the
            ' current row, and gline moves to this row before HasMorePages asks for another page.
            e.Graphics.DrawLine(TPen, tPos + 10 + 5 + 505, gline, tPos + 10 + 5 + 505, 10 + (((i + 1) * 20) + BPOS))
            gline = 10 + ((i * 20) + BPOS)
            PresentLine = 0
            e.HasMorePages = True

            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            ' The rate is halved into text, so TaxPer 18 reads "CGST 9 %". The tax is split evenly
            ' between CGST and SGST, so Tax 181 shows 90.50 on each line.
            TitName = "CGST " & Val(TaxPer) / 2 & " %"
            X = New RectangleF(tPos + 10 + 5 + 505, Tpos1 + 0 + (i * 20), 180, 15)
            e.Graphics.DrawString(TitName, Fnt, Brushes.Black, X, Str)

            TitName = Format(Val(Tax) / 2, "0.00")
            X = New RectangleF(tPos + 10 + 5 + 685, Tpos1 + 0 + (i * 20), 90, 15)
            e.Graphics.DrawString(TitName, Fnt, Brushes.Black, X, Stf)
        End If
        If i > 53 Then
            e.Graphics.DrawLine(TPen, tPos + 10 + 5 + 505, gline, tPos + 10 + 5 + 505, 10 + (((i + 1) * 20) + BPOS))
            gline = 10 + ((i * 20) + BPOS)
            PresentLine = 0
            e.HasMorePages = True

            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            TitName = "SGST " & Val(TaxPer) / 2 & " %"
            X = New RectangleF(tPos + 10 + 5 + 505, Tpos1 + 0 + (i * 20), 180, 15)
            e.Graphics.DrawString(TitName, Fnt, Brushes.Black, X, Str)

            TitName = Format(Val(Tax) / 2, "0.00")
            X = New RectangleF(tPos + 10 + 5 + 685, Tpos1 + 0 + (i * 20), 90, 15)
            e.Graphics.DrawString(TitName, Fnt, Brushes.Black, X, Stf)
        End If
        If i > 53 Then
            e.Graphics.DrawLine(TPen, tPos + 10 + 5 + 505, gline, tPos + 10 + 5 + 505, 10 + (((i + 1) * 20) + BPOS))
            gline = 10 + ((i * 20) + BPOS)
            PresentLine = 0
            e.HasMorePages = True

            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            TitName = "Total Tax Amount"
            X = New RectangleF(tPos + 10 + 5 + 505, Tpos1 + 0 + (i * 20), 180, 15)
            e.Graphics.DrawString(TitName, Fnt, Brushes.Black, X, Str)

            TitName = Format(Val(Tax), "0.00")
            X = New RectangleF(tPos + 10 + 5 + 685, Tpos1 + 0 + (i * 20), 90, 15)
            e.Graphics.DrawString(TitName, Fnt, Brushes.Black, X, Stf)

        End If
        If i > 53 Then
            e.Graphics.DrawLine(TPen, tPos + 10 + 5 + 505, gline, tPos + 10 + 5 + 505, 10 + (((i + 1) * 20) + BPOS))
            gline = 10 + ((i * 20) + BPOS)
            PresentLine = 0
            e.HasMorePages = True

            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            TitName = "Total Amount After Tax"
            X = New RectangleF(tPos + 10 + 5 + 505, Tpos1 + 0 + (i * 20), 180, 15)
            e.Graphics.DrawString(TitName, Fnt, Brushes.Black, X, Str)

            TitName = Format(Val(TotAmount), "0.00")
            X = New RectangleF(tPos + 10 + 5 + 685, Tpos1 + 0 + (i * 20), 90, 15)
            e.Graphics.DrawString(TitName, Fnt, Brushes.Black, X, Stf)

        End If
        If i > 53 Then
            e.Graphics.DrawLine(TPen, tPos + 10 + 5 + 505, gline, tPos + 10 + 5 + 505, 10 + (((i + 1) * 20) + BPOS))
            gline = 10 + ((i * 20) + BPOS)
            PresentLine = 0
            e.HasMorePages = True

            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        ToWord1 = ""
        If i > 53 Then
            e.Graphics.DrawLine(TPen, tPos + 10 + 5 + 505, gline, tPos + 10 + 5 + 505, 10 + (((i + 1) * 20) + BPOS))
            gline = 10 + ((i * 20) + BPOS)
            PresentLine = 0
            e.HasMorePages = True

            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        ' TotAmount is rounded to whole units here, after the After Tax line has printed it with
        ' decimals. So 1180.40 shows as 1180.40 above but as 1,180.00 in the TOTAL AMOUNT box, and
        ' its words follow the rounded value.
        TotAmount = Format(TotAmount, "0")

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            TitName = "GST on Reverse Charge"
            X = New RectangleF(tPos + 10 + 5 + 505, Tpos1 + 0 + (i * 20), 200, 15)
            e.Graphics.DrawString(TitName, Fnt, Brushes.Black, X, Str)

            ' The reverse-charge amount is always the fixed text "0".
            TitName = "0"
            X = New RectangleF(tPos + 10 + 5 + 685, Tpos1 + 0 + (i * 20), 90, 15)
            e.Graphics.DrawString(TitName, Fnt, Brushes.Black, X, Stf)

        End If

        If i > 53 Then
            e.Graphics.DrawLine(TPen, tPos + 10 + 5 + 505, gline, tPos + 10 + 5 + 505, 10 + (((i + 1) * 20) + BPOS))
            gline = 10 + ((i * 20) + BPOS)
            PresentLine = 0
            e.HasMorePages = True

            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1

        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            e.Graphics.DrawLine(TPen, tPos + 14, 10 + ((i * 20) + BPOS), 789, 10 + ((i * 20) + BPOS))

        End If
        If i > 53 Then
            e.Graphics.DrawLine(TPen, tPos + 10 + 5 + 505, gline, tPos + 10 + 5 + 505, 10 + (((i + 1) * 20) + BPOS))
            gline = 10 + ((i * 20) + BPOS)
            PresentLine = 0
            e.HasMorePages = True

            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1
        'Total Amount in Words
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            ' NoToWord receives the absolute value, so a negative total is spelled without a sign
            ' while the number beside it keeps one. The 500 by 34 box leaves room for the words to
            ' wrap onto a second line.
            TitName = SKPer.NoToWord(IIf(Val(TotAmount) < 0, Val(TotAmount) * (-1), Val(TotAmount)))
            X = New RectangleF(tPos + 10 + 5 + 5, Tpos1 + 5 + (i * 20), 500, 34)
            e.Graphics.DrawString(TitName, Fnt, Brushes.Black, X, Stc)

            TitName = "TOTAL AMOUNT"
            X = New RectangleF(tPos + 10 + 5 + 505, Tpos1 + 5 + (i * 20), 200, 15)
            e.Graphics.DrawString(TitName, Etitfont, Brushes.Black, X, Str)

            TitName = Format(Val(TotAmount), "#,##,##,##,###.00")
            ' The large total sits in a 150 by 25 box from x 635, right-aligned to the same x 785
            ' edge as the other amounts.
            X = New RectangleF(tPos + 10 + 5 + 625, Tpos1 + 0 + (i * 20), 150, 25)
            e.Graphics.DrawString(TitName, Etitbigfont, Brushes.Black, X, Stf)

        End If
        If i > 53 Then
            e.Graphics.DrawLine(TPen, tPos + 10 + 5 + 505, gline, tPos + 10 + 5 + 505, 10 + (((i + 1) * 20) + BPOS))
            gline = 10 + ((i * 20) + BPOS)
            PresentLine = 0
            e.HasMorePages = True

            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            i = i + 1
            e.Graphics.DrawLine(TPen, tPos + 14, 10 + ((i * 20) + BPOS), 789, 10 + ((i * 20) + BPOS))

            ' This closing block draws the summary's bottom rule and the divider at x 515 from
            ' gline down to it, separating the words from the labels and amounts.
            e.Graphics.DrawLine(TPen, tPos + 10 + 5 + 505, gline, tPos + 10 + 5 + 505, 10 + ((i * 20) + BPOS))
        End If
        ' The footer uses fixed rows 48 to 53. If the content has passed row 47, it moves to a new
        ' page, which keeps the following page in portrait.
        If i > 47 Then
            ' On the new page every summary block is already counted in PrintedLine, so none of
            ' them draws; i stays near the detail rows, and the footer follows on that page.
            PresentLine = 0
            e.HasMorePages = True

            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        ' i is forced to 48 wherever the content ended. The footer therefore always takes the same
        ' area: a rule at y 980, bank rows at y 990 to 1070, and the closing notes at y 1100.
        i = 48

        e.Graphics.DrawLine(TPen, tPos + 14, 10 + ((i * 20) + BPOS), 789, 10 + ((i * 20) + BPOS))

        i = 49

        TitName = "BANK A/C Name"
        ' Footer labels are drawn at points with GenericTypographic at y i*20 + BPOS. That equals
        ' the Tpos1-based row top used by the colon and value boxes, because BPOS and Tpos1 are
        ' both 10.
        e.Graphics.DrawString(TitName, SmFont, Brushes.Black, tPos + 15, (i * 20) + BPOS, StringFormat.GenericTypographic)

        TitName = ":"
        X = New RectangleF(tPos + 10 + 5 + 125, Tpos1 + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = "SOLTEVO GAZES"
        X = New RectangleF(tPos + 10 + 5 + 135, Tpos1 + 0 + (i * 20), 250, 15)
        e.Graphics.DrawString(TitName, SmFont, Brushes.Black, X, Str)

        ' The certification sentence uses the 6-point bold FStf so it fits the 255-wide box on the
        ' right.
        TitName = "Ceritified that the particulars given above are true and correct"
        X = New RectangleF(tPos + 10 + 5 + 525, Tpos1 + 0 + (i * 20), 255, 15)
        e.Graphics.DrawString(TitName, FStf, Brushes.Black, X, Str)

        i = i + 1
        TitName = "BANK A/C No"
        e.Graphics.DrawString(TitName, SmFont, Brushes.Black, tPos + 15, (i * 20) + BPOS, StringFormat.GenericTypographic)

        TitName = ":"
        X = New RectangleF(tPos + 10 + 5 + 125, Tpos1 + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = "00000000000000"
        X = New RectangleF(tPos + 10 + 5 + 135, Tpos1 + 0 + (i * 20), 250, 15)
        e.Graphics.DrawString(TitName, SmFont, Brushes.Black, X, Str)


        LoadPicture(PhotoSign, SKCurDir & "\Sign.jpg")

        ' The signature image is 100 by 100 and starts 10 above row 50's top (y 1000). It covers x
        ' 605 to 705 down to the Authorised Signatory line at y 1100.
        e.Graphics.DrawImage(PhotoSign.Image, tPos + 610, (i * 20) + BPOS - 10, 100, 100)


        i = i + 1
        TitName = "BANK NAME"
        e.Graphics.DrawString(TitName, SmFont, Brushes.Black, tPos + 15, (i * 20) + BPOS, StringFormat.GenericTypographic)

        TitName = ":"
        X = New RectangleF(tPos + 10 + 5 + 125, Tpos1 + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = "HDFC BANK"
        X = New RectangleF(tPos + 10 + 5 + 135, Tpos1 + 0 + (i * 20), 250, 15)
        e.Graphics.DrawString(TitName, SmFont, Brushes.Black, X, Str)
        TitName = "For " & COM


        i = i + 1
        TitName = "IFSC CODE"
        e.Graphics.DrawString(TitName, SmFont, Brushes.Black, tPos + 15, (i * 20) + BPOS, StringFormat.GenericTypographic)

        TitName = ":"
        X = New RectangleF(tPos + 10 + 5 + 125, Tpos1 + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = "HDFC0001281"
        X = New RectangleF(tPos + 10 + 5 + 135, Tpos1 + 0 + (i * 20), 250, 15)
        e.Graphics.DrawString(TitName, SmFont, Brushes.Black, X, Str)

        i = i + 1
        TitName = "BRANCH"
        e.Graphics.DrawString(TitName, SmFont, Brushes.Black, tPos + 15, (i * 20) + BPOS, StringFormat.GenericTypographic)

        TitName = ":"
        X = New RectangleF(tPos + 10 + 5 + 125, Tpos1 + 0 + (i * 20), 10, 15)
        e.Graphics.DrawString(TitName, ItmFontsmall, Brushes.Black, X, Str)

        TitName = "FAIRLANDS, SALEM"
        X = New RectangleF(tPos + 10 + 5 + 135, Tpos1 + 0 + (i * 20), 250, 15)
        e.Graphics.DrawString(TitName, SmFont, Brushes.Black, X, Str)

        i = i + 1
        TitName = "Subject to Salem juridiction"
        e.Graphics.DrawString(TitName, SmFont, Brushes.Black, tPos + 15, (i * 20) + BPOS + 10, StringFormat.GenericTypographic)


        TitName = "This is a Computer Generated Invoice"
        e.Graphics.DrawString(TitName, SmFont, Brushes.Black, tPos + 275, (i * 20) + BPOS + 10, StringFormat.GenericTypographic)

        TitName = "Authorised Signatory"
        e.Graphics.DrawString(TitName, SmFont, Brushes.Black, tPos + 600, (i * 20) + BPOS + 10, StringFormat.GenericTypographic)

        ' Clearing HasMorePages ends the job after this page. PrintedLine and PresentLine keep
        ' their final values, so they must be back at zero before another job, or its blocks would
        ' be skipped.
        e.HasMorePages = False

        Finally
            ' DisposeAll gets every font and the pen made for this page. ItmFontsmall here is the
            ' last of its three instances; the earlier two were disposed where they were replaced.
            DisposeAll(Fnt, FStf, SmFont, STitFont, STitBFont, Etitfont, Etitbigfont, SigFont, LogoFont, ItmFontsmall, TPen)
        End Try
    End Sub


End Class
