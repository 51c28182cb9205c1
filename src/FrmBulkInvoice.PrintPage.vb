' Draws one page of a GST tax invoice for the SKPrint document, and is called again for each
' further page for as long as it sets HasMorePages. The invoice key is read from the first five
' lines of SupSalPrint.txt in SKCurDir: reference number, issue number, year and date. Header,
' customer and payment details come from database queries, and the item lines come from the
' MsfPrint grid. Each page repeats the seller and customer header, then resumes the grid at
' PrnLine and the summary block at the slot after PrintedLine, breaking to a new page once the row
' counter passes 53. Form-level state shared across page calls (PrnLine, PresentLine, PrintedLine
' and the totals TotPieces, Amount, TotAmount and Tax) is only advanced here, so whatever values
' it holds when the job starts carry into the first page.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Partial Public Class FrmBulkInvoice
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Layout works in rows 20 units tall: text for row n is drawn at PrintHead + n*20, which is 10
    ''' + n*20, and rules are drawn 17 or 10 units below that using Y, which equals PrintHead once
    ''' both are set. For example, when a customer is found the first grid row is row 22, drawn at y
    ''' 450.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        PrintUnits(e.Graphics)
        Dim Amt As Double, Amta As Double, NameT As String, Year As String, Tran_Date As Date
        ' Three alignments are used throughout: FP is left-aligned for labels and text, FP1 is
        ' right-aligned for numbers, and fc is centred for titles.
        Dim FP As StringFormat = New StringFormat()
        FP.Alignment = StringAlignment.Near
        Dim FP1 As StringFormat = New StringFormat()
        FP1.Alignment = StringAlignment.Far
        Dim fc As StringFormat = New StringFormat()
        fc.Alignment = StringAlignment.Center
        Dim RowNo, lt As Integer
        Dim rec As New RectangleF(80, 0, 150, 15)
        Dim pr As Pen
        Dim po As Pen
        pr = New Pen(Color.Black, 1)
        ' These settings are made on the document defaults, which the print framework copies for
        ' pages set up after this one. The layout below uses fixed coordinates and never reads the
        ' margins.
        SKPrint.DefaultPageSettings.Margins.Top = 0
        SKPrint.DefaultPageSettings.Margins.Left = 0
        Dim Y, X, PrintHead As Integer
        Dim Ra, S, Vehicle As String
        Dim TT, AT, TA, TTA, sum, TaxVal, dra, TaxAmount As Double
        Dim RR As Rectangle
        Dim SKReader As SqlDataReader
        Dim IManufac, Strs, Strs1, TransportDetails, IItem, DespDate, Bank, Gstin, DressedBy As String
        Dim Sno, PrnCnt, BlankLine, j, K, fal, PrLine As Integer
        Dim MsfTot As Integer
        Dim ss As Boolean
        Dim F1, F9, F10, F12, F14, F14B, F8, F18, F7, F8B As Font
        Dim TCount As Integer
        Dim Nar As Boolean
        Dim x1 As Integer
        Dim F10B As Font
        Dim Item, Lead, Tail, PGNO, trdate As String
        Dim TotQty, QtyTotAmt, PostTotAmt As Double
        Dim POf As Font
        Dim par(5) As String
        F10B = New Font("Lucida Console", 10, FontStyle.Regular)

        Dim TotCash, TotCard, TotPaytm, zz As Double
        TotCash = 0
        TotCard = 0
        TotPaytm = 0
        zz = 0
        Dim CardName, Cardname1, CardName2, CardNames As String
        Dim P1, P2, P1a, P2a As Integer
        ' The page frame runs from x 9 to 786 and from y 9 to 1120. The four lines below draw its
        ' left, right, bottom and top edges on every page.
        P1 = 9
        P2 = 786
        P1a = 9
        P2a = 1120
        e.Graphics.DrawLine(pr, P1, P1a, P1a, P2a)
        e.Graphics.DrawLine(pr, P2, P1a, P2, P2a)
        e.Graphics.DrawLine(pr, P1a, P2a, P2, P2a)
        e.Graphics.DrawLine(pr, P1, P1a, P2, P1a)

        ' The handoff file must hold at least five lines of the form label:value. Only the text
        ' after the first colon is kept; a line with no colon is kept whole, because InStr returns
        ' 0 and Mid then starts at 1. Any lines past the fifth are read but ignored.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        RowNo = 0
        Year = ""
        While Not EOF(1)
            RowNo = RowNo + 1
            ap = LineInput(1)
            ' Amt and Amta are Doubles, so these lines need numeric text or the implicit
            ' conversion throws.
            If RowNo = 1 Then Amt = Mid(ap, InStr(1, ap, ":") + 1)
            If RowNo = 2 Then Amta = Mid(ap, InStr(1, ap, ":") + 1)
            If RowNo = 3 Then NameT = Mid(ap, InStr(1, ap, ":") + 1)
            If RowNo = 4 Then Year = Mid(ap, InStr(1, ap, ":") + 1)
            If RowNo = 5 Then
                trdate = Mid(ap, InStr(1, ap, ":") + 1)
                ' Formatting to dd/MMM/yyyy and parsing the result back drops any time part. Every
                ' query below formats the date the same way for its rdate filter.
                Tran_Date = CDate(CDate(trdate).ToString("dd/MMM/yyyy"))
            End If
        End While
        FileClose(1)
        ' All fonts are created before the Try, so Finally can dispose each one without checking
        ' for Nothing.
        F12 = New Font("Arial", 8, FontStyle.Regular)
        F1 = New Font("Arial", 6, FontStyle.Bold)
        F10 = New Font("Arial", 10, FontStyle.Regular)
        F14 = New Font("Arial", 12, FontStyle.Bold)
        F14B = New Font("Arial", 10, FontStyle.Bold)
        F9 = New Font("Arial", 8, FontStyle.Bold)
        F18 = New Font("Arial", 14, FontStyle.Bold)
        F7 = New Font("Arial", 10, FontStyle.Regular)
        POf = New Font("Times New Roman", 22, FontStyle.Bold)
        ' A Font cannot be changed, so F10B is replaced. The old instance is disposed first, so
        ' only the last one needs disposing in Finally.
        F10B.Dispose()
        F10B = New Font("Arial", 10, FontStyle.Regular)
        Try
        Y = -100
        X = 75
        fal = 0
        TransportDetails = ""
        Dim UOM As String
        ' Fetches transport details for the header. Every query below uses the same key: refno,
        ' RecIssNo, the year with quotes doubled, rows whose de is not Y, and the transaction
        ' date. Only the first row is used; with no row the three fields stay empty or Nothing,
        ' and Trim turns Nothing into an empty string.
        Strs = "Select distinct isnull(Vehicle,'') Vehicle,isnull(TransportDetails,'') TransportDetails,isnull(DespatchDAte,'') DespatchDate from GasSales D where refno=" & Val(Amt) & " and RecIssNo=" & Val(Amta) & " and yearcontrol='" & Replace(Trim(Year), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Tran_Date.ToString("dd/MMM/yyyy") & "' "
        SKReader = SKDATA(Strs, TranCon)
        If SKReader.Read Then
            Vehicle = Trim(SKReader("vehicle") & "")
            TransportDetails = Trim(SKReader("TransportDetails") & "")
            DespDate = Trim(SKReader("DespatchDate") & "")
        End If
        ' From here X is -5, and Y and PrintHead are both 10. A rule drawn at 17 + (RowNo*20 + Y)
        ' therefore sits 17 units below the text of the same row.
        e.PageSettings.Landscape = False
        PrintHead = 10
        X = -5
        Y = 10
        SKPrint.DefaultPageSettings.Landscape = False
        Dim DueDate, TT1 As String
        TT1 = ""
        DueDate = ""
        ' Reads the outstanding record for the same invoice and keeps its due date in the invoice
        ' date format. DueDate stays empty when there is no such record.
        SKReader = SKDATA("Select *  from " & TRANDB & ".Dbo.OutStanding S with (nolock) where refno=" & Val(Amt) & " and RecIssNo=" & Val(Amta) & " and yearcontrol='" & Replace(Trim(Year), "'", "''") & "' and isnull(s.de,'')<>'Y' and rdate='" & Tran_Date.ToString("dd/MMM/yyyy") & "' ", MainCon)
        If SKReader.Read Then
            DueDate = Format(SKReader("DueDate"), "dd/MMM/yyyy")
        End If

        RowNo = 0
        po = New Pen(Color.Black, 2)
        Dim ImageSize1 As New Rectangle(30, 38, 120, 70)
        ' The logo is loaded from SKCurDir on every page call and drawn at 120 by 70 at the top
        ' left of the header. While RowNo is 0 that is x 45, y 30.
        LoadPicture(PhotoLogo, SKCurDir & "\Logo.jpg")
        e.Graphics.DrawImage(PhotoLogo.Image, X + 50, RowNo * 20 + Y + 20, 120, 70)

        Strs = "EXAMPLE GAS AGENCY"
        ' The 22-point title is centred across the 789-wide band in a box 30 units tall. PrnHead
        ' is drawn right-aligned on the same row.
        rec = New RectangleF(X + 10, RowNo * 20 + PrintHead + 0, 789, 30)
        e.Graphics.DrawString(Strs, POf, Brushes.Black, rec, fc)
        Strs = Trim(PrnHead)
        rec = New RectangleF(X + 10, RowNo * 20 + PrintHead + 0, 780, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP1)

        ' RowNo jumps by two because the title box is taller than one 20-unit row.
        RowNo = RowNo + 2
        Strs = "1/1-A, SAMPLE STREET, "
        rec = New RectangleF(X + 10, RowNo * 20 + PrintHead + 0, 789, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, fc)
        RowNo = RowNo + 1
        Strs = "EXAMPLE NAGAR, SAMPLE CITY - 600 000."
        rec = New RectangleF(X + 10, RowNo * 20 + PrintHead + 0, 789, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, fc)
        RowNo = RowNo + 1
        Strs = "Phone : 0400-1234567, 9000000000, Email : billing@gasagency.example"
        rec = New RectangleF(X + 10, RowNo * 20 + PrintHead + 0, 789, 20)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, fc)


        RowNo = RowNo + 1
        Strs = "GST No : 33AAAAA0000A1Z5  DL.No : TN00000000"
        rec = New RectangleF(X + 10, RowNo * 20 + PrintHead + 0, 789, 15)
        e.Graphics.DrawString(Strs, F14B, Brushes.Black, rec, fc)
        RowNo = RowNo + 1
        Strs = "UDAYAM Reg. TN-00-0000000"
        rec = New RectangleF(X + 10, RowNo * 20 + PrintHead + 0, 789, 15)
        e.Graphics.DrawString(Strs, F14B, Brushes.Black, rec, fc)
        RowNo = RowNo + 1
        ' This rule closes the seller block, 17 units below row 6.
        e.Graphics.DrawLine(pr, X + 14, 17 + (RowNo * 20 + Y), 789, 17 + (RowNo * 20 + Y))


        RowNo = RowNo + 1
        Strs = "TAX INVOICE"
        rec = New RectangleF(X + 10, RowNo * 20 + PrintHead + 0, 789, 15)
        e.Graphics.DrawString(Strs, F14B, Brushes.Black, rec, fc)
        e.Graphics.DrawLine(pr, X + 14, 17 + (RowNo * 20 + Y), 789, 17 + (RowNo * 20 + Y))
        ' fal keeps the y of the rule under TAX INVOICE, which is 17 + 8*20 + 10 = 187. It is the
        ' top of the vertical divider drawn after the State row.
        fal = 17 + RowNo * 20 + PrintHead + 0

        RowNo = RowNo + 1
        ' The block has two columns. On the left, labels start at x 10, the colon is at x 100 and
        ' the value at x 110. On the right, labels start at x 410, the colon is at x 535 and the
        ' value at x 545.
        Strs = "Invoice No"
        rec = New RectangleF(X + 10 + 5, PrintHead + 0 + RowNo * 20, 90, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
        Strs = ":"
        rec = New RectangleF(X + 10 + 5 + 90, PrintHead + 0 + RowNo * 20, 10, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
        ' The invoice number prints as a plain number, so any leading zeros in the file are lost.
        Strs = Val(Amta)
        rec = New RectangleF(X + 10 + 5 + 90 + 10, PrintHead + 0 + RowNo * 20, 100, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)

        Strs = "Transport Mode"
        rec = New RectangleF(X + 10 + 5 + 400, PrintHead + 0 + RowNo * 20, 125, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
        Strs = ":"
        rec = New RectangleF(X + 10 + 5 + 525, PrintHead + 0 + RowNo * 20, 10, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
        Strs = Trim(TransportDetails)
        rec = New RectangleF(X + 10 + 5 + 525 + 10, PrintHead + 0 + RowNo * 20, 250, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)

        RowNo = RowNo + 1
        Strs = "Invoice Date"
        rec = New RectangleF(X + 10 + 5, PrintHead + 0 + RowNo * 20, 90, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
        Strs = ":"
        rec = New RectangleF(X + 10 + 5 + 90, PrintHead + 0 + RowNo * 20, 10, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
        ' The invoice date is printed in the same dd/MMM/yyyy form used in the queries.
        Strs = Format(Tran_Date, "dd/MMM/yyyy")
        rec = New RectangleF(X + 10 + 5 + 90 + 10, PrintHead + 0 + RowNo * 20, 100, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)

        Strs = "Vehicle Number"
        rec = New RectangleF(X + 10 + 5 + 400, PrintHead + 0 + RowNo * 20, 125, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
        Strs = ":"
        rec = New RectangleF(X + 10 + 5 + 525, PrintHead + 0 + RowNo * 20, 10, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
        Strs = Trim(Vehicle)
        rec = New RectangleF(X + 10 + 5 + 525 + 10, PrintHead + 0 + RowNo * 20, 250, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)

        RowNo = RowNo + 1
        ' The Opening row has a label and colon on the left but no value; its right side shows the
        ' despatch date from the first query.
        Strs = "Opening"
        rec = New RectangleF(X + 10 + 5, PrintHead + 0 + RowNo * 20, 125, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
        Strs = ":"
        rec = New RectangleF(X + 10 + 5 + 90, PrintHead + 0 + RowNo * 20, 10, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)

        Strs = "Date of Despatch"
        rec = New RectangleF(X + 10 + 5 + 400, PrintHead + 0 + RowNo * 20, 125, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
        Strs = ":"
        rec = New RectangleF(X + 10 + 5 + 525, PrintHead + 0 + RowNo * 20, 10, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
        Strs = Trim(DespDate)
        rec = New RectangleF(X + 10 + 5 + 525 + 10, PrintHead + 0 + RowNo * 20, 250, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)

        RowNo = RowNo + 1
        Strs = "State"
        rec = New RectangleF(X + 10 + 5, PrintHead + 0 + RowNo * 20, 90, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
        Strs = ":"
        rec = New RectangleF(X + 10 + 5 + 90, PrintHead + 0 + RowNo * 20, 10, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)

        Strs = "TAMILNADU"
        rec = New RectangleF(X + 10 + 5 + 90 + 10, PrintHead + 0 + RowNo * 20, 100, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
        Strs = "Code :"
        ' The seller's state code uses the point overload of DrawString, so it is neither clipped
        ' to a box nor aligned.
        e.Graphics.DrawString(Strs, F14B, Brushes.Black, X + 10 + 250, PrintHead + 0 + RowNo * 20)

        Strs = "33"
        e.Graphics.DrawString(Strs, F14B, Brushes.Black, X + 10 + 300, PrintHead + 0 + RowNo * 20)
        Strs = "Place of Supply"
        rec = New RectangleF(X + 10 + 5 + 400, PrintHead + 0 + RowNo * 20, 125, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
        Strs = ":"
        rec = New RectangleF(X + 10 + 5 + 525, PrintHead + 0 + RowNo * 20, 10, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
        ' Looks up the customer of the first sales row for this invoice in SalesTable, with a
        ' state code from Params. Only the city is used here; when no customer is found, the
        ' form-level city value is printed instead.
        SKReader = SKDATA("Select top 1  (Select top 1 TinCode from Params where State=C.State) StateTin,C.Salutation,c.cuscode,C.NameT,c.cusname,c.doorno,c.add1,c.add2,c.add3,c.area,c.city,c.pincode,c.cell,c.phone,c.WholeSaleRate,C.TinNo,C.CstNo,C.GstNos,C.PanNo,C.State from customer C  with (nolock) where cuscode =(select top 1 cuscode from " & TRANDB & ".Dbo." & SalesTable & " S with (nolock) where refno=" & Val(Amt) & " and RecIssNo=" & Val(Amta) & " and yearcontrol='" & Replace(Trim(Year), "'", "''") & "' and isnull(s.de,'')<>'Y' and rdate='" & Tran_Date.ToString("dd/MMM/yyyy") & "') ", MainCon)
        If SKReader.Read Then
            Strs = Trim(SKReader("city") & "")
        Else : Strs = Trim(city)
        End If
        rec = New RectangleF(X + 10 + 5 + 525 + 10, PrintHead + 0 + RowNo * 20, 250, 15)
        e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)

        e.Graphics.DrawLine(pr, X + 14, 17 + (RowNo * 20 + Y), 789, 17 + (RowNo * 20 + Y))
        ' Draws the vertical divider between the two header columns at x 405. It runs from fal
        ' (187) down to the rule under the State row (17 + 12*20 + 10 = 267).
        e.Graphics.DrawLine(pr, X + 10 + 5 + 395, fal, X + 10 + 5 + 395, 17 + (RowNo * 20 + Y))

        RowNo = RowNo + 1
        Strs = "Bill to Party"
        rec = New RectangleF(X + 10 + 5, PrintHead + 0 + RowNo * 20, 789, 15)
        e.Graphics.DrawString(Strs, F14B, Brushes.Black, rec, fc)
        e.Graphics.DrawLine(pr, X + 14, 17 + (RowNo * 20 + Y), 789, 17 + (RowNo * 20 + Y))
        ' Runs the same customer query again for the Bill to Party block. With no row the block is
        ' skipped, which moves every later row up by five and lets five more grid rows fit on each
        ' page.
        SKReader = SKDATA("Select top 1  (Select top 1 TinCode from Params where State=C.State) StateTin,C.Salutation,c.cuscode,C.NameT,c.cusname,c.doorno,c.add1,c.add2,c.add3,c.area,c.city,c.pincode,c.cell,c.phone,c.WholeSaleRate,C.TinNo,C.CstNo,C.GstNos,C.PanNo,C.State from customer C  with (nolock) where cuscode =(select top 1 cuscode from " & TRANDB & ".Dbo." & SalesTable & " S with (nolock) where refno=" & Val(Amt) & " and RecIssNo=" & Val(Amta) & " and yearcontrol='" & Replace(Trim(Year), "'", "''") & "' and isnull(s.de,'')<>'Y' and rdate='" & Tran_Date.ToString("dd/MMM/yyyy") & "') ", MainCon)

        If SKReader.Read Then
            RowNo = RowNo + 1
            Strs = "Name"
            rec = New RectangleF(X + 10 + 5, PrintHead + 0 + RowNo * 20, 75, 15)
            e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
            Strs = ":"
            rec = New RectangleF(X + 10 + 5 + 75, PrintHead + 0 + RowNo * 20, 10, 15)
            e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
            ' The name prefers NameT and falls back to cusname when NameT is blank. The form-level
            ' CusName is set from cusname whichever one is printed.
            Strs = SKReader("nameT") & ""
            If Trim(Strs) = "" Then Strs = SKReader("cusname") & ""
            CusName = SKReader("cusname") & ""
            ' A non-blank salutation is prefixed with a dot after it. For example, salutation M/s
            ' and name ABC Traders give M/s.ABC Traders.
            Strs = IIf(Trim(SKReader("Salutation") & "") = "", "", Trim(SKReader("Salutation") & "") & ".") & Strs
            rec = New RectangleF(X + 10 + 5 + 85, PrintHead + 0 + RowNo * 20, 700, 15)
            e.Graphics.DrawString(Strs, F14B, Brushes.Black, rec, FP)

            RowNo = RowNo + 1
            Strs = "Address"
            rec = New RectangleF(X + 10 + 5, PrintHead + 0 + RowNo * 20, 75, 15)
            e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
            Strs = ":"
            rec = New RectangleF(X + 10 + 5 + 75, PrintHead + 0 + RowNo * 20, 10, 15)
            e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
            ' Door number, Add1 and Add2 are joined with a comma after each non-blank part. For
            ' example, DoorNo 12, a blank Add1 and Add2 Main Road give 12,Main Road.
            Strs = Trim(SKReader("DoorNo") & "") & IIf(Trim(SKReader("DoorNo") & "") = "", "", ",") & Trim(SKReader("Add1") & "") & IIf(Trim(SKReader("Add1") & "") = "", "", ",") & Trim(SKReader("Add2") & "")
            rec = New RectangleF(X + 10 + 5 + 85, PrintHead + 0 + RowNo * 20, 700, 15)
            e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
            RowNo = RowNo + 1
            Strs = ":"
            rec = New RectangleF(X + 10 + 5 + 75, PrintHead + 0 + RowNo * 20, 10, 15)
            e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
            ' The second address line holds the city, then -pincode only when a pincode exists,
            ' then Phone : with the phone number and, when present, the cell number after a comma.
            ' The outer Trim removes the leading space left when the city and pincode are blank.
            Strs = Trim(Trim(SKReader("City") & "") & IIf(Trim(SKReader("PinCode") & "") = "", "", "-" & Trim(SKReader("PinCode") & "")) & " Phone : " & SKReader("phone") & IIf(Trim(SKReader("Cell") & "") = "", "", ", " & SKReader("cell") & ""))
            rec = New RectangleF(X + 10 + 5 + 85, PrintHead + 0 + RowNo * 20, 704, 15)
            e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)

            RowNo = RowNo + 1
            Strs = "GST No"
            rec = New RectangleF(X + 10 + 5, PrintHead + 0 + RowNo * 20, 75, 15)
            e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
            Strs = ":"
            rec = New RectangleF(X + 10 + 5 + 75, PrintHead + 0 + RowNo * 20, 10, 15)
            e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
            Strs = Trim(SKReader("GstNos") & "")
            rec = New RectangleF(X + 10 + 5 + 85, PrintHead + 0 + RowNo * 20, 704, 15)
            e.Graphics.DrawString(Strs, F14B, Brushes.Black, rec, FP)

            RowNo = RowNo + 1
            Strs = "State"
            rec = New RectangleF(X + 10 + 5, PrintHead + 0 + RowNo * 20, 75, 15)
            e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
            Strs = ":"
            rec = New RectangleF(X + 10 + 5 + 75, PrintHead + 0 + RowNo * 20, 10, 15)
            e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)

            Strs = Trim(SKReader("State") & "")
            rec = New RectangleF(X + 10 + 5 + 85, PrintHead + 0 + RowNo * 20, 510, 15)
            e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)

            Strs = "Code :"
            e.Graphics.DrawString(Strs, F14B, Brushes.Black, X + 10 + 600, PrintHead + 0 + RowNo * 20)
            ' The customer's state code comes from Params by the customer's state. A blank result
            ' prints 33, the same code printed for the seller above.
            Strs = IIf(Trim(SKReader("StateTin") & "") = "", "33", Trim(SKReader("StateTin") & ""))
            e.Graphics.DrawString(Strs, F14B, Brushes.Black, X + 10 + 650, PrintHead + 0 + RowNo * 20)
        End If
        ' Closes the customer reader whether or not a row was found.
        SKReader.Close()
        RowNo = RowNo + 1
        e.Graphics.DrawLine(pr, X + 14, 10 + (RowNo * 20 + Y), 789, 10 + (RowNo * 20 + Y))
        fal = 17 + RowNo * 20 + Y
        RowNo = RowNo + 1
        ' Column headings. The x offsets here (30, 80, 140, 265, 345, 385, 445, 505, 585, 635,
        ' 685) are repeated for each grid row and for the TOTAL row, so a column change must be
        ' made in all three places.
        Strs = "SNo"
        rec = New RectangleF(X + 10 + 5, PrintHead + 0 + RowNo * 20, 30, 15)
        e.Graphics.DrawString(Strs, F9, Brushes.Black, rec, FP)
        Strs = "DC.No"
        rec = New RectangleF(X + 10 + 5 + 30, PrintHead + 0 + RowNo * 20, 50, 15)
        e.Graphics.DrawString(Strs, F9, Brushes.Black, rec, FP)
        Strs = "Dc.Date"
        rec = New RectangleF(X + 10 + 5 + 80, PrintHead + 0 + RowNo * 20, 70, 15)
        e.Graphics.DrawString(Strs, F9, Brushes.Black, rec, FP)
        Strs = "Product Description"
        rec = New RectangleF(X + 10 + 5 + 140, PrintHead + 0 + RowNo * 20, 125, 15)
        e.Graphics.DrawString(Strs, F9, Brushes.Black, rec, fc)
        Strs = "HSN CODE"
        rec = New RectangleF(X + 10 + 5 + 265, PrintHead + 0 + RowNo * 20, 80, 15)
        e.Graphics.DrawString(Strs, F9, Brushes.Black, rec, fc)
        Strs = "UOM"
        rec = New RectangleF(X + 10 + 5 + 345, PrintHead + 0 + RowNo * 20, 40, 15)
        e.Graphics.DrawString(Strs, F9, Brushes.Black, rec, FP)
        ' The quantity heading is split over two lines, 5 units above and 10 units below the row,
        ' to fit its 60-wide column.
        Strs = "Nos/Kgs/"
        rec = New RectangleF(X + 10 + 5 + 385 + 5, PrintHead + 0 + RowNo * 20 - 5, 60, 15)
        e.Graphics.DrawString(Strs, F9, Brushes.Black, rec, fc)
        Strs = "Cu.M/Ltr"
        rec = New RectangleF(X + 10 + 5 + 385 + 5, PrintHead + 0 + RowNo * 20 + 10, 60, 15)
        e.Graphics.DrawString(Strs, F9, Brushes.Black, rec, fc)
        Strs = "Rate "
        rec = New RectangleF(X + 10 + 5 + 445, PrintHead + 0 + RowNo * 20, 60, 15)
        e.Graphics.DrawString(Strs, F9, Brushes.Black, rec, FP1)

        Strs = "Amount"
        rec = New RectangleF(X + 10 + 5 + 505, PrintHead + 0 + RowNo * 20, 80, 15)
        e.Graphics.DrawString(Strs, F9, Brushes.Black, rec, FP1)

        ' IGST is a form-level flag. When it is set, one tax column 100 units wide is shown;
        ' otherwise CGST and SGST columns, each 50 wide, share the same 100 units.
        If IGST = True Then
            Strs = "IGST"
            rec = New RectangleF(X + 10 + 5 + 585, PrintHead + 0 + RowNo * 20, 100, 15)
            e.Graphics.DrawString(Strs, F9, Brushes.Black, rec, FP1)
        Else
            Strs = "CGST"
            rec = New RectangleF(X + 10 + 5 + 585, PrintHead + 0 + RowNo * 20, 50, 15)
            e.Graphics.DrawString(Strs, F9, Brushes.Black, rec, FP1)
            Strs = "SGST"
            rec = New RectangleF(X + 10 + 5 + 635, PrintHead + 0 + RowNo * 20, 50, 15)
            e.Graphics.DrawString(Strs, F9, Brushes.Black, rec, FP1)

        End If

        Strs = "Total  "
        rec = New RectangleF(X + 10 + 5 + 685, PrintHead + 0 + RowNo * 20, 90, 15)
        e.Graphics.DrawString(Strs, F9, Brushes.Black, rec, FP1)
        RowNo = RowNo + 1
        e.Graphics.DrawLine(pr, X + 14, 10 + (RowNo * 20 + Y), 789, 10 + (RowNo * 20 + Y))

        PrLine = 0
        F10B.Dispose()
        ' From here F10B is 9-point Lucida Console, and it is used only for the colons in the bank
        ' block at the bottom.
        F10B = New Font("Lucida Console", 9, FontStyle.Regular)

        ' The grid holds SNo, DC number, DC date, description, HSN, UOM, quantity, rate, amount,
        ' tax rate, tax amount and total in columns 0 to 11. The loop resumes at row PrnLine.
        With Me.MsfPrint
            For j = PrnLine To .Rows.Count - 1
                ' PrnLine is advanced before the row is drawn, so after a page break the next call
                ' starts at the row after the last one drawn. With the customer block, rows start
                ' at RowNo 22 and the break test after row 54 gives 33 rows per page; for example,
                ' 40 grid rows print 33 on page one and 7 on page two.
                PrnLine = j + 1
                PrLine = PrLine + 1

                RowNo = RowNo + 1
                Strs = Trim(.Item(j, 0) & "")
                rec = New RectangleF(X + 10 + 5, PrintHead + 0 + RowNo * 20, 30, 15)
                e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP)
                Strs = Trim(.Item(j, 1) & "")
                rec = New RectangleF(X + 10 + 5 + 30, PrintHead + 0 + RowNo * 20, 50, 15)
                e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP)
                Strs = Trim(.Item(j, 2) & "")
                rec = New RectangleF(X + 10 + 5 + 80, PrintHead + 0 + RowNo * 20, 70, 15)
                e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP)

                ' A row whose SNo is zero or not numeric is a text line. Only column 3 is drawn,
                ' across 625 units, and the numeric columns stay empty.
                If Val(Trim(.Item(j, 0) & "")) > 0 Then
                    Strs = Trim(.Item(j, 3) & "")
                    rec = New RectangleF(X + 10 + 5 + 140, PrintHead + 0 + RowNo * 20, 125, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP)
                    Strs = Trim(.Item(j, 4) & "")
                    rec = New RectangleF(X + 10 + 5 + 265, PrintHead + 0 + RowNo * 20, 80, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP)
                    Strs = Trim(.Item(j, 5) & "")
                    rec = New RectangleF(X + 10 + 5 + 345, PrintHead + 0 + RowNo * 20, 40, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP)
                    Strs = Trim(.Item(j, 6) & "")
                    rec = New RectangleF(X + 10 + 5 + 385, PrintHead + 0 + RowNo * 20, 60, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP1)
                    Strs = Trim(.Item(j, 7) & "")
                    rec = New RectangleF(X + 10 + 5 + 445, PrintHead + 0 + RowNo * 20, 60, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP1)
                    Strs = Trim(.Item(j, 8) & "")
                    rec = New RectangleF(X + 10 + 5 + 505, PrintHead + 0 + RowNo * 20, 80, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP1)

                    If IGST = True Then
                        ' With IGST the full rate from column 9 is shown. For example, 18 prints
                        ' as 18 %.
                        Strs = Val(Trim(.Item(j, 9) & "")) & " %"
                        rec = New RectangleF(X + 10 + 5 + 585, PrintHead + 0 + RowNo * 20, 100, 15)
                        e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP1)
                    Else
                        ' For intra-state tax the rate is halved between CGST and SGST. For
                        ' example, 18 in column 9 shows 9 % in each column.
                        Strs = Val(Trim(.Item(j, 9) & "")) / 2 & " %"
                        rec = New RectangleF(X + 10 + 5 + 585, PrintHead + 0 + RowNo * 20, 50, 15)
                        e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP1)
                        Strs = Val(Trim(.Item(j, 9) & "")) / 2 & " %"
                        rec = New RectangleF(X + 10 + 5 + 635, PrintHead + 0 + RowNo * 20, 50, 15)
                        e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP1)

                    End If


                    ' Column 11 is the line total including tax, right-aligned in the last column.
                    Strs = Trim(.Item(j, 11) & "")
                    rec = New RectangleF(X + 10 + 5 + 685, PrintHead + 0 + RowNo * 20, 90, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP1)
                Else
                    Strs = Trim(.Item(j, 3) & "")
                    rec = New RectangleF(X + 10 + 5 + 140, PrintHead + 0 + RowNo * 20, 625, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP)

                End If
                ' The running totals take every drawn row, text lines included, since Val of a
                ' blank is 0. Each grid row is drawn on exactly one page, so it is added exactly
                ' once across the whole job.
                TotPieces = Val(TotPieces) + Val(Trim(.Item(j, 6) & ""))
                Amount = Val(Amount) + Val(Trim(.Item(j, 8) & ""))
                TotAmount = Val(TotAmount) + Val(Trim(.Item(j, 11) & ""))
                Tax = Val(Tax) + Val(Trim(.Item(j, 10) & ""))

                ' Past row 53 the page is full. PresentLine is zeroed so the summary slots are
                ' counted afresh on the next call, and returning with HasMorePages True makes the
                ' print framework call this method again.
                If RowNo > 53 Then
                    PresentLine = 0
                    e.HasMorePages = True
                    SKPrint.DefaultPageSettings.Landscape = False
                    Exit Sub
                End If
            Next
            ' Summary slots start here. Each slot adds 1 to PresentLine and is drawn only while
            ' PrintedLine is below it, after which PrintedLine catches up. PrintedLine persists
            ' across pages, so a later page skips every slot already drawn. For example, a break
            ' after 3 slots leaves PrintedLine at 3; the next call counts slots 1 to 3 without
            ' drawing them and draws slot 4.
            PresentLine = PresentLine + 1
            If PrintedLine < PresentLine Then
                PrintedLine = PrintedLine + 1
                RowNo = RowNo + 1
                e.Graphics.DrawLine(pr, X + 14, 10 + (RowNo * 20 + Y), 789, 10 + (RowNo * 20 + Y))
            End If
        End With
        ' Breaks are tested after a slot rather than before it, so a slot that lands on row 54 (y
        ' 1090) is still drawn on this page, inside the frame.
        If RowNo > 53 Then
            PresentLine = 0
            e.HasMorePages = True
            SKPrint.DefaultPageSettings.Landscape = False
            Exit Sub
        Else
            Strs = ""
            PresentLine = PresentLine + 1


            ' fal now marks the top of the summary area. The divider at x 515, the left edge of
            ' the summary labels, is drawn from fal downward when the page breaks inside the
            ' summary or when the summary ends.
            fal = 10 + (RowNo * 20 + Y)

            If PrintedLine < PresentLine Then
                PrintedLine = PrintedLine + 1
                RowNo = RowNo + 1
                ' The TOTAL row shows the summed quantity, amount and line total of all grid rows,
                ' each with two decimals.
                Strs = "TOTAL"
                rec = New RectangleF(X + 10 + 5 + 30, PrintHead + 0 + RowNo * 20, 125, 15)
                e.Graphics.DrawString(Strs, F9, Brushes.Black, rec, FP)
                Strs = Format(Val(TotPieces), "0.00")
                rec = New RectangleF(X + 10 + 5 + 385, PrintHead + 0 + RowNo * 20, 60, 15)
                e.Graphics.DrawString(Strs, F9, Brushes.Black, rec, FP1)
                Strs = Format(Val(Amount), "0.00")
                rec = New RectangleF(X + 10 + 5 + 505, PrintHead + 0 + RowNo * 20, 80, 15)
                e.Graphics.DrawString(Strs, F9, Brushes.Black, rec, FP1)
                Strs = Format(Val(TotAmount & ""), "0.00")
                rec = New RectangleF(X + 10 + 5 + 685, PrintHead + 0 + RowNo * 20, 90, 15)
                e.Graphics.DrawString(Strs, F9, Brushes.Black, rec, FP1)

            End If


            If RowNo > 53 Then
                PresentLine = 0
                e.HasMorePages = True
                SKPrint.DefaultPageSettings.Landscape = False
                Exit Sub
            End If
            PresentLine = PresentLine + 1


            If PrintedLine < PresentLine Then
                PrintedLine = PrintedLine + 1
                RowNo = RowNo + 1
                e.Graphics.DrawLine(pr, X + 14, 10 + (RowNo * 20 + Y), 789, 10 + (RowNo * 20 + Y))
                e.Graphics.DrawLine(pr, X + 14, 10 + (RowNo * 20 + Y), 789, 10 + (RowNo * 20 + Y))
            End If
            If RowNo > 53 Then
                PresentLine = 0
                e.HasMorePages = True
                SKPrint.DefaultPageSettings.Landscape = False
                Exit Sub
            End If
            ' Moves fal down to the rule under the TOTAL row, so the divider starts below it.
            fal = 10 + (RowNo * 20 + Y)
            PresentLine = PresentLine + 1
            If PrintedLine < PresentLine Then
                PrintedLine = PrintedLine + 1
                RowNo = RowNo + 1
                Strs = "Total Amount Before Tax "
                rec = New RectangleF(X + 10 + 5 + 505, PrintHead + 0 + RowNo * 20, 180, 15)
                e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP)
                ' The before-tax total is Amount, which is the sum of grid column 8.
                Strs = Format(Val(Amount), "0.00")
                rec = New RectangleF(X + 10 + 5 + 685, PrintHead + 0 + RowNo * 20, 90, 15)
                e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP1)
            End If
            ' From here, each summary break first draws the part of the divider on this page, down
            ' to one row below the current one, and then moves fal to this row.
            If RowNo > 53 Then
                e.Graphics.DrawLine(pr, X + 10 + 5 + 505, fal, X + 10 + 5 + 505, 10 + ((RowNo + 1) * 20 + Y))
                fal = 10 + (RowNo * 20 + Y)
                PresentLine = 0
                e.HasMorePages = True
                SKPrint.DefaultPageSettings.Landscape = False
                Exit Sub
            End If

            PresentLine = PresentLine + 1
            ' IGST prints the whole tax in one slot. Otherwise CGST and SGST each show half of Tax
            ' in two slots; for example, Tax 180.50 gives 90.25 in each. The slot count therefore
            ' depends on the mode but stays fixed for a given invoice.
            If IGST = True Then
                If PrintedLine < PresentLine Then
                    PrintedLine = PrintedLine + 1
                    RowNo = RowNo + 1
                    Strs = "Add : IGST"
                    rec = New RectangleF(X + 10 + 5 + 505, PrintHead + 0 + RowNo * 20, 180, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP)
                    Strs = Format(Val(Tax), "0.00")
                    rec = New RectangleF(X + 10 + 5 + 685, PrintHead + 0 + RowNo * 20, 90, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP1)

                End If
            Else
                If PrintedLine < PresentLine Then
                    PrintedLine = PrintedLine + 1
                    RowNo = RowNo + 1
                    Strs = "Add : CGST"
                    rec = New RectangleF(X + 10 + 5 + 505, PrintHead + 0 + RowNo * 20, 180, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP)
                    Strs = Format(Val(Tax) / 2, "0.00")
                    rec = New RectangleF(X + 10 + 5 + 685, PrintHead + 0 + RowNo * 20, 90, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP1)

                End If
                If RowNo > 53 Then
                    e.Graphics.DrawLine(pr, X + 10 + 5 + 505, fal, X + 10 + 5 + 505, 10 + ((RowNo + 1) * 20 + Y))
                    fal = 10 + (RowNo * 20 + Y)
                    PresentLine = 0
                    e.HasMorePages = True
                    SKPrint.DefaultPageSettings.Landscape = False
                    Exit Sub
                End If
                PresentLine = PresentLine + 1
                If PrintedLine < PresentLine Then
                    PrintedLine = PrintedLine + 1
                    RowNo = RowNo + 1
                    Strs = "Add : SGST"
                    rec = New RectangleF(X + 10 + 5 + 505, PrintHead + 0 + RowNo * 20, 180, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP)
                    Strs = Format(Val(Tax) / 2, "0.00")
                    rec = New RectangleF(X + 10 + 5 + 685, PrintHead + 0 + RowNo * 20, 90, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP1)

                End If
            End If
            If RowNo > 53 Then
                e.Graphics.DrawLine(pr, X + 10 + 5 + 505, fal, X + 10 + 5 + 505, 10 + ((RowNo + 1) * 20 + Y))
                fal = 10 + (RowNo * 20 + Y)
                PresentLine = 0
                e.HasMorePages = True
                SKPrint.DefaultPageSettings.Landscape = False
                Exit Sub
            End If
            PresentLine = PresentLine + 1
            If PrintedLine < PresentLine Then
                PrintedLine = PrintedLine + 1
                RowNo = RowNo + 1
                ' Total Tax Amount is the sum of grid column 10, whichever tax mode is used.
                Strs = "Total Tax Amount"
                rec = New RectangleF(X + 10 + 5 + 505, PrintHead + 0 + RowNo * 20, 180, 15)
                e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP)
                Strs = Format(Val(Tax), "0.00")
                rec = New RectangleF(X + 10 + 5 + 685, PrintHead + 0 + RowNo * 20, 90, 15)
                e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP1)

            End If
            If RowNo > 53 Then
                e.Graphics.DrawLine(pr, X + 10 + 5 + 505, fal, X + 10 + 5 + 505, 10 + ((RowNo + 1) * 20 + Y))
                fal = 10 + (RowNo * 20 + Y)
                PresentLine = 0
                e.HasMorePages = True
                SKPrint.DefaultPageSettings.Landscape = False
                Exit Sub
            End If
            PresentLine = PresentLine + 1
            If PrintedLine < PresentLine Then
                PrintedLine = PrintedLine + 1
                RowNo = RowNo + 1
                ' TotAmount here is the sum of grid column 11, before the collection adjustments
                ' below add to it.
                Strs = "Total Amount After Tax"
                rec = New RectangleF(X + 10 + 5 + 505, PrintHead + 0 + RowNo * 20, 180, 15)
                e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP)
                Strs = Format(Val(TotAmount), "0.00")
                rec = New RectangleF(X + 10 + 5 + 685, PrintHead + 0 + RowNo * 20, 90, 15)
                e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP1)

            End If
            If RowNo > 53 Then
                e.Graphics.DrawLine(pr, X + 10 + 5 + 505, fal, X + 10 + 5 + 505, 10 + ((RowNo + 1) * 20 + Y))
                fal = 10 + (RowNo * 20 + Y)
                PresentLine = 0
                e.HasMorePages = True
                SKPrint.DefaultPageSettings.Landscape = False
                Exit Sub
            End If
            Strs1 = ""

            ' Collection adjustments produce one row per flag and collection master code. Entries
            ' with reciss R count as positive and all others as negative, only the listed flags
            ' are included, and groups that net to zero are dropped.
            Strs = "select (select top 1 collectionname from " & MAINDB & ".dbo.CollectionMaster  with (nolock) where CODE=c.COLLMASTERCODE) NAMES,(select top 1 flagdetail from " & MAINDB & ".dbo.flag  with (nolock) where flag=c.flag) Name,sum(case when reciss='R' then amount else -amount end) amount from " & CollectionTable & " c  with (nolock) where refno=" & Val(Amt) & " and RecIssNo=" & Val(Amta) & " and yearcontrol='" & Replace(Trim(Year), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Tran_Date.ToString("dd/MMM/yyyy") & "' and isnull(flag,'') in('LS','OT','LO','CO','VO','VC') group by flag,COLLMASTERCODE having sum(case when reciss='R' then amount else -amount end) <>0 "

            SKReader = SKDATA(Strs, TranCon)
            While SKReader.Read
                Strs = ""
                Strs = Format(Val(SKReader("Amount") & ""), "0.00")
                zz = zz + Val(Format(Val(SKReader("Amount") & ""), "0.00"))
                PresentLine = PresentLine + 1
                If PrintedLine < PresentLine Then
                    PrintedLine = PrintedLine + 1
                    RowNo = RowNo + 1
                    Strs = Trim(SKReader("name") & "")
                    rec = New RectangleF(X + 10 + 5 + 505, PrintHead + 0 + RowNo * 20, 200, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP)
                    Strs = Format(Val(SKReader("Amount") & ""), "0.00")
                    rec = New RectangleF(X + 10 + 5 + 685, PrintHead + 0 + RowNo * 20, 90, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP1)
                    ' The addition sits inside the draw branch, so a row skipped on a later page
                    ' call is not added to TotAmount a second time.
                    TotAmount = TotAmount + Val(Strs)
                End If
                ' A break inside this loop leaves the remaining adjustment rows for the next call.
                ' Each row drawn there advances PrintedLine in the same way.
                If RowNo > 53 Then
                    e.Graphics.DrawLine(pr, X + 10 + 5 + 505, fal, X + 10 + 5 + 505, 10 + ((RowNo + 1) * 20 + Y))
                    fal = 10 + (RowNo * 20 + Y)
                    PresentLine = 0
                    e.HasMorePages = True
                    SKPrint.DefaultPageSettings.Landscape = False
                    Exit Sub
                End If
            End While

            zz = 0
            ' The RO line uses the same netting grouped by flag alone, so at most one row comes
            ' back.
            Strs = "select (select top 1 flagdetail from " & MAINDB & ".dbo.flag  with (nolock) where flag=c.flag) Name,sum(case when reciss='R' then amount else -amount end) amount from " & CollectionTable & " c  with (nolock) where refno=" & Val(Amt) & " and RecIssNo=" & Val(Amta) & " and yearcontrol='" & Replace(Trim(Year), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Tran_Date.ToString("dd/MMM/yyyy") & "' and isnull(flag,'') in('RO') group by flag having sum(case when reciss='R' then amount else -amount end) <>0 Order by Name "

            SKReader = SKDATA(Strs, TranCon)
            If SKReader.Read Then
                zz = 0
                Strs = ""
                Strs = Format(Val(SKReader("Amount") & ""), "0.00")
                zz = zz + Val(Strs)
                ' LSet pads or cuts the RO name to exactly 15 characters.
                Strs = LSet(SKReader("name") & "", 15)
                PresentLine = PresentLine + 1
                If PrintedLine < PresentLine Then
                    PrintedLine = PrintedLine + 1
                    RowNo = RowNo + 1
                    rec = New RectangleF(X + 10 + 5 + 505, PrintHead + 0 + RowNo * 20, 200, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP)
                    Strs = Format(Val(zz), "0.00")
                    rec = New RectangleF(X + 10 + 5 + 685, PrintHead + 0 + RowNo * 20, 90, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP1)
                    TotAmount = TotAmount + Val(zz)
                End If
            Else
                ' With no RO amount a blank slot is still used, so the slot numbering is the same
                ' on every call whether or not the row exists.
                Strs = ""
                PresentLine = PresentLine + 1
                If PrintedLine < PresentLine Then
                    PrintedLine = PrintedLine + 1
                    RowNo = RowNo + 1
                End If
            End If

            ' When this break is taken there is no early return; control goes on to Finally, and
            ' nothing else on the page is drawn.
            If RowNo > 53 Then
                e.Graphics.DrawLine(pr, X + 10 + 5 + 505, fal, X + 10 + 5 + 505, 10 + ((RowNo + 1) * 20 + Y))
                fal = 10 + (RowNo * 20 + Y)
                PresentLine = 0
                e.HasMorePages = True
                SKPrint.DefaultPageSettings.Landscape = False
            Else
                ' Rounds TotAmount to a whole number through its text form; for example, 1234.56
                ' becomes 1235. This runs on each call that reaches here, after all additions.
                TotAmount = Format(TotAmount, "0")
                PresentLine = PresentLine + 1
                If PrintedLine < PresentLine Then
                    PrintedLine = PrintedLine + 1
                    RowNo = RowNo + 1
                    ' Reverse charge is always printed as 0.
                    Strs = "GST on Reverse Charge"
                    rec = New RectangleF(X + 10 + 5 + 505, PrintHead + 0 + RowNo * 20, 200, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP)
                    Strs = "0"
                    rec = New RectangleF(X + 10 + 5 + 685, PrintHead + 0 + RowNo * 20, 90, 15)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, FP1)
                End If
                If RowNo > 53 Then
                    e.Graphics.DrawLine(pr, X + 10 + 5 + 505, fal, X + 10 + 5 + 505, 10 + ((RowNo + 1) * 20 + Y))
                    fal = 10 + (RowNo * 20 + Y)
                    PresentLine = 0
                    e.HasMorePages = True
                    SKPrint.DefaultPageSettings.Landscape = False
                    Exit Sub
                End If
                PresentLine = PresentLine + 1
                If PrintedLine < PresentLine Then
                    PrintedLine = PrintedLine + 1
                    RowNo = RowNo + 1
                    e.Graphics.DrawLine(pr, X + 14, 10 + (RowNo * 20 + Y), 789, 10 + (RowNo * 20 + Y))


                End If
                If RowNo > 53 Then
                    e.Graphics.DrawLine(pr, X + 10 + 5 + 505, fal, X + 10 + 5 + 505, 10 + ((RowNo + 1) * 20 + Y))
                    fal = 10 + (RowNo * 20 + Y)
                    PresentLine = 0
                    e.HasMorePages = True
                    SKPrint.DefaultPageSettings.Landscape = False
                    Exit Sub
                End If
                PresentLine = PresentLine + 1
                If PrintedLine < PresentLine Then
                    PrintedLine = PrintedLine + 1
                    RowNo = RowNo + 1

                    ' The amount in words is built from the absolute value, so a total of -500 is
                    ' passed as 500. The text is centred in a 500 by 34 box, so it can wrap onto
                    ' two lines.
                    Strs = SKPer.NoToWord(IIf(Val(TotAmount) < 0, Val(TotAmount) * (-1), Val(TotAmount)))
                    rec = New RectangleF(X + 10 + 5 + 5, PrintHead + 5 + RowNo * 20, 500, 34)
                    e.Graphics.DrawString(Strs, F12, Brushes.Black, rec, fc)
                    Strs = "TOTAL AMOUNT"
                    rec = New RectangleF(X + 10 + 5 + 505, PrintHead + 5 + RowNo * 20, 200, 15)
                    e.Graphics.DrawString(Strs, F9, Brushes.Black, rec, FP)
                    ' The grand total is drawn in the 14-point bold font with group separators.
                    ' Since TotAmount was rounded above, it always ends in .00.
                    Strs = Format(Val(TotAmount), "#,##,##,##,###.00")
                    rec = New RectangleF(X + 10 + 5 + 625, PrintHead + 0 + RowNo * 20, 150, 25)
                    e.Graphics.DrawString(Strs, F18, Brushes.Black, rec, FP1)
                End If
                If RowNo > 53 Then
                    e.Graphics.DrawLine(pr, X + 10 + 5 + 505, fal, X + 10 + 5 + 505, 10 + ((RowNo + 1) * 20 + Y))
                    fal = 10 + (RowNo * 20 + Y)
                    PresentLine = 0
                    e.HasMorePages = True
                    SKPrint.DefaultPageSettings.Landscape = False
                    Exit Sub
                End If

                PresentLine = PresentLine + 1
                If PrintedLine < PresentLine Then
                    PrintedLine = PrintedLine + 1
                    RowNo = RowNo + 1
                    e.Graphics.DrawLine(pr, X + 14, 10 + (RowNo * 20 + Y), 789, 10 + (RowNo * 20 + Y))
                    ' Closes the summary divider at x 515 from fal down to this row.
                    e.Graphics.DrawLine(pr, X + 10 + 5 + 505, fal, X + 10 + 5 + 505, 10 + ((RowNo + 0) * 20 + Y))

                End If
                ' The bank and signature block sits on fixed rows 48 to 53. If the summary has
                ' passed row 47, the block moves to a new page, where every summary slot is
                ' skipped and RowNo stays at the end of the header.
                If RowNo > 47 Then
                    PresentLine = 0
                    e.HasMorePages = True
                    SKPrint.DefaultPageSettings.Landscape = False
                    Exit Sub
                End If
                ' Setting RowNo to 48 pins the block to the same place on every final page,
                ' leaving blank space above it when the summary is short. The rule is drawn at y
                ' 10 + 48*20 + 10 = 980.
                RowNo = 48
                e.Graphics.DrawLine(pr, X + 14, 10 + (RowNo * 20 + Y), 789, 10 + (RowNo * 20 + Y))
                RowNo = 49
                Strs = "BANK A/C Name"
                ' These labels use the point overload at RowNo*20 + Y, which lines up with the
                ' boxed values at PrintHead + RowNo*20 because Y equals PrintHead.
                e.Graphics.DrawString(Strs, F10, Brushes.Black, X + 15, (RowNo * 20) + Y, StringFormat.GenericTypographic)
                Strs = ":"
                rec = New RectangleF(X + 10 + 5 + 125, PrintHead + 0 + RowNo * 20, 10, 15)
                e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
                Strs = "EXAMPLE GAS AGENCY"
                rec = New RectangleF(X + 10 + 5 + 135, PrintHead + 0 + RowNo * 20, 250, 15)
                e.Graphics.DrawString(Strs, F10, Brushes.Black, rec, FP)
                Strs = "Ceritified that the particulars given above are true and correct"
                rec = New RectangleF(X + 10 + 5 + 525, PrintHead + 0 + RowNo * 20, 255, 15)
                e.Graphics.DrawString(Strs, F1, Brushes.Black, rec, FP)
                RowNo = RowNo + 1
                Strs = "BANK A/C No"
                e.Graphics.DrawString(Strs, F10, Brushes.Black, X + 15, (RowNo * 20) + Y, StringFormat.GenericTypographic)
                Strs = ":"
                rec = New RectangleF(X + 10 + 5 + 125, PrintHead + 0 + RowNo * 20, 10, 15)
                e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
                Strs = "00000000000000"
                rec = New RectangleF(X + 10 + 5 + 135, PrintHead + 0 + RowNo * 20, 250, 15)
                e.Graphics.DrawString(Strs, F10, Brushes.Black, rec, FP)
                ' The signature image is drawn 100 by 100 at x 605, with its top at 50*20 + 10 -
                ' 10 = 1000, so it ends at y 1100, above the frame's bottom edge at 1120.
                LoadPicture(PhotoSign, SKCurDir & "\Sign.jpg")
                e.Graphics.DrawImage(PhotoSign.Image, X + 610, (RowNo) * 20 + Y - 10, 100, 100)
                RowNo = RowNo + 1
                Strs = "BANK NAME"
                e.Graphics.DrawString(Strs, F10, Brushes.Black, X + 15, (RowNo * 20) + Y, StringFormat.GenericTypographic)
                Strs = ":"
                rec = New RectangleF(X + 10 + 5 + 125, PrintHead + 0 + RowNo * 20, 10, 15)
                e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
                Strs = "HDFC BANK"
                rec = New RectangleF(X + 10 + 5 + 135, PrintHead + 0 + RowNo * 20, 250, 15)
                e.Graphics.DrawString(Strs, F10, Brushes.Black, rec, FP)
                Strs = "For " & COM
                RowNo = RowNo + 1
                Strs = "IFSC CODE"
                e.Graphics.DrawString(Strs, F10, Brushes.Black, X + 15, (RowNo * 20) + Y, StringFormat.GenericTypographic)
                Strs = ":"
                rec = New RectangleF(X + 10 + 5 + 125, PrintHead + 0 + RowNo * 20, 10, 15)
                e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
                Strs = "HDFC0001281"
                rec = New RectangleF(X + 10 + 5 + 135, PrintHead + 0 + RowNo * 20, 250, 15)
                e.Graphics.DrawString(Strs, F10, Brushes.Black, rec, FP)
                RowNo = RowNo + 1
                Strs = "BRANCH"
                e.Graphics.DrawString(Strs, F10, Brushes.Black, X + 15, (RowNo * 20) + Y, StringFormat.GenericTypographic)
                Strs = ":"
                rec = New RectangleF(X + 10 + 5 + 125, PrintHead + 0 + RowNo * 20, 10, 15)
                e.Graphics.DrawString(Strs, F10B, Brushes.Black, rec, FP)
                Strs = "FAIRLANDS, SALEM"
                rec = New RectangleF(X + 10 + 5 + 135, PrintHead + 0 + RowNo * 20, 250, 15)
                e.Graphics.DrawString(Strs, F10, Brushes.Black, rec, FP)
                RowNo = RowNo + 1
                ' The closing row is row 53, drawn 10 units lower at y 1080, and holds three notes
                ' spread across the width.
                Strs = "Subject to Salem juridiction"
                e.Graphics.DrawString(Strs, F10, Brushes.Black, X + 15, (RowNo * 20) + Y + 10, StringFormat.GenericTypographic)
                Strs = "This is a Computer Generated Invoice"
                e.Graphics.DrawString(Strs, F10, Brushes.Black, X + 275, (RowNo * 20) + Y + 10, StringFormat.GenericTypographic)
                Strs = "Authorised Signatory"
                e.Graphics.DrawString(Strs, F10, Brushes.Black, X + 600, (RowNo * 20) + Y + 10, StringFormat.GenericTypographic)
                ' Marks the last page. This point is reached only after every summary slot and the
                ' bank block have been drawn.
                e.HasMorePages = False
            End If
        End If
        Finally
            ' Finally disposes every font and pen created in this call, whether the method returns
            ' normally, leaves early for a page break or throws. po can be Nothing when the
            ' failure comes before it is created, hence the check.
            F12.Dispose()
            F1.Dispose()
            F10.Dispose()
            F14.Dispose()
            F14B.Dispose()
            F9.Dispose()
            F18.Dispose()
            F7.Dispose()
            POf.Dispose()
            F10B.Dispose()
            pr.Dispose()
            If po IsNot Nothing Then po.Dispose()
        End Try
    End Sub

End Class
