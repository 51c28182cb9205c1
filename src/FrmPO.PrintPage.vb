' Draws one page for a single document whose five keys are read from SupSalPrint.txt in SKCurDir.
' Those keys drive queries for the customer, the POInvoice item rows and the signed Collection
' sums. Two layouts share the method, chosen by whether compcode equals one specific code. That
' code selects rectangles offset by PXX/PYY, a ruled table, an optional collection breakdown and
' the amount in words; any other code selects padded text at fixed x positions under a company
' header. One row counter, Ctr, sets every vertical position, so blocks must run in this order and
' each must set or advance Ctr before drawing.
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Partial Public Class FrmPO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing here sets e.HasMorePages, so each print job produces exactly one page, drawn
    ''' entirely from data fetched inside this handler.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim ssql, Remarks As String
        Dim Ctr As Integer = 0
        Dim ooDr As SqlDataReader
        Dim RefNo As Double
        Dim RecIssNo, RecIss As String
        Dim CURCNT As Integer
        Dim TotAmount, Dis, TotWt, TotPcs, TotQty As Double
        Dim RDate As DateTime
        Dim YearControl As String
        Dim CrDbNoteRetAdjust As Double = 0
        Dim DelQty, Wt As Double
        Dim PoNo As String
        Dim Scode As String
        Dim DcNo As String
        Dim amt As Double
        Dim IsLastPage As Boolean = False
        Dim DctSign As String
        Dim EndVertLineY1, EndVertLineY2 As Integer
        Dim StartHorizLineY As Integer

        ' PXX and PYY are the horizontal and vertical origin used only by the alternate layout,
        ' where y = Ctr*20 + PYY; with the alternate values, row 12 lands at 12*20+38 = 278.
        Dim PYY As Integer = 30
        Dim PXX As Integer = 60

        ' This trimmed, upper-cased compcode test is repeated in every block, so case and
        ' surrounding spaces in compcode never change which layout is drawn.
        If Trim(UCase(compcode)) = "LANVALIO45" Then
            PYY = 38
            PXX = 80
        End If

        Ctr = 0

        ' Declare a new string format object.
        Dim LeftFormat As New StringFormat
        LeftFormat.Alignment = StringAlignment.Near
        ' LineLimit makes DrawString lay out only whole lines that fit the rectangle, so a
        ' 20-pixel-high rect shows one line and a 40-pixel rect can show two; text past that is
        ' dropped rather than half drawn.
        LeftFormat.FormatFlags = System.Drawing.StringFormatFlags.LineLimit

        ' Declare a new string format object.
        Dim RightFormat As New StringFormat
        RightFormat.Alignment = StringAlignment.Far
        RightFormat.FormatFlags = System.Drawing.StringFormatFlags.LineLimit

        ' Declare a new string format object.
        Dim CenterFormat As New StringFormat
        CenterFormat.Alignment = StringAlignment.Center
        CenterFormat.FormatFlags = System.Drawing.StringFormatFlags.LineLimit

        Dim rectf As New RectangleF(80, 0, 150, 15)


        'Define Pen and Brush
        Dim aPen As System.Drawing.Pen
        aPen = New Pen(Color.Black, 1)

        Dim NFont6 As Font
        ' These fonts are built on every page and handed to DisposeAll at the end; if a named
        ' family is not installed, GDI+ substitutes a default font and the fixed pixel positions
        ' below stay the same.
        NFont6 = New Font("BebasNeue-Bold", 6, FontStyle.Regular)

        'Define Font
        Dim BFont6 As Font
        BFont6 = New Font("BebasNeue-Bold", 6, FontStyle.Bold)

        'Define Font
        Dim NFont8 As Font
        NFont8 = New Font("BebasNeue-Bold", 8, FontStyle.Regular)

        'Define Font
        Dim BFont8 As Font
        BFont8 = New Font("BebasNeue-Bold", 8, FontStyle.Bold)

        'Define Font
        Dim NFont9 As Font
        NFont9 = New Font("BebasNeue-Bold", 9, FontStyle.Regular)

        'Define Font
        Dim BFont9 As Font
        BFont9 = New Font("BebasNeue-Bold", 9, FontStyle.Bold)

        'Define Font
        Dim NFont10 As Font
        NFont10 = New Font("BebasNeue-Bold", 10, FontStyle.Regular)

        'Define Font
        Dim BFont10 As Font
        BFont10 = New Font("BebasNeue-Bold", 10, FontStyle.Bold)


        'Define Font
        Dim NFont11 As Font
        NFont11 = New Font("BebasNeue-Bold", 11, FontStyle.Regular)

        'Define Font
        Dim BFont11 As Font
        BFont11 = New Font("BebasNeue-Bold", 11, FontStyle.Bold)

        'Define Font
        Dim NFont12 As Font
        NFont12 = New Font("Times New Roman", 12, FontStyle.Regular)

        'Define Font
        Dim BFont12 As Font
        BFont12 = New Font("Times New Roman", 12, FontStyle.Bold)

        'Define Font
        Dim NFont14 As Font
        NFont14 = New Font("BebasNeue-Bold", 14, FontStyle.Regular)

        'Define Font
        Dim BFont14 As Font
        BFont14 = New Font("BebasNeue-Bold", 14, FontStyle.Bold)

        'Define Font
        Dim BFont16 As Font
        BFont16 = New Font("Times New Roman", 16, FontStyle.Bold)

        'Define Font
        Dim LSCFont As Font
        LSCFont = New Font("Lucida Console", 10, FontStyle.Bold)

        'Define Brush
        Dim aBrush As Brush
        aBrush = New SolidBrush(Color.Black)

        'Define Font
        Dim LSCNFont As Font
        LSCNFont = New Font("Lucida Console", 8, FontStyle.Regular)


        ' Each line holds "label:value" and only the text after the first colon is kept; a line
        ' without a colon makes InStr return 0, so Mid from position 1 keeps the whole line.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Dim ii As Integer = 0
        Dim Connm As String = ""
        While Not EOF(1)

            ' ii numbers the lines: 1 is RefNo, 2 RecIssNo, 3 RecIss, 4 YearControl, 5 the date;
            ' later lines are read and ignored, and missing ones leave the variable at its
            ' default.
            ii = ii + 1
            ap = LineInput(1)
            If ii = 1 Then
                ' CDbl throws if the text after the colon is not numeric, which stops the page
                ' before anything is drawn.
                RefNo = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf ii = 2 Then
                RecIssNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf ii = 3 Then
                RecIss = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf ii = 4 Then
                ' Single quotes are doubled because YearControl is pasted inside a quoted SQL
                ' literal in every query below; for example ab'c becomes ab''c.
                YearControl = Replace(Mid(ap, InStr(1, ap, ":") + 1), "'", "''")
            ElseIf ii = 5 Then
                ' The text is converted to a DateTime under the current culture, then rendered as
                ' dd/MMM/yyyy and converted back, which drops any time of day before RDate reaches
                ' the queries.
                Dim bbDate As DateTime = Mid(ap, InStr(1, ap, ":") + 1)
                RDate = bbDate.ToString("dd/MMM/yyyy")
            End If

        End While
        FileClose(1)


        ' Default header: COM and each non-blank address field stack at a 20-pixel pitch from y=50
        ' at x=0, and blank fields leave no gap; with only COM and city filled they occupy rows 0
        ' and 1 (y 50 and 70).
        If Trim(UCase(compcode)) <> "LANVALIO45" Then

            'Header
            Ctr = 0
            e.Graphics.DrawString(Trim(COM), TxtAddress1.Font, System.Drawing.Brushes.Black, 0, (Ctr * 20) + 50)
            Ctr = Ctr + 1
            If Trim(add1) <> "" Then
                e.Graphics.DrawString(Trim(add1), TxtAddress1.Font, System.Drawing.Brushes.Black, 0, (Ctr * 20) + 50)
                Ctr = Ctr + 1
            End If
            If Trim(add2) <> "" Then
                e.Graphics.DrawString(Trim(add2), TxtAddress1.Font, System.Drawing.Brushes.Black, 0, (Ctr * 20) + 50)
                Ctr = Ctr + 1
            End If
            If Trim(area) <> "" Then
                e.Graphics.DrawString(Trim(area), TxtAddress1.Font, System.Drawing.Brushes.Black, 0, (Ctr * 20) + 50)
                Ctr = Ctr + 1
            End If
            If Trim(city) <> "" Then
                e.Graphics.DrawString(Trim(city), TxtAddress1.Font, System.Drawing.Brushes.Black, 0, (Ctr * 20) + 50)
                Ctr = Ctr + 1
            End If
            If Trim(phone) <> "" Then
                e.Graphics.DrawString(Trim(phone), TxtAddress1.Font, System.Drawing.Brushes.Black, 0, (Ctr * 20) + 50)
                Ctr = Ctr + 1
            End If

        End If


        'Customer Details
        CURCNT = 0

        ' cuscode comes from the first POInvoice row matching all five keys with de not 'Y'; Val
        ' turns non-numeric text into 0, and RDate is sent as a dd/MMM/yyyy text literal for SQL
        ' Server to convert.
        ssql = "Select * from " & MAINDB & ".Dbo.Customer where cuscode=(select top 1 cuscode from POInvoice I Where RecIssNo=" & Val(RecIssNo) & " and YearControl='" & Trim(YearControl) & "' and RefNo=" & Val(RefNo) & " and RDate='" & RDate.ToString("dd/MMM/yyyy") & "' and isnull(de,'')<>'Y') "

        ooDr = SKDATA(ssql, TranCon)
        ' Default layout: row 9 gets a full-width grey rule at y=9*20+60=240 and the customer
        ' block starts at row 10 (y 250); the alternate layout leaves Ctr at 8 here but sets it to
        ' 12 before drawing.
        Ctr = 8
        If Trim(UCase(compcode)) = "LANVALIO45" Then
        Else
            Ctr = Ctr + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, 0, (Ctr * 20) + 60, 825, (Ctr * 20) + 60)
            Ctr = 10
        End If

        ' When no customer row comes back, no address block is drawn and the page continues with
        ' the items.
        If ooDr.Read Then
            If Trim(UCase(compcode)) = "LANVALIO45" Then

                ' Alternate address block: "To", then the salutation with a period and the name
                ' (salutation "M/s", name "ABC" gives "M/s.ABC"), then Cof, address, contact and
                ' tax-number lines; each later line advances Ctr only when it has text.
                Ctr = 12
                Remarks = "To"

                rectf = New RectangleF(PXX + 5, (Ctr * 20) + PYY, 475, 25)
                e.Graphics.DrawString(Remarks, BFont10, System.Drawing.Brushes.Black, rectf, LeftFormat)

                Ctr = Ctr + 1
                Remarks = IIf(Trim(ooDr.Item("Salutation") & "") = "", "", Trim(ooDr.Item("Salutation") & "") & ".") & ooDr.Item("Cusname") & ""
                rectf = New RectangleF(PXX + 5, (Ctr * 20) + PYY, 475, 25)
                e.Graphics.DrawString(Remarks, BFont10, System.Drawing.Brushes.Black, rectf, LeftFormat)

                ' LSCFont is swapped for a 9-point bold font; the old one is disposed first, and
                ' the replacement is the object DisposeAll releases at the end.
                LSCFont.Dispose()
                LSCFont = New Font("Lucida Console", 9, FontStyle.Bold)
                'Cst
                Remarks = Trim(ooDr.Item("Cof") & "")
                If Trim(Remarks) <> "" Then
                    Ctr = Ctr + 1
                    rectf = New RectangleF(PXX + 5, (Ctr * 20) + PYY, 475, 20)
                    e.Graphics.DrawString(Remarks, NFont9, System.Drawing.Brushes.Black, rectf, LeftFormat)
                End If

                'Add1
                Remarks = ""
                Remarks = Trim(ooDr.Item("DoorNo") & "")
                ' A ", " separator is added only when both parts are non-blank, so door number 12
                ' with Add1 "Main Rd" gives "12, Main Rd", and a blank door number gives just
                ' "Main Rd".
                If Trim(Remarks) <> "" And Trim(ooDr.Item("Add1") & "") <> "" Then Remarks = Remarks & ", "
                Remarks = Remarks & Trim(ooDr.Item("Add1") & "")
                If Trim(Remarks) <> "" Then
                    Ctr = Ctr + 1
                    rectf = New RectangleF(PXX + 5, (Ctr * 20) + PYY, 475, 20)
                    e.Graphics.DrawString(Remarks, NFont9, System.Drawing.Brushes.Black, rectf, LeftFormat)
                End If

                'Add2
                Remarks = Trim(ooDr.Item("Add2") & "")
                If Trim(Remarks) <> "" And Trim(ooDr.Item("add3") & "") <> "" Then Remarks = Remarks & ", "
                Remarks = Trim(Remarks) & Trim(ooDr.Item("add3") & "")
                If Trim(Remarks) <> "" Then
                    Ctr = Ctr + 1
                    rectf = New RectangleF(PXX + 5, (Ctr * 20) + PYY, 475, 20)
                    e.Graphics.DrawString(Remarks, NFont9, System.Drawing.Brushes.Black, rectf, LeftFormat)
                End If

                'Area    Pincode City State
                Remarks = ""
                Remarks = Trim(ooDr.Item("Area") & "")
                If Trim(Remarks) <> "" And Trim(ooDr.Item("City") & "") <> "" Then Remarks = Remarks & ", "
                Remarks = Trim(Remarks) & Trim(ooDr.Item("City") & "")
                If Trim(Remarks) <> "" And Trim(ooDr.Item("Pincode") & "") <> "" Then Remarks = Remarks & "-"
                Remarks = Trim(Remarks) & Trim(ooDr.Item("Pincode") & "")
                If Trim(Remarks) <> "" And Trim(ooDr.Item("State") & "") <> "" Then Remarks = Remarks & ", "
                Remarks = Trim(Remarks) & " " & Trim(ooDr.Item("State") & "")
                If Trim(Remarks) <> "" And Trim(Remarks) <> "-" Then
                    Ctr = Ctr + 1
                    rectf = New RectangleF(PXX + 5, (Ctr * 20) + PYY, 475, 20)
                    e.Graphics.DrawString(Remarks, NFont9, System.Drawing.Brushes.Black, rectf, LeftFormat)
                End If

                'CellNo
                Remarks = Trim(ooDr.Item("Cell") & "")
                If Trim(Remarks) <> "" And Trim(ooDr.Item("Phone") & "") <> "" Then Remarks = Remarks & ", "
                Remarks = Trim(Remarks) & Trim(ooDr.Item("Phone") & "")
                If Trim(Remarks) <> "" Then
                    Ctr = Ctr + 1
                    rectf = New RectangleF(PXX + 5, (Ctr * 20) + PYY, 475, 20)
                    e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, LeftFormat)
                End If

                'GstNo
                Remarks = Trim(ooDr.Item("GstNos") & "")
                ' With both values the line reads "GSTIN : x, PAN NO : y"; with only a PAN,
                ' Remarks is still blank when the comma test runs, so it reads just "PAN NO : y".
                If Trim(ooDr.Item("GstNos") & "") <> "" Then Remarks = "GSTIN : " & Trim(ooDr.Item("GstNos") & "")
                If Trim(Remarks) <> "" And Trim(ooDr.Item("PanNo") & "") <> "" Then Remarks = Remarks & ", "
                If Trim(ooDr.Item("PanNo") & "") <> "" Then Remarks = Remarks & "PAN NO : " & Trim(ooDr.Item("PanNo") & "")
                If Trim(Remarks) <> "" Then
                    Ctr = Ctr + 1
                    rectf = New RectangleF(PXX + 5, (Ctr * 20) + PYY, 475, 20)
                    e.Graphics.DrawString(Remarks, BFont10, System.Drawing.Brushes.Black, rectf, LeftFormat)
                End If

                Remarks = ""
            Else


                'Name
                Remarks = Trim(ooDr.Item("CusName") & "")
                e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 5, (Ctr * 20) + 50)

                'Cst
                Remarks = Trim(ooDr.Item("sof") & "")
                If Trim(Remarks) <> "" Then
                    Ctr = Ctr + 1
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 5, (Ctr * 20) + 50)
                End If

                'Cst
                Remarks = Trim(ooDr.Item("cof") & "")
                If Trim(Remarks) <> "" Then
                    Ctr = Ctr + 1
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 5, (Ctr * 20) + 50)
                End If

                'add1  DOORNO, ADD1,ADD2,AREA, CITY, STATE &  2 - PINCODE
                Remarks = Trim(ooDr.Item("DOORNO") & "")
                If Trim(Remarks) <> "" Then
                    Remarks = Remarks & ", " & Trim(ooDr.Item("add1") & "")
                Else
                    Remarks = Trim(ooDr.Item("add1") & "")
                End If

                If Trim(Remarks) <> "" Then
                    Ctr = Ctr + 1
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 5, (Ctr * 20) + 50)
                End If

                'add2
                Remarks = Trim(ooDr.Item("add2") & "")
                If Trim(Remarks) <> "" Then
                    Ctr = Ctr + 1
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 5, (Ctr * 20) + 50)
                End If

                Remarks = Trim(ooDr.Item("add3") & "")
                If Trim(Remarks) <> "" Then
                    Ctr = Ctr + 1
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 5, (Ctr * 20) + 50)
                End If

                'area
                Remarks = Trim(ooDr.Item("area") & "")
                If Trim(Remarks) <> "" Then
                    Ctr = Ctr + 1
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 5, (Ctr * 20) + 50)
                End If

                'PinCode
                Remarks = Trim(ooDr.Item("PinCode") & "")
                ' City and pincode join as "Town-123"; a blank pincode leaves just the city, and a
                ' blank city with a pincode gives "-123".
                If Trim(Remarks) <> "" Then
                    Remarks = Trim(ooDr.Item("city") & "") & "-" & Remarks
                Else
                    Remarks = Trim(ooDr.Item("city") & "")
                End If

                If Trim(Remarks) <> "" Then
                    Ctr = Ctr + 1
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 5, (Ctr * 20) + 50)
                End If

                'CellNo
                If Trim(ooDr.Item("Cell") & "") <> "" And Trim(ooDr.Item("Phone") & "") <> "" Then
                    Remarks = Trim(ooDr.Item("Cell") & "") & ", " & Trim(ooDr.Item("Phone") & "")
                Else
                    If Trim(ooDr.Item("Cell") & "") <> "" Then
                        Remarks = Trim(ooDr.Item("Cell") & "")
                    Else
                        If Trim(ooDr.Item("phone") & "") <> "" Then
                            Remarks = Trim(ooDr.Item("Phone") & "")
                        Else
                            Remarks = ""
                        End If
                    End If
                End If
                If Trim(Remarks) <> "" Then
                    Ctr = Ctr + 1
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 5, (Ctr * 20) + 50)
                End If

            End If
        End If

        ' Every matching POInvoice row is read, with FlagDetails taken from the MAINDB Flag table
        ' by the row's Flag; there is no ORDER BY, so items print in whatever order SQL Server
        ' returns.
        ssql = "Select (Select Top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=I.Flag) FlagDetails,* from POInvoice I Where RecIssNo=" & Val(RecIssNo) & " and YearControl='" & Trim(YearControl) & "' and RefNo=" & Val(RefNo) & " and RDate='" & RDate.ToString("dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
        ooDr = SKDATA(ssql, TranCon)
        ' Ctr goes back to 10 so the default invoice-detail column starts level with the customer
        ' block at y 250, on the right at x 500.
        Ctr = 10
        ' R counts rows read, so the header block runs only for the first row, and that row alone
        ' supplies the title, bill number, date and payment details for the whole page.
        R = 0

        Dim FlagDetail As String = ""
        While ooDr.Read
            If R = 0 Then
                If Trim(UCase(compcode)) = "LANVALIO45" Then
                    Ctr = 20

                    ' The title is the first row's FlagDetails plus " RECEIPT", centred across 675
                    ' pixels at row 20 (y 438 with PYY 38).
                    Remarks = Trim(ooDr.Item("FlagDetails") & "") & " RECEIPT"
                    rectf = New RectangleF(PXX + 5, (Ctr * 20) + PYY, 675, 40)
                    e.Graphics.DrawString(Remarks, BFont16, System.Drawing.Brushes.Black, rectf, CenterFormat)

                    Ctr = Ctr + 2
                    ' The bill-number row is drawn at row 10 (y 238), above the address block that
                    ' starts at row 12.
                    Ctr = 10

                    Remarks = "BILL NO"
                    rectf = New RectangleF(PXX + 5, (Ctr * 20) + PYY, 100, 20)
                    e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, LeftFormat)

                    Remarks = ":"
                    rectf = New RectangleF(PXX + 5 + 100, (Ctr * 20) + PYY, 10, 20)
                    e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, LeftFormat)

                    ' Because + binds tighter than &, Val(YearControl)+1 is worked out before
                    ' joining; RecIssNo 15 with YearControl "7" ends the number with "/15/7-8"
                    ' after the fixed prefix.
                    Remarks = "LANVALIO/" & Val(ooDr.Item("RecIssNo") & "") & "/" & Trim(ooDr.Item("YearControl") & "") & "-" & Val(ooDr.Item("YearControl") & "") + 1
                    rectf = New RectangleF(PXX + 5 + 110, (Ctr * 20) + PYY, 150, 20)
                    e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, LeftFormat)

                    Remarks = Format(ooDr.Item("RDate"), "dd/MMM/yyyy")
                    ' The date sits at PXX+590 (x 670 with PXX 80) on the same row as the bill
                    ' number.
                    rectf = New RectangleF(PXX + 440 + 150, (Ctr * 20) + PYY, 200, 20)
                    e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, LeftFormat)

                    Ctr = 22

                    Ctr = Ctr + 1
                    ' The table starts at row 23; EndVertLineY1 = 23*20+38-8 = 490 with the
                    ' alternate PYY, and both the top rule and the later vertical column lines
                    ' start there.
                    EndVertLineY1 = (Ctr * 20) + PYY - 8

                    e.Graphics.DrawLine(System.Drawing.Pens.Gray, PXX, (Ctr * 20) + PYY - 8, 735, (Ctr * 20) + PYY - 8)

                    ' Column rects are S.No at PXX+5 (width 60), Particulars at PXX+70 (width 450)
                    ' and Amount at PXX+525 (width 125); item rows, totals, the breakdown and the
                    ' vertical lines all reuse these x values.
                    Remarks = "S.No"
                    rectf = New RectangleF(PXX + 5, (Ctr * 20) + PYY, 60, 20)
                    e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, CenterFormat)

                    Remarks = "Particulars"
                    rectf = New RectangleF(PXX + 5 + 65, (Ctr * 20) + PYY, 450, 20)
                    e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, CenterFormat)

                    Remarks = "Amount"
                    rectf = New RectangleF(PXX + 5 + 65 + 455, (Ctr * 20) + PYY, 125, 20)
                    e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, CenterFormat)

                    Ctr = Ctr + 1
                    e.Graphics.DrawLine(System.Drawing.Pens.Gray, PXX, (Ctr * 20) + PYY + 5, 735, (Ctr * 20) + PYY + 5)

                    ' FlagDetail is captured only from the first row: flag Q yields a cheque line
                    ' and flag O an online line, both built from ChqDate and chqNo, and it prints
                    ' below the amount in words.
                    If UCase(Trim(ooDr.Item("flag") & "")) = "Q" Then
                        FlagDetail = "Cheque Date : " & Format(ooDr.Item("ChqDate"), "dd/MMM/yyyy") & ", No : " & Trim(ooDr.Item("chqNo") & "")
                    ElseIf UCase(Trim(ooDr.Item("flag") & "")) = "O" Then
                        FlagDetail = "Online Date : " & Format(ooDr.Item("ChqDate"), "dd/MMM/yyyy") & ", No : " & Trim(ooDr.Item("chqNo") & "")
                    Else
                        FlagDetail = ""
                    End If

                Else


                    ' Default detail column: labels at x 500, colon at 620 and value at 630; the
                    ' ChqDetails row appears only for flag Q, which pushes every later row down by
                    ' one.
                    Remarks = "Invoice No"
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 500, (Ctr * 20) + 50)
                    e.Graphics.DrawString(":", TxtFont12.Font, System.Drawing.Brushes.Black, 620, (Ctr * 20) + 50)

                    ' Val drops any non-numeric tail, so the printed invoice number is the numeric
                    ' part of RecIssNo.
                    Remarks = Val(ooDr.Item("RecIssNo") & "")
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 630, (Ctr * 20) + 50)

                    Ctr = Ctr + 1
                    Remarks = "Date"
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 500, (Ctr * 20) + 50)
                    e.Graphics.DrawString(":", TxtFont12.Font, System.Drawing.Brushes.Black, 620, (Ctr * 20) + 50)

                    Remarks = Format(ooDr.Item("RDate"), "dd/MMM/yyyy")
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 630, (Ctr * 20) + 50)

                    Ctr = Ctr + 1
                    Remarks = "Terms"
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 500, (Ctr * 20) + 50)
                    e.Graphics.DrawString(":", TxtFont12.Font, System.Drawing.Brushes.Black, 620, (Ctr * 20) + 50)

                    Remarks = Trim(ooDr.Item("FlagDetails") & "")
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 630, (Ctr * 20) + 50)

                    If UCase(Trim(ooDr.Item("flag") & "")) = "Q" Then
                        Ctr = Ctr + 1
                        Remarks = "ChqDetails"
                        e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 500, (Ctr * 20) + 50)
                        e.Graphics.DrawString(":", TxtFont12.Font, System.Drawing.Brushes.Black, 620, (Ctr * 20) + 50)

                        Remarks = Format(ooDr.Item("ChqDate"), "dd/MMM/yyyy") & " / " & Trim(ooDr.Item("chqNo") & "")
                        e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 630, (Ctr * 20) + 50)
                    End If

                    Ctr = Ctr + 1
                    Remarks = "POrderNo"
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 500, (Ctr * 20) + 50)
                    e.Graphics.DrawString(":", TxtFont12.Font, System.Drawing.Brushes.Black, 620, (Ctr * 20) + 50)

                    Remarks = Trim(ooDr.Item("PONo") & "")
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 630, (Ctr * 20) + 50)

                    Ctr = Ctr + 1
                    Remarks = "TransporterNo"
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 500, (Ctr * 20) + 50)
                    e.Graphics.DrawString(":", TxtFont12.Font, System.Drawing.Brushes.Black, 620, (Ctr * 20) + 50)

                    Remarks = Trim(ooDr.Item("TransporterNo") & "")
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 630, (Ctr * 20) + 50)

                    Ctr = Ctr + 1
                    Remarks = "TrackNo"
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 500, (Ctr * 20) + 50)
                    e.Graphics.DrawString(":", TxtFont12.Font, System.Drawing.Brushes.Black, 620, (Ctr * 20) + 50)

                    Remarks = Trim(ooDr.Item("TrackNo") & "")
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 630, (Ctr * 20) + 50)

                    Ctr = Ctr + 1
                    Remarks = "LRNo"
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 500, (Ctr * 20) + 50)
                    e.Graphics.DrawString(":", TxtFont12.Font, System.Drawing.Brushes.Black, 620, (Ctr * 20) + 50)

                    Remarks = Trim(ooDr.Item("LRNo") & "")
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 630, (Ctr * 20) + 50)

                    Ctr = Ctr + 1
                    Remarks = "DCNo"
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 500, (Ctr * 20) + 50)
                    e.Graphics.DrawString(":", TxtFont12.Font, System.Drawing.Brushes.Black, 620, (Ctr * 20) + 50)

                    Remarks = Trim(ooDr.Item("DCNo") & "")
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 630, (Ctr * 20) + 50)

                    ' Without a cheque row, DCNo sits at row 17, so this rule falls at row 18 (y
                    ' 420), the captions at row 19, the second rule at row 20 (y 460), and the
                    ' first item at row 21 (y 470).
                    Ctr = Ctr + 1
                    e.Graphics.DrawLine(System.Drawing.Pens.Gray, 0, (Ctr * 20) + 60, 825, (Ctr * 20) + 60)

                    Ctr = Ctr + 1
                    Remarks = "Sno"
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 5, (Ctr * 20) + 50)

                    Remarks = "Particulars"
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 60, (Ctr * 20) + 50)

                    Remarks = "Qty"
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 390, (Ctr * 20) + 50)

                    Remarks = "Unit"
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 440, (Ctr * 20) + 50)

                    Remarks = "Rate"
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 540, (Ctr * 20) + 50)

                    Remarks = "Tax"
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 610, (Ctr * 20) + 50)

                    Remarks = "Amount"
                    e.Graphics.DrawString(Remarks, TxtFont12.Font, System.Drawing.Brushes.Black, 710, (Ctr * 20) + 50)

                    Ctr = Ctr + 1
                    e.Graphics.DrawLine(System.Drawing.Pens.Gray, 0, (Ctr * 20) + 60, 825, (Ctr * 20) + 60)


                    '-----------------------------------------------------------
                End If
            End If

            ' Alternate item row: the serial number, the particulars in a 40-pixel rect (up to two
            ' lines) and the amount right-aligned as 0.00; the first item lands at row 25 (y 538).
            If Trim(UCase(compcode)) = "LANVALIO45" Then
                Ctr = Ctr + 1
                CURCNT = CURCNT + 1

                Remarks = CStr(CURCNT)
                rectf = New RectangleF(PXX + 5, (Ctr * 20) + PYY, 60, 20)
                e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, LeftFormat)

                Remarks = Trim(ooDr.Item("Particulars") & "")
                rectf = New RectangleF(PXX + 5 + 65, (Ctr * 20) + PYY, 450, 40)
                e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, LeftFormat)

                Remarks = Format(Val(ooDr.Item("Amount") & ""), "0.00")
                rectf = New RectangleF(PXX + 5 + 65 + 455, (Ctr * 20) + PYY, 125, 20)
                e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, RightFormat)

                ' Ctr moves two more rows, so each item takes three rows (60 pixels) and its rule
                ' sits 5 pixels below the third; the first item's rule is at 27*20+38+5 = 583.
                Ctr = Ctr + 2
                e.Graphics.DrawLine(System.Drawing.Pens.Gray, PXX, (Ctr * 20) + PYY + 5, 735, (Ctr * 20) + PYY + 5)

                ' TotAmount and TotPcs sum every row, with Val treating blank or null columns as
                ' 0; Dis is overwritten each time, so it ends as the last row's DiscPer.
                TotAmount = Val(TotAmount) + Val(ooDr.Item("Amount") & "")
                TotPcs = Val(TotPcs) + Val(ooDr.Item("pieces") & "")
                Dis = Val(ooDr.Item("DiscPer") & "")
            Else

                Ctr = Ctr + 1
                CURCNT = CURCNT + 1

                ' Default item row: the serial number and particulars are drawn at x 5 and 55, and
                ' the remaining columns are built as one padded string drawn at x 375; LSet and
                ' RSet cut longer values, so particulars beyond 40 characters are lost.
                Remarks = LSet(CStr(CURCNT), 5)
                e.Graphics.DrawString(Remarks, TxtFont10.Font, System.Drawing.Brushes.Black, 5, (Ctr * 20) + 50)

                Remarks = LSet(Trim(ooDr.Item("Particulars") & ""), 40)
                e.Graphics.DrawString(Remarks, TxtFont10N.Font, System.Drawing.Brushes.Black, 55, (Ctr * 20) + 50)

                'Pieces
                Remarks = " " & RSet(Val(ooDr.Item("Pieces") & ""), 6)

                'Unit
                Remarks = Remarks & " " & LSet(Trim(ooDr.Item("Unit") & ""), 6)

                'Rate
                Remarks = Remarks & " " & RSet(Format(Val(ooDr.Item("Rate") & ""), "0.00"), 10)

                'Tax
                Remarks = Remarks & " " & RSet(IIf(Val(ooDr.Item("TaxPer") & "") = 0, "", Val(ooDr.Item("TaxPer") & "")) & "%", 6)

                'Amount
                Remarks = Remarks & " " & RSet(Format(Val(ooDr.Item("Amount") & ""), "0.00"), 14)

                TotAmount = Val(TotAmount) + Val(ooDr.Item("Amount") & "")
                TotPcs = Val(TotPcs) + Val(ooDr.Item("pieces") & "")
                Dis = Val(ooDr.Item("DiscPer") & "")
                ' The string's widths are pieces 6, unit 6, rate 10, tax 6 and amount 14, each
                ' preceded by a space; pieces 3 becomes "     3", rate 12.5 becomes "12.50"
                ' right-aligned in 10, and a zero TaxPer prints a lone "%" while 18 prints "18%".
                e.Graphics.DrawString(Remarks, TxtFont10.Font, System.Drawing.Brushes.Black, 375, (Ctr * 20) + 50)
            End If

            R = R + 1

        End While

        ' Alternate totals: a TOTAL row with the summed item amounts, labelled at PXX+370 and
        ' right-aligned in the Amount column.
        If Trim(UCase(compcode)) = "LANVALIO45" Then
            Ctr = Ctr + 1

            Remarks = "TOTAL"
            rectf = New RectangleF(PXX + 5 + 65 + 300, (Ctr * 20) + PYY, 150, 40)
            e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, LeftFormat)

            Remarks = Format(Val(TotAmount), "0.00")
            rectf = New RectangleF(PXX + 5 + 65 + 455, (Ctr * 20) + PYY, 125, 20)
            e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, RightFormat)

            Ctr = Ctr + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, PXX, (Ctr * 20) + PYY + 5, 735, (Ctr * 20) + PYY + 5)


            'Tax
            '---
            ssql = "Select sum(case when flag not in('S','T','LS','RO') then (case when reciss='I' then amount else -Amount end) else 0 end) Total,"
            ' Each sum is signed by RecIss: Total counts every flag except S, T, LS and RO,
            ' positive for 'I' rows and negative otherwise, while Tax (T), Discount (LS) and
            ' RoundOff (RO) are positive for 'R' rows; a T row of 18 adds 18 when RecIss is R and
            ' subtracts 18 otherwise.
            ssql = ssql & "sum(case when flag='T' then (case when reciss='R' then amount else -Amount end) else 0 end) Tax,"
            ssql = ssql & "sum(case when flag='LS' then (case when reciss='R' then amount else -Amount end) else 0 end) Discount,"
            ssql = ssql & "sum(case when flag='RO' then (case when reciss='R' then amount else -Amount end) else 0 end) RoundOff "
            ssql = ssql & "from Collection I Where RecIssNo=" & Val(RecIssNo) & " and YearControl='" & Trim(YearControl) & "' and RefNo=" & Val(RefNo) & " and RDate='" & RDate.ToString("dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "

            ooDr = SKDATA(ssql, TranCon)
            If ooDr.Read Then

                ' Each adjustment row prints only when its sum is non-zero, in the order TAX,
                ' DISCOUNT, ROUND OFF, and each takes one row.
                If Val(ooDr.Item("Tax") & "") <> 0 Then
                    Ctr = Ctr + 1

                    Remarks = "TAX"
                    rectf = New RectangleF(PXX + 5 + 65 + 300, (Ctr * 20) + PYY, 150, 40)
                    e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, LeftFormat)

                    Remarks = Format(Val(ooDr.Item("Tax") & ""), "0.00")
                    rectf = New RectangleF(PXX + 5 + 65 + 455, (Ctr * 20) + PYY, 125, 20)
                    e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, RightFormat)

                End If

                If Val(ooDr.Item("Discount") & "") <> 0 Then
                    Ctr = Ctr + 1

                    Remarks = "DISCOUNT"
                    rectf = New RectangleF(PXX + 5 + 65 + 300, (Ctr * 20) + PYY, 150, 40)
                    e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, LeftFormat)

                    Remarks = Format(Val(ooDr.Item("Discount") & ""), "0.00")
                    rectf = New RectangleF(PXX + 5 + 65 + 455, (Ctr * 20) + PYY, 125, 20)
                    e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, RightFormat)

                End If

                If Val(ooDr.Item("RoundOff") & "") <> 0 Then
                    Ctr = Ctr + 1

                    Remarks = "ROUND OFF"
                    rectf = New RectangleF(PXX + 5 + 65 + 300, (Ctr * 20) + PYY, 150, 40)
                    e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, LeftFormat)

                    Remarks = Format(Val(ooDr.Item("RoundOff") & ""), "0.00")
                    rectf = New RectangleF(PXX + 5 + 65 + 455, (Ctr * 20) + PYY, 125, 20)
                    e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, RightFormat)

                End If

                ' The Collection Total replaces TotAmount, with its own TOTAL row, only when it is
                ' non-zero and at least one adjustment is non-zero; otherwise the item sum remains
                ' the figure put into words.
                If (Val(ooDr.Item("Total") & "") <> 0) And (Val(ooDr.Item("Tax") & "") <> 0 Or Val(ooDr.Item("Discount") & "") <> 0 Or Val(ooDr.Item("RoundOff") & "") <> 0) Then
                    Ctr = Ctr + 1

                    TotAmount = Val(ooDr.Item("Total") & "")
                    Remarks = "TOTAL"
                    rectf = New RectangleF(PXX + 5 + 65 + 300, (Ctr * 20) + PYY, 150, 40)
                    e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, LeftFormat)

                    Remarks = Format(Val(ooDr.Item("Total") & ""), "0.00")
                    rectf = New RectangleF(PXX + 5 + 65 + 455, (Ctr * 20) + PYY, 125, 20)
                    e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, RightFormat)
                    Ctr = Ctr + 1
                    e.Graphics.DrawLine(System.Drawing.Pens.Gray, PXX, (Ctr * 20) + PYY + 5, 735, (Ctr * 20) + PYY + 5)

                End If

            End If

            ' The user is asked on every page whether to add the collection breakdown; answering
            ' No goes straight to the vertical lines.
            If MsgBox("Collection Details Print", vbQuestion + vbYesNo, "S.Solsatro") = vbYes Then

                ' The breakdown goes into a table named SKColsPrint plus Node_Id in TRANDB, so
                ' each node has its own table; SELECT ... INTO needs the target not to exist, and
                ' SKCLEAR is given that name first.
                SKCLEAR("SKColsPrint" & Trim(Node_Id), TranCon)
                ' Sno ranks rows for the final sort: CH 0, R 1, Q 2, O 3, C 999, CR 1000, anything
                ' else 998. This first part takes flags outside the NOT IN list, one row per
                ' RecIss, Flag and RDate, labelled with the Flag table's detail; COLLATE gives the
                ' cross-database comparison a single collation.
                ssql = "select RDate,'' StrCompanyPrefix,(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details"
                ssql = ssql & " into " & TRANDB & ".Dbo.SKColsPrint" & Trim(Node_Id) & " from collection C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Trim(YearControl) & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' " & _
                " and flag not in('RO','S','T','LS','P','SA','SR','CH','R','O','Q','ADI') " & _
                " group By RecIss,Flag,RDate  "
                ssql = ssql & " Union All "
                ' Second part: CH rows, one per SavNo, labelled with the flag detail, "-" and the
                ' SavNo.
                ssql = ssql & " select RDate,'' StrCompanyPrefix,(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) + '-' + isnull(SavNo,'')  COLLATE Latin1_General_CI_AI Details "
                ssql = ssql & " from collection C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Trim(YearControl) & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' " & _
                " and flag in('CH') " & _
                " group By RecIss,Flag,isnull(SavNo,''),RDate "
                ssql = ssql & " Union All "

                ' Third part: ADI rows, one per BillNo; both RDate and the label come from the
                ' earliest non-deleted OutStanding row for that BillNo, showing its RecIssNo and
                ' its date in style 103 (dd/mm/yyyy). Without such a row the label is the fixed
                ' text alone and RDate is null, which SQL Server sorts first.
                ssql = ssql & " select (select Top 1 RDate from OutStanding where BillNo=isnull(C.BillNo,'') and isnull(de,'')<>'Y' Order by RDate) RDate,'' StrCompanyPrefix,(case when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,'ADVANCE ADJUSTED NO : ' +  isnull((select Top 1 cast(isnull(RecIssNo,0) as varchar(50)) + ' DT : ' + convert(varchar,RDate,103) from OutStanding where BillNo=isnull(C.BillNo,'') and isnull(de,'')<>'Y' Order by RDate),'') Details"
                ssql = ssql & " from collection C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Trim(YearControl) & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' " & _
                " and flag in('ADI') " & _
                " group By RecIss,Flag,isnull(BillNo,''),RDate "
                ssql = ssql & " Union All "

                ' Fourth part: Q rows, one per ChqNo and Remarks pair, labelled "CHEQUE
                ' remarks-chqno".
                ssql = ssql & " select RDate,'' StrCompanyPrefix,(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CHEQUE' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details "
                ssql = ssql & " from collection C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Trim(YearControl) & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' " & _
                " and flag in('Q') " & _
                " group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,''),RDate "
                ssql = ssql & " Union All "

                ' Fifth part: R and O rows; R rows are labelled "CARD remarks-chqno", and O rows
                ' lose the prefix, leaving " remarks-chqno", whose leading space is trimmed when
                ' printed.
                ssql = ssql & " select RDate,'' StrCompanyPrefix,(case when ISNULL(Flag,'')='CR' then 1000 when ISNULL(Flag,'')='C' then 999 when ISNULL(Flag,'')='CH' then 0 when ISNULL(Flag,'')='R' then 1 when ISNULL(Flag,'')='Q' then 2 when ISNULL(Flag,'')='O' then 3 else 998 end) Sno,sum(Amount) Amounts,RecIss,flag Flags,(case when isnull(Flag,'')='O' then '' else 'CARD' end) + ' ' + ISNULL(Remarks,'')+ '-' + isnull(ChqNo,'') Details "
                ssql = ssql & " from collection C where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Trim(YearControl) & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' " & _
                " and flag in('R','O') " & _
                " group By RecIss,Flag,isnull(ChqNo,''),ISNULL(Remarks,''),RDate "
                ' UNION ALL keeps rows that repeat across parts, and this single ORDER BY sorts
                ' the whole union by date, then Sno rank, then label.
                ssql = ssql & " Order by RDate,sno,Details "


                ' If the build fails, the graphics objects are released and the handler returns,
                ' so the page comes out without the column lines, the amount in words or the
                ' signature block.
                If SKCREATE(ssql, TranCon) = False Then
                    MsgBox("Create Error Kindly ReTry")
                    DisposeAll(LeftFormat, RightFormat, CenterFormat, aPen, aBrush, NFont6, BFont6, NFont8, BFont8, NFont9, BFont9, NFont10, BFont10, NFont11, BFont11, NFont12, BFont12, NFont14, BFont14, BFont16, LSCFont, LSCNFont)
                    Exit Sub
                End If

                ssql = "Select * from SKColsPrint" & Trim(Node_Id) & "  Order by RDate,sno,Details"

                Dim SPRIntAmount As String = ""
                ooDr = SKDATA(ssql, TranCon)
                R = 0
                While ooDr.Read

                    ' ssql is reused for the printed label. For RecIss R the amount is negated and
                    ' a CASH label becomes "TO PAY"; otherwise CASH becomes "CASH RECEIVED" and
                    ' the amount prints as is, so an R row summing 500 prints -500.00.
                    ssql = Trim(ooDr.Item("Details") & "")
                    If UCase(Trim(ooDr.Item("RecIss") & "")) = "R" Then
                        If UCase(Trim(ooDr.Item("Details") & "")) = "CASH" Then
                            ssql = "TO PAY"
                        Else

                        End If
                        SPRIntAmount = Format(((Val((Trim(ooDr.Item("Amounts") & "")))) * -1), "0.00")
                    Else
                        If UCase(Trim(ooDr.Item("Details") & "")) = "CASH" Then
                            ssql = "CASH RECEIVED"
                        End If
                        SPRIntAmount = Format(Val(Trim(ooDr.Item("Amounts") & "")), "0.00")
                    End If

                    Ctr = Ctr + 1
                    rectf = New RectangleF(PXX + 5 + 65, (Ctr * 20) + PYY, 450, 40)
                    e.Graphics.DrawString(ssql, NFont10, System.Drawing.Brushes.Black, rectf, LeftFormat)

                    Remarks = SPRIntAmount
                    rectf = New RectangleF(PXX + 5 + 65 + 455, (Ctr * 20) + PYY, 125, 20)
                    e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, RightFormat)

                    R = R + 1
                End While

                ' The closing rule is drawn only when at least one breakdown row was printed.
                If R > 0 Then
                    Ctr = Ctr + 1
                    e.Graphics.DrawLine(System.Drawing.Pens.Gray, PXX, (Ctr * 20) + PYY + 5, 735, (Ctr * 20) + PYY + 5)
                End If

            Else
            End If

            ' The four vertical lines run from the table's top rule down to just below the last
            ' row, at PXX, PXX+63, PXX+523 and PXX+655; with PXX 80 these are x 80, 143, 603 and
            ' 735, the last meeting the right end of the horizontal rules. With no item rows
            ' EndVertLineY1 stays 0 and the lines start at the top edge.
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, PXX, EndVertLineY1, PXX, (Ctr * 20) + PYY + 5)
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, PXX + 63, EndVertLineY1, PXX + 63, (Ctr * 20) + PYY + 5)
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, PXX + 65 + 458, EndVertLineY1, PXX + 65 + 458, (Ctr * 20) + PYY + 5)
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, PXX + 65 + 455 + 135, EndVertLineY1, PXX + 65 + 455 + 135, (Ctr * 20) + PYY + 5)

            Ctr = Ctr + 1
            ' The amount in words comes from SKPer.NoToWord applied to TotAmount after any
            ' Collection override; it is wrapped in parentheses and given a two-line, 675-pixel
            ' rect.
            Remarks = "(" & SKPer.NoToWord(Val(TotAmount)) & ")"
            rectf = New RectangleF(PXX + 5, (Ctr * 20) + PYY, 675, 40)
            e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, LeftFormat)

            ' The cheque or online line captured from the first item row is placed two rows lower,
            ' so it clears a two-line amount in words.
            If Trim(FlagDetail) <> "" Then
                Ctr = Ctr + 2
                Remarks = FlagDetail
                rectf = New RectangleF(PXX + 5, (Ctr * 20) + PYY, 675, 40)
                e.Graphics.DrawString(Remarks, NFont10, System.Drawing.Brushes.Black, rectf, LeftFormat)
            End If

        Else
            ' Default footer: a rule, then "Total Qty" right-aligned in 40 characters at x 55,
            ' with the piece total and TOTAL AMOUNT at x 375 so they line up with the item
            ' string's columns.
            Ctr = Ctr + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, 0, (Ctr * 20) + 60, 825, (Ctr * 20) + 60)

            'Footer
            Ctr = Ctr + 1
            Remarks = RSet("Total Qty", 40)
            e.Graphics.DrawString(Remarks, TxtFont10.Font, System.Drawing.Brushes.Black, 55, (Ctr * 20) + 50)

            ' RSet pads the piece total to 7 characters, so a total of 12 prints as "     12".
            Remarks = RSet(TotPcs, 7)
            Remarks = Remarks & "            TOTAL  AMOUNT"
            Remarks = Remarks & " " & RSet(Format(Val(TotAmount), "0.00"), 14)

            e.Graphics.DrawString(Remarks, TxtFont10.Font, System.Drawing.Brushes.Black, 375, (Ctr * 20) + 50)

            'Tax
            '---
            ssql = "Select sum(case when flag in('Q','C') then (case when reciss='I' then amount else -Amount end) else 0 end) Total,"
            ' These are the same signed sums as the alternate layout, except that Total here
            ' counts only flags Q and C.
            ssql = ssql & "sum(case when flag='T' then (case when reciss='R' then amount else -Amount end) else 0 end) Tax,"
            ssql = ssql & "sum(case when flag='LS' then (case when reciss='R' then amount else -Amount end) else 0 end) Discount,"
            ssql = ssql & "sum(case when flag='RO' then (case when reciss='R' then amount else -Amount end) else 0 end) RoundOff "
            ssql = ssql & "from Collection I Where RecIssNo=" & Val(RecIssNo) & " and YearControl='" & Trim(YearControl) & "' and RefNo=" & Val(RefNo) & " and RDate='" & RDate.ToString("dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "

            ooDr = SKDATA(ssql, TranCon)
            If ooDr.Read Then

                If Val(ooDr.Item("Tax") & "") <> 0 Then
                    Remarks = Val(ooDr.Item("Tax") & "")
                    Ctr = Ctr + 1
                    ' Space(19) indents each label past the pieces and unit columns, keeping the
                    ' amounts under the 14-wide Amount field of the item rows.
                    Remarks = Space(19) & "TAX           " & RSet(Format(Val(Remarks), "0.00"), 14)
                    e.Graphics.DrawString(Remarks, TxtFont10.Font, System.Drawing.Brushes.Black, 375, (Ctr * 20) + 50)
                End If

                If Val(ooDr.Item("Discount") & "") <> 0 Then
                    Remarks = Val(ooDr.Item("Discount") & "")
                    Ctr = Ctr + 1
                    ' The DISC label shows the last item's DiscPer: Dis 5 gives "5%" padded to 9
                    ' characters, and Dis 0 gives blanks of the same width.
                    Remarks = Space(19) & "DISC " & LSet(IIf(Val(Dis) = 0, Space(5), Val(Dis) & "%"), 9) & RSet(Format(Val(Remarks), "0.00"), 14)
                    e.Graphics.DrawString(Remarks, TxtFont10.Font, System.Drawing.Brushes.Black, 375, (Ctr * 20) + 50)
                End If

                If Val(ooDr.Item("RoundOff") & "") <> 0 Then
                    Remarks = Val(ooDr.Item("RoundOff") & "")
                    Ctr = Ctr + 1
                    Remarks = Space(19) & "ROUND OFF     " & RSet(Format(Val(Remarks), "0.00"), 14)
                    e.Graphics.DrawString(Remarks, TxtFont10.Font, System.Drawing.Brushes.Black, 375, (Ctr * 20) + 50)
                End If

                ' NETT prints whenever Total is non-zero, with no check on the adjustments, unlike
                ' the alternate layout.
                If Val(ooDr.Item("Total") & "") <> 0 Then
                    Remarks = Val(ooDr.Item("Total") & "")
                    Ctr = Ctr + 1
                    Remarks = Space(19) & "NETT          " & RSet(Format(Val(Remarks), "0.00"), 14)
                    e.Graphics.DrawString(Remarks, TxtFont10.Font, System.Drawing.Brushes.Black, 375, (Ctr * 20) + 50)
                End If

                Ctr = Ctr + 1
                e.Graphics.DrawLine(System.Drawing.Pens.Gray, 0, (Ctr * 20) + 60, 825, (Ctr * 20) + 60)

            End If
        End If


        ' Ctr moves down one row, then the For loop's bounds are fixed on entry, so Ctr rises to
        ' 42 if it is 41 or less and stays put otherwise; entering at 30 runs twelve times and
        ' ends at row 42, which is y 878 with PYY 38.
        If Trim(UCase(compcode)) = "LANVALIO45" Then
            Ctr = Ctr + 1

            For i As Integer = Ctr To 41
                Ctr = Ctr + 1
            Next

            ' "For" is right-aligned in a 390-pixel rect and the firm name in a 625-pixel rect on
            ' the same row, so they sit side by side; the title line goes four rows lower.
            Remarks = "For"
            rectf = New RectangleF(PXX + 5, (Ctr * 20) + PYY, 390, 40)
            e.Graphics.DrawString(Remarks, NFont12, System.Drawing.Brushes.Black, rectf, RightFormat)

            Remarks = "LANVALIO SOFTWARE SERVICES"
            rectf = New RectangleF(PXX + 5, (Ctr * 20) + PYY, 625, 40)
            e.Graphics.DrawString(Remarks, BFont12, System.Drawing.Brushes.Black, rectf, RightFormat)

            Ctr = Ctr + 4
            Remarks = "PROPRIETOR"
            rectf = New RectangleF(PXX + 5, (Ctr * 20) + PYY, 625, 40)
            e.Graphics.DrawString(Remarks, NFont12, System.Drawing.Brushes.Black, rectf, RightFormat)
        Else
            'Footer
            Ctr = Ctr + 1

            ' Default layout: the same padding pushes the firm line to at least row 46 (y 970 at x
            ' 600), and the signature caption goes four rows lower (y 1050).
            For i As Integer = Ctr To 45
                Ctr = Ctr + 1
            Next

            Remarks = "For LANVALIO SOFTWARE SERVICES"
            e.Graphics.DrawString(Remarks, TxtFont10.Font, System.Drawing.Brushes.Black, 600, (Ctr * 20) + 50)

            Ctr = Ctr + 4
            Remarks = "Authorised Signature"
            e.Graphics.DrawString(Remarks, TxtFont10.Font, System.Drawing.Brushes.Black, 600, (Ctr * 20) + 50)
        End If

        ' Every object created at the top, including the 9-point LSCFont replacement, is passed to
        ' DisposeAll in the same order as on the early-exit path.
        DisposeAll(LeftFormat, RightFormat, CenterFormat, aPen, aBrush, NFont6, BFont6, NFont8, BFont8, NFont9, BFont9, NFont10, BFont10, NFont11, BFont11, NFont12, BFont12, NFont14, BFont14, BFont16, LSCFont, LSCNFont)
        SKPrint.Dispose()

    End Sub

End Class
