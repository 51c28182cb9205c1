' Draws one page of a tax invoice each time the print document raises its page event. The invoice
' keys come from a small text file, the customer and due date from SQL Server, the line items from
' the MsfPrint grid, and extra charges from the collection table. Every call redraws the border,
' letterhead and party block. It then resumes the item rows at PrnLine and the footer lines by
' comparing PresentLine with PrintedLine. Those counters and the form-level totals persist between
' calls, so after a page break the next call continues where the last one stopped. The job ends
' with a bank and signature block fixed at rows 48 to 54.
Imports System.Data.SqlClient

Partial Public Class FrmGas1Invoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call draws exactly one page and uses e.HasMorePages to say whether another call is
    ''' needed. PrintUnits gets the page Graphics before anything is drawn. A text row with index Y
    ''' is placed at Y*20 + 10, and its rule 17 units below that. For example, Y = 2 puts the text
    ''' at 50 and its rule at 67.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        PrintUnits(e.Graphics)
        Dim IssueDate As DateTime
        Dim RecIssNo1, RefNo1 As Double
        Dim LinesPerPage As Integer
        Dim C1Pen1, C1Pen As Pen
        Dim RectF As RectangleF
        Dim DueDate As String
        Dim Y As Integer
        Dim PrintFont1, PrintFont2, PrintFont3, PrintFont4, PrintFont5, NewFont, NewFont1, NewFont2, NewFont4, PrintFont6 As Font
        Dim pagecount1 As Integer
        Dim Format2 As New StringFormat()
        Format2.Alignment = StringAlignment.Near
        Dim ItemName As String
        Dim pagecount, pagecount2 As Integer
        Dim Format1 As New StringFormat()
        Format1.Alignment = StringAlignment.Far
        Dim Format0 As New StringFormat()
        Format0.Alignment = StringAlignment.Center
        RectF = New RectangleF(80, 0, 150, 15)
        Dim SelRect As Rectangle
        Dim TheDataReader As SqlDataReader
        Dim DCNo As String
        Dim ss, TotRow As Integer
        Dim SupCus As String
        Dim FrDrAmount, Netqty As Double
        Dim Address(5) As String
        Dim DiscLine, ToPrn, Fontsize As Integer
        Dim PageHead As String

        ' There is a Finally but no Catch. An exception from the file read, CDbl, CDate or a query
        ' leaves the handler, but the fonts and pens are still released in the Finally block. The
        ' same release happens at every Exit Sub page break.
        Try
        PrintFont6 = New Font("Lucida Console", 10, FontStyle.Regular)
        C1Pen1 = New Pen(Color.Black, 1)
        ' Top and left margins are zeroed on DefaultPageSettings, so every position below is
        ' treated as a page coordinate.
        SKPrint.DefaultPageSettings.Margins.Top = 0
        SKPrint.DefaultPageSettings.Margins.Left = 0
        pagecount1 = 9
        Dim SupName, ReportCaption As String
        Dim amt, Sales56, NetVAT As Double
        Dim YearControl As String

        Dim pagecount4 As Integer = 9
        LinesPerPage = 1120
        pagecount2 = 786
        e.Graphics.DrawLine(C1Pen1, pagecount1, pagecount4, pagecount4, LinesPerPage)
        e.Graphics.DrawLine(C1Pen1, pagecount2, pagecount4, pagecount2, LinesPerPage)
        e.Graphics.DrawLine(C1Pen1, pagecount4, LinesPerPage, pagecount2, LinesPerPage)

        e.Graphics.DrawLine(C1Pen1, pagecount1, pagecount4, pagecount2, pagecount4)
        FrDrAmount = 0
        NetVAT = 0
        Sales56 = 0
        amt = 0
        ' SupSalPrint.txt, in the SKCurDir folder, supplies the invoice keys as label:value text,
        ' one per line. The first five lines are read by position and any further lines are read
        ' but ignored.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Y = 0
        YearControl = ""
        Do Until EOF(1)
            Y = Y + 1
            ap = LineInput(1)
            If Y = 1 Then
                ' Only the text after the first colon is kept. For "Ref:1234", InStr gives 4, Mid
                ' starts at 5 and returns "1234". A line with no colon makes InStr return 0, so
                ' the whole line is used. Non-numeric text makes CDbl throw, which ends the page
                ' through Finally.
                RefNo1 = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf Y = 2 Then
                RecIssNo1 = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf Y = 3 Then
                SupCus = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Y = 4 Then
                YearControl = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Y = 5 Then
                ' The fifth line must parse as a date. It is printed twice in the header and
                ' reused as the rdate filter in every query below.
                IssueDate = CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)
        PrintFont1 = New Font("Arial", 8, FontStyle.Regular)
        PrintFont2 = New Font("Arial", 6, FontStyle.Bold)
        PrintFont3 = New Font("Arial", 10, FontStyle.Regular)
        PrintFont4 = New Font("Arial", 12, FontStyle.Bold)
        PrintFont5 = New Font("Arial", 10, FontStyle.Bold)
        NewFont = New Font("Arial", 8, FontStyle.Bold)
        NewFont1 = New Font("Arial", 14, FontStyle.Bold)
        NewFont2 = New Font("Arial", 10, FontStyle.Regular)
        NewFont4 = New Font("Times New Roman", 22, FontStyle.Bold)
        PrintFont6.Dispose()
        PrintFont6 = New Font("Arial", 10, FontStyle.Regular)

        ToPrn = -100
        DiscLine = 75
        TotRow = 0
        e.PageSettings.Landscape = False
        Fontsize = 10
        ' These values override the ones set just above and fix the layout. DiscLine -5 shifts
        ' every x, ToPrn 10 shifts rules and images vertically, and Fontsize 10 shifts text
        ' vertically. As a result, DiscLine + 15 puts the left column at x 10.
        DiscLine = -5
        ToPrn = 10
        SKPrint.DefaultPageSettings.Landscape = False
        DCNo = ""
        DueDate = ""
        ' DueDate is read from the first matching OutStanding row. The row must match refno,
        ' RecIssNo and yearcontrol (single quotes doubled), must not carry de = 'Y', and must have
        ' rdate equal to the issue date text. If no row matches, DueDate stays an empty string.
        TheDataReader = SKDATA("Select *  from " & TRANDB & ".Dbo.OutStanding S with (nolock) where refno=" & Val(RefNo1) & " and RecIssNo=" & Val(RecIssNo1) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(s.de,'')<>'Y' and rdate='" & IssueDate.ToString("dd/MMM/yyyy") & "' ", MainCon)
        If TheDataReader.Read Then
            DueDate = Format(TheDataReader.Item("DueDate"), "dd/MMM/yyyy")
        End If
        Y = 0
        C1Pen = New Pen(Color.Black, 2)
        SelRect = New Rectangle(30, 38, 120, 70)
        ' The logo is loaded from Logo.jpg into PhotoLogo and drawn 120 by 70 at (45, 30), beside
        ' the centred heading.
        LoadPicture(PhotoLogo, SKCurDir & "\Logo.jpg")
        e.Graphics.DrawImage(PhotoLogo.Image, DiscLine + 50, Y * 20 + ToPrn + 20, 120, 70)
        ReportCaption = "NORTHSTAR FUELS"
        RectF = New RectangleF(DiscLine + 10, Y * 20 + Fontsize + 0, 789, 30)
        e.Graphics.DrawString(ReportCaption, NewFont4, Brushes.Black, RectF, Format0)
        ReportCaption = Trim(PrnHead)
        RectF = New RectangleF(DiscLine + 10, Y * 20 + Fontsize + 0, 780, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format1)
        ' Y counts rows of 20 units. Jumping by 2 leaves space for the larger heading font before
        ' the address lines.
        Y = Y + 2
        ReportCaption = "12-A, MAIN ROAD, "
        RectF = New RectangleF(DiscLine + 10, Y * 20 + Fontsize + 0, 789, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format0)
        Y = Y + 1
        ReportCaption = "CENTRAL NAGAR, SAMPLETOWN - 600 000."
        RectF = New RectangleF(DiscLine + 10, Y * 20 + Fontsize + 0, 789, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format0)
        Y = Y + 1
        ReportCaption = "Phone : 0000-0000000, 9000000000, Email : info@northstar.example"
        RectF = New RectangleF(DiscLine + 10, Y * 20 + Fontsize + 0, 789, 20)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format0)
        Y = Y + 1
        ReportCaption = "GST No : 33AAAAA0000A1Z0  DL.No : TN00000000"
        RectF = New RectangleF(DiscLine + 10, Y * 20 + Fontsize + 0, 789, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont5, Brushes.Black, RectF, Format0)
        Y = Y + 1
        ReportCaption = "UDAYAM Reg. TN-00-0000000"
        RectF = New RectangleF(DiscLine + 10, Y * 20 + Fontsize + 0, 789, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont5, Brushes.Black, RectF, Format0)
        Y = Y + 1
        ' This rule sits under the letterhead at 17 + Y*20 + ToPrn. With Y at 7 that is 17 + 140 +
        ' 10 = 167.
        e.Graphics.DrawLine(C1Pen1, DiscLine + 14, 17 + (Y * 20 + ToPrn), 789, 17 + (Y * 20 + ToPrn))
        Y = Y + 1
        ReportCaption = "TAX INVOICE"
        RectF = New RectangleF(DiscLine + 10, Y * 20 + Fontsize + 0, 789, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont5, Brushes.Black, RectF, Format0)
        e.Graphics.DrawLine(C1Pen1, DiscLine + 14, 17 + (Y * 20 + ToPrn), 789, 17 + (Y * 20 + ToPrn))
        TotRow = 17 + (Y * 20) + Fontsize + 0
        Y = Y + 1
        ReportCaption = "Invoice No"
        ' In the left info column the label sits at x 10 (width 90), the colon at 100 and the
        ' value at 110. The right column mirrors this at x 410, 535 and 545.
        RectF = New RectangleF(DiscLine + 10 + 5, Fontsize + 0 + (Y * 20), 90, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = ":"
        RectF = New RectangleF(DiscLine + 10 + 5 + 90, Fontsize + 0 + (Y * 20), 10, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ' The invoice number prints the numeric RecIssNo, so leading zeros in the file disappear;
        ' a line reading "0042" shows 42.
        ReportCaption = Val(RecIssNo1)
        RectF = New RectangleF(DiscLine + 10 + 5 + 90 + 10, Fontsize + 0 + (Y * 20), 100, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = "Transport Mode"
        RectF = New RectangleF(DiscLine + 10 + 5 + 400, Fontsize + 0 + (Y * 20), 125, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = ":"
        RectF = New RectangleF(DiscLine + 10 + 5 + 525, Fontsize + 0 + (Y * 20), 10, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ' Transport Mode and Vehicle Number are drawn with empty value text, so only the label and
        ' colon appear.
        ReportCaption = ""
        RectF = New RectangleF(DiscLine + 10 + 5 + 525 + 10, Fontsize + 0 + (Y * 20), 250, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        Y = Y + 1
        ReportCaption = "Invoice Date"
        RectF = New RectangleF(DiscLine + 10 + 5, Fontsize + 0 + (Y * 20), 90, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = ":"
        RectF = New RectangleF(DiscLine + 10 + 5 + 90, Fontsize + 0 + (Y * 20), 10, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ' The issue date serves as both the invoice date here and the date of supply on the next
        ' row.
        ReportCaption = Format(IssueDate, "dd/MMM/yyyy")
        RectF = New RectangleF(DiscLine + 10 + 5 + 90 + 10, Fontsize + 0 + (Y * 20), 100, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = "Vehicle Number"
        RectF = New RectangleF(DiscLine + 10 + 5 + 400, Fontsize + 0 + (Y * 20), 125, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = ":"
        RectF = New RectangleF(DiscLine + 10 + 5 + 525, Fontsize + 0 + (Y * 20), 10, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = ""
        RectF = New RectangleF(DiscLine + 10 + 5 + 525 + 10, Fontsize + 0 + (Y * 20), 250, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        Y = Y + 1
        ReportCaption = "Opening"
        RectF = New RectangleF(DiscLine + 10 + 5, Fontsize + 0 + (Y * 20), 125, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = ":"
        RectF = New RectangleF(DiscLine + 10 + 5 + 90, Fontsize + 0 + (Y * 20), 10, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = "Date of Supply"
        RectF = New RectangleF(DiscLine + 10 + 5 + 400, Fontsize + 0 + (Y * 20), 125, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = ":"
        RectF = New RectangleF(DiscLine + 10 + 5 + 525, Fontsize + 0 + (Y * 20), 10, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = Format(IssueDate, "dd/MMM/yyyy")
        RectF = New RectangleF(DiscLine + 10 + 5 + 525 + 10, Fontsize + 0 + (Y * 20), 250, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        Y = Y + 1
        ReportCaption = "State"
        RectF = New RectangleF(DiscLine + 10 + 5, Fontsize + 0 + (Y * 20), 90, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = ":"
        RectF = New RectangleF(DiscLine + 10 + 5 + 90, Fontsize + 0 + (Y * 20), 10, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = "TAMILNADU"
        RectF = New RectangleF(DiscLine + 10 + 5 + 90 + 10, Fontsize + 0 + (Y * 20), 100, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = "Code :"
        ' "Code :" and its value use the point overload of DrawString, so no rectangle clips or
        ' aligns them. They sit at x 255 and 305 on the State row.
        e.Graphics.DrawString(ReportCaption, PrintFont5, Brushes.Black, DiscLine + 10 + 250, Fontsize + 0 + (Y * 20))
        ReportCaption = "33"
        e.Graphics.DrawString(ReportCaption, PrintFont5, Brushes.Black, DiscLine + 10 + 300, Fontsize + 0 + (Y * 20))
        ReportCaption = "Place of Supply"
        RectF = New RectangleF(DiscLine + 10 + 5 + 400, Fontsize + 0 + (Y * 20), 125, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = ":"
        RectF = New RectangleF(DiscLine + 10 + 5 + 525, Fontsize + 0 + (Y * 20), 10, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ' City is a form-level value, not the customer's city that is read further down.
        ReportCaption = Trim(City)
        RectF = New RectangleF(DiscLine + 10 + 5 + 525 + 10, Fontsize + 0 + (Y * 20), 250, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        e.Graphics.DrawLine(C1Pen1, DiscLine + 14, 17 + (Y * 20 + ToPrn), 789, 17 + (Y * 20 + ToPrn))
        ' This vertical divider at x 405 runs from TotRow down to the rule under the State row (Y
        ' 12 gives 267). It splits the invoice block into its two columns.
        e.Graphics.DrawLine(C1Pen1, DiscLine + 10 + 5 + 395, TotRow, DiscLine + 10 + 5 + 395, 17 + (Y * 20 + ToPrn))

        Y = Y + 1
        ReportCaption = "Bill to Party"
        RectF = New RectangleF(DiscLine + 10 + 5, Fontsize + 0 + (Y * 20), 789, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont5, Brushes.Black, RectF, Format0)
        e.Graphics.DrawLine(C1Pen1, DiscLine + 14, 17 + (Y * 20 + ToPrn), 789, 17 + (Y * 20 + ToPrn))

        ' The customer is found indirectly. The subquery takes the cuscode of the first SalesTable
        ' row matching the same invoice keys, and the outer query reads that customer. With no
        ' match the party block stays empty under its heading and Y skips those five rows, so the
        ' item table starts five rows higher.
        TheDataReader = SKDATA("Select top 1 C.Salutation,c.cuscode,C.NameT,c.cusname,c.doorno,c.add1,c.add2,c.add3,c.area,c.city,c.pincode,c.cell,c.phone,c.WholeSaleRate,C.TinNo,C.CstNo,C.GstNos,C.PanNo,C.State from customer C  with (nolock) where cuscode =(select top 1 cuscode from " & TRANDB & ".Dbo." & SalesTable & " S with (nolock) where refno=" & Val(RefNo1) & " and RecIssNo=" & Val(RecIssNo1) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(s.de,'')<>'Y' and rdate='" & IssueDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
        If TheDataReader.Read Then
            Y = Y + 1
            ReportCaption = "Name"
            RectF = New RectangleF(DiscLine + 10 + 5, Fontsize + 0 + (Y * 20), 75, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)

            ReportCaption = ":"
            RectF = New RectangleF(DiscLine + 10 + 5 + 75, Fontsize + 0 + (Y * 20), 10, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)

            ' The displayed name prefers NameT and falls back to cusname when NameT is blank.
            ' CusName is set to cusname whichever name is shown.
            ReportCaption = TheDataReader.Item("nameT") & ""
            If Trim(ReportCaption) = "" Then
                ReportCaption = TheDataReader.Item("cusname") & ""
            End If
            CusName = TheDataReader.Item("cusname") & ""
            ' A non-blank salutation is prefixed and followed by a dot, so salutation "M/s" and
            ' name N print as "M/s.N". A blank salutation adds nothing.
            ReportCaption = IIf(Trim(TheDataReader.Item("Salutation") & "") = "", "", Trim(TheDataReader.Item("Salutation") & "") & ".") & ReportCaption
            RectF = New RectangleF(DiscLine + 10 + 5 + 85, Fontsize + 0 + (Y * 20), 700, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont5, Brushes.Black, RectF, Format2)

            Y = Y + 1
            ReportCaption = "Address"
            RectF = New RectangleF(DiscLine + 10 + 5, Fontsize + 0 + (Y * 20), 75, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)

            ReportCaption = ":"
            RectF = New RectangleF(DiscLine + 10 + 5 + 75, Fontsize + 0 + (Y * 20), 10, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)

            ' DoorNo, Add1 and Add2 are joined with a comma after each non-blank part. For
            ' example, "5", "" and "Main St" give "5,Main St", and a blank Add2 leaves the comma
            ' added after Add1 at the end.
            ReportCaption = Trim(TheDataReader.Item("DoorNo") & "") & IIf(Trim(TheDataReader.Item("DoorNo") & "") = "", "", ",") & Trim(TheDataReader.Item("Add1") & "") & IIf(Trim(TheDataReader.Item("Add1") & "") = "", "", ",") & Trim(TheDataReader.Item("Add2") & "")
            RectF = New RectangleF(DiscLine + 10 + 5 + 85, Fontsize + 0 + (Y * 20), 700, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)

            Y = Y + 1
            ReportCaption = ":"
            RectF = New RectangleF(DiscLine + 10 + 5 + 75, Fontsize + 0 + (Y * 20), 10, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)

            ' The second address line starts with the city. "-pincode" follows only when a pincode
            ' exists. " Phone : " and the phone text are always added, and ", cell" is added only
            ' when cell is non-blank. Trim then strips spaces from the ends of the whole line.
            ReportCaption = Trim(Trim(TheDataReader.Item("City") & "") & IIf(Trim(TheDataReader.Item("PinCode") & "") = "", "", "-" & Trim(TheDataReader.Item("PinCode") & "")) & " Phone : " & TheDataReader.Item("phone") & IIf(Trim(TheDataReader.Item("Cell") & "") = "", "", ", " & TheDataReader.Item("cell") & ""))
            RectF = New RectangleF(DiscLine + 10 + 5 + 85, Fontsize + 0 + (Y * 20), 704, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)

            Y = Y + 1
            ReportCaption = "GST No"
            RectF = New RectangleF(DiscLine + 10 + 5, Fontsize + 0 + (Y * 20), 75, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)

            ReportCaption = ":"
            RectF = New RectangleF(DiscLine + 10 + 5 + 75, Fontsize + 0 + (Y * 20), 10, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)

            ReportCaption = Trim(TheDataReader.Item("GstNos") & "")
            RectF = New RectangleF(DiscLine + 10 + 5 + 85, Fontsize + 0 + (Y * 20), 704, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont5, Brushes.Black, RectF, Format2)

            Y = Y + 1
            ReportCaption = "State"
            RectF = New RectangleF(DiscLine + 10 + 5, Fontsize + 0 + (Y * 20), 75, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)

            ReportCaption = ":"
            RectF = New RectangleF(DiscLine + 10 + 5 + 75, Fontsize + 0 + (Y * 20), 10, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)

            ReportCaption = Trim(TheDataReader.Item("State") & "")
            RectF = New RectangleF(DiscLine + 10 + 5 + 85, Fontsize + 0 + (Y * 20), 510, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)

            ReportCaption = "Code :"
            e.Graphics.DrawString(ReportCaption, PrintFont5, Brushes.Black, DiscLine + 10 + 600, Fontsize + 0 + (Y * 20))
            ReportCaption = "33"
            e.Graphics.DrawString(ReportCaption, PrintFont5, Brushes.Black, DiscLine + 10 + 650, Fontsize + 0 + (Y * 20))
        End If
        TheDataReader.Close()
        Y = Y + 1
        e.Graphics.DrawLine(C1Pen1, DiscLine + 14, 10 + (Y * 20 + ToPrn), 789, 10 + (Y * 20 + ToPrn))

        TotRow = 17 + (Y * 20) + ToPrn
        Y = Y + 1

        ' Headings and rows share one column grid, each at x = 10 + offset: SNo 10, DC.No 40, DC
        ' date 90, description 160, HSN 295, UOM 375, quantity 410, rate 450, amount 510, tax 590
        ' and total 690. The total column is 90 wide and ends at 780.
        ReportCaption = "SNo"
        RectF = New RectangleF(DiscLine + 10 + 5, Fontsize + 0 + (Y * 20), 30, 15)
        e.Graphics.DrawString(ReportCaption, NewFont, Brushes.Black, RectF, Format2)

        ReportCaption = "DC.No"
        RectF = New RectangleF(DiscLine + 10 + 5 + 30, Fontsize + 0 + (Y * 20), 50, 15)
        e.Graphics.DrawString(ReportCaption, NewFont, Brushes.Black, RectF, Format2)

        ReportCaption = "Dc.Date"
        RectF = New RectangleF(DiscLine + 10 + 5 + 80, Fontsize + 0 + (Y * 20), 70, 15)
        e.Graphics.DrawString(ReportCaption, NewFont, Brushes.Black, RectF, Format2)

        ReportCaption = "Product Description"
        RectF = New RectangleF(DiscLine + 10 + 5 + 150, Fontsize + 0 + (Y * 20), 135, 15)
        e.Graphics.DrawString(ReportCaption, NewFont, Brushes.Black, RectF, Format0)

        ReportCaption = "HSN CODE"
        RectF = New RectangleF(DiscLine + 10 + 5 + 285, Fontsize + 0 + (Y * 20), 80, 15)
        e.Graphics.DrawString(ReportCaption, NewFont, Brushes.Black, RectF, Format0)

        ReportCaption = "UOM"
        RectF = New RectangleF(DiscLine + 10 + 5 + 365, Fontsize + 0 + (Y * 20), 40, 15)
        e.Graphics.DrawString(ReportCaption, NewFont, Brushes.Black, RectF, Format2)

        ' The quantity heading is split over two lines, placed 5 units above and 10 units below
        ' the row and centred over the quantity column.
        ReportCaption = "Nos/Kgs/"
        RectF = New RectangleF(DiscLine + 10 + 5 + 385 + 5, Fontsize + 0 + (Y * 20) - 5, 60, 15)
        e.Graphics.DrawString(ReportCaption, NewFont, Brushes.Black, RectF, Format0)

        ReportCaption = "Cu.M/Ltr"
        RectF = New RectangleF(DiscLine + 10 + 5 + 385 + 5, Fontsize + 0 + (Y * 20) + 10, 60, 15)
        e.Graphics.DrawString(ReportCaption, NewFont, Brushes.Black, RectF, Format0)

        ReportCaption = "Rate "
        RectF = New RectangleF(DiscLine + 10 + 5 + 445, Fontsize + 0 + (Y * 20), 60, 15)
        e.Graphics.DrawString(ReportCaption, NewFont, Brushes.Black, RectF, Format1)

        ReportCaption = "Amount"
        RectF = New RectangleF(DiscLine + 10 + 5 + 505, Fontsize + 0 + (Y * 20), 80, 15)
        e.Graphics.DrawString(ReportCaption, NewFont, Brushes.Black, RectF, Format1)

        ' When IGST is set, one 100-wide tax column is used; otherwise CGST and SGST split the
        ' space into two 50-wide columns. The same flag decides how many summary lines are counted
        ' later, so it must keep the same value for every page of one job.
        If IGST = True Then

            ReportCaption = "IGST"
            RectF = New RectangleF(DiscLine + 10 + 5 + 585, Fontsize + 0 + (Y * 20), 100, 15)
            e.Graphics.DrawString(ReportCaption, NewFont, Brushes.Black, RectF, Format1)
        Else

            ReportCaption = "CGST"
            RectF = New RectangleF(DiscLine + 10 + 5 + 585, Fontsize + 0 + (Y * 20), 50, 15)
            e.Graphics.DrawString(ReportCaption, NewFont, Brushes.Black, RectF, Format1)

            ReportCaption = "SGST"
            RectF = New RectangleF(DiscLine + 10 + 5 + 635, Fontsize + 0 + (Y * 20), 50, 15)
            e.Graphics.DrawString(ReportCaption, NewFont, Brushes.Black, RectF, Format1)

        End If

        ReportCaption = "Total  "
        RectF = New RectangleF(DiscLine + 10 + 5 + 685, Fontsize + 0 + (Y * 20), 90, 15)
        e.Graphics.DrawString(ReportCaption, NewFont, Brushes.Black, RectF, Format1)

        Y = Y + 1
        e.Graphics.DrawLine(C1Pen1, DiscLine + 14, 10 + (Y * 20 + ToPrn), 789, 10 + (Y * 20 + ToPrn))

        ss = 0
        PrintFont6.Dispose()
        PrintFont6 = New Font("Lucida Console", 9, FontStyle.Regular)

        With MsfPrint
            ' PrnLine is the first grid row not yet printed and is kept on the form between calls.
            ' It is advanced to K + 1 before row K is drawn, so a break right after row K makes
            ' the next page start at K + 1. With the customer block present, rows start at Y 22,
            ' and the break after Y reaches 54 gives 33 rows per page.
            For K As Integer = PrnLine To .Rows.Count - 1
                PrnLine = K + 1
                ss = ss + 1
                Y = Y + 1
                ' Serial, DC number and DC date are drawn for every row, including text-only rows.
                ReportCaption = Trim(.Item(K, 0) & "")
                RectF = New RectangleF(DiscLine + 10 + 5, Fontsize + 0 + (Y * 20), 30, 15)
                e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format2)

                ReportCaption = Trim(.Item(K, 1) & "")
                RectF = New RectangleF(DiscLine + 10 + 5 + 30, Fontsize + 0 + (Y * 20), 50, 15)
                e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format2)

                ReportCaption = Trim(.Item(K, 2) & "")
                RectF = New RectangleF(DiscLine + 10 + 5 + 80, Fontsize + 0 + (Y * 20), 70, 15)
                e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format2)

                ' A positive serial marks an item row. A blank or zero serial marks a text-only
                ' row, whose column 3 text spans the 625-wide area from the description column
                ' onward.
                If Val(Trim(.Item(K, 0) & "")) > 0 Then
                    ' Remarks takes column 12 of the first item row that has a non-blank value
                    ' there, and only while Remarks is still blank. It is printed once, after the
                    ' last row.
                    If Trim(Remarks) = "" Then
                        Remarks = Trim(.Item(K, 12) & "")
                    End If
                    ReportCaption = Trim(.Item(K, 3) & "")
                    RectF = New RectangleF(DiscLine + 10 + 5 + 150, Fontsize + 0 + (Y * 20), 135, 15)
                    e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format2)

                    ReportCaption = Trim(.Item(K, 4) & "")
                    RectF = New RectangleF(DiscLine + 10 + 5 + 285, Fontsize + 0 + (Y * 20), 80, 15)
                    e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format2)

                    ReportCaption = Trim(.Item(K, 5) & "")
                    RectF = New RectangleF(DiscLine + 10 + 5 + 365, Fontsize + 0 + (Y * 20), 40, 15)
                    e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format2)

                    ReportCaption = Trim(.Item(K, 6) & "")
                    RectF = New RectangleF(DiscLine + 10 + 5 + 405, Fontsize + 0 + (Y * 20), 40, 15)
                    e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format1)

                    ReportCaption = Trim(.Item(K, 7) & "")
                    RectF = New RectangleF(DiscLine + 10 + 5 + 445, Fontsize + 0 + (Y * 20), 60, 15)
                    e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format1)

                    ReportCaption = Trim(.Item(K, 8) & "")
                    RectF = New RectangleF(DiscLine + 10 + 5 + 505, Fontsize + 0 + (Y * 20), 80, 15)
                    e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format1)
                    If IGST = True Then
                        ReportCaption = Val(Trim(.Item(K, 9) & "")) & " %"
                        RectF = New RectangleF(DiscLine + 10 + 5 + 585, Fontsize + 0 + (Y * 20), 100, 15)
                        e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format1)
                    Else

                        ' Without IGST, each state share shows half of the column 9 rate. A rate
                        ' of 18 shows "9 %" in both columns, and a rate of 5 shows "2.5 %".
                        ReportCaption = Val(Trim(.Item(K, 9) & "")) / 2 & " %"
                        RectF = New RectangleF(DiscLine + 10 + 5 + 585, Fontsize + 0 + (Y * 20), 50, 15)
                        e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format1)

                        ReportCaption = Val(Trim(.Item(K, 9) & "")) / 2 & " %"
                        RectF = New RectangleF(DiscLine + 10 + 5 + 635, Fontsize + 0 + (Y * 20), 50, 15)
                        e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format1)
                    End If

                    ReportCaption = Trim(.Item(K, 11) & "")
                    RectF = New RectangleF(DiscLine + 10 + 5 + 685, Fontsize + 0 + (Y * 20), 90, 15)
                    e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format1)
                Else
                    ReportCaption = Trim(.Item(K, 3) & "")
                    RectF = New RectangleF(DiscLine + 10 + 5 + 150, Fontsize + 0 + (Y * 20), 625, 15)
                    e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format2)
                End If
                ' Every row adds to the totals, whether it is an item row or a text row; Val turns
                ' blank cells into 0. These form-level sums are never reset in this handler, so
                ' they keep growing across pages until the footer prints them.
                TotPieces = Val(TotPieces) + Val(Trim(.Item(K, 6) & ""))
                Amount = Val(Amount) + Val(Trim(.Item(K, 8) & ""))
                TotAmount = Val(TotAmount) + Val(Trim(.Item(K, 11) & ""))
                Tax = Val(Tax) + Val(Trim(.Item(K, 10) & ""))
                ' When Y passes 53 the page ends. PresentLine goes back to 0 so the next call
                ' counts footer lines from the start, and HasMorePages asks the print document for
                ' another page.
                If Y > 53 Then
                    PresentLine = 0
                    e.HasMorePages = True
                    SKPrint.DefaultPageSettings.Landscape = False
                    Exit Sub
                End If
            Next
            ReportCaption = Trim(Remarks)
            If Trim(ReportCaption) <> "" Then
                PresentLine = PresentLine + 1
                If PrintedLine < PresentLine Then
                    PrintedLine = PrintedLine + 1
                    Y = Y + 1
                    RectF = New RectangleF(DiscLine + 10 + 5 + 150, Fontsize + 0 + (Y * 20), 625, 15)
                    e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format2)
                End If
            End If

            ' This rule closes the item rows and counts as a footer line of its own.
            PresentLine = PresentLine + 1
            If PrintedLine < PresentLine Then
                PrintedLine = PrintedLine + 1
                Y = Y + 1
                e.Graphics.DrawLine(C1Pen1, DiscLine + 14, 10 + (Y * 20 + ToPrn), 789, 10 + (Y * 20 + ToPrn))
            End If
        End With

        ' This check after the rows gives the TOTAL row room on the current page; if there is
        ' none, it moves to the next one.
        If Y > 53 Then
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        ReportCaption = ""
        PresentLine = PresentLine + 1
        TotRow = 10 + (Y * 20 + ToPrn)
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            Y = Y + 1
            ReportCaption = "TOTAL"
            RectF = New RectangleF(DiscLine + 10 + 5 + 30, Fontsize + 0 + (Y * 20), 125, 15)
            e.Graphics.DrawString(ReportCaption, NewFont, Brushes.Black, RectF, Format2)

            ' The TOTAL row repeats the form-level sums in the quantity, amount and total columns
            ' with two decimals. A sum that is still blank formats as 0.00.
            ReportCaption = Format(Val(TotPieces), "0.00")
            RectF = New RectangleF(DiscLine + 10 + 5 + 405, Fontsize + 0 + (Y * 20), 40, 15)
            e.Graphics.DrawString(ReportCaption, NewFont, Brushes.Black, RectF, Format1)

            ReportCaption = Format(Val(Amount), "0.00")
            RectF = New RectangleF(DiscLine + 10 + 5 + 505, Fontsize + 0 + (Y * 20), 80, 15)
            e.Graphics.DrawString(ReportCaption, NewFont, Brushes.Black, RectF, Format1)


            ReportCaption = Format(Val(TotAmount & ""), "0.00")
            RectF = New RectangleF(DiscLine + 10 + 5 + 685, Fontsize + 0 + (Y * 20), 90, 15)
            e.Graphics.DrawString(ReportCaption, NewFont, Brushes.Black, RectF, Format1)

        End If

        If Y > 53 Then
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            Y = Y + 1
            e.Graphics.DrawLine(C1Pen1, DiscLine + 14, 10 + (Y * 20 + ToPrn), 789, 10 + (Y * 20 + ToPrn))

            e.Graphics.DrawLine(C1Pen1, DiscLine + 14, 10 + (Y * 20 + ToPrn), 789, 10 + (Y * 20 + ToPrn))
        End If
        If Y > 53 Then
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        TotRow = 10 + (Y * 20 + ToPrn)
        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            Y = Y + 1
            ' Summary labels sit at x 515 with a width of 180. Their values are right-aligned in
            ' the band from 690 to 780.
            ReportCaption = "Total Amount Before Tax "
            RectF = New RectangleF(DiscLine + 10 + 5 + 505, Fontsize + 0 + (Y * 20), 180, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format2)

            ReportCaption = Format(Val(Amount), "0.00")
            RectF = New RectangleF(DiscLine + 10 + 5 + 685, Fontsize + 0 + (Y * 20), 90, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format1)
        End If
        ' At a break inside the summary, the divider is drawn from TotRow to one row below Y,
        ' which frames the part of the summary that fits on this page.
        If Y > 53 Then
            e.Graphics.DrawLine(C1Pen1, DiscLine + 10 + 5 + 505, TotRow, DiscLine + 10 + 5 + 505, 10 + ((Y + 1) * 20 + ToPrn))
            TotRow = 10 + (Y * 20 + ToPrn)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1
        ' With IGST the tax takes one footer line; the split case takes two. The line numbers that
        ' follow therefore depend on the flag.
        If IGST = True Then
            If PrintedLine < PresentLine Then
                PrintedLine = PrintedLine + 1
                Y = Y + 1
                ReportCaption = "Add : IGST"
                RectF = New RectangleF(DiscLine + 10 + 5 + 505, Fontsize + 0 + (Y * 20), 180, 15)
                e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format2)

                ReportCaption = Format(Val(Tax), "0.00")
                RectF = New RectangleF(DiscLine + 10 + 5 + 685, Fontsize + 0 + (Y * 20), 90, 15)
                e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format1)

            End If
        Else
            If PrintedLine < PresentLine Then
                PrintedLine = PrintedLine + 1
                Y = Y + 1
                ReportCaption = "Add : CGST"
                RectF = New RectangleF(DiscLine + 10 + 5 + 505, Fontsize + 0 + (Y * 20), 180, 15)
                e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format2)

                ' Tax is split evenly between the two shares, so a Tax of 36.50 prints 18.25 for
                ' CGST and 18.25 for SGST.
                ReportCaption = Format(Val(Tax) / 2, "0.00")
                RectF = New RectangleF(DiscLine + 10 + 5 + 685, Fontsize + 0 + (Y * 20), 90, 15)
                e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format1)
            End If

            If Y > 53 Then
                e.Graphics.DrawLine(C1Pen1, DiscLine + 10 + 5 + 505, TotRow, DiscLine + 10 + 5 + 505, 10 + ((Y + 1) * 20 + ToPrn))
                TotRow = 10 + (Y * 20 + ToPrn)
                PresentLine = 0
                e.HasMorePages = True
                SKPrint.DefaultPageSettings.Landscape = False
                Exit Sub
            End If

            PresentLine = PresentLine + 1
            If PrintedLine < PresentLine Then
                PrintedLine = PrintedLine + 1
                Y = Y + 1
                ReportCaption = "Add : SGST"
                RectF = New RectangleF(DiscLine + 10 + 5 + 505, Fontsize + 0 + (Y * 20), 180, 15)
                e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format2)

                ReportCaption = Format(Val(Tax) / 2, "0.00")
                RectF = New RectangleF(DiscLine + 10 + 5 + 685, Fontsize + 0 + (Y * 20), 90, 15)
                e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format1)
            End If
        End If

        If Y > 53 Then
            e.Graphics.DrawLine(C1Pen1, DiscLine + 10 + 5 + 505, TotRow, DiscLine + 10 + 5 + 505, 10 + ((Y + 1) * 20 + ToPrn))
            TotRow = 10 + (Y * 20 + ToPrn)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            Y = Y + 1
            ReportCaption = "Total Tax Amount"
            RectF = New RectangleF(DiscLine + 10 + 5 + 505, Fontsize + 0 + (Y * 20), 180, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format2)

            ReportCaption = Format(Val(Tax), "0.00")
            RectF = New RectangleF(DiscLine + 10 + 5 + 685, Fontsize + 0 + (Y * 20), 90, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format1)
        End If
        If Y > 53 Then
            e.Graphics.DrawLine(C1Pen1, DiscLine + 10 + 5 + 505, TotRow, DiscLine + 10 + 5 + 505, 10 + ((Y + 1) * 20 + ToPrn))
            TotRow = 10 + (Y * 20 + ToPrn)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            Y = Y + 1
            ReportCaption = "Total Amount After Tax"
            RectF = New RectangleF(DiscLine + 10 + 5 + 505, Fontsize + 0 + (Y * 20), 180, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format2)

            ' The total after tax shows TotAmount, the sum of grid column 11, before the charges
            ' below are added.
            ReportCaption = Format(Val(TotAmount), "0.00")
            RectF = New RectangleF(DiscLine + 10 + 5 + 685, Fontsize + 0 + (Y * 20), 90, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format1)
        End If
        If Y > 53 Then
            e.Graphics.DrawLine(C1Pen1, DiscLine + 10 + 5 + 505, TotRow, DiscLine + 10 + 5 + 505, 10 + ((Y + 1) * 20 + ToPrn))
            TotRow = 10 + (Y * 20 + ToPrn)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        SupName = ""
        ' Extra charges come from CollectionTable for the same invoice keys. Each amount is signed
        ' (reciss 'R' adds, anything else subtracts) and summed per flag and collection code, for
        ' the six listed flags only. Groups that net to zero are dropped. The printed name is the
        ' flag's detail text.
        ReportCaption = "select (select top 1 collectionname from " & MAINDB & ".dbo.CollectionMaster  with (nolock) where CODE=c.COLLMASTERCODE) NAMES,(select top 1 flagdetail from " & MAINDB & ".dbo.flag  with (nolock) where flag=c.flag) Name,sum(case when reciss='R' then amount else -amount end) amount from " & CollectionTable & " c  with (nolock) where refno=" & Val(RefNo1) & " and RecIssNo=" & Val(RecIssNo1) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & IssueDate.ToString("dd/MMM/yyyy") & "' and isnull(flag,'') in('LS','OT','LO','CO','VO','VC') group by flag,COLLMASTERCODE having sum(case when reciss='R' then amount else -amount end) <>0 "
        TheDataReader = SKDATA(ReportCaption, TranCon)
        Do While TheDataReader.Read
            ReportCaption = ""
            ReportCaption = Format(Val(TheDataReader.Item("Amount") & ""), "0.00")
            amt = amt + Val((Format(Val(TheDataReader.Item("Amount") & ""), "0.00")))
            PresentLine = PresentLine + 1
            If PrintedLine < PresentLine Then
                PrintedLine = PrintedLine + 1
                Y = Y + 1
                ReportCaption = Trim(TheDataReader.Item("name") & "")
                RectF = New RectangleF(DiscLine + 10 + 5 + 505, Fontsize + 0 + (Y * 20), 200, 15)
                e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format2)

                ReportCaption = Format(Val(TheDataReader.Item("Amount") & ""), "0.00")
                RectF = New RectangleF(DiscLine + 10 + 5 + 685, Fontsize + 0 + (Y * 20), 90, 15)
                e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format1)
                ' TotAmount grows only when a charge line is actually drawn, so a line skipped on
                ' a resumed page is not added a second time. The amount added comes from its
                ' two-decimal text, so 12.346 adds 12.35.
                TotAmount = TotAmount + Val(ReportCaption)
            End If
            If Y > 53 Then
                e.Graphics.DrawLine(C1Pen1, DiscLine + 10 + 5 + 505, TotRow, DiscLine + 10 + 5 + 505, 10 + ((Y + 1) * 20 + ToPrn))
                TotRow = 10 + (Y * 20 + ToPrn)
                PresentLine = 0
                e.HasMorePages = True
                SKPrint.DefaultPageSettings.Landscape = False
                Exit Sub
            End If
        Loop

        amt = 0
        ' The single "RO" line is read the same way, grouped by flag alone and without collection
        ' codes.
        ReportCaption = "select (select top 1 flagdetail from " & MAINDB & ".dbo.flag  with (nolock) where flag=c.flag) Name,sum(case when reciss='R' then amount else -amount end) amount from " & CollectionTable & " c  with (nolock) where refno=" & Val(RefNo1) & " and RecIssNo=" & Val(RecIssNo1) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & IssueDate.ToString("dd/MMM/yyyy") & "' and isnull(flag,'') in('RO') group by flag having sum(case when reciss='R' then amount else -amount end) <>0 Order by Name "
        TheDataReader = SKDATA(ReportCaption, TranCon)
        If TheDataReader.Read Then
            amt = 0
            ReportCaption = ""
            ReportCaption = Format(Val(TheDataReader.Item("Amount") & ""), "0.00")
            amt = amt + Val(ReportCaption)
            ' LSet pads or cuts the name to exactly 15 characters; a 20-character name keeps only
            ' its first 15.
            ReportCaption = LSet(TheDataReader.Item("name") & "", 15)
            PresentLine = PresentLine + 1
            If PrintedLine < PresentLine Then
                PrintedLine = PrintedLine + 1
                Y = Y + 1
                RectF = New RectangleF(DiscLine + 10 + 5 + 505, Fontsize + 0 + (Y * 20), 200, 15)
                e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format2)

                ReportCaption = Format(Val(amt), "0.00")
                RectF = New RectangleF(DiscLine + 10 + 5 + 685, Fontsize + 0 + (Y * 20), 90, 15)
                e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format1)
                TotAmount = TotAmount + Val(amt)
            End If
        Else
            ' When no RO row exists, a blank row is still counted and skipped. This keeps the
            ' numbers and positions of the following footer lines the same whether or not the row
            ' exists.
            ReportCaption = ""
            PresentLine = PresentLine + 1
            If PrintedLine < PresentLine Then
                PrintedLine = PrintedLine + 1
                Y = Y + 1
            End If
        End If
        '---------------------Reverse-----------------
        If Y > 53 Then
            e.Graphics.DrawLine(C1Pen1, DiscLine + 10 + 5 + 505, TotRow, DiscLine + 10 + 5 + 505, 10 + ((Y + 1) * 20 + ToPrn))
            TotRow = 10 + (Y * 20 + ToPrn)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        ' TotAmount is rounded to a whole number through its "0" text before being printed in
        ' figures and words; 1234.56 becomes 1235.
        TotAmount = Format(TotAmount, "0")

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            Y = Y + 1
            ReportCaption = "GST on Reverse Charge"
            RectF = New RectangleF(DiscLine + 10 + 5 + 505, Fontsize + 0 + (Y * 20), 200, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format2)

            ReportCaption = "0"
            RectF = New RectangleF(DiscLine + 10 + 5 + 685, Fontsize + 0 + (Y * 20), 90, 15)
            e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format1)

        End If
        If Y > 53 Then
            e.Graphics.DrawLine(C1Pen1, DiscLine + 10 + 5 + 505, TotRow, DiscLine + 10 + 5 + 505, 10 + ((Y + 1) * 20 + ToPrn))
            TotRow = 10 + (Y * 20 + ToPrn)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1
            Y = Y + 1
            e.Graphics.DrawLine(C1Pen1, DiscLine + 14, 10 + (Y * 20 + ToPrn), 789, 10 + (Y * 20 + ToPrn))
        End If
        If Y > 53 Then
            e.Graphics.DrawLine(C1Pen1, DiscLine + 10 + 5 + 505, TotRow, DiscLine + 10 + 5 + 505, 10 + ((Y + 1) * 20 + ToPrn))
            TotRow = 10 + (Y * 20 + ToPrn)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1

            Y = Y + 1
            ' NoToWord receives the absolute value, so a total of -250 is written as the words for
            ' 250. The 500 by 34 box lets long text wrap onto a second centred line.
            ReportCaption = ConSet.SKPer.NoToWord(IIf(Val(TotAmount) < 0, Val(TotAmount) * -1, Val(TotAmount)))
            RectF = New RectangleF(DiscLine + 10 + 5 + 5, Fontsize + 5 + (Y * 20), 500, 34)
            e.Graphics.DrawString(ReportCaption, PrintFont1, Brushes.Black, RectF, Format0)

            ReportCaption = "TOTAL AMOUNT"
            RectF = New RectangleF(DiscLine + 10 + 5 + 505, Fontsize + 5 + (Y * 20), 200, 15)
            e.Graphics.DrawString(ReportCaption, NewFont, Brushes.Black, RectF, Format2)
            ' The commas switch on digit grouping using the current culture's group sizes, and
            ' ".00" always shows two decimals. The "#" integer part prints no digit for zero, so a
            ' zero total shows ".00".
            ReportCaption = Format(Val(TotAmount), "#,##,##,##,###.00")
            RectF = New RectangleF(DiscLine + 10 + 5 + 625, Fontsize + 0 + (Y * 20), 150, 25)
            e.Graphics.DrawString(ReportCaption, NewFont1, Brushes.Black, RectF, Format1)
        End If
        If Y > 53 Then
            e.Graphics.DrawLine(C1Pen1, DiscLine + 10 + 5 + 505, TotRow, DiscLine + 10 + 5 + 505, 10 + ((Y + 1) * 20 + ToPrn))
            TotRow = 10 + (Y * 20 + ToPrn)
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If
        PresentLine = PresentLine + 1
        If PrintedLine < PresentLine Then
            PrintedLine = PrintedLine + 1


            Y = Y + 1
            e.Graphics.DrawLine(C1Pen1, DiscLine + 14, 10 + (Y * 20 + ToPrn), 789, 10 + (Y * 20 + ToPrn))
            ' This is the closing rule of the summary, together with the vertical divider from
            ' TotRow down to it. The divider separates the amount-in-words area from the summary
            ' labels.
            e.Graphics.DrawLine(C1Pen1, DiscLine + 10 + 5 + 505, TotRow, DiscLine + 10 + 5 + 505, 10 + (Y * 20 + ToPrn))
        End If
        ' The bank and signature block needs rows 48 to 54. If the summary ended after row 47, the
        ' block moves to the next page. There every footer line is already counted in PrintedLine
        ' and skipped, and the block then follows.
        If Y > 47 Then
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        End If

        ' From here on, rows are fixed instead of following Y. The block starts with the rule at Y
        ' 48, at 10 + 960 + 10 = 980, wherever the summary ended.
        Y = 48
        e.Graphics.DrawLine(C1Pen1, DiscLine + 14, 10 + (Y * 20 + ToPrn), 789, 10 + (Y * 20 + ToPrn))


        Y = 49
        ReportCaption = "BANK A/C Name"
        ' Bank labels are drawn at a point with GenericTypographic, so they sit at exactly Y*20 +
        ' ToPrn. Their colons and values use rectangles at x 135 and 145.
        e.Graphics.DrawString(ReportCaption, PrintFont3, Brushes.Black, DiscLine + 15, (Y * 20 + ToPrn), StringFormat.GenericTypographic)


        ReportCaption = ":"
        RectF = New RectangleF(DiscLine + 10 + 5 + 125, Fontsize + 0 + (Y * 20), 10, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = "NORTHSTAR FUELS"
        RectF = New RectangleF(DiscLine + 10 + 5 + 135, Fontsize + 0 + (Y * 20), 250, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont3, Brushes.Black, RectF, Format2)
        ReportCaption = "Ceritified that the particulars given above are true and correct"
        RectF = New RectangleF(DiscLine + 10 + 5 + 525, Fontsize + 0 + (Y * 20), 255, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont2, Brushes.Black, RectF, Format2)

        Y = Y + 1
        ReportCaption = "BANK A/C No"
        e.Graphics.DrawString(ReportCaption, PrintFont3, Brushes.Black, DiscLine + 15, (Y * 20 + ToPrn), StringFormat.GenericTypographic)


        ReportCaption = ":"
        RectF = New RectangleF(DiscLine + 10 + 5 + 125, Fontsize + 0 + (Y * 20), 10, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = "00000000000000"
        RectF = New RectangleF(DiscLine + 10 + 5 + 135, Fontsize + 0 + (Y * 20), 250, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont3, Brushes.Black, RectF, Format2)

        ' The signature from Sign.jpg is drawn 100 by 100 at x 605, starting 10 units above row 50
        ' (y 1000). It therefore ends at 1100, inside the bottom border at 1120.
        LoadPicture(PhotoSign, SKCurDir & "\Sign.jpg")
        e.Graphics.DrawImage(PhotoSign.Image, DiscLine + 610, Y * 20 + ToPrn - 10, 100, 100)

        Y = Y + 1
        ReportCaption = "BANK NAME"
        e.Graphics.DrawString(ReportCaption, PrintFont3, Brushes.Black, DiscLine + 15, (Y * 20 + ToPrn), StringFormat.GenericTypographic)


        ReportCaption = ":"
        RectF = New RectangleF(DiscLine + 10 + 5 + 125, Fontsize + 0 + (Y * 20), 10, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = "HDFC BANK"
        RectF = New RectangleF(DiscLine + 10 + 5 + 135, Fontsize + 0 + (Y * 20), 250, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont3, Brushes.Black, RectF, Format2)

        ReportCaption = "For " & COM
        Y = Y + 1
        ReportCaption = "IFSC CODE"
        e.Graphics.DrawString(ReportCaption, PrintFont3, Brushes.Black, DiscLine + 15, (Y * 20 + ToPrn), StringFormat.GenericTypographic)


        ReportCaption = ":"
        RectF = New RectangleF(DiscLine + 10 + 5 + 125, Fontsize + 0 + (Y * 20), 10, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = "HDFC0001281"

        RectF = New RectangleF(DiscLine + 10 + 5 + 135, Fontsize + 0 + (Y * 20), 250, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont3, Brushes.Black, RectF, Format2)


        Y = Y + 1
        ReportCaption = "BRANCH"
        e.Graphics.DrawString(ReportCaption, PrintFont3, Brushes.Black, DiscLine + 15, (Y * 20 + ToPrn), StringFormat.GenericTypographic)


        ReportCaption = ":"
        RectF = New RectangleF(DiscLine + 10 + 5 + 125, Fontsize + 0 + (Y * 20), 10, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont6, Brushes.Black, RectF, Format2)
        ReportCaption = "FAIRLANDS, SALEM"
        RectF = New RectangleF(DiscLine + 10 + 5 + 135, Fontsize + 0 + (Y * 20), 250, 15)
        e.Graphics.DrawString(ReportCaption, PrintFont3, Brushes.Black, RectF, Format2)

        ' The closing texts on row 54 are pushed 10 units lower, to y 1100, and are placed in
        ' three columns at x 10, 270 and 595.
        Y = Y + 1
        ReportCaption = "Subject to Salem juridiction"
        e.Graphics.DrawString(ReportCaption, PrintFont3, Brushes.Black, DiscLine + 15, (Y * 20 + ToPrn + 10), StringFormat.GenericTypographic)
        ReportCaption = "This is a Computer Generated Invoice"
        e.Graphics.DrawString(ReportCaption, PrintFont3, Brushes.Black, DiscLine + 275, (Y * 20 + ToPrn + 10), StringFormat.GenericTypographic)
        ReportCaption = "Authorised Signatory"
        e.Graphics.DrawString(ReportCaption, PrintFont3, Brushes.Black, DiscLine + 600, (Y * 20 + ToPrn + 10), StringFormat.GenericTypographic)
        ' Reaching this point means the rows, summary and bank block are all drawn, so no further
        ' page is requested.
        e.HasMorePages = False
        Finally
            ' DisposeAll receives every font and pen created above. It runs on normal completion,
            ' on each Exit Sub page break and on an exception.
            DisposeAll(PrintFont1, PrintFont2, PrintFont3, PrintFont4, PrintFont5, NewFont, NewFont1, NewFont2, NewFont4, PrintFont6, C1Pen1, C1Pen)
        End Try
    End Sub

End Class
