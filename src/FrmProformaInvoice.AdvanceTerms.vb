' Works out the payment side of a proforma invoice and drives keyboard entry for its terms fields.
' CashFill takes the invoice total, subtracts every non-cash payment box, rounds what is left to a
' whole cash amount and shows the round-off and the remaining balance. FillAdvance loads the
' customer's unsettled advance receipts into the MsfAdvance grid, one row per bill. In that grid,
' Enter marks or clears a row's amount in the Credit column, and calcAdv adds up that column into
' the RecTotal field and TxtAdvance, which CashFill then reads. The other handlers call
' BackColorSk on Enter and Leave, move focus to a fixed next field when Enter is pressed, or
' upper-case typed characters.
Imports System.Data.SqlClient
Partial Public Class FrmProformaInvoice
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Temp is the total minus advance, credit card, to-be-balance, chit card, cheque, credit
    ''' balance and discount, kept to two decimals. The round-off is Temp formatted to a whole
    ''' number minus Temp itself. For example, a total of 1000 with an advance of 200.40 gives Temp
    ''' 799.60, a round-off of 800 - 799.60 = 0.40, cash 800 and balance 0.00.
    ''' </summary>
    Private Sub CashFill()
        Dim Temp As Double = 0
        Temp = Val(Format(Val(TxtTotal.Text) - ((Val(TxtAdvance.Text) + Val(TxtCreditCard.Text) + Val(TxtToBeBalance.Text) + Val(TxtChitCard.Text) + Val(TxtCheque.Text) + Val(TxtCreditBalance.Text) + Val(TxtDiscount.Text))), "0.00"))
        TxtRoundOff.Text = Format(Val(Format(Val(Temp), "0")) - Val(Format(Val(Temp), "0.00")), "0.00")
        ' For a negative Temp, a round-off of exactly -0.50 comes from the whole-number format
        ' rounding away from zero. Both branches flip it to +0.50 so the cash moves toward zero
        ' instead: Temp -2.50 gives cash -2, not -3.
        If (Val(Temp) = -0.5 And Val(TxtRoundOff.Text) = -0.5) Then
            TxtRoundOff.Text = Val(TxtRoundOff.Text) * -1
        ElseIf (Val(Temp) < 0 And Val(TxtRoundOff.Text) = -0.5) Then
            TxtRoundOff.Text = Val(TxtRoundOff.Text) * -1
        Else
            ' Passing the text through Val normalises it, for example "0.40" becomes "0.4", and no
            ' sign change is made.
            TxtRoundOff.Text = Val(TxtRoundOff.Text)
        End If
        ' Temp plus the round-off is a whole amount. It is formatted with "0" first so that
        ' leftover floating-point digits do not reach the balance sum below.
        TxtCash.Text = Temp + Val(TxtRoundOff.Text)
        TxtCash.Text = Format(Val(TxtCash.Text), "0")
        ' The balance adds the round-off to the total and subtracts all payment boxes, cash
        ' included. When cash has absorbed the whole remainder the result is 0.00, as in the 1000
        ' / 200.40 example above.
        TxtBalance.Text = Format(Val(TxtTotal.Text) + Val(TxtRoundOff.Text) - ((Val(TxtAdvance.Text) + Val(TxtCreditCard.Text) + Val(TxtToBeBalance.Text) + Val(TxtChitCard.Text) + Val(TxtCheque.Text) + Val(TxtCreditBalance.Text) + Val(TxtDiscount.Text) + Val(TxtCash.Text))), "0.00")
        ' Cash is shown to two decimals only after the balance has been worked out from the
        ' whole-number value.
        TxtCash.Text = Format(Val(TxtCash.Text), "0.00")
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' On F1 the combo is loaded with active branches whose code matches the active cash counter
    ''' for this node. With exactly one branch it is chosen and Enter is replayed, so focus goes
    ''' straight to TxtName. With none, the user is told to create one.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(conset.Node_Id) & "' and isnull(active,'')<>'N')", conset.MainCon, "")
            If CboBranch.Items.Count > 1 Then
                CboBranch.Focus()
            ElseIf CboBranch.Items.Count = 1 Then
                CboBranch.Text = CboBranch.Items(0)
                CboBranch_KeyDown(CboBranch, New System.Windows.Forms.KeyEventArgs(Keys.Enter))
            Else
                MsgBox("Please Create Branch")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Save()
    End Sub


    Private Sub TxtToBeBalance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToBeBalance.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves on to the cash box.
    ''' </summary>
    Private Sub TxtToBeBalance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToBeBalance.KeyDown
        If e.KeyCode = Keys.Enter Then TxtCash.Focus()
    End Sub

    Private Sub TxtToBeBalance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtToBeBalance.KeyPress

    End Sub

    Private Sub TxtToBeBalance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToBeBalance.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAdvance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' TxtAdvance swallows every key, both here and in KeyPress. Its value changes only through the
    ''' advance grid opened by a double-click, via calcAdv.
    ''' </summary>
    Private Sub TxtAdvance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAdvance.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtAdvance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAdvance.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtAdvance_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.DoubleClick
        FillAdvance()
    End Sub
    ''' <summary>
    ''' Nothing is queried unless the customer code is above zero, but the grid is cleared to its
    ''' header row either way. In that case TxtAdvance keeps its previous value, because calcAdv is
    ''' not reached.
    ''' </summary>
    Private Sub FillAdvance()
        Dim Chk As SqlDataReader, BillDt As Date, tBillno As String, ssql As String

        ssql = ""
        MsfAdvance.Clear()
        MsfAdvance.Rows.Count = 1
        If Val(TxtCusCode.Text) > 0 Then
            ' Only advance ('AD') rows that are not marked deleted are returned. They are also
            ' limited to bill numbers whose receipts ('R') minus all other entries do not net to
            ' zero. Rows come back ordered by bill date, bill number and RDate.
            ssql = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(TxtCusCode.Text) & " and isnull(Flag,'') in('AD') and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(TxtCusCode.Text) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>''  and isnull(Flag,'') in('AD') Order by  BillDate,BillNo,RDate"
            Chk = conset.SKDATA(ssql, conset.TranCon)
            With MsfAdvance
                .Clear()
                ' The grid is placed at the form's top-left corner. It only becomes visible inside
                ' the read loop, so it stays hidden when no rows come back.
                .Width = 1000
                .Left = 0
                .Top = 0
                .Height = 190
                .Rows.Count = 1
                .Cols.Count = 12
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "RDate"
                .Item(.Row, 1) = "InvNo"
                .Item(.Row, 3) = "Payment"
                .Item(.Row, 4) = "Receipt"
                .Item(.Row, 5) = "Balance"
                .Item(.Row, 2) = "Days"
                .Item(.Row, 6) = "Credit"
                .Item(.Row, 7) = "BillNo"
                .Item(.Row, 8) = "AgainstCusCode"
                .Item(.Row, 9) = "ProjectCode"
                .Item(.Row, 10) = "BillDate"
                .Item(.Row, 11) = "CusCode"
                ' Columns 8 to 11 hold the customer, project and bill-date keys without showing
                ' them, and column 7 (bill number) is shrunk to zero width.
                .Cols(8).Visible = False
                .Cols(9).Visible = False
                .Cols(10).Visible = False
                .Cols(11).Visible = False
                .Cols(7).Width = 0
                tBillno = ""
                Do While Chk.Read
                    .Visible = True
                    ' Consecutive rows with the same bill number (trimmed, case-insensitive) are
                    ' merged into one grid row. A new bill starts a row and records its first
                    ' RDate as BillDt.
                    If UCase(Trim(tBillno)) <> UCase(Trim(Chk("billno") & "")) Then
                        BillDt = Format(Chk("Rdate"), "dd/MMM/yyyy")
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        BillDt = Format(Chk("Rdate"), "dd/MMM/yyyy")
                        tBillno = Chk("billno") & ""
                        .Item(.Row, 0) = Format(Chk("RDate"), "dd/MMM/yyyy")
                        .Item(.Row, 7) = Chk("BillNo") & ""
                        .Item(.Row, 1) = Chk("RecIssNo") & ""
                        .Item(.Row, 8) = Val(Chk("AgainstCuscode") & "")
                        .Item(.Row, 9) = Val(Chk("Projectcode") & "")
                        If Trim(Chk("BillDate") & "") <> "" Then
                            .Item(.Row, 10) = Format(Chk("BillDate"), "dd/MMM/yyyy")
                        Else
                            .Item(.Row, 10) = ""
                        End If
                        .Item(.Row, 11) = Val(TxtCusCode.Text)
                    End If
                    ' Receipts add to column 4 and every other entry adds to column 3. The balance
                    ' in column 5 is receipts minus payments, so a receipt of 500 and a payment of
                    ' 200 give 300.
                    If UCase(Trim(Chk("RecIss") & "")) = "R" Then
                        .Item(.Row, 4) = Format((Val(.Item(.Row, 4)) + Val(Chk("Amount") & "")), "0.00")
                    Else
                        .Item(.Row, 3) = Format((Val(.Item(.Row, 3)) + Val(Chk("Amount") & "")), "0.00")
                    End If
                    .Item(.Row, 5) = Format((Val(.Item(.Row, 4)) - Val(.Item(.Row, 3))), "0.00")
                    ' Days is counted from the bill's first RDate up to the transaction date.
                    .Item(.Row, 2) = DateDiff(DateInterval.Day, BillDt, DtpTranDate.Value)
                Loop
                Chk.Close()
                ' Rows just added have an empty Credit column, so this sets TxtAdvance to 0 until
                ' rows are marked.
                calcAdv()
            End With
        End If
    End Sub
    Private Sub TxtAdvance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Adds up column 6 (Credit) over the data rows, skipping header row 0. Empty cells count as 0
    ''' through Val, and a grid with only the header gives 0. The sum is stored in the form-level
    ''' RecTotal and shown in TxtAdvance.
    ''' </summary>
    Private Sub calcAdv()
        Dim RCount As Integer = 0
        RecTotal = 0
        With MsfAdvance
            For RCount = 1 To .Rows.Count - 1
                RecTotal = RecTotal + Val(.Item(RCount, 6))
            Next
        End With
        TxtAdvance.Text = RecTotal
    End Sub

    Private Sub MsfAdvance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfAdvance.KeyDown
        With MsfAdvance
            If e.KeyCode = Keys.Enter Then
                ' Enter toggles the current row. A non-zero credit is cleared, while an empty or
                ' zero credit takes the row's balance. For example, a balance of 300 gives a
                ' credit of 300, and pressing Enter again clears it. Each toggle recomputes the
                ' advance total.
                If Val(.Item(.Row, 6)) <> 0 Then
                    .Item(.Row, 6) = ""
                    calcAdv()
                Else
                    .Item(.Row, 6) = Format(Val(.Item(.Row, 5) & ""), "0.00")
                    calcAdv()
                End If
            ElseIf e.KeyCode = Keys.Escape Then
                calcAdv()
                .Visible = False
                TxtCash.Focus()
            ElseIf e.KeyCode = Keys.Multiply Then
                calcAdv()
                .Visible = False
                TxtCash.Focus()
            End If
        End With
    End Sub


    Private Sub TxtBankCharge_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankCharge.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves on to the cheque amount field.
    ''' </summary>
    Private Sub TxtBankCharge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankCharge.KeyDown
        If e.KeyCode = Keys.Enter Then TxtChqAmt.Focus()
    End Sub

    Private Sub TxtBankCharge_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankCharge.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCheque_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCheque.TextChanged

    End Sub

    Private Sub CboDetails_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDetails.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter is forwarded to the main grid's KeyDown with the same event arguments. F1 fills the
    ''' list with the distinct particulars already used on proforma invoices that are not marked
    ''' deleted.
    ''' </summary>
    Private Sub CboDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDetails.KeyDown
        If e.KeyCode = Keys.Enter Then
            Msf_KeyDown(Msf, e)
        ElseIf e.KeyCode = Keys.F1 Then
            CboDetails = conset.FillComboBoxNormal(CboDetails, "Select Distinct Particulars Name from ProformaInvoice where isnull(de,'')<>'Y' Order by Name", conset.TranCon, "")
        End If
    End Sub

    Private Sub CboDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDetails.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboTaxType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaxType.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves on to the shipment amount.
    ''' </summary>
    Private Sub CboTaxType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTaxType.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtShipmentAmt.Focus()
        End If
    End Sub

    Private Sub CboTaxType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaxType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDeliveryDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDeliveryDate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDeliveryDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDeliveryDate.GotFocus

    End Sub

    ''' <summary>
    ''' Enter moves on to the invoice number.
    ''' </summary>
    Private Sub TxtDeliveryDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDeliveryDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtInvoiceNo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Typed letters are upper-cased as they are entered, and the other terms fields below do the
    ''' same.
    ''' </summary>
    Private Sub TxtDeliveryDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDeliveryDate.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtDeliveryDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDeliveryDate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDeliveryDate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDeliveryDate.TextChanged

    End Sub

    Private Sub TxtPONo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPONo.TextChanged

    End Sub

    Private Sub TxtTrackNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTrackNo.TextChanged

    End Sub

    Private Sub CboTaxType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaxType.SelectedIndexChanged

    End Sub

    Private Sub TxtDiscountDetail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscountDetail.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter is handed to TxtDCNo's KeyDown, so this field moves focus the same way that field
    ''' does.
    ''' </summary>
    Private Sub TxtDiscountDetail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscountDetail.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDCNo_KeyDown(TxtDCNo, e)
        End If
    End Sub

    Private Sub TxtDiscountDetail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDiscountDetail.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtDiscountDetail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscountDetail.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDiscountDetail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscountDetail.TextChanged

    End Sub

    ''' <summary>
    ''' SeleFullText runs before BackColorSk for this field only.
    ''' </summary>
    Private Sub TxtDelInstruction_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDelInstruction.Enter
        SeleFullText(sender, 1)
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter starts a fixed chain through the terms fields: delivery instruction, dispatch mode,
    ''' packing and forwarding, payment terms, amount in words, then excise duty.
    ''' </summary>
    Private Sub TxtDelInstruction_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDelInstruction.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDispatchMode.Focus()
        End If
    End Sub

    Private Sub TxtDelInstruction_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDelInstruction.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtDelInstruction_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDelInstruction.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDelInstruction_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDelInstruction.TextChanged

    End Sub

    Private Sub TxtDispatchMode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDispatchMode.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDispatchMode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDispatchMode.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPackingForwarding.Focus()
        End If
    End Sub

    Private Sub TxtDispatchMode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDispatchMode.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtDispatchMode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDispatchMode.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDispatchMode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDispatchMode.TextChanged

    End Sub

    Private Sub TxtPackingForwarding_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPackingForwarding.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPackingForwarding_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPackingForwarding.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPaymentTerms.Focus()
        End If
    End Sub

    Private Sub TxtPackingForwarding_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPackingForwarding.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtPackingForwarding_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPackingForwarding.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPackingForwarding_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPackingForwarding.TextChanged

    End Sub

    Private Sub TxtPaymentTerms_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPaymentTerms.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPaymentTerms_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPaymentTerms.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtWords.Focus()
        End If
    End Sub

    Private Sub TxtPaymentTerms_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPaymentTerms.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtPaymentTerms_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPaymentTerms.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPaymentTerms_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPaymentTerms.TextChanged

    End Sub

    Private Sub TxtWords_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWords.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter ends the terms chain by moving to the excise duty field.
    ''' </summary>
    Private Sub TxtWords_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWords.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtExciseDuty.Focus()
        End If
    End Sub

End Class
