' Drives keyboard entry for the branch, tax type and transport fields of the bulk invoice form,
' with Enter moving focus along a fixed chain. On the two branch combos, F1 loads only the branch
' tied to this node's active cash counter, and F3 loads every branch row with no Active filter.
' Each control calls BackColorSk with 1 on Enter and 0 on Leave. The transport chain runs
' TxtTransport, TxtVehicle, TxtDespatchDate, and Enter on the last one calls Save when the total
' is positive.
Partial Public Class FrmBulk1Invoice
    Inherits System.Windows.Forms.Form

    Private Sub CboBranchV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranchV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchV.KeyDown
        ' Enter on the voucher branch combo moves to DtpFrDate. F1 and F3 only reload the list and
        ' leave focus here.
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Trim, then doubling single quotes, keeps the node id a valid SQL literal, so A'1 is
            ' sent as 'A''1'. The subquery must return at most one active cash counter row for the
            ' node. If it returns none, the list comes back empty.
            CboBranchV = conset.FillComboBox(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(conset.Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", conset.MainCon, "")

        ElseIf e.KeyCode = Keys.F3 Then
            ' Unlike F1, this query lists inactive branches too.
            CboBranchV = conset.FillComboBox(CboBranchV, "select Branch Name,BranchCode Code from Branch ", conset.MainCon, "")

        End If

    End Sub

    Private Sub CboBranchV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter on this branch combo moves to TxtDcNo, not to the date picker used by CboBranchV.
        If e.KeyCode = Keys.Enter Then
            TxtDcNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(conset.Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", conset.MainCon, "")

        ElseIf e.KeyCode = Keys.F3 Then
            CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch ", conset.MainCon, "")

        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub


    Private Sub CboTaxType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaxType.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Only Enter is handled here, so F1 and F3 do nothing on this combo.
    ''' </summary>
    Private Sub CboTaxType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTaxType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank or space-only tax type shows a message and keeps focus here, so DtpDcDate
            ' can be reached by Enter only after a value is typed or picked.
            If Trim(CboTaxType.Text) = "" Then
                MsgBox("Invalid TaxType")
                Exit Sub
            Else
                DtpDcDate.Focus()
            End If
        End If
    End Sub

    Private Sub CboTaxType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaxType.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtDiscount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.TextChanged

    End Sub

    Private Sub TxtRndOff_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRndOff.TextChanged

    End Sub

    Private Sub TxtTotal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.TextChanged

    End Sub

    Private Sub TxtTransport_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTransport.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTransport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTransport.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtVehicle.Focus()
        End If
    End Sub

    Private Sub TxtTransport_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTransport.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtVehicle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVehicle.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtVehicle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVehicle.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDespatchDate.Focus()
        End If
    End Sub

    Private Sub TxtVehicle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVehicle.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtDespatchDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDespatchDate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDespatchDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDespatchDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val reads leading digits only, so an empty total or "abc" gives 0 and is rejected,
            ' while "12abc" gives 12 and passes. Save is reached only when the total is greater
            ' than zero.
            If Val(TxtTotal.Text) <= 0 Then
                MsgBox("Invalid Amount")
                Exit Sub
            Else
                Save()
            End If
        End If

    End Sub

    Private Sub TxtDespatchDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDespatchDate.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
