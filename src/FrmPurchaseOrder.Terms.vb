' Recomputes the purchase order's line amounts, tax and totals from the Msf grid, and moves
' keyboard focus through the order's terms fields down to saving. calc first matches each product
' name in the grid against the SubProduct table, then prices every matched row and adds the
' figures into the total boxes. TxtPOTotal ends up as TxtTotal plus TxtRndOff. Pressing Enter
' walks a fixed chain from the terms combos into the grid, then to Remarks, the round-off box and
' the PO total, where Enter calls Save. Each field's Enter handler calls BackColorSk with 1, and
' its Leave handler calls it with 0.
Imports System.Data.SqlClient
Partial Public Class FrmPurchaseOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs two passes over the grid. The first pass writes product codes into columns 11 and 12,
    ''' and the second prices the rows. Pricing depends on column 12 being set by the first pass, so
    ''' the passes cannot be merged or swapped without re-checking every row.
    ''' </summary>
    Private Sub calc()
        Dim sdr As SqlDataReader
        With Msf
            ' The totals are cleared before any lookup, so an early Exit Sub on a bad product
            ' leaves them blank rather than showing figures from an earlier run.
            TxtRno.Text = ""
            TxtTotal.Text = ""
            TxtTotAmount.Text = ""
            TxtTotQty.Text = ""
            TxtTotTax.Text = ""
            TxtDiscount.Text = ""
            TxtPOTotal.Text = ""
            ' The loop starts at 1, so grid row 0 is never read or written by either pass.
            For i As Integer = 1 To .Rows.Count - 1
                ' A row with a blank product has its codes cleared, so the pricing pass skips it
                ' and it adds nothing to the totals.
                If Trim(.Item(i, 1) & "") = "" Then
                    .Item(i, 11) = ""
                    .Item(i, 12) = ""
                Else
                    ' The lookup uses the trimmed name with any single quote doubled, and it
                    ' excludes products whose active flag is 'N'. A null flag counts as active.
                    sdr = conset.SKDATA("Select * from SubProduct where SubProName='" & Replace(Trim(.Item(i, 1) & ""), "'", "''") & "' and isnull(active,'')<>'N' ", conset.MainCon)
                    ' Only the first matching row is read. If several products share the name, the
                    ' first one returned supplies the codes.
                    If sdr.Read = True Then
                        .Item(i, 11) = Val(sdr.Item("Procode") & "")
                        .Item(i, 12) = Val(sdr.Item("Subcode") & "")
                    Else
                        ' Stops at the first unknown product. No row is priced and every total
                        ' stays blank until the name is corrected and calc runs again.
                        MsgBox("Invalid Product " & Trim(.Item(i, 1) & "") & " At Line " & i)
                        Exit Sub
                    End If
                End If
            Next
            ' Pricing is keyed on a non-zero column 12. A product whose subcode reads as 0 is
            ' treated like an empty row.
            For i As Integer = 1 To .Rows.Count - 1
                If Val(.Item(i, 12) & "") <> 0 Then
                    ' Column 8 is the quantity (column 3) times the rate (column 4), rounded to
                    ' one decimal and shown with two. For example, 3 × 10.27 = 30.81, which
                    ' becomes "30.8" and then "30.80".
                    .Item(i, 8) = Format(Val(Format(Val(.Item(i, 4) & "") * Val(.Item(i, 3) & ""), "0.0")), "0.00")
                    If Val(.Item(i, 9) & "") <> 0 Then
                        ' Tax is column 8 times the column 9 rate over 100, rounded to one
                        ' decimal. At 5% on 30.80 this gives 1.54, then "1.5", then "1.50", and
                        ' column 10 becomes 32.30.
                        .Item(i, 13) = Format(Val(Format(Val(Val(Val(.Item(i, 8) & "") * Val(.Item(i, 9) & "")) / 100), "0.0")), "0.00")
                        .Item(i, 10) = Format(Val(.Item(i, 8) & "") + Val(.Item(i, 13) & ""), "0.00")
                    Else
                        ' With no tax rate, the tax cell is blanked and the line total simply
                        ' copies column 8.
                        .Item(i, 13) = ""
                        .Item(i, 10) = .Item(i, 8)
                    End If
                    ' The total boxes act as running sums. Each was cleared to "", which Val reads
                    ' as 0. TxtRno counts only the rows that were priced.
                    TxtRno.Text = Val(TxtRno.Text) + 1
                    TxtTotQty.Text = Val(TxtTotQty.Text) + Val(.Item(i, 3))
                    ' Column 7 is only added into TxtDiscount here. It plays no part in the
                    ' amount, tax or line total computed above.
                    TxtDiscount.Text = Val(TxtDiscount.Text) + Val(.Item(i, 7))
                    TxtTotAmount.Text = Val(TxtTotAmount.Text) + Val(.Item(i, 8))
                    TxtTotTax.Text = Val(TxtTotTax.Text) + Val(.Item(i, 13))
                    TxtTotal.Text = Val(TxtTotal.Text) + Val(.Item(i, 10))
                End If
            Next
            ' A zero total is shown as an empty box rather than "0.00", so later Val calls still
            ' read it as 0.
            TxtDiscount.Text = IIf(Val(TxtDiscount.Text) = 0, "", Format(Val(TxtDiscount.Text), "0.00"))
            TxtTotAmount.Text = IIf(Val(TxtTotAmount.Text) = 0, "", Format(Val(TxtTotAmount.Text), "0.00"))
            TxtTotTax.Text = IIf(Val(TxtTotTax.Text) = 0, "", Format(Val(TxtTotTax.Text), "0.00"))
            TxtTotal.Text = IIf(Val(TxtTotal.Text) = 0, "", Format(Val(TxtTotal.Text), "0.00"))

            ' The PO total uses whatever is currently in TxtRndOff. A round-off entered earlier is
            ' kept when the lines are recalculated.
            TxtPOTotal.Text = Val(TxtTotal.Text) + Val(TxtRndOff.Text)
            TxtPOTotal.Text = IIf(Val(TxtPOTotal.Text) = 0, "", Format(Val(TxtPOTotal.Text), "0.00"))
        End With
    End Sub

    Private Sub CboBranch_Enter(sender As Object, e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter moves focus to CboTaxType. F1 and F3 refill the branch list from the database.
        If e.KeyCode = Keys.Enter Then
            CboTaxType.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 limits the list to the active branches tied to this node's active cash counters. F3
            ' below lists every branch with no active filter.
            CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in (select branchcode from cashcounter where node_id='" & Replace(Trim(conset.Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", conset.MainCon, "")
        ElseIf e.KeyCode = Keys.F3 Then
            CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch ", conset.MainCon, "")
        End If
    End Sub

    Private Sub CboTermsOfPayment_Enter(sender As Object, e As System.EventArgs) Handles CboTermsOfPayment.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTermsOfPayment_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboTermsOfPayment.KeyDown
        ' Enter steps through the terms fields in this order: supplier ref, despatch, vehicle,
        ' terms of delivery, freight, insurance, part qty, P&F charges, inspection, and then the
        ' grid.
        If e.KeyCode = Keys.Enter Then
            CboSupplierRefNo.Focus()
        End If
    End Sub

    Private Sub CboTermsOfPayment_Leave(sender As Object, e As System.EventArgs) Handles CboTermsOfPayment.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboTermsOfPayment_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CboTermsOfPayment.SelectedIndexChanged

    End Sub

    Private Sub CboBranch_Leave(sender As Object, e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub CmbParty_Leave(sender As Object, e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub CmbParty_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    Private Sub CboSupplierRefNo_Enter(sender As Object, e As System.EventArgs) Handles CboSupplierRefNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSupplierRefNo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboSupplierRefNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboDespatch.Focus()
        End If
    End Sub

    Private Sub CboSupplierRefNo_Leave(sender As Object, e As System.EventArgs) Handles CboSupplierRefNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSupplierRefNo_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CboSupplierRefNo.SelectedIndexChanged

    End Sub

    Private Sub CboDespatch_Enter(sender As Object, e As System.EventArgs) Handles CboDespatch.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub CboDespatch_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboDespatch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Vehicle comes straight after despatch in the chain, ahead of terms of delivery.
            CboVehicle.Focus()
        End If
    End Sub

    Private Sub CboDespatch_Leave(sender As Object, e As System.EventArgs) Handles CboDespatch.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub CboDespatch_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CboDespatch.SelectedIndexChanged

    End Sub

    Private Sub CboTermsOfDelivery_Enter(sender As Object, e As System.EventArgs) Handles CboTermsOfDelivery.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTermsOfDelivery_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboTermsOfDelivery.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboFrieght.Focus()
        End If
    End Sub

    Private Sub CboTermsOfDelivery_Leave(sender As Object, e As System.EventArgs) Handles CboTermsOfDelivery.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub CboTermsOfDelivery_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CboTermsOfDelivery.SelectedIndexChanged

    End Sub

    Private Sub CboVehicle_Enter(sender As Object, e As System.EventArgs) Handles CboVehicle.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboVehicle_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboVehicle.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboTermsOfDelivery.Focus()
        End If
    End Sub

    Private Sub CboVehicle_Leave(sender As Object, e As System.EventArgs) Handles CboVehicle.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboVehicle_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CboVehicle.SelectedIndexChanged

    End Sub

    Private Sub CboFrieght_Enter(sender As Object, e As System.EventArgs) Handles CboFrieght.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboFrieght_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboFrieght.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboInsurance.Focus()
        End If
    End Sub

    Private Sub CboFrieght_Leave(sender As Object, e As System.EventArgs) Handles CboFrieght.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub CboFrieght_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CboFrieght.SelectedIndexChanged

    End Sub

    Private Sub CboInsurance_Enter(sender As Object, e As System.EventArgs) Handles CboInsurance.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboInsurance_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboInsurance.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboPartQty.Focus()
        End If
    End Sub

    Private Sub CboInsurance_Leave(sender As Object, e As System.EventArgs) Handles CboInsurance.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub CboInsurance_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CboInsurance.SelectedIndexChanged

    End Sub

    Private Sub CboPartQty_Enter(sender As Object, e As System.EventArgs) Handles CboPartQty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboPartQty_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboPartQty.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboPFCharges.Focus()
        End If
    End Sub

    Private Sub CboPartQty_Leave(sender As Object, e As System.EventArgs) Handles CboPartQty.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub CboPartQty_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CboPartQty.SelectedIndexChanged

    End Sub

    Private Sub CboPFCharges_Enter(sender As Object, e As System.EventArgs) Handles CboPFCharges.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboPFCharges_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboPFCharges.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboInspection.Focus()
        End If
    End Sub

    Private Sub CboPFCharges_Leave(sender As Object, e As System.EventArgs) Handles CboPFCharges.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub CboPFCharges_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CboPFCharges.SelectedIndexChanged

    End Sub

    Private Sub CboInspection_Enter(sender As Object, e As System.EventArgs) Handles CboInspection.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboInspection_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboInspection.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Focus enters the grid at row 1, column 1, which is the first row calc reads and the
            ' product-name column.
            With Msf
                .Row = 1
                .Col = 1
                .Focus()
            End With
        End If
    End Sub

    Private Sub CboInspection_Leave(sender As Object, e As System.EventArgs) Handles CboInspection.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub CboInspection_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CboInspection.SelectedIndexChanged

    End Sub

    Private Sub Msf_Click(sender As Object, e As System.EventArgs) Handles Msf.Click

    End Sub

    Private Sub Msf_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Escape is the only key that leaves the grid for Remarks. Other keys are left to the grid
        ' itself.
        If e.KeyCode = Keys.Escape Then
            CboRemarks.Focus()
        End If
    End Sub

    Private Sub TxtRndOff_Enter(sender As Object, e As System.EventArgs) Handles TxtRndOff.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRndOff_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtRndOff.KeyDown
        ' Enter recomputes the PO total from the current total and round-off, the same way calc
        ' does, and then moves focus to the PO total.
        If e.KeyCode = Keys.Enter Then
            TxtPOTotal.Text = Val(TxtTotal.Text) + Val(TxtRndOff.Text)
            TxtPOTotal.Text = IIf(Val(TxtPOTotal.Text) = 0, "", Format(Val(TxtPOTotal.Text), "0.00"))
            TxtPOTotal.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rounds the total to a whole number and stores the difference as the round-off.
            ' For example, a total of 32.30 gives a PO total of "32" and a round-off of "-0.30",
            ' and the PO total is then shown as "32.00". Focus stays in this box.
            TxtPOTotal.Text = Format(Val(TxtTotal.Text), "0")
            TxtRndOff.Text = Format(Val(TxtPOTotal.Text) - Val(TxtTotal.Text), "0.00")
            TxtPOTotal.Text = IIf(Val(TxtPOTotal.Text) = 0, "", Format(Val(TxtPOTotal.Text), "0.00"))
        End If
    End Sub

    Private Sub TxtRndOff_Leave(sender As Object, e As System.EventArgs) Handles TxtRndOff.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtRndOff_TextChanged(sender As Object, e As System.EventArgs) Handles TxtRndOff.TextChanged

    End Sub

    Private Sub CboRemarks_Enter(sender As Object, e As System.EventArgs) Handles CboRemarks.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboRemarks_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboRemarks.KeyDown
        ' Escape returns to the grid and Enter goes on to the round-off box, so Remarks sits
        ' between the grid and the totals.
        If e.KeyCode = Keys.Escape Then
            Msf.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            TxtRndOff.Focus()
        End If
    End Sub

    Private Sub CboRemarks_Leave(sender As Object, e As System.EventArgs) Handles CboRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboRemarks_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CboRemarks.SelectedIndexChanged

    End Sub

    Private Sub TxtPOTotal_Enter(sender As Object, e As System.EventArgs) Handles TxtPOTotal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPOTotal_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtPOTotal.KeyDown
        ' Enter is the only key acted on here and calls Save. Every other key is marked handled in
        ' KeyDown.
        If e.KeyCode = Keys.Enter Then
            Save()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtPOTotal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPOTotal.KeyPress
        ' Every typed character is discarded, so the PO total can only change through the code
        ' that sets it.
        e.Handled = True
    End Sub

    Private Sub TxtPOTotal_Leave(sender As Object, e As System.EventArgs) Handles TxtPOTotal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPOTotal_TextChanged(sender As Object, e As System.EventArgs) Handles TxtPOTotal.TextChanged

    End Sub
End Class
