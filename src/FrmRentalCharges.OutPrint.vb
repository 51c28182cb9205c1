' Builds a plain-text outstanding statement for the customer picked in CmbParty and sends it to
' the printer. OutPrint writes the company header, the customer's address from the customer table,
' then two passes over the Msf grid (debit amounts, then credit amounts) with totals and a
' balance. The text goes to OutStandPrint.txt under conset.SKCurDir. A batch file in the same
' folder then copies that text to the Prn device. The file and the batch both use file number 1,
' so the text file must be closed before the batch is written.
Imports System.Data.SqlClient
Partial Public Class FrmRentalCharges
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Save button only delegates to SAVE; OutPrint is not called from here.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Call SAVE()
    End Sub

    ''' <summary>
    ''' Slis holds the fixed-width columns of the current line. Most rows are padded to 66
    ''' characters, matching the dashed rules.
    ''' </summary>
    Private Sub OutPrint()

        Dim Slis(5) As String
        ' File number 1 stays open until the Finally below closes it, even if a later step throws.
        FileOpen(1, conset.SKCurDir & "\OutStandPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        Try

        Dim S1 As String = conset.COM
        ' The indent works out as 24 minus half the name length, e.g. a 20-character name gets 14
        ' spaces. The name is wrapped in printer escape sequences.
        PrintLine(1, Space(Format((24 - (Len(Trim(S1))) / 2), "0")) & Chr(27) & "!" & " " & Trim(S1) & Chr(27) & "!" & Chr(2))
        ' Each address part is added with a trailing comma only when it is not blank, so an empty
        ' add1 leaves no stray separator.
        S1 = (IIf(Trim(conset.add1) = "", "", conset.add1 & ", ") & IIf(Trim(conset.add2) = "", "", conset.add2 & ","))
        ' LSet pads or cuts to exactly 40 characters, so the right-hand column always starts at
        ' the same position.
        Slis(0) = LSet(S1, 40)
        Slis(1) = LSet("Tin No: 12345678900", 25)
        PrintLine(1, Chr(27) & Chr(14) & Slis(0) & Space(1) & Slis(1))
        S1 = (IIf(Trim(conset.area) = "", "", conset.area & ", ") & conset.city)
        Slis(0) = LSet(S1, 40)
        Slis(1) = LSet("Date  : " & Now.ToString("dd/MMM/yyyy"), 25)
        PrintLine(1, Slis(0) & Space(1) & Slis(1))
        Slis(0) = LSet("PHONE: " & conset.phone, 40)
        Slis(1) = LSet("Time  : " & Trim(Now.Hour & ":" & Now.Minute & ":" & Now.Second), 25)
        PrintLine(1, Slis(0) & Space(1) & Slis(1))
        Dim RsList As SqlDataReader
        ' The customer code is whatever follows the first backtick in the combo text, e.g.
        ' "Name`105" gives 105. Val turns text with no number into 0.
        RsList = conset.SKDATA("Select * from customer where CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), conset.MainCon)
        Try
        If RsList.Read Then
            S1 = "------------------------------------------------------------------"
            PrintLine(1, S1)
            ' Appending "" turns a DBNull field into an empty string, so blank fields are skipped
            ' rather than failing.
            S1 = RsList("cuscode") & ""
            If Trim(S1) <> "" Then
                S1 = LSet(Trim(S1), 65)
                PrintLine(1, S1)
            End If
            S1 = RsList("cusname") & ""
            If Trim(S1) <> "" Then
                S1 = LSet(Trim(S1), 65)
                PrintLine(1, S1)
            End If
            S1 = RsList("doorno") & " " & RsList("add1") & ""
            If Trim(S1) <> "" Then
                S1 = LSet(Trim(S1), 65)
                PrintLine(1, S1)
            End If
            S1 = RsList("add2") & ""
            If Trim(S1) <> "" Then
                S1 = LSet(Trim(S1), 65)
                PrintLine(1, S1)
            End If
            S1 = RsList("add3") & ""
            If Trim(S1) <> "" Then
                S1 = LSet(Trim(S1), 65)
                PrintLine(1, S1)
            End If
            S1 = RsList("area") & ""
            If Trim(S1) <> "" Then
                S1 = LSet(Trim(S1), 65)
                PrintLine(1, S1)
            End If
            ' City and pincode are joined with no separator between them; phone and cell below are
            ' joined the same way.
            S1 = RsList("city") & "" & RsList("pincode") & ""
            If Trim(S1) <> "" Then
                S1 = LSet(Trim(S1), 65)
                PrintLine(1, S1)
            End If
            S1 = RsList("phone") & "" & RsList("cell") & ""
            If Trim(S1) <> "" Then
                S1 = LSet(Trim(S1), 65)
                PrintLine(1, S1)
            End If

        End If
        Finally
            ' The reader is closed even when no customer row matched.
            RsList.Close()
        End Try
        S1 = "------------------------------------------------------------------"
        PrintLine(1, S1)
        S1 = "OutStanding Print"
        ' The title is centred in the 66-character width: (66 - 17) / 2 gives about 24 leading
        ' spaces.
        S1 = Space((Format(((66 - (Len(S1))) / 2), "0"))) & S1
        PrintLine(1, S1)
        S1 = "------------------------------------------------------------------"
        PrintLine(1, S1)
        ' The column widths 14 + 11 + 24 + 1 + 16 add up to 66.
        Slis(0) = LSet("Date", 14)
        Slis(1) = LSet("BillNo", 11)
        Slis(2) = LSet("Details", 24)
        Slis(3) = RSet("", 1)
        Slis(4) = RSet("Amount", 16)
        PrintLine(1, Slis(0) & Slis(1) & Slis(2) & Slis(3) & Slis(4))
        S1 = "------------------------------------------------------------------"
        PrintLine(1, S1)
        Dim TotDeb As Double = 0
        Dim TotCre As Double = 0
        With Msf
            ' Row 0 of Msf is skipped. Column 0 supplies the date, 3 the debit, 4 the credit and 7
            ' the reference.
            For i As Integer = 1 To .Rows.Count - 1
                Slis(0) = LSet(Trim(.Item(i, 0)), 14)
                If InStr(Trim(.Item(i, 7)), "-") > 0 Then
                    ' With a hyphen, only the part before it is kept, from its 8th character on.
                    ' For example "SALESNO0042-X" prints "0042".
                    Slis(1) = LSet(Trim(Mid(Mid(Trim(.Item(i, 7)), 1, InStr(Trim(.Item(i, 7)), "-") - 1), 8)), 11)
                Else
                    Slis(1) = LSet(Trim(.Item(i, 7)), 11)
                End If
                ' Rows whose debit text is blank, zero or non-numeric give Val 0 and are left out
                ' of the print and of TotDeb.
                If Val(Trim(.Item(i, 3))) <> 0 Then
                    ' The first two letters of the reference pick the label. Any other prefix is
                    ' printed as those two letters.
                    If Trim(UCase(Mid(Trim(.Item(i, 7)), 1, 2))) = "SA" Then
                        Slis(2) = LSet("SALES", 24)
                    ElseIf Trim(UCase(Mid(Trim(.Item(i, 7)), 1, 2))) = "SR" Then
                        Slis(2) = LSet("SALES RETURN", 24)
                    ElseIf Trim(UCase(Mid(Trim(.Item(i, 7)), 1, 2))) = "PU" Then
                        Slis(2) = LSet("PURCHASE", 24)
                    ElseIf Trim(UCase(Mid(Trim(.Item(i, 7)), 1, 2))) = "PR" Then
                        Slis(2) = LSet("PURCHASE RETURN", 24)
                    Else
                        Slis(2) = LSet(Trim(UCase(Mid(Trim(.Item(i, 7)), 1, 2))), 24)
                    End If

                    TotDeb += Val(Trim(.Item(i, 3)))
                    Slis(3) = RSet("", 1)
                    Slis(4) = RSet(Trim(.Item(i, 3)), 16)
                    PrintLine(1, Slis(0) & Slis(1) & Slis(2) & Slis(3) & Slis(4))
                End If
            Next

            If Val(TotDeb) <> 0 Then
                S1 = "------------------------------------------------------------------"

                PrintLine(1, S1)
                Slis(0) = LSet("Total Payment", 14)
                Slis(1) = LSet("", 11)
                Slis(2) = RSet("", 24)
                Slis(3) = RSet("", 1)
                Slis(4) = RSet(Format(Val(TotDeb), "0.00"), 16)
                PrintLine(1, Slis(0) & Slis(1) & Slis(2) & Slis(3) & Slis(4))
                S1 = "------------------------------------------------------------------"

                PrintLine(1, S1)
                PrintLine(1, "")
            End If
            ' The second pass repeats the row layout for the credit column. SA and PU references
            ' are labelled RECEIPT and PAYMENT here.
            For i As Integer = 1 To .Rows.Count - 1

                Slis(0) = LSet(Trim(.Item(i, 0)), 14)
                If InStr(Trim(.Item(i, 7)), "-") > 0 Then
                    Slis(1) = LSet(Trim(Mid(Mid(Trim(.Item(i, 7)), 1, InStr(Trim(.Item(i, 7)), "-") - 1), 8)), 11)
                Else
                    Slis(1) = LSet(Trim(.Item(i, 7)), 11)
                End If
                If Val(Trim(.Item(i, 4))) <> 0 Then
                    If Trim(UCase(Mid(Trim(.Item(i, 7)), 1, 2))) = "SA" Then
                        Slis(2) = LSet("RECEIPT", 24)
                    ElseIf Trim(UCase(Mid(Trim(.Item(i, 7)), 1, 2))) = "SR" Then
                        Slis(2) = LSet("SALES RETURN", 24)
                    ElseIf Trim(UCase(Mid(Trim(.Item(i, 7)), 1, 2))) = "PU" Then
                        Slis(2) = LSet("PAYMENT", 24)
                    ElseIf Trim(UCase(Mid(Trim(.Item(i, 7)), 1, 2))) = "PR" Then
                        Slis(2) = LSet("PURCHASE RETURN", 24)
                    Else
                        Slis(2) = LSet(Trim(UCase(Mid(Trim(.Item(i, 7)), 1, 2))), 24)
                    End If

                    TotCre += Val(Trim(.Item(i, 4)))
                    Slis(3) = RSet("", 1)
                    Slis(4) = RSet(Trim(.Item(i, 4)), 16)
                    PrintLine(1, Slis(0) & Slis(1) & Slis(2) & Slis(3) & Slis(4))
                End If
            Next
            If Val(TotCre) <> 0 Then
                S1 = "------------------------------------------------------------------"

                PrintLine(1, S1)
                Slis(0) = LSet("Total Receipts", 14)
                Slis(1) = LSet("", 11)
                Slis(2) = RSet("", 24)
                Slis(3) = RSet("", 1)
                Slis(4) = RSet(Format(Val(TotCre), "0.00"), 16)
                PrintLine(1, Slis(0) & Slis(1) & Slis(2) & Slis(3) & Slis(4))
                S1 = "------------------------------------------------------------------"

                PrintLine(1, S1)
            End If
        End With
        ' A balance line appears only when the totals differ. It is credits minus debits, so
        ' debits 500 and credits 300 print -200.00.
        If Val(TotDeb) - Val(TotCre) <> 0 Then
            Slis(0) = LSet("Balance", 14)
            Slis(1) = LSet("", 11)
            Slis(2) = RSet("", 24)
            Slis(3) = RSet("", 1)
            Slis(4) = RSet(Format(Val(TotCre) - Val(TotDeb), "0.00"), 16)
            PrintLine(1, Slis(0) & Slis(1) & Slis(2) & Slis(3) & Slis(4))
            S1 = "------------------------------------------------------------------"

            PrintLine(1, S1)
        End If

        ' The trailing lines and the final escape sequence are written after the report body,
        ' before the file is closed.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, ".")
        PrintLine(1, Chr(27) & "i")
        Finally
            ' Closing here frees file number 1 before the batch file is opened with the same
            ' number.
            FileClose(1)
        End Try
        ' The batch is written only when it does not already exist; an existing file is reused
        ' unchanged.
        If Dir(conset.SKCurDir & "\OutStandPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, conset.SKCurDir & "\OutStandPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' "type ... >Prn" copies the text file to the default printer device.
            PrintLine(1, "type """ & conset.SKCurDir & "\OutStandPrint.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell starts the batch and returns at once, without waiting for printing to finish.
        Shell(conset.SKCurDir & "\OutStandPrint.Bat", AppWinStyle.MinimizedFocus)
    End Sub

End Class
