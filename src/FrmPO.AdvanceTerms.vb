' Splits a purchase order's total across the payment methods, lets the user pick customer advances
' from a grid, and handles keyboard movement through the terms fields. Advance rows come from the
' Outstanding table into MsfAdvance through FillAdvance. The user marks a credit on each bill with
' Enter, and calcAdv adds these up into TxtAdvance, which accepts no typing. CashFill reads
' TxtAdvance together with the other payment boxes to work out the cash, the round-off and the
' remaining balance. Most other handlers move focus to the next field on Enter, uppercase typed
' characters, and call BackColorSk with 1 on entry and 0 on leave.
Imports System.Data.SqlClient

Partial Public Class FrmPO
    Inherits Form

    ''' <summary>
    ''' Cash takes whatever the other payment boxes leave of TxtTotal, rounded to a whole number.
    ''' The rounding difference goes to TxtRoundOff, and TxtBalance is then recomputed as a check.
    ''' </summary>
    Private Sub CashFill()
        Dim CashTotal As Double = 0
        ' Val turns a blank or non-numeric box into 0. For example, a total of 1000 minus advance
        ' 300, card 200 and discount 76.40 gives 423.60, formatted to two places.
        CashTotal = Format(Val(TxtTotal.Text) - (Val(TxtAdvance.Text) + Val(TxtCreditCard.Text) + Val(TxtToBeBalance.Text) + _
                                                Val(TxtChitCard.Text) + Val(TxtCheque.Text) + Val(TxtCreditBalance.Text) + Val(TxtDiscount.Text)), "0.00")
        ' The round-off is the whole-number form minus the two-decimal form. 423.60 becomes "424"
        ' minus 423.60, giving 0.40, and 423.40 gives -0.40.
        TxtRoundOff.Text = Format(Val(Format((Val(CashTotal)), "0")) - Val(Format(Val(CashTotal), "0.00")), "0.00")
        ' When CashTotal is negative and the round-off came out as -0.5, the sign is flipped to
        ' +0.5 so that cash moves toward zero. For example, -10.5 plus 0.5 gives -10.
        If Val(CashTotal) = -0.5 And Val(TxtRoundOff.Text) = -0.5 Then
            TxtRoundOff.Text = Val(TxtRoundOff.Text) * -1
        ElseIf Val(CashTotal) < 0 And (Val(TxtRoundOff.Text) = -0.5) Then
            TxtRoundOff.Text = Val(TxtRoundOff.Text) * -1
        Else
            ' All other cases keep the value, rewritten as a plain number, so "0.40" is stored as
            ' "0.4".
            TxtRoundOff.Text = Val(TxtRoundOff.Text)
        End If
        ' Cash is the remainder plus the round-off. In the example, 423.60 plus 0.40 gives 424,
        ' and the next line strips any decimals.
        TxtCash.Text = CashTotal + Val(TxtRoundOff.Text)
        TxtCash.Text = Format(Val(TxtCash.Text), "0")
        ' The balance is the total plus the round-off, less every payment method including cash.
        ' In the example, 1000.40 minus (576.40 + 424) gives 0.00.
        TxtBalance.Text = Format((Val(TxtTotal.Text) + Val(TxtRoundOff.Text)) - (Val(TxtAdvance.Text) + Val(TxtCreditCard.Text) _
                        + Val(TxtToBeBalance.Text) + Val(TxtChitCard.Text) + Val(TxtCheque.Text) + Val(TxtCreditBalance.Text) + Val(TxtDiscount.Text) + Val(TxtCash.Text)), "0.00")
        ' Cash is shown with two decimals only after the balance has used it, so the display reads
        ' 424.00.
        TxtCash.Text = Format(Val(TxtCash.Text), "0.00")
    End Sub

    ''' <summary>
    ''' Every Enter/Leave pair in this file calls BackColorSk with 1 when the control gains focus
    ''' and 0 when it loses it.
    ''' </summary>
    Private Sub CboBranch_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves on to TxtName. F1 reloads the branch list first and then decides where focus
    ''' goes based on how many branches came back.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 loads only the active branches tied to this node's active cash counters, and a null
            ' Active flag counts as active. Single quotes in Node_Id are doubled before the value
            ' goes into the SQL text.
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in (select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
            ' With several branches the user picks one in the combo. With exactly one, it is
            ' selected automatically and a synthetic Enter carries focus on to TxtName. With none,
            ' the user is told to create a branch.
            If CboBranch.Items.Count > 1 Then
                CboBranch.Focus()
            ElseIf CboBranch.Items.Count = 1 Then
                CboBranch.Text = CboBranch.Items(0)
                CboBranch_KeyDown(CboBranch, New KeyEventArgs(Keys.Enter))
            Else
                MsgBox("Please Create Branch")
            End If
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' The button only delegates, so saving behaves the same from any other caller of Save.
    ''' </summary>
    Private Sub CmdSave_Click(sender As System.Object, e As System.EventArgs) Handles CmdSave.Click
        Save()
    End Sub

    Private Sub TxtToBeBalance_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtToBeBalance.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter skips straight from the to-be-balance box to the cash box.
    ''' </summary>
    Private Sub TxtToBeBalance_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToBeBalance.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCash.Focus()
        End If
    End Sub

    Private Sub TxtToBeBalance_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtToBeBalance.KeyPress

    End Sub

    Private Sub TxtToBeBalance_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtToBeBalance.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAdvance_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAdvance.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Together with the KeyPress handler below, this marks key input as handled so TxtAdvance is
    ''' not edited from the keyboard. Its value comes only from calcAdv.
    ''' </summary>
    Private Sub TxtAdvance_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAdvance.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtAdvance_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAdvance.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Double-clicking is the way into the advance grid. It reloads the grid from the database each
    ''' time.
    ''' </summary>
    Private Sub TxtAdvance_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAdvance.DoubleClick
        FillAdvance()
    End Sub

    ''' <summary>
    ''' Loads the customer's open advances into MsfAdvance, one row per bill, and then resets
    ''' TxtAdvance through calcAdv.
    ''' </summary>
    Private Sub FillAdvance()
        Dim reader As SqlDataReader
        Dim cmd As String
        Dim prervalue As Date
        cmd = ""
        MsfAdvance.Clear()
        MsfAdvance.Rows.Count = 1
        ' The grid is cleared even when no customer is chosen, but rows are only loaded for a
        ' customer code above zero. Val keeps the code numeric inside the SQL text.
        If Val(TxtCusCode.Text) > 0 Then
            ' The query selects non-deleted 'AD' rows of this customer whose bill number is
            ' non-blank. It keeps only bills where receipts minus issues is not zero, ordered by
            ' bill date, bill number and RDate.
            cmd = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(TxtCusCode.Text) & " and isnull(Flag,'') in('AD')" _
                & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y' " _
                & " and CusCode=" & Val(TxtCusCode.Text) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0)" _
                & " and isnull(Billno,'')<>''  and isnull(Flag,'') in('AD') Order by  BillDate,BillNo,RDate"
            reader = SKDATA(cmd, TranCon)
            With MsfAdvance
                .Clear()
                .Width = 1000
                .Left = 0
                .Top = 0
                .Height = 190
                .Rows.Count = 1
                ' The grid has twelve columns. Columns 0 to 6 are visible data, with column 6
                ' (Credit) left empty for the user to fill in.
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
                ' Columns 8 to 11 hold AgainstCusCode, ProjectCode, BillDate and CusCode for later
                ' use but are hidden. BillNo in column 7 is kept at zero width.
                .Cols(8).Visible = False
                .Cols(9).Visible = False
                .Cols(10).Visible = False
                .Cols(11).Visible = False
                .Cols(7).Width = 0
                Dim Key As String = ""
                ' The grid becomes visible only once at least one row is read, so an empty result
                ' leaves it in its previous visibility.
                Do While reader.Read
                    .Visible = True
                    ' A new grid row starts whenever the bill number changes, compared trimmed and
                    ' case-insensitively. Following reader rows with the same bill add onto that
                    ' row.
                    If UCase(Trim(Key)) <> UCase(Trim(reader.Item("billno") & "")) Then
                        prervalue = Format(reader.Item("Rdate"), "dd/MMM/yyyy")
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        prervalue = Format(reader.Item("Rdate"), "dd/MMM/yyyy")
                        Key = reader.Item("billno") & ""
                        .Item(.Row, 0) = Format(reader.Item("RDate"), "dd/MMM/yyyy")
                        .Item(.Row, 7) = reader.Item("BillNo") & ""
                        .Item(.Row, 1) = reader.Item("RecIssNo") & ""
                        .Item(.Row, 8) = Val(reader.Item("AgainstCuscode") & "")
                        .Item(.Row, 9) = Val(reader.Item("Projectcode") & "")
                        If Trim(reader.Item("BillDate") & "") <> "" Then
                            .Item(.Row, 10) = Format(reader.Item("BillDate"), "dd/MMM/yyyy")
                        Else
                            .Item(.Row, 10) = ""
                        End If
                        .Item(.Row, 11) = Val(TxtCusCode.Text)
                    End If
                    ' 'R' rows add to Receipt (column 4), and every other row adds to Payment
                    ' (column 3).
                    If UCase(Trim(reader.Item("RecIss") & "")) = "R" Then
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(reader.Item("Amount") & ""), "0.00")
                    Else
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(reader.Item("Amount") & ""), "0.00")
                    End If
                    ' The balance is receipt minus payment. For example, receipts of 500 and an
                    ' issue of 200 give Receipt 500.00, Payment 200.00 and Balance 300.00.
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                    ' Days counts from the RDate of the bill's first row, held in prervalue, up to
                    ' the transaction date picker's value.
                    .Item(.Row, 2) = DateDiff(DateInterval.Day, prervalue, DtpTranDate.Value)
                Loop
                If MsfAdvance.Rows.Count <= 1 Then
                Else
                End If
                ' Column 6 is never written during loading, so this sets TxtAdvance back to 0
                ' after each reload.
                calcAdv()
            End With
        End If
    End Sub

    Private Sub TxtAdvance_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAdvance.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Adds up the Credit column into the form-level RecTotal and shows the sum in TxtAdvance.
    ''' </summary>
    Private Sub calcAdv()
        Dim I As Integer = 0
        RecTotal = 0
        With MsfAdvance
            ' Row 0 is the header, so summing starts at row 1. A grid with only the header gives
            ' 0.
            For I = 1 To .Rows.Count - 1
                RecTotal = RecTotal + Val(.Item(I, 6))
            Next
        End With
        TxtAdvance.Text = RecTotal
    End Sub

    ''' <summary>
    ''' Enter toggles the credit on the current bill. Escape and the numeric-keypad multiply key
    ''' both close the grid and move on to the cash box.
    ''' </summary>
    Private Sub MsfAdvance_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfAdvance.KeyDown
        With MsfAdvance
            If e.KeyCode = Keys.Enter Then
                ' An existing credit is cleared. Otherwise, the next branch fills in the row's
                ' full balance.
                If Val(.Item(.Row, 6)) <> 0 Then
                    .Item(.Row, 6) = ""
                    calcAdv()
                Else
                    ' The new credit is filled in before the total is recalculated, so it is
                    ' included right away.
                    .Item(.Row, 6) = Format(Val(.Item(.Row, 5) & ""), "0.00")
                    calcAdv()
                End If
            ElseIf e.KeyCode = Keys.Escape Then
                ' The total is recalculated before the grid is hidden, so TxtAdvance matches the
                ' final selections.
                calcAdv()
                .Visible = False
                TxtCash.Focus()
            ElseIf e.KeyCode = Keys.Multiply Then
                ' This does the same as Escape.
                calcAdv()
                .Visible = False
                TxtCash.Focus()
            End If
        End With
    End Sub

    Private Sub TxtBankCharge_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBankCharge.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves from the bank charge on to the cheque amount.
    ''' </summary>
    Private Sub TxtBankCharge_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankCharge.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtChqAmt.Focus()
        End If
    End Sub

    Private Sub TxtBankCharge_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBankCharge.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCheque_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCheque.TextChanged

    End Sub

    Private Sub CboDetails_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDetails.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDetails_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDetails.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter is passed to the Msf grid's KeyDown handler with the same event args, as if it
            ' had been pressed in that grid.
            Msf_KeyDown(Msf, e)
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists each distinct Particulars value from non-deleted POInvoice rows, sorted by
            ' name.
            CboDetails = FillComboBoxNormal(CboDetails, "Select Distinct Particulars Name from POInvoice where isnull(de,'')<>'Y' Order by Name", TranCon, "")
        End If
    End Sub

    Private Sub CboDetails_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDetails.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboTaxType_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTaxType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTaxType_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTaxType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the tax type starts the terms chain: delivery instruction, dispatch mode,
            ' packing/forwarding, payment terms, words, and then excise duty.
            TxtDelInstruction.Focus()
        End If
    End Sub

    Private Sub CboTaxType_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTaxType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDeliveryDate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDeliveryDate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDeliveryDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDeliveryDate.GotFocus

    End Sub

    Private Sub TxtDeliveryDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDeliveryDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves from the delivery date to the invoice number.
            TxtInvoiceNo.Focus()
        End If
    End Sub

    Private Sub TxtDeliveryDate_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDeliveryDate.KeyPress
        ' Each typed character is uppercased before it reaches the box. The other terms boxes
        ' below do the same.
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtDeliveryDate_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDeliveryDate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDeliveryDate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDeliveryDate.TextChanged

    End Sub

    Private Sub TxtPONo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPONo.TextChanged

    End Sub

    Private Sub TxtTrackNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTrackNo.TextChanged

    End Sub

    Private Sub CboTaxType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTaxType.SelectedIndexChanged

    End Sub

    Private Sub TxtDiscountDetail_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscountDetail.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDiscountDetail_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscountDetail.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter is passed to TxtDCNo's KeyDown handler with the same args, so whatever that
            ' handler does on Enter happens here too.
            TxtDCNo_KeyDown(TxtDCNo, e)
        End If
    End Sub

    Private Sub TxtDiscountDetail_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDiscountDetail.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtDiscountDetail_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscountDetail.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDiscountDetail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscountDetail.TextChanged

    End Sub

    Private Sub TxtDelInstruction_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDelInstruction.Enter
        ' SeleFullText runs before the colour change when this box gains focus.
        SeleFullText(sender, 1)
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDelInstruction_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDelInstruction.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' This is the next step in the terms chain.
            TxtDispatchMode.Focus()
        End If
    End Sub

    Private Sub TxtDelInstruction_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDelInstruction.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtDelInstruction_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDelInstruction.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDelInstruction_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDelInstruction.TextChanged

    End Sub

    Private Sub TxtDispatchMode_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDispatchMode.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDispatchMode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDispatchMode.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPackingForwarding.Focus()
        End If
    End Sub

    Private Sub TxtDispatchMode_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDispatchMode.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtDispatchMode_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDispatchMode.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDispatchMode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDispatchMode.TextChanged

    End Sub

    Private Sub TxtPackingForwarding_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPackingForwarding.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPackingForwarding_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPackingForwarding.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPaymentTerms.Focus()
        End If
    End Sub

    Private Sub TxtPackingForwarding_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPackingForwarding.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtPackingForwarding_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPackingForwarding.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPackingForwarding_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPackingForwarding.TextChanged

    End Sub

    Private Sub TxtPaymentTerms_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPaymentTerms.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPaymentTerms_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPaymentTerms.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves from the payment terms on to TxtWords.
            TxtWords.Focus()
        End If
    End Sub

    Private Sub TxtPaymentTerms_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPaymentTerms.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtPaymentTerms_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPaymentTerms.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPaymentTerms_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPaymentTerms.TextChanged

    End Sub

    Private Sub TxtWords_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWords.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWords_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWords.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The last link of the terms chain shown here moves on to the excise duty box.
            TxtExciseDuty.Focus()
        End If
    End Sub

End Class
