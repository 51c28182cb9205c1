' When Enter is pressed in the party combo, the customer code is parsed from the combo text. Msf
' is then filled with that customer's unsettled bills from Outstanding, one row per bill, and the
' three total boxes are updated. LstName is filled with the customer's name and address lines from
' Customer, and focus moves to CboColl. F1 instead reloads the party list from Customer, filtered
' by CboCategory unless that is blank or ALL.
Partial Public Class FrmRepairCharges
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is the number after the first backtick, so "RAJ`125" gives 125. With no
            ' backtick, InStr returns 0 and Val reads the whole text, which usually gives 0 and is
            ' rejected.
            If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub

            TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""

            Dim RS As SqlClient.SqlDataReader
            Dim SqlCommand As String

            ' Only bills whose receipts minus issues are nonzero are kept, and deleted rows and
            ' blank bill numbers are skipped. Ordering by BillNo then RDate keeps each bill's rows
            ' together, and the grouping loop below depends on that.
            SqlCommand = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillNo,RDate"
            RS = SKDATA(SqlCommand, TranCon)

            With Msf
                .Clear()
                .Rows.Count = 1
                .Cols.Count = 8
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "RDate"
                .Item(.Row, 1) = "InvNo"
                .Item(.Row, 3) = "Payment"
                .Item(.Row, 4) = "Receipt"
                .Item(.Row, 5) = "Balance"
                .Item(.Row, 2) = "Days"
                .Item(.Row, 6) = "Credit"
                .Item(.Row, 7) = "BillNo"
                ' The BillNo column holds the bill key but is hidden by its zero width.
                .Cols(7).Width = 0
                Dim BillNo As String = ""
                Dim DateT As Date
                While (RS.Read)
                    ' A new grid row starts only when the trimmed, case-insensitive bill number
                    ' changes. Later rows of the same bill add into the current row.
                    If Trim(UCase(BillNo)) = Trim(UCase(RS("billno") & "")) Then
                    Else
                        ' DateT keeps the first, earliest date of the bill, and Days is measured
                        ' from it.
                        DateT = Format(RS("Rdate"), "dd/MMM/yyyy")
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        Dim BillDate As Date
                        BillDate = Format(RS("Rdate"), "dd/MMM/yyyy")
                        BillNo = RS("billno") & ""
                        .Item(.Row, 0) = Format(RS("RDate"), "dd/MMM/yyyy")
                        .Item(.Row, 7) = RS("BillNo") & ""
                        .Item(.Row, 1) = RS("RecIssNo") & ""
                    End If
                    ' Rows marked R add to Receipt and TxtTotCr. Every other row adds to Payment
                    ' and TxtTotDr.
                    If Trim(UCase(RS("RecIss") & "")) = "R" Then
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(RS("Amount") & ""), "0.00")
                        TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(RS("Amount") & ""), "0.00")
                    Else
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(RS("Amount") & ""), "0.00")
                        TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(RS("Amount") & ""), "0.00")
                    End If
                    ' Balance is Receipt minus Payment, so receipts of 500 and payments of 200
                    ' give 300.00.
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                    ' Days counts from the bill's first date to the transaction date picker, so 3
                    ' Jan to 10 Jan gives 7.
                    .Item(.Row, 2) = DateDiff(DateInterval.Day, DateT, DtpTranDate.Value)
                End While
                ' The overall balance follows the same rule as each row: total credit minus total
                ' debit.
                TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
            End With
            RS.Close()
            LstName.Items.Clear() : LstName.Clear()

            ' R counts the matching customer rows. Each row clears LstName and uses cusname as the
            ' column header, so only the last row read stays on screen.
            RS = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
            R = 0
            While RS.Read
                With LstName
                    .Clear()
                    .Columns.Add(IIf(RS("cusname") & "" = "", "", RS("cusname")), 500, HorizontalAlignment.Left)
                    Dim S As String
                    S = ""
                    ' Each address field is added only when non-blank after trimming, so empty
                    ' fields leave no gap lines.
                    S = IIf(RS("sof") & "" = "", "", RS("sof"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))


                    S = ""
                    S = IIf(RS("cof") & "" = "", "", RS("cof"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))


                    S = ""
                    S = IIf(RS("doorno") & "" = "", "", RS("doorno"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))


                    S = ""
                    S = IIf(RS("add1") & "" = "", "", RS("add1"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))

                    S = ""
                    S = IIf(RS("add2") & "" = "", "", RS("add2"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))

                    S = ""
                    S = IIf(RS("add3") & "" = "", "", RS("add3"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))

                    S = ""
                    S = IIf(RS("area") & "" = "", "", RS("area"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))

                    S = ""
                    ' City and pincode share one line, joined by three spaces. If both are empty,
                    ' the line is skipped.
                    S = IIf(RS("city") & "" = "", "", RS("city")) & "   " & IIf(RS("pincode") & "" = "", "", RS("pincode"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))

                    S = ""
                    S = IIf(RS("phone") & "" = "", "", RS("phone"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = ""
                    S = IIf(RS("cell") & "" = "", "", RS("cell"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    R = R + 1
                End With
            End While
            ' An unknown code only shows a message here. The bill grid has already been filled and
            ' cleared by this point.
            If R = 0 Then MsgBox("Party Name Invalid")
            RS.Close()
            ' The first collection item is selected by default before focus moves on.
            CboColl.Text = CboColl.Items.Item(0)
            CboColl.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
            Else
                ' Single quotes in the category are doubled so the value stays inside its SQL
                ' string literal.
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
            End If
        End If
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
