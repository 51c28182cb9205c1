' Writes a plain-text outstanding statement for the party chosen in CmbParty, then sends it to the
' printer. The statement has a company header from conset, the customer's address from the
' customer table, and then two passes over the Msf grid: one for payment amounts and one for
' receipt amounts, each with its own total, followed by a balance line. The text file and the
' batch file that prints it both sit in SKCurDir and both use file number 1, so the first file
' must be closed before the batch file is opened.
Imports System.Data.SqlClient
Partial Public Class FrmRepairCharges
    Inherits System.Windows.Forms.Form

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Call SAVE()
    End Sub

    Private Sub OutPrint()
        Dim I As Integer
        Dim CLN(5) As String
        Dim RST As SqlClient.SqlDataReader
        Dim PaymentS, ReceiptS As Double
        FileOpen(1, SKCurDir & "\OutStandPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        Dim COM As String
        COM = conset.COM
        ' Division binds tighter than subtraction, so a 10-character company name gets 24 - 10/2 =
        ' 19 leading spaces. The Chr(27) pairs are printer control codes written around the name.
        PrintLine(1, Space(Format((24 - Len(Trim(COM)) / 2), "0")) & Chr(27) + Chr(33) & " " & Trim(COM) & Chr(27) + Chr(33) & Chr(2))
        COM = IIf(Trim(conset.add1) <> "", conset.add1 & ", ", "") & IIf(Trim(conset.add2) <> "", conset.add2 & ",", "")
        ' The 40-character address column, one space and the 25-character date/time column add up
        ' to the 66-column width used by the dashed rule lines.
        CLN(0) = LSet(COM, 40)
        CLN(1) = LSet("Tin No: 12345678901", 25)
        PrintLine(1, Chr(27) & Chr(14) & CLN(0) & Space(1) & CLN(1))
        COM = IIf(Trim(conset.area) <> "", conset.area & ", ", "") & conset.city
        CLN(0) = LSet(COM, 40)
        CLN(1) = LSet("Date  : " & Now.ToString("dd/MMM/yyyy"), 25)
        PrintLine(1, CLN(0) & Space(1) & CLN(1))
        CLN(0) = LSet("PHONE: " & conset.phone, 40)
        CLN(1) = LSet("Time  : " & Trim(Now.Hour & ":" & Now.Minute & ":" & Now.Second), 25)
        PrintLine(1, CLN(0) & Space(1) & CLN(1))
        ' The customer code is the number after the backtick in the combo text, so "ABC
        ' Traders`42" looks up CusCode 42. Without a backtick InStr returns 0, so Val reads the
        ' whole text instead.
        RST = conset.SKDATA("Select * from customer where CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), conset.MainCon)
        ' When no customer row matches, the address block and its top rule are skipped, and the
        ' report goes straight on to the title.
        If RST.Read Then
            COM = "------------------------------------------------------------------"
            PrintLine(1, COM)
            ' Each customer field is printed only if it is non-blank once trimmed, so empty
            ' address parts leave no blank lines.
            COM = RST.Item("cuscode") & ""
            If Trim(COM) <> "" Then
                COM = LSet(Trim(COM), 65)
                PrintLine(1, COM)
            End If
            COM = RST.Item("cusname") & ""
            If Trim(COM) <> "" Then
                COM = LSet(Trim(COM), 65)
                PrintLine(1, COM)
            End If
            COM = RST.Item("doorno") & " " & RST.Item("add1") & ""
            If Trim(COM) <> "" Then
                COM = LSet(Trim(COM), 65)
                PrintLine(1, COM)
            End If
            COM = RST.Item("add2") & ""
            If Trim(COM) <> "" Then
                COM = LSet(Trim(COM), 65)
                PrintLine(1, COM)
            End If
            COM = RST.Item("add3") & ""
            If Trim(COM) <> "" Then
                COM = LSet(Trim(COM), 65)
                PrintLine(1, COM)
            End If
            COM = RST.Item("area") & ""
            If Trim(COM) <> "" Then
                COM = LSet(Trim(COM), 65)
                PrintLine(1, COM)
            End If
            ' City and pincode are joined with no separator, and so are phone and cell.
            COM = RST.Item("city") & "" & RST.Item("pincode") & ""
            If Trim(COM) <> "" Then
                COM = LSet(Trim(COM), 65)
                PrintLine(1, COM)
            End If
            COM = RST.Item("phone") & "" & RST.Item("cell") & ""
            If Trim(COM) <> "" Then
                COM = LSet(Trim(COM), 65)
                PrintLine(1, COM)
            End If
        End If
        RST.Close()
        COM = "------------------------------------------------------------------"
        PrintLine(1, COM)
        COM = "OutStanding Print"
        ' Centres the 17-character title in 66 columns by putting about half of the 49 spare
        ' columns in front of it.
        COM = Space(Format(((66 - Len(COM)) / 2), "0")) & COM
        PrintLine(1, COM)
        COM = "------------------------------------------------------------------"
        PrintLine(1, COM)
        ' The column widths 14 + 11 + 24 + 1 + 16 also total 66, and each detail and total row
        ' reuses the same widths.
        CLN(0) = LSet("Date", 14)
        CLN(1) = LSet("BillNo", 11)
        CLN(2) = LSet("Details", 24)
        CLN(3) = RSet("", 1)
        CLN(4) = RSet("Amount", 16)
        COM = CLN(0) & CLN(1) & CLN(2) & CLN(3) & CLN(4)
        PrintLine(1, COM)
        COM = "------------------------------------------------------------------"
        PrintLine(1, COM)
        PaymentS = 0
        ReceiptS = 0
        With Msf
            ' Row 0 of Msf is skipped. In each row, column 0 is the date, column 3 is the payment
            ' amount, column 4 is the receipt amount and column 7 is the bill reference.
            For I = 1 To .Rows.Count - 1
                CLN(0) = LSet(Trim(.Item(I, 0)), 14)
                If InStr(Trim(.Item(I, 7)), "-") > 0 Then
                    ' The bill number is the part of column 7 before the first dash, starting at
                    ' its 8th character, so "SALES00123-5" prints as "123".
                    CLN(1) = LSet(Trim(Mid(Mid(Trim(.Item(I, 7)), 1, InStr(Trim(.Item(I, 7)), "-") - 1), 8)), 11)
                Else
                    CLN(1) = LSet(Trim(.Item(I, 7)), 11)
                End If
                ' Only rows with a non-zero column 3 are printed in this pass. The first two
                ' letters of the reference choose the label, and any unknown prefix is printed as
                ' it is.
                If Val(Trim(.Item(I, 3))) <> 0 Then
                    If Trim(UCase(Mid(Trim(.Item(I, 7)), 1, 2))) = "SA" Then
                        CLN(2) = LSet("SALES", 24)
                    ElseIf Trim(UCase(Mid(Trim(.Item(I, 7)), 1, 2))) = "SR" Then
                        CLN(2) = LSet("SALES RETURN", 24)
                    ElseIf Trim(UCase(Mid(Trim(.Item(I, 7)), 1, 2))) = "PU" Then
                        CLN(2) = LSet("PURCHASE", 24)
                    ElseIf Trim(UCase(Mid(Trim(.Item(I, 7)), 1, 2))) = "PR" Then
                        CLN(2) = LSet("PURCHASE RETURN", 24)
                    Else
                        CLN(2) = LSet(Trim(UCase(Mid(Trim(.Item(I, 7)), 1, 2))), 24)
                    End If
                    PaymentS = PaymentS + Val(Trim(.Item(I, 3)))
                    CLN(3) = RSet("", 1)
                    ' The amount is printed as the raw cell text, while the running total is added
                    ' up with Val.
                    CLN(4) = RSet(Trim(.Item(I, 3)), 16)
                    COM = CLN(0) & CLN(1) & CLN(2) & CLN(3) & CLN(4)
                    PrintLine(1, COM)
                End If
            Next I
            ' The total block, with its rules and trailing blank line, is written only when the
            ' payments add up to a non-zero value.
            If Val(PaymentS) <> 0 Then
                COM = "------------------------------------------------------------------"
                PrintLine(1, COM)
                CLN(0) = LSet("Total Payment", 14)
                CLN(1) = LSet("", 11)
                CLN(2) = RSet("", 24)
                CLN(3) = RSet("", 1)
                CLN(4) = RSet(Format(Val(PaymentS), "0.00"), 16)
                COM = CLN(0) & CLN(1) & CLN(2) & CLN(3) & CLN(4)
                PrintLine(1, COM)
                COM = "------------------------------------------------------------------"
                PrintLine(1, COM)
                PrintLine(1, "")
            End If
            ' This second pass reads the same rows again but uses column 4. The SA and PU prefixes
            ' are labelled RECEIPT and PAYMENT here.
            For I = 1 To .Rows.Count - 1
                CLN(0) = LSet(Trim(.Item(I, 0)), 14)
                If InStr(Trim(.Item(I, 7)), "-") > 0 Then
                    CLN(1) = LSet(Trim(Mid(Mid(Trim(.Item(I, 7)), 1, InStr(Trim(.Item(I, 7)), "-") - 1), 8)), 11)
                Else
                    CLN(1) = LSet(Trim(.Item(I, 7)), 11)
                End If
                If Val(Trim(.Item(I, 4))) <> 0 Then
                    If Trim(UCase(Mid(Trim(.Item(I, 7)), 1, 2))) = "SA" Then
                        CLN(2) = LSet("RECEIPT", 24)
                    ElseIf Trim(UCase(Mid(Trim(.Item(I, 7)), 1, 2))) = "SR" Then
                        CLN(2) = LSet("SALES RETURN", 24)
                    ElseIf Trim(UCase(Mid(Trim(.Item(I, 7)), 1, 2))) = "PU" Then
                        CLN(2) = LSet("PAYMENT", 24)
                    ElseIf Trim(UCase(Mid(Trim(.Item(I, 7)), 1, 2))) = "PR" Then
                        CLN(2) = LSet("PURCHASE RETURN", 24)
                    Else
                        CLN(2) = LSet(Trim(UCase(Mid(Trim(.Item(I, 7)), 1, 2))), 24)
                    End If
                    ReceiptS = ReceiptS + Val(Trim(.Item(I, 4)))
                    CLN(3) = RSet("", 1)
                    CLN(4) = RSet(Trim(.Item(I, 4)), 16)
                    COM = CLN(0) & CLN(1) & CLN(2) & CLN(3) & CLN(4)
                    PrintLine(1, COM)
                End If
            Next I
            If Val(ReceiptS) <> 0 Then
                COM = "------------------------------------------------------------------"
                PrintLine(1, COM)
                CLN(0) = LSet("Total Receipts", 14)
                CLN(1) = LSet("", 11)
                CLN(2) = RSet("", 24)
                CLN(3) = RSet("", 1)
                CLN(4) = RSet(Format(Val(ReceiptS), "0.00"), 16)
                COM = CLN(0) & CLN(1) & CLN(2) & CLN(3) & CLN(4)
                PrintLine(1, COM)
                COM = "------------------------------------------------------------------"
                PrintLine(1, COM)
            End If
        End With
        ' Balance is receipts minus payments, so receipts of 500 against payments of 800 print
        ' -300.00. When the two are equal, no balance line is written.
        If Val(PaymentS) - Val(ReceiptS) <> 0 Then
            CLN(0) = LSet("Balance", 14)
            CLN(1) = LSet("", 11)
            CLN(2) = RSet("", 24)
            CLN(3) = RSet("", 1)
            CLN(4) = RSet(Format((Val(ReceiptS) - Val(PaymentS)), "0.00"), 16)
            COM = CLN(0) & CLN(1) & CLN(2) & CLN(3) & CLN(4)
            PrintLine(1, COM)
            COM = "------------------------------------------------------------------"
            PrintLine(1, COM)
        End If
        ' The trailing blank lines, the dot and the final escape sequence are sent to the printer
        ' after the body.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, ".")
        PrintLine(1, Chr(27) & "i")
        ' The text file must be closed before file number 1 is reused for the batch file.
        FileClose(1)
        ' The batch file is created only when it does not already exist, so later runs reuse
        ' whatever file is already there. It copies the text file to the Prn device and then
        ' exits.
        If Dir$(SKCurDir & "\OutStandPrint.Bat") = "" Then
            FileOpen(1, SKCurDir & "\OutStandPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type " & Chr(34) & SKCurDir & "\OutStandPrint.txt" & Chr(34) & ">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell starts the batch file minimized and returns without waiting for printing to
        ' finish.
        Shell(SKCurDir & "\OutStandPrint.Bat", AppWinStyle.MinimizedFocus)
    End Sub
End Class
