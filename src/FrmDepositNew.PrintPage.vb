' Prints a one-page cylinder deposit receipt when the SKPrint document raises its PrintPage event.
' The receipt keys come from a text file written elsewhere, with one "label:value" line per key.
' They drive three SKDATA queries: the due date, the customer, and the deposit rows. The page is
' then drawn top to bottom: header, receipt details, party block, deposit lines, tax summary,
' amount in words and a fixed footer. Every vertical position comes from a row counter times 20
' plus the BodTop/BodRight offsets. Class-level TotAmount, CusName, Amount, Tax and the
' PhotoLogo/PhotoSign picture boxes are shared with the rest of the form.
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices


Partial Public Class FrmDepositNew
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Draws the whole receipt in one call, so it must be reached only after SupSalPrint.txt has
    ''' been written with the keys of the receipt to print.
    ''' </summary>
    Private Sub SKPrint_PrintPage(sender As Object, e As PrintPageEventArgs) Handles SKPrint.PrintPage
        ' Runs before any drawing, so whatever it sets on this Graphics object applies to every
        ' coordinate below.
        PrintUnits(e.Graphics)

        Dim count As Integer
        Dim myPen As Pen
        Dim sf As StringFormat
        ' Three alignments are used throughout: Stf left-aligns labels and values, Etf
        ' right-aligns amounts against the right column edge, and sf centres headings.
        Dim Stf As New StringFormat
        Stf.Alignment = StringAlignment.Near
        Dim Etf As New StringFormat
        Etf.Alignment = StringAlignment.Far
        sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        Dim NewRect As RectangleF
        NewRect = New RectangleF(80, 0, 150, 15)
        Dim TmpStr As String
        Dim k As Int32
        Dim FileNode As Integer

        Dim F As Font
        Dim P1Font As Font
        Dim P1EngFont As Font
        Dim P1ReEngFont As Font
        Dim P1BoldFont As Font
        Dim P1VBoldFont As Font
        Dim P1SmallBoldFont As Font
        Dim P1BigBoldFont As Font
        Dim P1HdFont As Font
        Dim P1HdFontEng As Font
        Dim Field1 As Double
        Dim Field2 As Double
        Dim Field3 As String
        Dim Field4 As String
        Dim Field5 As DateTime
        Dim fx As String
        Dim PLine1 As String
        Dim PLine2 As String
        Dim LoadLoc As String
        Dim TripSheetWT As Double
        Dim TotQty As Double
        Dim TotTax As Double
        Dim NetAmt As Double
        Dim LoadPhy As String
        Dim total As Integer
        Dim sumamt As Double
        Dim Arr(5) As String
        ' This instance is never drawn with; it is disposed and replaced before its first use
        ' further down.
        P1BigBoldFont = New Font("Lucida Console", 10, FontStyle.Regular)
        myPen = New Pen(Drawing.Color.Black, 1)
        ' Zero default margins so the hard-coded coordinates below are measured from the page
        ' corner.
        SKPrint.DefaultPageSettings.Margins.Top = 0
        SKPrint.DefaultPageSettings.Margins.Left = 0
        ' Frame limits in page units: a 9-unit inset at the top and left, the right edge at 786
        ' and the bottom at 1120.
        Dim StrFixTop As Int32 = 9
        Dim StrFixLeft As Int32 = 9
        Dim StrHallthr As Int32 = 1120
        Dim StrFixRight As Int32 = 786

        ' Together the four lines form the page border rectangle from (9,9) to (786,1120).
        e.Graphics.DrawLine(myPen, StrFixLeft, StrFixTop, StrFixTop, StrHallthr) 'left line
        e.Graphics.DrawLine(myPen, StrFixRight, StrFixTop, StrFixRight, StrHallthr) ' right line
        e.Graphics.DrawLine(myPen, StrFixTop, StrHallthr, StrFixRight, StrHallthr) 'bottom line
        e.Graphics.DrawLine(myPen, StrFixLeft, StrFixTop, StrFixRight, StrFixTop) 'top line

        TripSheetWT = 0
        TotQty = 0
        TotTax = 0
        NetAmt = 0
        ' File number 1 is opened read-only. The file must exist in SKCurDir or the call throws
        ' before anything else is printed.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        count = 0
        Field3 = ""
        Do While Not (EOF(1))
            count = count + 1
            ap = LineInput(1)
            If count = 1 Then
                ' The value is everything after the first colon. For "No:125" InStr gives 3, so
                ' Mid starts at 4 and yields "125", which converts implicitly to 125. A line
                ' without a colon gives InStr 0 and keeps the whole line.
                Field1 = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf count = 2 Then
                Field2 = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf count = 3 Then
                Field4 = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf count = 4 Then
                Field3 = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf count = 5 Then
                ' The text is converted to a date using the current culture. It is then
                ' reformatted as dd/MMM/yyyy and converted back, which leaves Field5 at midnight
                ' of that day.
                Dim dt As DateTime = Mid(ap, InStr(1, ap, ":") + 1)
                Field5 = dt.ToString("dd/MMM/yyyy")
            End If


        Loop
        ' Releases file number 1 so the next print can open it again.
        FileClose(1)

        F = New Font("Arial", 8, FontStyle.Regular)
        P1HdFont = New Font("Arial", 6, FontStyle.Bold)
        P1Font = New Font("Arial", 10, FontStyle.Regular)
        P1BoldFont = New Font("Arial", 12, FontStyle.Bold)
        P1VBoldFont = New Font("Arial", 10, FontStyle.Bold)
        P1EngFont = New Font("Arial", 8, FontStyle.Bold)
        P1HdFontEng = New Font("Arial", 14, FontStyle.Bold)
        P1ReEngFont = New Font("Arial", 10, FontStyle.Regular)
        P1SmallBoldFont = New Font("Times New Roman", 22, FontStyle.Bold)
        P1BigBoldFont.Dispose()
        P1BigBoldFont = New Font("Arial", 10, FontStyle.Regular)

        ' These starting values are overwritten before use. From here on BodLeft is -5, BodTop 10
        ' and BodRight 10. BodTop offsets text and BodRight offsets rules and images.
        Dim BodRight As Integer = -100
        Dim BodLeft As Integer = 75

        FileNode = 0
        ' Portrait is set both on the page being printed and on the document defaults.
        e.PageSettings.Landscape = False
        Dim BodTop As Integer = 10
        BodLeft = -5
        BodRight = 10
        SKPrint.DefaultPageSettings.Landscape = False
        PLine1 = ""

        LoadLoc = ""

        Dim Dr As SqlDataReader
        ' Looks up the outstanding row for the same reference, receipt number, year control
        ' (quotes doubled) and date, skipping rows whose de flag is 'Y'. Only its DueDate is
        ' taken.
        Dr = SKDATA("Select *  from " & TRANDB & ".Dbo.OutStanding S with (nolock) where refno=" & Val(Field1) & " and RecIssNo=" & Val(Field2) & " and yearcontrol='" & Replace(Trim(Field3), "'", "''") & "' and isnull(s.de,'')<>'Y' and rdate='" & Field5.ToString("dd/MMM/yyyy") & "' ", MainCon)
        If Dr.Read() Then

            LoadLoc = Format(Dr("DueDate"), "dd/MMM/yyyy")

        End If

        count = 0

        Dim myPen1 As New Pen(Color.Black, 2)
        Dim rec As New Rectangle(30, 38, 120, 70)
        LoadPicture(PhotoLogo, SKCurDir & "\Logo.jpg")
        ' With count at 0 the logo lands at x = -5+50 = 45 and y = 0+10+20 = 30, scaled to 120 by
        ' 70.
        e.Graphics.DrawImage(PhotoLogo.Image, BodLeft + 50, count * 20 + BodRight + 20, 120, 70)
        TmpStr = ("SAMPLE GAS AGENCY")
        ' Headings are centred in a 789-wide box starting at x = 5, so they sit across the full
        ' page width.
        NewRect = New RectangleF(BodLeft + 10, (count * 20) + BodTop + 0, 789, 30)
        e.Graphics.DrawString(TmpStr, P1SmallBoldFont, Brushes.Black, NewRect, sf)
        TmpStr = ("")

        NewRect = New RectangleF(BodLeft + 10, (count * 20) + BodTop + 0, 780, 15)
        e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Etf)


        ' Skips two rows because the title box above is 30 high, which is twice the normal row.
        count = count + 2
        TmpStr = ("1/2-A, SAMPLE STREET, ")
        NewRect = New RectangleF(BodLeft + 10, (count * 20) + BodTop + 0, 789, 15)
        e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, sf)
        count = count + 1
        TmpStr = ("SAMPLE NAGAR, SAMPLE TOWN - 600 000.")
        NewRect = New RectangleF(BodLeft + 10, (count * 20) + BodTop + 0, 789, 15)
        e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, sf)
        count = count + 1
        TmpStr = ("Phone : 0000-1234567, 9000000000, Email : office@gasagency.example")
        NewRect = New RectangleF(BodLeft + 10, (count * 20) + BodTop + 0, 789, 20)
        e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, sf)
        count = count + 1
        TmpStr = ("GST No : 33AAAAA0000A1Z0  DL.No : TN00000000")
        NewRect = New RectangleF(BodLeft + 10, (count * 20) + BodTop + 0, 789, 15)
        e.Graphics.DrawString(TmpStr, P1VBoldFont, Brushes.Black, NewRect, sf)
        count = count + 1


        TmpStr = ("UDAYAM Reg. TN-00-0000000")
        NewRect = New RectangleF(BodLeft + 10, (count * 20) + BodTop + 0, 789, 15)
        e.Graphics.DrawString(TmpStr, P1VBoldFont, Brushes.Black, NewRect, sf)
        count = count + 1


        ' Separator rule from x = 9 to 789. At count 6 its y is 17 + 120 + 10 = 147, just under
        ' the text at y = 10 + 120 = 130, which is 15 high.
        e.Graphics.DrawLine(myPen, BodLeft + 14, 17 + (count * 20 + BodRight), 789, 17 + (count * 20 + BodRight))

        count = count + 1


        TmpStr = ("CYLINDER DEPOSIT RECEIPT")
        NewRect = New RectangleF(BodLeft + 10, (count * 20) + BodTop + 0, 789, 15)
        e.Graphics.DrawString(TmpStr, P1VBoldFont, Brushes.Black, NewRect, sf)


        e.Graphics.DrawLine(myPen, BodLeft + 14, 17 + (count * 20 + BodRight), 789, 17 + (count * 20 + BodRight))
        ' The marker of the current rule's y position. It is reassigned lower down, and only the
        ' last value feeds the vertical divider at the end.
        FileNode = 17 + (count * 20 + BodTop) + 0

        count = count + 1


        TmpStr = ("Receipt No")
        ' Label, colon and value columns start at x = 10, 100 and 110: BodLeft+15, plus 90, plus
        ' 10.
        NewRect = New RectangleF(BodLeft + 10 + 5, (BodTop) + 0 + (count * 20), 90, 15)
        e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)
        TmpStr = (":")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 90, (BodTop) + 0 + (count * 20), 10, 15)
        e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)
        TmpStr = Val(Field2)
        NewRect = New RectangleF(BodLeft + 10 + 5 + 90 + 10, (BodTop) + 0 + (count * 20), 100, 15)
        e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)
        count = count + 1

        TmpStr = ("Receipt Date")
        NewRect = New RectangleF(BodLeft + 10 + 5, (BodTop) + 0 + (count * 20), 90, 15)
        e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)
        TmpStr = (":")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 90, (BodTop) + 0 + (count * 20), 10, 15)
        e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)
        TmpStr = Format(Field5, "dd/MMM/yyyy")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 90 + 10, (BodTop) + 0 + (count * 20), 100, 15)
        e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)
        count = count + 1

        ' The second increment leaves a blank row before the state line.
        count = count + 1

        TmpStr = ("State")
        NewRect = New RectangleF(BodLeft + 10 + 5, (BodTop) + 0 + (count * 20), 90, 15)
        e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)
        TmpStr = (":")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 90, (BodTop) + 0 + (count * 20), 10, 15)
        e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)
        TmpStr = ("TAMILNADU")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 90 + 10, (BodTop) + 0 + (count * 20), 100, 15)
        e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)

        TmpStr = ("Code :")
        ' Drawn at a point instead of a box, so the text can run past any width. "Code :" starts
        ' at x = 255 and the code at x = 305.
        e.Graphics.DrawString(TmpStr, P1VBoldFont, Brushes.Black, BodLeft + 10 + 250, (BodTop) + 0 + (count * 20))
        TmpStr = ("33")
        e.Graphics.DrawString(TmpStr, P1VBoldFont, Brushes.Black, BodLeft + 10 + 300, (BodTop) + 0 + (count * 20))

        e.Graphics.DrawLine(myPen, BodLeft + 14, 17 + (count * 20 + BodRight), 789, 17 + (count * 20 + BodRight))
        count = count + 1
        TmpStr = ("Party Details")
        NewRect = New RectangleF(BodLeft + 10 + 5, (BodTop) + 0 + (count * 20), 789, 15)
        e.Graphics.DrawString(TmpStr, P1VBoldFont, Brushes.Black, NewRect, sf)
        e.Graphics.DrawLine(myPen, BodLeft + 14, 17 + (count * 20 + BodRight), 789, 17 + (count * 20 + BodRight))

        ' Takes the customer whose code appears on the first matching deposit row, using the same
        ' key filter as the outstanding query. If nothing matches, the whole party block is
        ' skipped, yet count still moves on below.
        Dr = SKDATA("Select top 1 C.Salutation,c.cuscode,C.NameT,c.cusname,c.doorno,c.add1,c.add2,c.add3,c.area,c.city,c.pincode,c.cell,c.phone,c.WholeSaleRate,C.TinNo,C.CstNo,C.GstNos,C.PanNo,C.State from customer C  with (nolock) where cuscode =(Select top 1 cusCode from " & TRANDB & ".Dbo.DEPOSITOUTSTANDINGS S where refno=" & Val(Field1) & " and RecIssNo=" & Val(Field2) & " and yearcontrol='" & Replace(Trim(Field3), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Field5.ToString("dd/MMM/yyyy") & "') ", MainCon)
        If Dr.Read() Then
            count = count + 1
            TmpStr = ("Name")
            NewRect = New RectangleF(BodLeft + 10 + 5, (BodTop) + 0 + (count * 20), 75, 15)
            e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)
            TmpStr = (":")
            NewRect = New RectangleF(BodLeft + 10 + 5 + 75, (BodTop) + 0 + (count * 20), 10, 15)
            e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)
            ' Prefers NameT and falls back to cusname when it is blank. Appending "" turns a
            ' DBNull field into an empty string.
            TmpStr = (Dr("nameT") & "")
            If Trim(TmpStr) = "" Then
                TmpStr = (Dr("cusname") & "")
            End If
            ' CusName always receives cusname, even when NameT is what gets printed.
            CusName = (Dr("cusname") & "")
            ' A non-blank salutation is prefixed with a dot: "Mr" with name "X" prints "Mr.X". A
            ' blank salutation adds nothing.
            TmpStr = (IIf(Trim(Dr("Salutation") & "") = "", "", Trim(Dr("Salutation") & "") & ".") & TmpStr)
            NewRect = New RectangleF(BodLeft + 10 + 5 + 85, (BodTop) + 0 + (count * 20), 700, 15)
            e.Graphics.DrawString(TmpStr, P1VBoldFont, Brushes.Black, NewRect, Stf)

            count = count + 1
            TmpStr = ("Address")
            NewRect = New RectangleF(BodLeft + 10 + 5, (BodTop) + 0 + (count * 20), 75, 15)
            e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)
            TmpStr = (":")
            NewRect = New RectangleF(BodLeft + 10 + 5 + 75, (BodTop) + 0 + (count * 20), 10, 15)
            e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)
            ' A comma follows a part only when that part is non-blank. DoorNo "12", Add1 "" and
            ' Add2 "Main Rd" give "12,Main Rd".
            TmpStr = (Trim(Dr("DoorNo") & "") & IIf(Trim(Dr("DoorNo") & "") = "", "", ",") & Trim(Dr("Add1") & "") & IIf(Trim(Dr("Add1") & "") = "", "", ",") & Trim(Dr("Add2") & ""))
            NewRect = New RectangleF(BodLeft + 10 + 5 + 85, (BodTop) + 0 + (count * 20), 700, 15)
            e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)

            count = count + 1
            ' Continuation line of the address, so only the colon is drawn and the label column
            ' stays empty.
            TmpStr = (":")
            NewRect = New RectangleF(BodLeft + 10 + 5 + 75, (BodTop) + 0 + (count * 20), 10, 15)
            e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)
            ' The pin code gets a leading hyphen and the cell number a leading comma only when
            ' present. For example "Town-600001 Phone : 123, 456" becomes "Town Phone : 123"
            ' without pin and cell.
            TmpStr = Trim(Trim(Dr("City") & "") & IIf(Trim(Dr("PinCode") & "") = "", "", "-" & Trim(Dr("PinCode") & "")) & " Phone : " & Dr("phone") & IIf(Trim(Dr("Cell") & "") = "", "", ", " & Dr("cell") & ""))
            NewRect = New RectangleF(BodLeft + 10 + 5 + 85, (BodTop) + 0 + (count * 20), 704, 15)
            e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)

            count = count + 1
            TmpStr = ("GST No")
            NewRect = New RectangleF(BodLeft + 10 + 5, (BodTop) + 0 + (count * 20), 75, 15)
            e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)
            TmpStr = (":")
            NewRect = New RectangleF(BodLeft + 10 + 5 + 75, (BodTop) + 0 + (count * 20), 10, 15)
            e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)
            TmpStr = (Trim(Dr("GstNos") & ""))
            NewRect = New RectangleF(BodLeft + 10 + 5 + 85, (BodTop) + 0 + (count * 20), 704, 15)
            e.Graphics.DrawString(TmpStr, P1VBoldFont, Brushes.Black, NewRect, Stf)

            count = count + 1
            TmpStr = ("State")
            NewRect = New RectangleF(BodLeft + 10 + 5, (BodTop) + 0 + (count * 20), 75, 15)
            e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)
            TmpStr = (":")
            NewRect = New RectangleF(BodLeft + 10 + 5 + 75, (BodTop) + 0 + (count * 20), 10, 15)
            e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)
            TmpStr = Trim(Dr("State") & "")
            NewRect = New RectangleF(BodLeft + 10 + 5 + 85, (BodTop) + 0 + (count * 20), 510, 15)
            e.Graphics.DrawString(TmpStr, P1BigBoldFont, Brushes.Black, NewRect, Stf)


            TmpStr = ("Code :")
            e.Graphics.DrawString(TmpStr, P1VBoldFont, Brushes.Black, BodLeft + 10 + 600, (BodTop) + 0 + (count * 20))
            TmpStr = ("33")
            e.Graphics.DrawString(TmpStr, P1VBoldFont, Brushes.Black, BodLeft + 10 + 650, (BodTop) + 0 + (count * 20))
        End If
        ' Closes the customer reader before Dr is reused for the deposit rows.
        Dr.Close()
        count = count + 1
        ' From here on rules sit 10 below the row position instead of 17, tighter against the
        ' table rows.
        e.Graphics.DrawLine(myPen, BodLeft + 14, 10 + (count * 20 + BodRight), 789, 10 + (count * 20 + BodRight))

        FileNode = 17 + (count * 20 + BodRight)
        count = count + 1

        TmpStr = ("Description")
        ' Column headings: the description is centred in a 135-wide box at x = 160, and the amount
        ' is right-aligned in the box ending at x = 785, matching every amount below.
        NewRect = New RectangleF(BodLeft + 10 + 5 + 150, (BodTop) + 0 + (count * 20), 135, 15)
        e.Graphics.DrawString(TmpStr, P1EngFont, Brushes.Black, NewRect, sf)
        TmpStr = ("Amount  ")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 685, (BodTop) + 0 + (count * 20), 90, 15)
        e.Graphics.DrawString(TmpStr, P1EngFont, Brushes.Black, NewRect, Etf)

        count = count + 1
        e.Graphics.DrawLine(myPen, BodLeft + 14, 10 + (count * 20 + BodRight), 789, 10 + (count * 20 + BodRight))

        k = 0
        P1BigBoldFont.Dispose()
        P1BigBoldFont = New Font("Lucida Console", 9, FontStyle.Regular)

        ' This query has no database prefix and runs on TranCon, so it depends on that
        ' connection's default database. The customer subquery above instead names TRANDB
        ' explicitly on MainCon.
        TmpStr = "Select * from DEPOSITOUTSTANDINGS S where refno=" & Val(Field1) & " and RecIssNo=" & Val(Field2) & " and yearcontrol='" & Replace(Trim(Field3), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Field5.ToString("dd/MMM/yyyy") & "' "
        Dr = SKDATA(TmpStr, TranCon)
        ' Each deposit row adds only the lines whose field is non-blank or non-zero. count
        ' advances only for lines actually drawn, so the table height follows the data.
        While Dr.Read
            If Not Trim(Dr("Remarks2") & "") = "" Then
                count = count + 1
                TmpStr = ("ID")
                NewRect = New RectangleF(BodLeft + 10 + 5, (BodTop) + 0 + (count * 20), 100, 15)
                e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Stf)
                TmpStr = (":")
                ' Labelled row lines use a 100-wide label, a 15-wide colon and a 570-wide value
                ' starting at x = 110.
                NewRect = New RectangleF(BodLeft + 10 + 5 + 100, (BodTop) + 0 + (count * 20), 15, 15)

                e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Stf)
                TmpStr = Trim(Dr("Remarks2") & "")
                NewRect = New RectangleF(BodLeft + 10 + 5 + 115, (BodTop) + 0 + (count * 20), 570, 15)
                e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Stf)

            End If
            TmpStr = Trim(Dr("Remarks") & "")
            If Not Trim(TmpStr) = "" Then
                count = count + 1
                NewRect = New RectangleF(BodLeft + 10 + 5, (BodTop) + 0 + (count * 20), 685, 15)
                e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Stf)

            End If
            ' Val of a null or blank amount gives 0, so such rows print no amount line.
            If Not Val(Dr("Amount") & "") = 0 Then
                count = count + 1
                TmpStr = ("Deposit Amount")
                NewRect = New RectangleF(BodLeft + 10 + 5, (BodTop) + 0 + (count * 20), 685, 15)
                e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Stf)

                ' Two decimals with no grouping: 1500 prints as "1500.00".
                TmpStr = Format((Val(Dr("Amount") & "")), "0.00")
                NewRect = New RectangleF(BodLeft + 10 + 5 + 685, (BodTop) + 0 + (count * 20), 90, 15)
                e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Etf)


            End If
            If Not Trim(Dr("Remarks1") & "") = "" Then
                count = count + 1
                TmpStr = ("Terms & Conditions")
                NewRect = New RectangleF(BodLeft + 10 + 5, (BodTop) + 0 + (count * 20), 100, 15)
                e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Stf)
                TmpStr = (":")
                NewRect = New RectangleF(BodLeft + 10 + 5 + 100, (BodTop) + 0 + (count * 20), 15, 15)

                e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Stf)
                TmpStr = Trim(Dr("Remarks1") & "")
                NewRect = New RectangleF(BodLeft + 10 + 5 + 115, (BodTop) + 0 + (count * 20), 570, 15)
                e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Stf)

            End If
            If Not Trim(Dr("Remarks3") & "") = "" Then
                count = count + 1
                TmpStr = ("Patient Name")
                NewRect = New RectangleF(BodLeft + 10 + 5, (BodTop) + 0 + (count * 20), 100, 15)
                e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Stf)
                TmpStr = (":")
                NewRect = New RectangleF(BodLeft + 10 + 5 + 100, (BodTop) + 0 + (count * 20), 15, 15)

                e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Stf)
                TmpStr = Trim(Dr("Remarks3") & "")
                NewRect = New RectangleF(BodLeft + 10 + 5 + 115, (BodTop) + 0 + (count * 20), 570, 15)
                e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Stf)

            End If
            If Not Trim(Dr("Remarks4") & "") = "" Then
                count = count + 1
                TmpStr = ("Doctor Ref")
                NewRect = New RectangleF(BodLeft + 10 + 5, (BodTop) + 0 + (count * 20), 100, 15)
                e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Stf)
                TmpStr = (":")
                NewRect = New RectangleF(BodLeft + 10 + 5 + 100, (BodTop) + 0 + (count * 20), 15, 15)

                e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Stf)
                TmpStr = Trim(Dr("Remarks4") & "")
                NewRect = New RectangleF(BodLeft + 10 + 5 + 115, (BodTop) + 0 + (count * 20), 570, 15)
                e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Stf)

            End If
            ' Assigned, not added, so after the loop TotAmount holds the Amount of the last row
            ' read. If no row matches it keeps its earlier value.
            TotAmount = Val(Dr("Amount") & "")
        End While

        count = count + 1
        e.Graphics.DrawLine(myPen, BodLeft + 14, 10 + (count * 20 + BodRight), 789, 10 + (count * 20 + BodRight))
        TmpStr = ("")
        FileNode = 10 + (count * 20 + BodRight)

        count = count + 1
        TmpStr = ("TOTAL")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 30, (BodTop) + 0 + (count * 20), 125, 15)
        e.Graphics.DrawString(TmpStr, P1EngFont, Brushes.Black, NewRect, Stf)

        ' Val(TotAmount & "") gives 0 when TotAmount is empty, so the total line always prints a
        ' number.
        TmpStr = Format(Val(TotAmount & ""), "0.00")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 685, (BodTop) + 0 + (count * 20), 90, 15)
        e.Graphics.DrawString(TmpStr, P1EngFont, Brushes.Black, NewRect, Etf)
        count = count + 1
        e.Graphics.DrawLine(myPen, BodLeft + 14, 10 + (count * 20 + BodRight), 789, 10 + (count * 20 + BodRight))

        e.Graphics.DrawLine(myPen, BodLeft + 14, 10 + (count * 20 + BodRight), 789, 10 + (count * 20 + BodRight))


        ' This is the FileNode value the divider uses: the rule just above the tax summary.
        FileNode = 10 + (count * 20 + BodRight)

        count = count + 1


        TmpStr = ("Total Amount Before Tax ")
        ' The summary labels sit in a 180-wide box from x = 500, left of the amounts ending at x =
        ' 785.
        NewRect = New RectangleF(BodLeft + 10 + 5 + 505, (BodTop) + 0 + (count * 20), 180, 15)
        e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Stf)


        ' Amount and Tax are class-level values that this handler only reads, so the caller must
        ' set them before printing.
        TmpStr = Format(Val(Amount), "0.00")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 685, (BodTop) + 0 + (count * 20), 90, 15)
        e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Etf)
        count = count + 1

        TmpStr = ("Add : CGST")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 505, (BodTop) + 0 + (count * 20), 180, 15)
        e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Stf)


        ' The tax is split evenly between CGST and SGST: a Tax of 180 prints 90.00 on each line
        ' and 180.00 as the total.
        TmpStr = Format((Val(Tax) / 2), "0.00")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 685, (BodTop) + 0 + (count * 20), 90, 15)
        e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Etf)
        count = count + 1

        TmpStr = ("Add : SGST")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 505, (BodTop) + 0 + (count * 20), 180, 15)
        e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Stf)


        TmpStr = Format((Val(Tax) / 2), "0.00")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 685, (BodTop) + 0 + (count * 20), 90, 15)
        e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Etf)
        count = count + 1

        TmpStr = ("Total Tax Amount")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 505, (BodTop) + 0 + (count * 20), 180, 15)
        e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Stf)


        TmpStr = Format((Val(Tax)), "0.00")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 685, (BodTop) + 0 + (count * 20), 90, 15)
        e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Etf)
        count = count + 1

        TmpStr = ("Total Amount After Tax")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 505, (BodTop) + 0 + (count * 20), 180, 15)
        e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Stf)


        ' The after-tax figure is TotAmount, taken from the deposit rows, not Amount plus Tax.
        TmpStr = Format((Val(TotAmount)), "0.00")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 685, (BodTop) + 0 + (count * 20), 90, 15)
        e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, Etf)
        fx = ""

        count = count + 1
        e.Graphics.DrawLine(myPen, BodLeft + 14, 10 + (count * 20 + BodRight), 789, 10 + (count * 20 + BodRight))

        count = count + 1
        ' NoToWord receives the absolute value, so a total of -250 is spelled out as 250.
        TmpStr = (SKPer.NoToWord(IIf(Val(TotAmount) < 0, (Val(TotAmount) * -1), (Val(TotAmount)))))
        ' A 34-high, 500-wide centred box lets the amount in words wrap onto a second line left of
        ' the divider.
        NewRect = New RectangleF(BodLeft + 10 + 5 + 5, (BodTop) + 5 + (count * 20), 500, 34)
        e.Graphics.DrawString(TmpStr, F, Brushes.Black, NewRect, sf)


        TmpStr = ("TOTAL AMOUNT")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 505, (BodTop) + 5 + (count * 20), 200, 15)
        e.Graphics.DrawString(TmpStr, P1EngFont, Brushes.Black, NewRect, Stf)
        ' The commas only switch on grouping, and the group sizes come from the current culture.
        ' The .00 without a leading 0 prints 0.5 as ".50".
        TmpStr = Format(Val(TotAmount), "#,##,##,##,###.00")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 625, (BodTop) + 0 + (count * 20), 150, 25)
        e.Graphics.DrawString(TmpStr, P1HdFontEng, Brushes.Black, NewRect, Etf)


        count = count + 1
        e.Graphics.DrawLine(myPen, BodLeft + 14, 10 + (count * 20 + BodRight), 789, 10 + (count * 20 + BodRight))
        ' Vertical divider at x = 515, running from the rule above the tax summary down to this
        ' rule. It separates the words from the totals.
        e.Graphics.DrawLine(myPen, BodLeft + 10 + 5 + 505, FileNode, BodLeft + 10 + 5 + 505, 10 + (count * 20 + BodRight))

        ' The footer is pinned to row 48 (y = 10 + 960 + 10 = 980) whatever the body length. Body
        ' rows reaching that far would overlap it.
        count = 48
        e.Graphics.DrawLine(myPen, BodLeft + 14, 10 + (count * 20 + BodRight), 789, 10 + (count * 20 + BodRight))

        count = 49
        TmpStr = ("Here by I agree the above term & conditions and i will return ")
        ' Drawn at a point with GenericTypographic, so the text starts exactly at x = 10 with no
        ' extra padding and is not clipped to a box.
        e.Graphics.DrawString(TmpStr, P1Font, Brushes.Black, BodLeft + 15, (count * 20 + BodRight), StringFormat.GenericTypographic)
        TmpStr = ("Ceritified that the particulars given above are true and correct")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 525, (BodTop) + 0 + (count * 20), 255, 15)
        e.Graphics.DrawString(TmpStr, P1HdFont, Brushes.Black, NewRect, Stf)
        count = count + 1
        TmpStr = ("the cylinders in good condition.")
        e.Graphics.DrawString(TmpStr, P1Font, Brushes.Black, BodLeft + 15, (count * 20 + BodRight), StringFormat.GenericTypographic)
        LoadPicture(PhotoSign, SKCurDir & "\Sign.jpg")
        ' The signature image is 100 by 100 at x = 605. Its top is at y = 50*20 + 10 - 10 = 1000.
        e.Graphics.DrawImage(PhotoSign.Image, BodLeft + 610, (count * 20 + BodRight) - 10, 100, 100)
        count = count + 1
        TmpStr = ("For " & COM)

        ' Two blank rows leave room for the signature above the customer's signature label.
        count = count + 1
        count = count + 1
        TmpStr = ("Customer's Signature")
        NewRect = New RectangleF(BodLeft + 10 + 5 + 135, (BodTop) + 0 + (count * 20), 250, 15)
        e.Graphics.DrawString(TmpStr, P1Font, Brushes.Black, NewRect, Stf)

        count = count + 1
        TmpStr = ("Subject to Salem juridiction")
        ' At count 54 these footer lines sit at y = 1080 + 10 + 10 = 1100, inside the border
        ' bottom at 1120.
        e.Graphics.DrawString(TmpStr, P1Font, Brushes.Black, BodLeft + 15, (count * 20 + BodRight + 10), StringFormat.GenericTypographic)
        TmpStr = ("This is a Computer Generated Invoice")
        e.Graphics.DrawString(TmpStr, P1Font, Brushes.Black, BodLeft + 275, (count * 20 + BodRight + 10), StringFormat.GenericTypographic)


        TmpStr = ("Authorised Signatory")
        e.Graphics.DrawString(TmpStr, P1Font, Brushes.Black, BodLeft + 600, (count * 20 + BodRight + 10), StringFormat.GenericTypographic)

        ' Always a single page: the print job ends after this call.
        e.HasMorePages = False

        ' Every font and pen created in this handler is disposed here, because each print
        ' allocates new ones. Brushes.Black is a shared system brush and is not disposed.
        F.Dispose()
        P1Font.Dispose()
        P1EngFont.Dispose()
        P1ReEngFont.Dispose()
        P1BoldFont.Dispose()
        P1VBoldFont.Dispose()
        P1SmallBoldFont.Dispose()
        P1BigBoldFont.Dispose()
        P1HdFont.Dispose()
        P1HdFontEng.Dispose()
        myPen.Dispose()
        myPen1.Dispose()

    End Sub


End Class
