Imports System.Data.SqlClient
Partial Public Class FrmSparesSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' P on the outstanding grid (Msf_KeyDown) prints the party's outstanding bills: the same print as
    ''' FrmRentalCharges' and FrmRepairCharges' OutPrint (each private to its own form), over this
    ''' screen's Msf of the same columns (0 date, 3 payment, 4 receipt, 7 bill number) and CmbParty.
    ''' </summary>
    Private Sub OutPrint()
        Dim CLN(5) As String, COM As String, Tot(1) As Double
        Dim Rule As String = StrDup(66, "-")
        ' File number 1 is shared with the other print routines, so it must be free here; Output
        ' mode overwrites any earlier OutStandPrint.txt.
        FileOpen(1, SKCurDir & "\OutStandPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        Try
        COM = conset.COM
        ' Half the name's length is subtracted from 24, so a 20-character company name gets 24 -
        ' 10 = 14 leading spaces; a name longer than 48 characters makes the count negative and
        ' Space throws.
        PrintLine(1, Space(Format((24 - Len(Trim(COM)) / 2), "0")) & Chr(27) + Chr(33) & " " & Trim(COM) & Chr(27) + Chr(33) & Chr(2))
        COM = IIf(Trim(conset.add1) <> "", conset.add1 & ", ", "") & IIf(Trim(conset.add2) <> "", conset.add2 & ",", "")
        PrintLine(1, Chr(27) & Chr(14) & LSet(COM, 40) & Space(1) & LSet("Tin No: 12345678901", 25))
        COM = IIf(Trim(conset.area) <> "", conset.area & ", ", "") & conset.city
        PrintLine(1, LSet(COM, 40) & Space(1) & LSet("Date  : " & Now.ToString("dd/MMM/yyyy"), 25))
        ' The parts are not zero-padded, so 9 hours, 5 minutes and 3 seconds print as 9:5:3.
        PrintLine(1, LSet("PHONE: " & conset.phone, 40) & Space(1) & LSet("Time  : " & Trim(Now.Hour & ":" & Now.Minute & ":" & Now.Second), 25))
        ' The customer code is the number after the backtick in CmbParty; with no backtick the
        ' query usually asks for code 0, finds no row and the address block is skipped.
        Dim RST As SqlDataReader = conset.SKDATA("Select * from customer where CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), conset.MainCon)
        If RST.Read Then
            PrintLine(1, Rule)
            ' COM is reused as the loop variable, and city and pincode are joined with no
            ' separator.
            For Each COM In {RST("cuscode") & "", RST("cusname") & "", RST("doorno") & " " & RST("add1") & "", RST("add2") & "", RST("add3") & "", RST("area") & "", RST("city") & "" & RST("pincode") & "", RST("phone") & IIf(Trim(RST("phone") & "") <> "" And Trim(RST("cell") & "") <> "", ", ", "") & RST("cell") & ""}
                ' Blank entries print nothing, and each line is cut to 65 characters.
                If Trim(COM) <> "" Then PrintLine(1, LSet(Trim(COM), 65))
            Next
        End If
        RST.Close()
        PrintLine(1, Rule)
        PrintLine(1, Space(Format(((66 - Len("OutStanding Print")) / 2), "0")) & "OutStanding Print")
        PrintLine(1, Rule)
        ' The widths 14 + 11 + 24 + 1 + 16 add up to 66, matching Rule.
        PrintLine(1, LSet("Date", 14) & LSet("BillNo", 11) & LSet("Details", 24) & RSet("", 1) & RSet("Amount", 16))
        PrintLine(1, Rule)
        ' Column 3 (payments) first, then column 4 (receipts), where SA and PU read RECEIPT and PAYMENT.
        For C As Integer = 3 To 4
            With Msf
                ' Row 0 is skipped.
                For I As Integer = 1 To .Rows.Count - 1
                    ' Blank or zero cells in the column are not listed.
                    If Val(Trim(.Item(I, C))) <> 0 Then
                        Dim Bill As String = Trim(.Item(I, 7))
                        ' With a hyphen, text before the first hyphen is kept from its eighth
                        ' character, so "ABCDEFG123-45" prints as "123".
                        CLN(1) = LSet(If(InStr(Bill, "-") > 0, Trim(Mid(Mid(Bill, 1, InStr(Bill, "-") - 1), 8)), Bill), 11)
                        Select Case Trim(UCase(Mid(Bill, 1, 2)))
                            Case "SA" : CLN(2) = IIf(C = 3, "SALES", "RECEIPT")
                            Case "SR" : CLN(2) = "SALES RETURN"
                            Case "PU" : CLN(2) = IIf(C = 3, "PURCHASE", "PAYMENT")
                            Case "PR" : CLN(2) = "PURCHASE RETURN"
                            Case Else : CLN(2) = Trim(UCase(Mid(Bill, 1, 2)))
                        End Select
                        ' Column 3 adds to Tot(0) and column 4 to Tot(1).
                        Tot(C - 3) += Val(Trim(.Item(I, C)))
                        PrintLine(1, LSet(Trim(.Item(I, 0)), 14) & CLN(1) & LSet(CLN(2), 24) & RSet("", 1) & RSet(Trim(.Item(I, C)), 16))
                    End If
                Next
            End With
            ' A column with no nonzero amounts prints no total, and only the payment total is
            ' followed by a blank line.
            If Tot(C - 3) <> 0 Then
                PrintLine(1, Rule)
                PrintLine(1, LSet(IIf(C = 3, "Total Payment", "Total Receipts"), 14) & LSet("", 11) & RSet("", 24) & RSet("", 1) & RSet(Format(Tot(C - 3), "0.00"), 16))
                PrintLine(1, Rule)
                If C = 3 Then PrintLine(1, "")
            End If
        Next
        ' The balance printed is receipts minus payments.
        If Tot(0) - Tot(1) <> 0 Then
            ' Payments of 500 and receipts of 300 print -200.00.
            PrintLine(1, LSet("Balance", 14) & LSet("", 11) & RSet("", 24) & RSet("", 1) & RSet(Format(Tot(1) - Tot(0), "0.00"), 16))
            PrintLine(1, Rule)
        End If
        PrintLine(1, " ") : PrintLine(1, " ") : PrintLine(1, " ") : PrintLine(1, ".")
        PrintLine(1, Chr(27) & "i")
        Finally
            ' The file is closed even when printing throws, so handle 1 is released.
            FileClose(1)
        End Try
        ' The batch file is written only when absent, so an existing one is reused as it stands.
        If Dir$(SKCurDir & "\OutStandPrint.Bat") = "" Then
            FileOpen(1, SKCurDir & "\OutStandPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type " & Chr(34) & SKCurDir & "\OutStandPrint.txt" & Chr(34) & ">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell starts the batch and returns at once, without waiting for the print to finish.
        Shell(SKCurDir & "\OutStandPrint.Bat", AppWinStyle.MinimizedFocus)
    End Sub
End Class
