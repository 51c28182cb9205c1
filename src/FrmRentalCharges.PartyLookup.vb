' Loads a party's open bills and contact details into the rental-charges form when Enter is
' pressed in CmbParty, and refills the party list on F1. The party code is read from the combo
' text after a backtick and used in two queries. The first query runs on TranCon and fills the Msf
' grid with one row per open bill, plus form totals. The second runs on MainCon and lists the
' customer record in LstName. Rs is reused for both readers, so the first is closed before the
' second is opened.
Partial Public Class FrmRentalCharges
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is the number after the first backtick, so "Smith `42" gives 42. With no
            ' backtick, InStr returns 0 and Mid takes the whole text, so "Smith" gives Val 0 and
            ' is rejected.
            If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
            Else
                TxtTotCr.Text = ""
                TxtTotDr.Text = ""
                TxtTotBal.Text = ""
                Dim SOcode As String
                Dim Rs As SqlClient.SqlDataReader
                ' Only bills whose receipts minus issues are not zero are kept. The rows are
                ' ordered by BillNo and then RDate, so each bill's rows arrive together, which the
                ' grouping below relies on.
                SOcode = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillNo,RDate"
                Rs = SKDATA(SOcode, TranCon)
                Dim OldBillNo As String
                Dim rpdt As Date
                With Msf
                    .Clear()
                    ' Resets the grid to the header row only before any bill rows are added.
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
                    ' Column 7 keeps the bill number hidden at zero width, while column 1 shows
                    ' RecIssNo.
                    .Cols(7).Width = 0
                    OldBillNo = ""
                    While Rs.Read = True
                        ' A new grid row starts only when the trimmed, upper-cased bill number
                        ' changes. Later rows for the same bill add into the current row.
                        If Trim(UCase(OldBillNo)) = Trim(UCase(Rs("billno") & "")) Then
                        Else
                            ' Because rows are sorted by RDate within a bill, rpdt holds the
                            ' bill's earliest date. The Days column is counted from it.
                            rpdt = Format(Rs("Rdate"), "dd/MMM/yyyy")
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            rpdt = Format(Rs("Rdate"), "dd/MMM/yyyy")
                            OldBillNo = Rs("billno") & ""
                            .Item(.Row, 0) = Format(Rs("RDate"), "dd/MMM/yyyy")
                            .Item(.Row, 7) = Rs("BillNo") & ""
                            .Item(.Row, 1) = Rs("RecIssNo") & ""
                        End If
                        ' Receipts ('R') go to Receipt and TxtTotCr, and every other value goes to
                        ' Payment and TxtTotDr. For example, an issue of 1000 and a receipt of 400
                        ' give Payment 1000.00 and Receipt 400.00.
                        If Trim(UCase(Rs("RecIss") & "")) = "R" Then
                            .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(Rs("Amount") & ""), "0.00")
                            TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(Rs("Amount") & ""), "0.00")
                        Else
                            .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(Rs("Amount") & ""), "0.00")
                            TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(Rs("Amount") & ""), "0.00")
                        End If
                        ' Balance is recomputed after each row, so it ends as the bill's receipts
                        ' minus payments. The example gives 400 - 1000 = -600.00.
                        .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                        .Item(.Row, 2) = DateDiff(DateInterval.Day, rpdt, DtpTranDate.Value)
                    End While
                    Rs.Close()
                    ' Overall balance is total credit minus total debit.
                    TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
                End With

                Dim S As String
                With LstName
                    .Items.Clear()
                    .Clear()
                    Rs = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)

                    R = 0

                    While Rs.Read = True
                        ' The list is cleared for each customer row read, so only the last
                        ' matching record stays shown.
                        .Clear()
                        .Columns.Add(IIf(Rs("cusname") & "" = "", "", Rs("cusname")), 500, HorizontalAlignment.Left)
                        S = "" : S = IIf(Rs("sof") & "" = "", "", Rs("sof")) : If Trim(S) <> "" Then .Items.Add(Trim(S))
                        S = "" : S = IIf(Rs("cof") & "" = "", "", Rs("cof")) : If Trim(S) <> "" Then .Items.Add(Trim(S))
                        S = "" : S = IIf(Rs("doorno") & "" = "", "", Rs("doorno")) : If Trim(S) <> "" Then .Items.Add(Trim(S))
                        S = "" : S = IIf(Rs("add1") & "" = "", "", Rs("add1")) : If Trim(S) <> "" Then .Items.Add(Trim(S))
                        S = "" : S = IIf(Rs("add2") & "" = "", "", Rs("add2")) : If Trim(S) <> "" Then .Items.Add(Trim(S))
                        S = "" : S = IIf(Rs("add3") & "" = "", "", Rs("add3")) : If Trim(S) <> "" Then .Items.Add(Trim(S))
                        S = "" : S = IIf(Rs("area") & "" = "", "", Rs("area")) : If Trim(S) <> "" Then .Items.Add(Trim(S))
                        ' City and pincode share one line separated by spaces. When both are
                        ' empty, the trimmed text is blank and nothing is added.
                        S = "" : S = IIf(Rs("city") & "" = "", "", Rs("city")) & "   " & IIf(Rs("pincode") & "" = "", "", Rs("pincode")) : If Trim(S) <> "" Then .Items.Add(Trim(S))
                        S = "" : S = IIf(Rs("phone") & "" = "", "", Rs("phone")) : If Trim(S) <> "" Then .Items.Add(Trim(S))
                        S = "" : S = IIf(Rs("cell") & "" = "", "", Rs("cell")) : If Trim(S) <> "" Then .Items.Add(Trim(S))
                        R = R + 1
                    End While

                    ' Counts the customer rows read. If there are none, the party is reported
                    ' invalid even though the grid was already filled.
                    If R = 0 Then MsgBox("Party Name Invalid")

                    Rs.Close()

                End With
                ' CboColl must hold at least one item, or Items(0) throws.
                CboColl.Text = CboColl.Items(0)
                CboColl.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' A blank or "ALL" category lists every non-deleted customer. Any other category
            ' filters the list, with quotes doubled for the SQL literal.
            If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
            Else
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
            End If
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        ' Restores the combo's colour through BackColorSk with argument 0 when focus leaves.
        BackColorSk(sender, 0)
    End Sub
End Class
