' Handles the Enter key on the second remarks box. It rebuilds the LstAdd collection list, maps
' the tax percentage to a GST category, and reads that category's sales and tax account codes into
' form-level fields. It then adds at most one row for the chosen collection mode and calls calc
' and then SAVE. The other handlers colour the first remarks box on focus and pass Enter on to the
' second box. CompanyHead writes the invoice header as printer escape sequences to file number 1,
' which must already be open, and resets IntLineSet for the body that follows.
Imports System.Data.SqlClient

Partial Public Class FrmSparesSales
    Inherits System.Windows.Forms.Form


    Private Sub TxtRemarks2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks2.KeyDown

       If e.KeyCode = Keys.Enter Then
            With LstAdd
                .Clear()
                ' Clear on a ListView drops columns as well as items, so the columns are re-added
                ' every time. Zero-width columns (PartyCode, Flag, R/I) stay hidden but can still
                ' be read as subitems.
                .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                .Columns.Add("PartyCode", 0, HorizontalAlignment.Right)
                .Columns.Add("Amount", 105, HorizontalAlignment.Right)
                .Columns.Add("Flag", 0, HorizontalAlignment.Right)
                .Columns.Add("R/I", 0, HorizontalAlignment.Right)
                .Columns.Add("Name", 100, HorizontalAlignment.Left)
                .Columns.Add("Remarks", 300, HorizontalAlignment.Left)
                .Columns.Add("ChqNo", 100, HorizontalAlignment.Left)
                .Columns.Add("ChqDate", 100, HorizontalAlignment.Left)

                ' Val returns 0 for blank or non-numeric text, so the handler stops here with an
                ' empty list and nothing is saved.
                If Val(TxtAmount.Text) = 0 Then Exit Sub

                Dim CashCode As Double = 0
                ' These shared codes are reset first, so a failed lookup below cannot leave the
                ' previous category's accounts in place.
                CategoryCode = ""
                SALESACCODE = 0
                CGSTCODE = 0
                SGSTCODE = 0
                IGSTCODE = 0
                ' Only the exact rates 0, 5, 12, 18 and 28 map to a category. Val("18%") gives 18
                ' and becomes GST18, while 12.5 falls to the message and stops.
                If Val(TxtTaxPer.Text) = 0 Then
                    CategoryCode = "GSTEX"
                ElseIf Val(TxtTaxPer.Text) = 5 Then
                    CategoryCode = "GST5P"
                ElseIf Val(TxtTaxPer.Text) = 12 Then
                    CategoryCode = "GST12"
                ElseIf Val(TxtTaxPer.Text) = 18 Then
                    CategoryCode = "GST18"
                ElseIf Val(TxtTaxPer.Text) = 28 Then
                    CategoryCode = "GST28"
                Else
                    MsgBox("Tax Not Map in Category")
                    Exit Sub
                End If

                Dim Reader As SqlDataReader
                ' Only rows whose active flag is null or anything but 'N' count. With no row, all
                ' codes stay 0 and the CGST check below stops the entry.
                Reader = SKDATA("select * from Category where CategoryCode='" & Trim(CategoryCode) & "' and isnull(active,'')<>'N'", MainCon)
                If Reader.Read = True Then
                    ' Appending "" turns a DBNull column into an empty string, so Val yields 0
                    ' instead of failing.
                    SALESACCODE = Val(Reader("SalesCode") & "")
                    CGSTCODE = Val(Reader("SalTaxCGSTCode") & "")
                    SGSTCODE = Val(Reader("SalTaxSGSTCode") & "")
                    IGSTCODE = Val(Reader("SalTaxIGSTCode") & "")
                End If
                Reader.Close()
                ' The CGST, SGST and IGST codes must each be non-zero before any row is added.
                ' SALESACCODE is not checked here.
                If Val(CGSTCODE) = 0 Then
                    MsgBox("CGSTCODE NOT MAP IN CATEGORY")
                    Exit Sub
                End If
                If Val(SGSTCODE) = 0 Then
                    MsgBox("SGSTCODE NOT MAP IN CATEGORY")
                    Exit Sub
                End If
                If Val(IGSTCODE) = 0 Then
                    MsgBox("IGSTCODE NOT MAP IN CATEGORY")
                    Exit Sub
                End If

                Dim Sqlstring As String
                ' The mode is compared on its exact trimmed text. Any other value adds no row, but
                ' calc and SAVE below still run.
                If Trim(CboColl.Text) = "CASH" Or Trim(CboColl.Text) = "PETTYCASH" Then
                    Sqlstring = "select * from paramcontrol where paramcode='CASHCODE'"
                    Reader = SKDATA(Sqlstring, MainCon)
                    If Reader.Read = True Then
                        ' The DBNull test leaves CashCode at 0 for an empty ParamLong, and that
                        ' trips the message below.
                        If Not Reader("paramlong") Is DBNull.Value Then
                            CashCode = Reader("ParamLong")
                        End If
                    End If
                    Reader.Close()
                    If Val(CashCode) = 0 Then
                        MsgBox("Please Fill ParamControl Set Cash Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If

                    ' The first column is the row number. Because the list was just cleared, this
                    ' is always 1.
                    .Items.Add(.Items.Count + 1)

                    ' SubItems.Add returns the new subitem, and its Text is then overwritten, so
                    ' the numeric argument is only a placeholder. The eight subitems fill
                    ' PartyCode through ChqDate in column order.
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(CashCode)

                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    ' Flag "C" marks a cash row, and the Name column carries the mode text, CASH
                    ' or PETTYCASH.
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "C"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = ""

                ElseIf Trim(CboColl.Text) = "CREDIT BALANCE" Then
                    .Items.Add(.Items.Count + 1)
                    ' The party code is the text after the backtick in CmbParty. For "ABC`1045",
                    ' InStr gives 4, Mid starts at 5 and Val gives 1045. With no backtick, Mid
                    ' starts at 1 and Val reads only leading digits, so "ABC" gives 0.
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    ' A credit balance needs no paramcontrol lookup; it posts against the party's
                    ' own code with flag "CR".
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "CR"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = ""

                ElseIf Trim(CboColl.Text) = "CREDITCARD" Then

                    Dim CREDITCARDCode As Double = 0

                    Sqlstring = "select * from paramcontrol where paramcode='CREDITCARDCODE'"
                    Reader = SKDATA(Sqlstring, MainCon)
                    If Reader.Read = True Then
                        If Not Reader("paramlong") Is DBNull.Value Then
                            CREDITCARDCode = Reader("ParamLong")
                        End If
                    End If
                    Reader.Close()
                    If Val(CREDITCARDCode) = 0 Then
                        MsgBox("Please Fill ParamControl Set CREDIT CARD Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(CREDITCARDCode)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    ' Credit card rows use flag "R" and also carry the cheque number and date
                    ' fields.
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(TxtChqNo.Text)
                    ' The date is written as two-digit day, abbreviated month and four-digit year,
                    ' separated by slashes.
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(Me.DtpChqdate.Value, "dd/MMM/yyyy")
                ElseIf Trim(CboColl.Text) = "CHEQUE" Or Trim(CboColl.Text) = "ONLINE" Then
                    Dim BankCode As Double = 0

                    Sqlstring = "select * from paramcontrol where paramcode='BANKCODE'"
                    Reader = SKDATA(Sqlstring, MainCon)
                    If Reader.Read = True Then
                        If Not Reader("paramlong") Is DBNull.Value Then
                            BankCode = Reader("ParamLong")
                        End If
                    End If
                    Reader.Close()
                    ' The BANKCODE parameter must be non-zero even when a bank picked below
                    ' replaces it.
                    If Val(BankCode) = 0 Then
                        MsgBox("Please Fill ParamControl Set BANK Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If
                    .Items.Add(.Items.Count + 1)
                    ' When CboBank holds a backtick, the code after it replaces the parameter bank
                    ' code. The same Mid/InStr parsing applies as for the party.
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        BankCode = Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(BankCode)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "Q"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(TxtChqNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(Me.DtpChqdate.Value, "dd/MMM/yyyy")
                End If
            End With
            ' calc runs before SAVE, so SAVE sees the totals from the row just built.
            Call calc()

            Call SAVE()
        End If


    End Sub

    Private Sub TxtRemarks1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks1.Enter
        ' The colour is set with 1 on Enter and back to 0 on Leave, so both handlers must stay
        ' paired.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRemarks1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter here only moves focus on; the Enter key in TxtRemarks2 is what adds the row
            ' and saves.
            TxtRemarks2.Focus()
        End If
    End Sub

    Private Sub TxtRemarks1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks1.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks2.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CompanyHead()
        PrintLine(1, Chr(27) & "C" & "#") 'PageLength
        PrintLine(1, Chr(27) & Chr(18)) 'Cancel Compression
        PrintLine(1, Chr(27) & "j" & "Z") 'MoveRight
        PrintLine(1, Chr(27) & "j" & Chr(180)) 'MoveUp
        PrintLine(1, Chr(27) & "j" & Chr(180)) 'MoveUp

        Dim Str(10) As String
        Dim StrHead As String
        StrHead = Me.StrHead
        ' Centres the heading in 40 characters. A 10-character heading gets (40-10)/2 = 15 leading
        ' spaces.
        StrHead = Space(Format(((40 - Len(StrHead)) / 2), "0")) & StrHead
        PrintLine(1, Chr(27) & "!" & " " & StrHead & Chr(27) & "!" & Chr(1))

        ' Each header line has two columns: company details on the left and customer details on
        ' the right. LSet pads or truncates to the exact width, so the columns stay aligned.
        Str(0) = LSet(Trim(COM), 20)
        Str(1) = LSet(Me.CusName, 40)
        PrintLine(1, Chr(27) & Chr(14) & Chr(27) & "G" & Str(0) & Chr(15) & Space(4) & Str(1) & Chr(27) & "H" & Chr(27) & "!" & " " & Chr(27) & "!" & Chr(1))
        Dim strcusadd As String

        ' A blank address line is left out together with its separator.
        strcusadd = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        Str(0) = LSet(strcusadd, 44)
        ' The door number and its trailing space appear only when the door number is non-blank.
        Str(1) = LSet(IIf(Trim(CDoorno) = "", "", Trim(CDoorno) & " ") & Trim(CAdd1), 51)
        PrintLine(1, Str(0) & Space(1) & Str(1))
        strcusadd = Trim(area)
        Str(0) = LSet(strcusadd, 44)
        strcusadd = Trim(CAdd2)
        Str(1) = LSet(strcusadd, 51)
        PrintLine(1, Str(0) & Space(1) & Str(1))
        strcusadd = Trim(city)
        Str(0) = LSet(strcusadd, 44)
        strcusadd = Trim(CArea)
        Str(1) = LSet(strcusadd, 51)
        PrintLine(1, Str(0) & Space(1) & Str(1))

        strcusadd = "Phone : " & Trim(phone)
        Str(0) = LSet(strcusadd, 44)
        ' The pincode and its dash are added only when a pincode is present.
        strcusadd = Trim(CCity) & IIf(Trim(CPincode) = "", "", "-" & CPincode)
        Str(1) = LSet(strcusadd, 51)
        PrintLine(1, Str(0) & Space(1) & Str(1))

        Str(0) = LSet("GST No: 33AAAAA0000A1Z5", 44)
        Str(1) = LSet(IIf(Trim(CTinNo) = "", "", "Tin No. " & Trim(CTinNo)), 51)
        PrintLine(1, Str(0) & Space(1) & Str(1))

        Str(0) = LSet("UDAYAM Reg. TN-00-0000000", 44)
        PrintLine(1, Str(0))

        Str(0) = LSet("DL.No : TN00000000", 44)

        ' A comma goes between phone and cell only when both are non-blank.
        strcusadd = "Ph: " & CPhone & IIf(Trim(CPhone) <> "" And Trim(CCell) <> "", ", ", "") & CCell
        Str(1) = LSet(strcusadd, 51)
        PrintLine(1, Str(0) & Space(1) & Str(1))

        strcusadd = "------------------------------------------------------------------------------------------------"
        PrintLine(1, strcusadd)

        Str(0) = LSet("Inv.No: " & Trim(CBillNo), 20)
        ' RSet right-aligns the date in 28 characters, so it ends at a fixed column after the
        ' 20-character invoice number.
        Str(1) = RSet("Date  : " & CBillDate, 28)
        PrintLine(1, Chr(27) & Chr(14) & Chr(27) & "G" & Str(0) & Str(5) & Str(1) & Chr(27) & "H")

        strcusadd = "------------------------------------------------------------------------------------------------"
        PrintLine(1, strcusadd)
        ' Resetting the line counter makes body lines count from just below this header.
        IntLineSet = 0
    End Sub
End Class
