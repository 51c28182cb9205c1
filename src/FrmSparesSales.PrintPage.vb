' Renders a spares sales bill, one page per call, from the form's print document. The handler
' reads the bill's keys (reference number, issue number, year control and bill date) from a small
' text file. It then queries the transaction and customer tables with those keys to fill a fixed
' header, a bill-to block, the detail line, tax summary rows and a bank and signature footer.
' Vertical position is a row counter times a 20-unit line height plus a top offset, and a page
' break is requested once the counter passes a limit. The shared PresentLine and PrintedLine
' counters persist between calls, so summary rows drawn on an earlier page are skipped on the next
' one.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Math

Partial Public Class FrmSparesSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per page while the print job continues; setting e.HasMorePages to True makes the
    ''' print document call it again. Every call redraws the frame, header, bill-to block and detail
    ''' line, while the summary rows after the detail line are gated by the shared PresentLine and
    ''' PrintedLine counters. PgCnt counts lines while the control file is read, then becomes the
    ''' row index: a row's top is PgCnt * LineHgt + curY, so row 8 with curY 10 sits at 170.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object,
                                  ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
        Handles SKPrint.PrintPage
        PrintUnits(e.Graphics)
        Dim newFont, smallFont, tinyFont As System.Drawing.Font
        Dim Linmar As Date
        Dim ToFDate, FrmFDate As Double
        Dim NumBilltypes As String
        Dim YearCtrl As String
        Dim ChqPrin As String
        Dim CmpnyName As String
        Dim newFont1, newFont2, newFont3, newFont4, newFont5, newFont6, newFont7, newFont10,
            newFont11 As System.Drawing.Font
        Dim leftMargin, TopMargin As Integer
        Dim curX, curY As Integer
        Const LineHgt As Integer = 20
        Dim PgCnt As Integer
        Dim MaxWidth, MaxHeight As Integer
        Dim objPen As Pen
        ' Three alignments are used throughout: myformat draws left-aligned text, myfar
        ' right-aligns text such as amounts, and sf centres titles and remark lines, each within
        ' the rectangle it is given.
        Dim myformat As StringFormat = New StringFormat()
        myformat.Alignment = StringAlignment.Near
        Dim myfar As StringFormat = New StringFormat()
        myfar.Alignment = StringAlignment.Far
        Dim sf As StringFormat
        sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        Dim rectF1 As New RectangleF(80, 0, 150, 15)
        Dim mc As Integer
        Dim Command As String
        Dim ReadOnlyRecord As SqlDataReader
        Try
        smallFont = New System.Drawing.Font("Lucida Console", 10, System.Drawing.FontStyle.Regular)
        objPen = New Pen(Color.Black, 1)
        SKPrint.DefaultPageSettings.Margins.Top = 0
        SKPrint.DefaultPageSettings.Margins.Left = 0
        leftMargin = 9
        TopMargin = 9

        ' The frame spans x from 9 to 786 and y from 9 to 1120. In the four DrawLine calls below,
        ' MaxHeight supplies the right edge's x and MaxWidth the bottom edge's y.
        MaxWidth = 1120
        MaxHeight = 786
        e.Graphics.DrawLine(objPen, leftMargin, TopMargin, TopMargin, MaxWidth)
        e.Graphics.DrawLine(objPen, MaxHeight, TopMargin, MaxHeight, MaxWidth)
        e.Graphics.DrawLine(objPen, TopMargin, MaxWidth, MaxHeight, MaxWidth)
        e.Graphics.DrawLine(objPen, leftMargin, TopMargin, MaxHeight, TopMargin)

        ' The control file is read line by line, and each of its first five lines supplies the
        ' text after its first colon. When a line has no colon, InStr returns 0 and Mid from
        ' position 1 keeps the whole line. Lines beyond the fifth are read and ignored, and a
        ' shorter file leaves the remaining values at their defaults.
        FileSystem.FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        PgCnt = 0
        YearCtrl = ""
        Do While Not EOF(1)
            PgCnt = PgCnt + 1
            ap = LineInput(1)
            Select Case PgCnt
                Case 1
                    ' ToFDate and FrmFDate are Double, so the text is converted on assignment, and
                    ' a non-numeric value makes the assignment throw.
                    ToFDate = Mid(ap, InStr(1, ap, ":") + 1)
                Case 2
                    FrmFDate = Mid(ap, InStr(1, ap, ":") + 1)
                Case 3
                    NumBilltypes = Mid(ap, InStr(1, ap, ":") + 1)
                Case 4
                    YearCtrl = Mid(ap, InStr(1, ap, ":") + 1)
                Case 5
                    ' Converting the date to dd/MMM/yyyy text and back discards any time of day.
                    ' Later queries and printed fields therefore use the date alone.
                    Linmar = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                    Linmar = CDate(Linmar.ToString("dd/MMM/yyyy"))
            End Select
        Loop
        FileSystem.FileClose(1)
        newFont = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular)
        tinyFont = New System.Drawing.Font("Arial", 6, System.Drawing.FontStyle.Bold)

        newFont1 = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Regular)
        newFont2 = New System.Drawing.Font("Arial", 12, System.Drawing.FontStyle.Bold)
        newFont3 = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Bold)
        newFont4 = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Bold)
        newFont5 = New System.Drawing.Font("Arial", 14, System.Drawing.FontStyle.Bold)
        newFont6 = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Regular)
        newFont10 = New System.Drawing.Font("Times New Roman", 22, System.Drawing.FontStyle.Bold)
        newFont11 = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Regular)
        curX = -100
        curY = 75
        mc = 0
        e.PageSettings.Landscape = False
        ' curX of -5 and curY of 10 are the origin for every position below. Text rectangles start
        ' at curX + 10 + 5, which is x 10, and rules start at curX + 14, which is x 9 and matches
        ' the frame's left edge.
        curX = -5
        curY = 10
        SKPrint.DefaultPageSettings.Landscape = False
        CmpnyName = ""
        ChqPrin = ""

        ' Every bill query here selects the same bill by refno, RecIssNo, yearcontrol and rdate,
        ' and leaves out rows whose de column is Y. Single quotes in the year control are doubled
        ' so they stay inside the SQL string literal, and the date is sent as dd/MMM/yyyy text.
        Command = "Select *  from " & TRANDB & ".Dbo.OutStanding S with (nolock) where refno=" & Val(ToFDate) & _
                  " and RecIssNo=" & Val(FrmFDate) & " and yearcontrol='" & Replace(Trim(YearCtrl), "'", "''") & _
                  "' and isnull(s.de,'')<>'Y' and rdate='" & Linmar.ToString("dd/MMM/yyyy") & "' "
        ReadOnlyRecord = SKDATA(Command, MainCon)
        ' Only the first matching row's DueDate is read, formatted as dd/MMM/yyyy; when no row
        ' matches, ChqPrin stays empty.
        If ReadOnlyRecord.Read Then ChqPrin = Format(ReadOnlyRecord.Item("DueDate"), "dd/MMM/yyyy")
        PgCnt = 0
        ' The logo is loaded from Logo.jpg in the program's folder into PhotoLogo. It is drawn 120
        ' by 70 from y 30, overlapping the first header rows rather than taking rows of its own.
        LoadPicture(PhotoLogo, SKCurDir & "\Logo.jpg")
        e.Graphics.DrawImage(PhotoLogo.Image, curX + 50, PgCnt * LineHgt + curY + 20, 120, 70)
        CmpnyName = "SAMPLE GASES"
        rectF1 = New RectangleF(curX + 10, PgCnt * LineHgt + curY + 0, 789, 30)
        ' The company name is centred across the 789-wide rectangle on row 0, and PrnHead is
        ' right-aligned on the same row.
        e.Graphics.DrawString(CmpnyName, newFont10, Brushes.Black, rectF1, sf)
        CmpnyName = Trim(PrnHead)
        rectF1 = New RectangleF(curX + 10, PgCnt * LineHgt + curY + 0, 780, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myfar)
        ' The name's 30-high rectangle reaches into row 1, so the address starts on row 2.
        PgCnt = PgCnt + 2
        CmpnyName = "12-A, MAIN STREET, "
        rectF1 = New RectangleF(curX + 10, PgCnt * LineHgt + curY + 0, 789, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, sf)
        PgCnt = PgCnt + 1
        CmpnyName = "SAMPLE NAGAR, SAMPLETOWN - 600 000."
        rectF1 = New RectangleF(curX + 10, PgCnt * LineHgt + curY + 0, 789, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, sf)
        PgCnt = PgCnt + 1
        CmpnyName = "Phone : 0000-0000000, 0000000000, Email : info@samplegases.example"
        rectF1 = New RectangleF(curX + 10, PgCnt * LineHgt + curY + 0, 789, 20)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, sf)
        PgCnt = PgCnt + 1
        CmpnyName = "GST No : 00XXXXX0000X0XX  DL.No : XX00000000"
        rectF1 = New RectangleF(curX + 10, PgCnt * LineHgt + curY + 0, 789, 15)
        e.Graphics.DrawString(CmpnyName, newFont3, Brushes.Black, rectF1, sf)
        PgCnt = PgCnt + 1
        CmpnyName = "UDAYAM Reg. XX-00-0000000"
        rectF1 = New RectangleF(curX + 10, PgCnt * LineHgt + curY + 0, 789, 15)
        e.Graphics.DrawString(CmpnyName, newFont3, Brushes.Black, rectF1, sf)
        PgCnt = PgCnt + 1
        ' Rows 7 and 8 each get a rule 17 units below their top, boxing the SPARES BILL title
        ' between them.
        e.Graphics.DrawLine(objPen, curX + 14, 17 + (PgCnt * LineHgt + curY), 789, 17 + (PgCnt * LineHgt + curY))
        PgCnt = PgCnt + 1
        CmpnyName = "SPARES BILL"
        rectF1 = New RectangleF(curX + 10, PgCnt * LineHgt + curY + 0, 789, 15)
        e.Graphics.DrawString(CmpnyName, newFont3, Brushes.Black, rectF1, sf)
        e.Graphics.DrawLine(objPen, curX + 14, 17 + (PgCnt * LineHgt + curY), 789, 17 + (PgCnt * LineHgt + curY))
        ' mc keeps the lower rule's y, 17 + 8 * 20 + 10 = 187, as the top of the column divider
        ' drawn after row 12.
        mc = 17 + PgCnt * LineHgt + curY + 0
        PgCnt = PgCnt + 1
        CmpnyName = "Invoice No"
        ' Rows 9 to 12 form two label columns measured from x 10. Left labels start there, with
        ' the colon 90 further along and the value 10 after that. Right labels start 400 along,
        ' with their colon at 525 and their value at 535. Transport Mode and Vehicle Number get
        ' empty strings as values, leaving blanks on the form.
        rectF1 = New RectangleF(curX + 10 + 5, curY + 0 + PgCnt * LineHgt, 90, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        CmpnyName = ":"
        rectF1 = New RectangleF(curX + 10 + 5 + 90, curY + 0 + PgCnt * LineHgt, 10, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        ' FrmFDate, from the control file's second line, is printed as the invoice number; Val
        ' makes it a number, which becomes text on assignment to CmpnyName.
        CmpnyName = Val(FrmFDate)
        rectF1 = New RectangleF(curX + 10 + 5 + 90 + 10, curY + 0 + PgCnt * LineHgt, 100, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        CmpnyName = "Transport Mode"
        rectF1 = New RectangleF(curX + 10 + 5 + 400, curY + 0 + PgCnt * LineHgt, 125, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        CmpnyName = ":"
        rectF1 = New RectangleF(curX + 10 + 5 + 525, curY + 0 + PgCnt * LineHgt, 10, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        CmpnyName = ""
        rectF1 = New RectangleF(curX + 10 + 5 + 525 + 10, curY + 0 + PgCnt * LineHgt, 250, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        PgCnt = PgCnt + 1
        CmpnyName = "Invoice Date"
        rectF1 = New RectangleF(curX + 10 + 5, curY + 0 + PgCnt * LineHgt, 90, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        CmpnyName = ":"
        rectF1 = New RectangleF(curX + 10 + 5 + 90, curY + 0 + PgCnt * LineHgt, 10, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        CmpnyName = Format(Linmar, "dd/MMM/yyyy")
        rectF1 = New RectangleF(curX + 10 + 5 + 90 + 10, curY + 0 + PgCnt * LineHgt, 100, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        CmpnyName = "Vehicle Number"
        rectF1 = New RectangleF(curX + 10 + 5 + 400, curY + 0 + PgCnt * LineHgt, 125, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        CmpnyName = ":"
        rectF1 = New RectangleF(curX + 10 + 5 + 525, curY + 0 + PgCnt * LineHgt, 10, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        CmpnyName = ""
        rectF1 = New RectangleF(curX + 10 + 5 + 525 + 10, curY + 0 + PgCnt * LineHgt, 250, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        PgCnt = PgCnt + 1
        CmpnyName = "Opening"
        rectF1 = New RectangleF(curX + 10 + 5, curY + 0 + PgCnt * LineHgt, 125, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        CmpnyName = ":"
        rectF1 = New RectangleF(curX + 10 + 5 + 90, curY + 0 + PgCnt * LineHgt, 10, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        CmpnyName = "Date of Supply"
        rectF1 = New RectangleF(curX + 10 + 5 + 400, curY + 0 + PgCnt * LineHgt, 125, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        CmpnyName = ":"
        rectF1 = New RectangleF(curX + 10 + 5 + 525, curY + 0 + PgCnt * LineHgt, 10, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        ' Date of Supply repeats the bill date taken from the control file's fifth line.
        CmpnyName = Format(Linmar, "dd/MMM/yyyy")
        rectF1 = New RectangleF(curX + 10 + 5 + 525 + 10, curY + 0 + PgCnt * LineHgt, 250, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        PgCnt = PgCnt + 1
        CmpnyName = "State"
        rectF1 = New RectangleF(curX + 10 + 5, curY + 0 + PgCnt * LineHgt, 90, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        CmpnyName = ":"
        rectF1 = New RectangleF(curX + 10 + 5 + 90, curY + 0 + PgCnt * LineHgt, 10, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        CmpnyName = "TAMILNADU"
        rectF1 = New RectangleF(curX + 10 + 5 + 90 + 10, curY + 0 + PgCnt * LineHgt, 100, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        CmpnyName = "Code :"
        ' Code and its number use the point overload of DrawString, so they have no bounding
        ' rectangle and are neither wrapped nor clipped.
        e.Graphics.DrawString(CmpnyName, newFont3, Brushes.Black, curX + 10 + 250, curY + 0 + PgCnt * LineHgt)
        CmpnyName = "33"
        e.Graphics.DrawString(CmpnyName, newFont3, Brushes.Black, curX + 10 + 300, curY + 0 + PgCnt * LineHgt)
        CmpnyName = "Place of Supply"
        rectF1 = New RectangleF(curX + 10 + 5 + 400, curY + 0 + PgCnt * LineHgt, 125, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        CmpnyName = ":"
        rectF1 = New RectangleF(curX + 10 + 5 + 525, curY + 0 + PgCnt * LineHgt, 10, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        ' Place of Supply shows the shared city field, trimmed.
        CmpnyName = Trim(city)
        rectF1 = New RectangleF(curX + 10 + 5 + 525 + 10, curY + 0 + PgCnt * LineHgt, 250, 15)
        e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
        ' These two lines close the field grid. A rule runs under row 12 at 17 + 12 * 20 + 10 =
        ' 267, and a vertical divider at x 405 runs from mc (187) down to that rule, separating
        ' the left and right label columns.
        e.Graphics.DrawLine(objPen, curX + 14, 17 + (PgCnt * LineHgt + curY), 789, 17 + (PgCnt * LineHgt + curY))
        e.Graphics.DrawLine(objPen, curX + 10 + 5 + 395, mc, curX + 10 + 5 + 395, 17 + (PgCnt * LineHgt + curY))
        PgCnt = PgCnt + 1
        CmpnyName = "Bill to Party"
        rectF1 = New RectangleF(curX + 10 + 5, curY + 0 + PgCnt * LineHgt, 789, 15)
        e.Graphics.DrawString(CmpnyName, newFont3, Brushes.Black, rectF1, sf)
        e.Graphics.DrawLine(objPen, curX + 14, 17 + (PgCnt * LineHgt + curY), 789, 17 + (PgCnt * LineHgt + curY))
        ' The customer is found through a subquery that takes the first Tcuscode among the bill's
        ' rows in the table named by CollectionTable, and then the first customer with that code.
        ' When nothing matches, the whole bill-to block is skipped and everything below it sits
        ' five rows higher.
        Command = "Select top 1 C.Salutation,c.cuscode,C.NameT,c.cusname,c.doorno,c.add1,c.add2,c.add3,c.area,c.city,c.pincode,c.cell,c.phone,c.WholeSaleRate,C.TinNo,C.CstNo,C.GstNos,C.PanNo,C.State from customer C  with (nolock) where cuscode =(select top 1 Tcuscode from " & _
                  TRANDB & ".Dbo." & CollectionTable & " S with (nolock) where refno=" & Val(ToFDate) & _
                  " and RecIssNo=" & Val(FrmFDate) & " and yearcontrol='" & Replace(Trim(YearCtrl), "'", "''") & _
                  "' and isnull(s.de,'')<>'Y' and rdate='" & Linmar.ToString("dd/MMM/yyyy") & "') "
        ReadOnlyRecord = SKDATA(Command, MainCon)
        If ReadOnlyRecord.Read Then
            PgCnt = PgCnt + 1
            CmpnyName = "Name"
            rectF1 = New RectangleF(curX + 10 + 5, curY + 0 + PgCnt * LineHgt, 75, 15)
            e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
            CmpnyName = ":"
            rectF1 = New RectangleF(curX + 10 + 5 + 75, curY + 0 + PgCnt * LineHgt, 10, 15)
            e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
            ' The printed name prefers NameT and falls back to cusname when NameT is blank. A
            ' non-blank salutation is prefixed with a dot, so salutation Mr and name XYZ print as
            ' Mr.XYZ. The shared CusName field is set from cusname whichever name is printed.
            CmpnyName = ReadOnlyRecord.Item("nameT") & ""
            If Trim(CmpnyName) = "" Then CmpnyName = ReadOnlyRecord.Item("cusname") & ""
            CusName = ReadOnlyRecord.Item("cusname") & ""
            CmpnyName = IIf(Trim(ReadOnlyRecord.Item("Salutation") & "") = "", "", Trim(ReadOnlyRecord.Item("Salutation") & "") & ".") & CmpnyName
            rectF1 = New RectangleF(curX + 10 + 5 + 85, curY + 0 + PgCnt * LineHgt, 700, 15)
            e.Graphics.DrawString(CmpnyName, newFont3, Brushes.Black, rectF1, myformat)
            PgCnt = PgCnt + 1
            CmpnyName = "Address"
            rectF1 = New RectangleF(curX + 10 + 5, curY + 0 + PgCnt * LineHgt, 75, 15)
            e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
            CmpnyName = ":"
            rectF1 = New RectangleF(curX + 10 + 5 + 75, curY + 0 + PgCnt * LineHgt, 10, 15)
            e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
            ' Each address part is trimmed and gets a comma after it only when it is non-blank, so
            ' blank parts leave no stray commas. For example, DoorNo 12, a blank Add1 and Add2
            ' North Road give 12,North Road.
            CmpnyName = Trim(ReadOnlyRecord.Item("DoorNo") & "") & IIf(Trim(ReadOnlyRecord.Item("DoorNo") & "") = "", "", ",") & _
                        Trim(ReadOnlyRecord.Item("Add1") & "") & IIf(Trim(ReadOnlyRecord.Item("Add1") & "") = "", "", ",") & _
                        Trim(ReadOnlyRecord.Item("Add2") & "")
            rectF1 = New RectangleF(curX + 10 + 5 + 85, curY + 0 + PgCnt * LineHgt, 700, 15)
            e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
            PgCnt = PgCnt + 1
            CmpnyName = ":"
            rectF1 = New RectangleF(curX + 10 + 5 + 75, curY + 0 + PgCnt * LineHgt, 10, 15)
            e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
            ' City is followed by -PinCode only when a pin code exists, then Phone : and the phone
            ' value even when that value is blank, then a comma and the cell number when one
            ' exists. For example, city X, pin 111, a blank phone and cell 222 give X-111 Phone :
            ' , 222.
            CmpnyName = Trim(Trim(ReadOnlyRecord.Item("City") & "") & _
                        IIf(Trim(ReadOnlyRecord.Item("PinCode") & "") = "", "", "-" & Trim(ReadOnlyRecord.Item("PinCode") & "")) & _
                        " Phone : " & ReadOnlyRecord.Item("phone") & _
                        IIf(Trim(ReadOnlyRecord.Item("Cell") & "") = "", "", ", " & ReadOnlyRecord.Item("cell") & ""))
            rectF1 = New RectangleF(curX + 10 + 5 + 85, curY + 0 + PgCnt * LineHgt, 704, 15)
            e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
            PgCnt = PgCnt + 1
            CmpnyName = "GST No"
            rectF1 = New RectangleF(curX + 10 + 5, curY + 0 + PgCnt * LineHgt, 75, 15)
            e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
            CmpnyName = ":"
            rectF1 = New RectangleF(curX + 10 + 5 + 75, curY + 0 + PgCnt * LineHgt, 10, 15)
            e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
            CmpnyName = Trim(ReadOnlyRecord.Item("GstNos") & "")
            rectF1 = New RectangleF(curX + 10 + 5 + 85, curY + 0 + PgCnt * LineHgt, 704, 15)
            e.Graphics.DrawString(CmpnyName, newFont3, Brushes.Black, rectF1, myformat)
            PgCnt = PgCnt + 1
            CmpnyName = "State"
            rectF1 = New RectangleF(curX + 10 + 5, curY + 0 + PgCnt * LineHgt, 75, 15)
            e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
            CmpnyName = ":"
            rectF1 = New RectangleF(curX + 10 + 5 + 75, curY + 0 + PgCnt * LineHgt, 10, 15)
            e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
            CmpnyName = Trim(ReadOnlyRecord.Item("State") & "")
            rectF1 = New RectangleF(curX + 10 + 5 + 85, curY + 0 + PgCnt * LineHgt, 510, 15)
            e.Graphics.DrawString(CmpnyName, newFont11, Brushes.Black, rectF1, myformat)
            CmpnyName = "Code :"
            ' The state code starts at x 605, where the 510-wide State value rectangle (x 95 to
            ' 605) ends, and its number follows at x 655.
            e.Graphics.DrawString(CmpnyName, newFont3, Brushes.Black, curX + 10 + 600, curY + 0 + PgCnt * LineHgt)
            CmpnyName = "33"
            e.Graphics.DrawString(CmpnyName, newFont3, Brushes.Black, curX + 10 + 650, curY + 0 + PgCnt * LineHgt)
        End If
        ' The customer reader is closed before the parameter and collection queries run on
        ' MainCon.
        ReadOnlyRecord.Close()
        PgCnt = PgCnt + 1
        ' From here on, rules sit 10 units below a row's top instead of 17.
        e.Graphics.DrawLine(objPen, curX + 14, 10 + (PgCnt * LineHgt + curY), 789, 10 + (PgCnt * LineHgt + curY))
        mc = 17 + PgCnt * LineHgt + curY
        PgCnt = PgCnt + 1
        CmpnyName = "Details"
        rectF1 = New RectangleF(curX + 10 + 5, curY + 0 + PgCnt * LineHgt, 655, 15)
        e.Graphics.DrawString(CmpnyName, newFont4, Brushes.Black, rectF1, myformat)
        ' The Amount heading is right-aligned in the same 90-wide column at x 700 where every
        ' amount below is drawn.
        CmpnyName = "Amount  "
        rectF1 = New RectangleF(curX + 10 + 5 + 685, curY + 0 + PgCnt * LineHgt, 90, 15)
        e.Graphics.DrawString(CmpnyName, newFont4, Brushes.Black, rectF1, myfar)
        PgCnt = PgCnt + 1
        e.Graphics.DrawLine(objPen, curX + 14, 10 + (PgCnt * LineHgt + curY), 789, 10 + (PgCnt * LineHgt + curY))

        Dim SNo As Integer = 0
        newFont7 = New System.Drawing.Font("Lucida Console", 9, System.Drawing.FontStyle.Regular)
        Dim SalesCode As Double = 0
        ' The spares sales account code comes from the SPARESSALESCODE row of paramcontrol. A null
        ' ParamLong or a missing row leaves SalesCode at 0.
        ReadOnlyRecord = SKDATA("select * from paramcontrol where paramcode='SPARESSALESCODE'", MainCon)
        If ReadOnlyRecord.Read Then
            If Not ReadOnlyRecord.Item("paramlong") Is System.DBNull.Value Then _
                SalesCode = Val(ReadOnlyRecord.Item("ParamLong") & "")
        End If
        ' Without that code no detail row can be selected, so the user is told and the handler
        ' returns. HasMorePages keeps its default of False, which ends the job with only the
        ' header and bill-to block drawn. The Finally block still runs on this exit.
        If Val(SalesCode) = 0 Then
            MsgBox("Please Fill ParamControl Set SPARES SALES Account Code")
            FileSystem.FileClose(1)
            Exit Sub
        End If
        ' Only the first Collection row posted to the sales code is read, and it is printed as the
        ' bill's single detail.
        Command = "Select * from " & TRANDB & ".Dbo.Collection S where CusCode=" & SalesCode & " and refno=" & Val(ToFDate) & _
                  " and RecIssNo=" & Val(FrmFDate) & " and yearcontrol='" & Replace(Trim(YearCtrl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & _
                  Linmar.ToString("dd/MMM/yyyy") & "' "
        ReadOnlyRecord = SKDATA(Command, MainCon)
        If ReadOnlyRecord.Read Then
            PrnLine = PrnLine + 1
            SNo = SNo + 1
            ' PgCnt advances once before any remark, leaving a blank row under the Details
            ' heading; each non-blank remark then takes a row of its own.
            PgCnt = PgCnt + 1
            ' RecIss R counts as credit and keeps the amount positive, and any other value negates
            ' it, so an issue of 500 yields -500. Amount is a shared field and is assigned only
            ' when a row is found.
            If UCase(Trim(ReadOnlyRecord.Item("RecIss") & "")) = "R" Then
                ''Cr A/c
                Amount = Val(ReadOnlyRecord.Item("Amount") & "")
            Else
                ''Dr A/c
                Amount = Val(ReadOnlyRecord.Item("Amount") & "") * -1
            End If
            CmpnyName = Trim(ReadOnlyRecord.Item("Remarks") & "")
            ' The amount is printed beside Remarks only. Remarks1 and Remarks2 continue the
            ' description on further rows without amounts, and when Remarks is blank the amount
            ' does not appear in the details at all.
            If Trim(CmpnyName) <> "" Then
                PgCnt = PgCnt + 1
                rectF1 = New RectangleF(curX + 10 + 5, curY + 0 + PgCnt * LineHgt, 655, 15)
                e.Graphics.DrawString(CmpnyName, newFont, Brushes.Black, rectF1, sf)
                CmpnyName = Format(Amount, "0.00")
                rectF1 = New RectangleF(curX + 10 + 5 + 685, curY + 0 + PgCnt * LineHgt, 90, 15)
                e.Graphics.DrawString(CmpnyName, newFont, Brushes.Black, rectF1, myfar)
            End If
            CmpnyName = Trim(ReadOnlyRecord.Item("Remarks1") & "")
            If Trim(CmpnyName) <> "" Then
                PgCnt = PgCnt + 1
                rectF1 = New RectangleF(curX + 10 + 5, curY + 0 + PgCnt * LineHgt, 655, 15)
                e.Graphics.DrawString(CmpnyName, newFont, Brushes.Black, rectF1, sf)
            End If
            CmpnyName = Trim(ReadOnlyRecord.Item("Remarks2") & "")
            If Trim(CmpnyName) <> "" Then
                PgCnt = PgCnt + 1
                rectF1 = New RectangleF(curX + 10 + 5, curY + 0 + PgCnt * LineHgt, 655, 15)
                e.Graphics.DrawString(CmpnyName, newFont, Brushes.Black, rectF1, sf)
            End If
        End If

        ' Tax rows carry flag T. The query sums them per category, adding R entries and
        ' subtracting the rest, and looks up that category's Tax rate. Only the first group is
        ' read, so a bill that spans several categories shows one rate and one group's tax.
        Tax = 0
        Dim TaxPre As Double = 0
        Command = "Select (select top 1 Tax from Category where Categorycode=S.CategoryCode) TaxPer,sum(Case when RecIss='R' then Amount else -Amount end) Tax from " & _
                  TRANDB & ".Dbo.Collection S where flag='T' and refno=" & Val(ToFDate) & _
                  " and RecIssNo=" & Val(FrmFDate) & " and yearcontrol='" & Replace(Trim(YearCtrl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & _
                  Linmar.ToString("dd/MMM/yyyy") & "' Group by CategoryCode"
        ReadOnlyRecord = SKDATA(Command, MainCon)
        If ReadOnlyRecord.Read Then
            Tax = Val(ReadOnlyRecord.Item("Tax") & "")
            TaxPre = Val(ReadOnlyRecord.Item("TaxPer") & "")
        End If
        ' TotAmount is the detail amount plus tax, so an amount of 1000 with 180 tax gives 1180.
        TotAmount = Amount + Tax
        ' Every summary row follows one pattern: PresentLine counts the row, the row is drawn only
        ' while PrintedLine is below that count, and PrintedLine then records it. After a page
        ' break PresentLine restarts at 0 while PrintedLine keeps its value. On the next page the
        ' rows already printed are therefore skipped, and drawing resumes with the first row not
        ' yet printed.
        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            PgCnt = PgCnt + 1
            e.Graphics.DrawLine(objPen, curX + 14, 10 + (PgCnt * LineHgt + curY), 789, 10 + (PgCnt * LineHgt + curY))
        End If

        ' After each summary row the handler checks whether the row index has passed 53. Row 54
        ' would start at 54 * 20 + 10 = 1090, near the frame's bottom at 1120, so PresentLine is
        ' reset and the rest is deferred to another page.
        If PgCnt > 53 Then
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        CmpnyName = ""
        PresentLine = PresentLine + 1
        mc = 10 + (PgCnt * LineHgt + curY)
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            PgCnt = PgCnt + 1
            ' TOTAL shows the amount including tax, before the whole-number rounding applied
            ' further down; the blank strings in this row keep the other columns empty.
            CmpnyName = "TOTAL"
            rectF1 = New RectangleF(curX + 10 + 5 + 30, curY + 0 + PgCnt * LineHgt, 125, 15)
            e.Graphics.DrawString(CmpnyName, newFont4, Brushes.Black, rectF1, myformat)
            CmpnyName = ""
            rectF1 = New RectangleF(curX + 10 + 5 + 405, curY + 0 + PgCnt * LineHgt, 40, 15)
            e.Graphics.DrawString(CmpnyName, newFont4, Brushes.Black, rectF1, myfar)
            CmpnyName = ""
            rectF1 = New RectangleF(curX + 10 + 5 + 505, curY + 0 + PgCnt * LineHgt, 80, 15)
            e.Graphics.DrawString(CmpnyName, newFont4, Brushes.Black, rectF1, myfar)
            CmpnyName = Format(Val(TotAmount & ""), "0.00")
            rectF1 = New RectangleF(curX + 10 + 5 + 685, curY + 0 + PgCnt * LineHgt, 90, 15)
            e.Graphics.DrawString(CmpnyName, newFont4, Brushes.Black, rectF1, myfar)
        End If
        If PgCnt > 53 Then
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            PgCnt = PgCnt + 1
            e.Graphics.DrawLine(objPen, curX + 14, 10 + (PgCnt * LineHgt + curY), 789, 10 + (PgCnt * LineHgt + curY))
            e.Graphics.DrawLine(objPen, curX + 14, 10 + (PgCnt * LineHgt + curY), 789, 10 + (PgCnt * LineHgt + curY))
        End If
        If PgCnt > 53 Then
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        ' mc now marks the top of the tax summary block. Each page-break check below first draws
        ' the vertical divider at x 515 from mc to the bottom of the next row, then moves mc to
        ' the current row before requesting another page.
        mc = 10 + (PgCnt * LineHgt + curY)
        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            PgCnt = PgCnt + 1
            CmpnyName = "Total Amount Before Tax "
            rectF1 = New RectangleF(curX + 10 + 5 + 505, curY + 0 + PgCnt * LineHgt, 180, 15)
            e.Graphics.DrawString(CmpnyName, newFont, Brushes.Black, rectF1, myformat)
            CmpnyName = Format(Val(Amount), "0.00")
            rectF1 = New RectangleF(curX + 10 + 5 + 685, curY + 0 + PgCnt * LineHgt, 90, 15)
            e.Graphics.DrawString(CmpnyName, newFont, Brushes.Black, rectF1, myfar)
        End If
        If PgCnt > 53 Then
            e.Graphics.DrawLine(objPen, curX + 10 + 5 + 505, mc, curX + 10 + 5 + 505, 10 + ((PgCnt + 1) * LineHgt + curY))
            mc = 10 + (PgCnt * LineHgt + curY)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            PgCnt = PgCnt + 1
            ' The rate and the tax are split evenly between CGST and SGST: a TaxPer of 18 with Tax
            ' of 180 prints CGST 9 % with 90.00, and the SGST row shows the same.
            CmpnyName = "CGST " & Val(TaxPre) / 2 & " %"
            rectF1 = New RectangleF(curX + 10 + 5 + 505, curY + 0 + PgCnt * LineHgt, 180, 15)
            e.Graphics.DrawString(CmpnyName, newFont, Brushes.Black, rectF1, myformat)
            CmpnyName = Format(Val(Tax) / 2, "0.00")
            rectF1 = New RectangleF(curX + 10 + 5 + 685, curY + 0 + PgCnt * LineHgt, 90, 15)
            e.Graphics.DrawString(CmpnyName, newFont, Brushes.Black, rectF1, myfar)
        End If
        If PgCnt > 53 Then
            e.Graphics.DrawLine(objPen, curX + 10 + 5 + 505, mc, curX + 10 + 5 + 505, 10 + ((PgCnt + 1) * LineHgt + curY))
            mc = 10 + (PgCnt * LineHgt + curY)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            PgCnt = PgCnt + 1
            CmpnyName = "SGST " & Val(TaxPre) / 2 & " %"
            rectF1 = New RectangleF(curX + 10 + 5 + 505, curY + 0 + PgCnt * LineHgt, 180, 15)
            e.Graphics.DrawString(CmpnyName, newFont, Brushes.Black, rectF1, myformat)
            CmpnyName = Format(Val(Tax) / 2, "0.00")
            rectF1 = New RectangleF(curX + 10 + 5 + 685, curY + 0 + PgCnt * LineHgt, 90, 15)
            e.Graphics.DrawString(CmpnyName, newFont, Brushes.Black, rectF1, myfar)
        End If
        If PgCnt > 53 Then
            e.Graphics.DrawLine(objPen, curX + 10 + 5 + 505, mc, curX + 10 + 5 + 505, 10 + ((PgCnt + 1) * LineHgt + curY))
            mc = 10 + (PgCnt * LineHgt + curY)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            PgCnt = PgCnt + 1
            CmpnyName = "Total Tax Amount"
            rectF1 = New RectangleF(curX + 10 + 5 + 505, curY + 0 + PgCnt * LineHgt, 180, 15)
            e.Graphics.DrawString(CmpnyName, newFont, Brushes.Black, rectF1, myformat)
            ' Total Tax Amount is the full tax, the sum of the CGST and SGST halves shown above.
            CmpnyName = Format(Val(Tax), "0.00")
            rectF1 = New RectangleF(curX + 10 + 5 + 685, curY + 0 + PgCnt * LineHgt, 90, 15)
            e.Graphics.DrawString(CmpnyName, newFont, Brushes.Black, rectF1, myfar)
        End If
        If PgCnt > 53 Then
            e.Graphics.DrawLine(objPen, curX + 10 + 5 + 505, mc, curX + 10 + 5 + 505, 10 + ((PgCnt + 1) * LineHgt + curY))
            mc = 10 + (PgCnt * LineHgt + curY)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            PgCnt = PgCnt + 1
            CmpnyName = "Total Amount After Tax"
            rectF1 = New RectangleF(curX + 10 + 5 + 505, curY + 0 + PgCnt * LineHgt, 180, 15)
            e.Graphics.DrawString(CmpnyName, newFont, Brushes.Black, rectF1, myformat)
            ' Total Amount After Tax prints TotAmount with two decimals, before it is rounded
            ' below.
            CmpnyName = Format(Val(TotAmount), "0.00")
            rectF1 = New RectangleF(curX + 10 + 5 + 685, curY + 0 + PgCnt * LineHgt, 90, 15)
            e.Graphics.DrawString(CmpnyName, newFont, Brushes.Black, rectF1, myfar)
        End If
        If PgCnt > 53 Then
            e.Graphics.DrawLine(objPen, curX + 10 + 5 + 505, mc, curX + 10 + 5 + 505, 10 + ((PgCnt + 1) * LineHgt + curY))
            mc = 10 + (PgCnt * LineHgt + curY)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        Dim lstLine As String = ""
        If PgCnt > 53 Then
            e.Graphics.DrawLine(objPen, curX + 10 + 5 + 505, mc, curX + 10 + 5 + 505, 10 + ((PgCnt + 1) * LineHgt + curY))
            mc = 10 + (PgCnt * LineHgt + curY)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If


        ' Format with pattern 0 rounds TotAmount to a whole number and stores it back, so 1180.40
        ' becomes 1180. The amount in words and the TOTAL AMOUNT figure below use the rounded
        ' value.
        TotAmount = Format(TotAmount, "0")
        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            PgCnt = PgCnt + 1
            ' The reverse-charge row always shows 0.
            CmpnyName = "GST on Reverse Charge"
            rectF1 = New RectangleF(curX + 10 + 5 + 505, curY + 0 + PgCnt * LineHgt, 200, 15)
            e.Graphics.DrawString(CmpnyName, newFont, Brushes.Black, rectF1, myformat)
            CmpnyName = "0"
            rectF1 = New RectangleF(curX + 10 + 5 + 685, curY + 0 + PgCnt * LineHgt, 90, 15)
            e.Graphics.DrawString(CmpnyName, newFont, Brushes.Black, rectF1, myfar)
        End If
        If PgCnt > 53 Then
            e.Graphics.DrawLine(objPen, curX + 10 + 5 + 505, mc, curX + 10 + 5 + 505, 10 + ((PgCnt + 1) * LineHgt + curY))
            mc = 10 + (PgCnt * LineHgt + curY)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            PgCnt = PgCnt + 1
            e.Graphics.DrawLine(objPen, curX + 14, 10 + (PgCnt * LineHgt + curY), 789, 10 + (PgCnt * LineHgt + curY))
        End If
        If PgCnt > 53 Then
            e.Graphics.DrawLine(objPen, curX + 10 + 5 + 505, mc, curX + 10 + 5 + 505, 10 + ((PgCnt + 1) * LineHgt + curY))
            mc = 10 + (PgCnt * LineHgt + curY)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            PgCnt = PgCnt + 1
            ' NoToWord receives the absolute value of the rounded total, so a negative bill is
            ' spelled like its positive amount, while the figure beside it keeps its minus sign.
            CmpnyName = SKPer.NoToWord(IIf(Val(TotAmount) < 0, Val(TotAmount) * -1, Val(TotAmount)))
            ' The words get a 500-wide, 34-high rectangle, so a long phrase can wrap onto a second
            ' line.
            rectF1 = New RectangleF(curX + 10 + 5 + 5, curY + 5 + PgCnt * LineHgt, 500, 34)
            e.Graphics.DrawString(CmpnyName, newFont, Brushes.Black, rectF1, sf)
            CmpnyName = "TOTAL AMOUNT"
            rectF1 = New RectangleF(curX + 10 + 5 + 505, curY + 5 + PgCnt * LineHgt, 200, 15)
            e.Graphics.DrawString(CmpnyName, newFont4, Brushes.Black, rectF1, myformat)
            ' The commas in this pattern only switch digit grouping on, and .NET takes the group
            ' sizes from the current culture rather than from where the commas sit. Because no 0
            ' comes before the point, a total of 0 prints as .00.
            CmpnyName = Format(Val(TotAmount), "#,##,##,##,###.00")
            rectF1 = New RectangleF(curX + 10 + 5 + 625, curY + 0 + PgCnt * LineHgt, 150, 25)
            e.Graphics.DrawString(CmpnyName, newFont5, Brushes.Black, rectF1, myfar)
        End If
        If PgCnt > 53 Then
            e.Graphics.DrawLine(objPen, curX + 10 + 5 + 505, mc, curX + 10 + 5 + 505, 10 + ((PgCnt + 1) * LineHgt + curY))
            mc = 10 + (PgCnt * LineHgt + curY)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            PgCnt = PgCnt + 1
            e.Graphics.DrawLine(objPen, curX + 14, 10 + (PgCnt * LineHgt + curY), 789, 10 + (PgCnt * LineHgt + curY))
            ' This draws the closing rule of the summary block, with the x 515 divider running
            ' from mc down to it.
            e.Graphics.DrawLine(objPen, curX + 10 + 5 + 505, mc, curX + 10 + 5 + 505, 10 + (PgCnt * LineHgt + curY))
        End If
        ' The footer takes fixed rows 48 to 54, so content must end by row 47. Beyond that,
        ' another page is requested before the footer is drawn.
        If PgCnt > 47 Then
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        ' Footer rows are absolute, not relative to the content. A rule sits on row 48 at y 980,
        ' bank details fill rows 49 to 53, and the closing notes go on row 54, shifted 10 lower to
        ' y 1100.
        PgCnt = 48
        e.Graphics.DrawLine(objPen, curX + 14, 10 + (PgCnt * LineHgt + curY), 789, 10 + (PgCnt * LineHgt + curY))
        PgCnt = 49
        lstLine = "BANK A/C Name"
        ' Bank labels use GenericTypographic at a point, which leaves out the padding DrawString
        ' otherwise adds, so the labels start exactly at x 10.
        e.Graphics.DrawString(lstLine, newFont1, Brushes.Black, curX + 15, PgCnt * LineHgt + curY,
                              StringFormat.GenericTypographic)
        CmpnyName = ":"
        rectF1 = New RectangleF(curX + 10 + 5 + 125, curY + 0 + PgCnt * LineHgt, 10, 15)
        e.Graphics.DrawString(CmpnyName, newFont7, Brushes.Black, rectF1, myformat)
        CmpnyName = "SAMPLE GASES"
        rectF1 = New RectangleF(curX + 10 + 5 + 135, curY + 0 + PgCnt * LineHgt, 250, 15)
        e.Graphics.DrawString(CmpnyName, newFont1, Brushes.Black, rectF1, myformat)
        ' The certification text uses 6-point bold in a 255-wide rectangle at x 535, beside the
        ' bank block.
        lstLine = "Ceritified that the particulars given above are true and correct"
        rectF1 = New RectangleF(curX + 10 + 5 + 525, curY + 0 + PgCnt * LineHgt, 255, 15)
        e.Graphics.DrawString(lstLine, tinyFont, Brushes.Black, rectF1, myformat)

        PgCnt = PgCnt + 1
        lstLine = "BANK A/C No"
        e.Graphics.DrawString(lstLine, newFont1, Brushes.Black, curX + 15, PgCnt * LineHgt + curY,
                              StringFormat.GenericTypographic)
        CmpnyName = ":"
        rectF1 = New RectangleF(curX + 10 + 5 + 125, curY + 0 + PgCnt * LineHgt, 10, 15)
        e.Graphics.DrawString(CmpnyName, newFont7, Brushes.Black, rectF1, myformat)
        CmpnyName = "00000000000000"
        rectF1 = New RectangleF(curX + 10 + 5 + 135, curY + 0 + PgCnt * LineHgt, 250, 15)
        e.Graphics.DrawString(CmpnyName, newFont1, Brushes.Black, rectF1, myformat)

        ' The signature comes from Sign.jpg in the program's folder. It is drawn 100 by 100 from
        ' 10 units above row 50 (y 1000) and ends at y 1100, where the Authorised Signatory text
        ' is drawn.
        LoadPicture(PhotoSign, SKCurDir & "\Sign.jpg")
        e.Graphics.DrawImage(PhotoSign.Image, curX + 610, PgCnt * LineHgt + curY - 10, 100, 100) 'X,Y,Width,Height


        PgCnt = PgCnt + 1
        lstLine = "BANK NAME"
        e.Graphics.DrawString(lstLine, newFont1, Brushes.Black, curX + 15, PgCnt * LineHgt + curY,
                              StringFormat.GenericTypographic)
        CmpnyName = ":"
        rectF1 = New RectangleF(curX + 10 + 5 + 125, curY + 0 + PgCnt * LineHgt, 10, 15)
        e.Graphics.DrawString(CmpnyName, newFont7, Brushes.Black, rectF1, myformat)
        CmpnyName = "HDFC BANK"
        rectF1 = New RectangleF(curX + 10 + 5 + 135, curY + 0 + PgCnt * LineHgt, 250, 15)
        e.Graphics.DrawString(CmpnyName, newFont1, Brushes.Black, rectF1, myformat)
        CmpnyName = "For " & COM
        PgCnt = PgCnt + 1
        lstLine = "IFSC CODE"
        e.Graphics.DrawString(lstLine, newFont1, Brushes.Black, curX + 15, PgCnt * LineHgt + curY,
                              StringFormat.GenericTypographic)
        CmpnyName = ":"
        rectF1 = New RectangleF(curX + 10 + 5 + 125, curY + 0 + PgCnt * LineHgt, 10, 15)
        e.Graphics.DrawString(CmpnyName, newFont7, Brushes.Black, rectF1, myformat)
        CmpnyName = "XXXX0000000"
        rectF1 = New RectangleF(curX + 10 + 5 + 135, curY + 0 + PgCnt * LineHgt, 250, 15)
        e.Graphics.DrawString(CmpnyName, newFont1, Brushes.Black, rectF1, myformat)


        PgCnt = PgCnt + 1
        lstLine = "BRANCH"
        e.Graphics.DrawString(lstLine, newFont1, Brushes.Black, curX + 15, PgCnt * LineHgt + curY,
                              StringFormat.GenericTypographic)
        CmpnyName = ":"
        rectF1 = New RectangleF(curX + 10 + 5 + 125, curY + 0 + PgCnt * LineHgt, 10, 15)
        e.Graphics.DrawString(CmpnyName, newFont7, Brushes.Black, rectF1, myformat)
        CmpnyName = "MAIN BRANCH, SAMPLETOWN"
        rectF1 = New RectangleF(curX + 10 + 5 + 135, curY + 0 + PgCnt * LineHgt, 250, 15)
        e.Graphics.DrawString(CmpnyName, newFont1, Brushes.Black, rectF1, myformat)

        PgCnt = PgCnt + 1
        lstLine = "Subject to Sampletown juridiction"
        e.Graphics.DrawString(lstLine, newFont1, Brushes.Black, curX + 15, PgCnt * LineHgt + curY + 10,
                              StringFormat.GenericTypographic)

        lstLine = "This is a Computer Generated Invoice"
        e.Graphics.DrawString(lstLine, newFont1, Brushes.Black, curX + 275, PgCnt * LineHgt + curY + 10,
                              StringFormat.GenericTypographic)

        lstLine = "Authorised Signatory"
        e.Graphics.DrawString(lstLine, newFont1, Brushes.Black, curX + 600, PgCnt * LineHgt + curY + 10,
                              StringFormat.GenericTypographic)

        ' Apart from the missing-code exit, this is the only path that leaves HasMorePages False,
        ' ending the job once the footer is on the page.
        e.HasMorePages = False : Exit Sub

        Finally
            ' Finally runs on every Exit Sub above as well, so the pen and fonts are disposed
            ' whether the handler ends the job, requests another page or stops for the missing
            ' account code.
            DisposeAll(objPen, smallFont, tinyFont, newFont, newFont1, newFont2, newFont3, newFont4,
                       newFont5, newFont6, newFont7, newFont10, newFont11)
        End Try
    End Sub
End Class
