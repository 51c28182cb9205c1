' Handles keyboard and focus events for the branch, tax type and remarks fields of the gas invoice
' form. Pressing Enter moves focus along a fixed order: branch to DC number, the second branch box
' to from-date, tax type to DC date, and remarks to discount. F1 and F3 reload either branch list
' from the database through conset. The Enter and Leave handlers call BackColorSk with 1 or 0 on
' the control that gains or loses focus.
Partial Public Class FrmGasInvoice
    Inherits System.Windows.Forms.Form

    Private Sub CboBranch_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDcNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists only branches whose Active is not 'N' (a null Active also passes) and that
            ' match this node's cash counter. Single quotes in the node id are doubled so it stays
            ' inside the SQL string literal.
            CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" + Replace(Trim(conset.Node_Id), "'", "''") + "' and isnull(active,'')<>'N')", conset.MainCon, "")
        ElseIf e.KeyCode = Keys.F3 Then
            ' F3 drops every filter and lists all branches, active or not.
            CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch ", conset.MainCon, "")
        End If
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub CboBranchV_Enter(sender As System.Object, e As System.EventArgs) Handles CboBranchV.Enter
        ' Passes 1 on entry; the Leave handler passes 0 to the same helper.
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranchV_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles CboBranchV.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Runs the same two lookups as the first branch box, filling this box instead.
            CboBranchV = conset.FillComboBox(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" + Replace(Trim(conset.Node_Id), "'", "''") + "' and isnull(active,'')<>'N')", conset.MainCon, "")
        ElseIf e.KeyCode = Keys.F3 Then
            CboBranchV = conset.FillComboBox(CboBranchV, "select Branch Name,BranchCode Code from Branch ", conset.MainCon, "")
        End If
    End Sub

    Private Sub CboBranchV_Leave(sender As System.Object, e As System.EventArgs) Handles CboBranchV.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranchV_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboBranchV.SelectedIndexChanged

    End Sub

    Private Sub CboTaxType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaxType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTaxType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTaxType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Trim makes a text of only spaces count as blank; focus then stays here instead of
            ' moving on.
            If Trim(CboTaxType.Text) = "" Then
                MsgBox("Invalid TaxType")

            Else
                DtpDcDate.Focus()
            End If
        End If
    End Sub

    Private Sub CboTaxType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaxType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDiscount.Focus()
        End If
    End Sub

    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged

    End Sub

    Private Sub TxtTotal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.TextChanged


    End Sub
End Class
