' Keyboard-driven data entry for the bulk invoice header's branch, tax type, transport, vehicle
' and despatch date fields. Each field calls BackColorSk with 1 when it gains focus and 0 when it
' loses it. Pressing Enter moves focus to the next field, so the header is typed in a fixed order.
' Two fields check their input before moving on, and Enter on the despatch date is the point where
' Save is called. F1 and F3 on the branch combos reload their lists from the Branch table through
' conset.FillComboBox.
Imports C1.Win.C1FlexGrid

Partial Public Class FrmBulkInvoice
    Inherits System.Windows.Forms.Form

#Region "SK"
    Private Sub CboBranchV_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranchV.Enter

        ' Each Enter handler passes 1 and its Leave handler passes 0, so keep both in place for
        ' any new field that joins the chain.
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranchV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchV.KeyDown
        ' Enter goes to DtpFrDate. F1 lists only active branches whose code matches this node's
        ' active cash counter, while F3 lists every branch, inactive ones included.
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
        If e.KeyCode = Keys.F1 Then
            ' Single quotes in the node id are doubled so a value like ab'c stays inside the SQL
            ' literal. The = comparison requires the subquery to return at most one row, as SQL
            ' Server raises an error otherwise.
            CboBranchV = conset.FillComboBox(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(conset.Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", conset.MainCon, "")
        End If
        If e.KeyCode = Keys.F3 Then CboBranchV = conset.FillComboBox(CboBranchV, "select Branch Name,BranchCode Code from Branch ", conset.MainCon, "")
    End Sub

    Private Sub CboBranchV_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranchV.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Enter

        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Same lookups as CboBranchV, but Enter moves on to TxtDcNo instead.
        If e.KeyCode = Keys.Enter Then TxtDcNo.Focus()
        If e.KeyCode = Keys.F1 Then
            CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(conset.Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", conset.MainCon, "")
        End If
        If e.KeyCode = Keys.F3 Then CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch ", conset.MainCon, "")
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub CboTaxType_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTaxType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTaxType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTaxType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Trim makes whitespace-only text count as empty, so typing "  " still shows the
            ' message and keeps focus on the combo.
            If Trim(CboTaxType.Text) = "" Then
                MsgBox("Invalid TaxType")
                Exit Sub
            End If
            DtpDcDate.Focus()
        End If
    End Sub

    Private Sub CboTaxType_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTaxType.Leave
        BackColorSk(sender, 0)
    End Sub

#End Region
    Private Sub TxtDiscount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscount.TextChanged

    End Sub

    Private Sub TxtRndOff_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRndOff.TextChanged

    End Sub

    Private Sub TxtTotal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotal.TextChanged

    End Sub

    Private Sub TxtTransport_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTransport.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTransport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTransport.KeyDown
        ' Transport, vehicle and despatch date form the last stretch of the Enter chain before
        ' saving.
        If e.KeyCode = Keys.Enter Then TxtVehicle.Focus()
    End Sub

    Private Sub TxtTransport_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTransport.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtVehicle_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtVehicle.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub TxtVehicle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVehicle.KeyDown
        If e.KeyCode = Keys.Enter Then TxtDespatchDate.Focus()
    End Sub

    Private Sub TxtVehicle_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtVehicle.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtDespatchDate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDespatchDate.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub TxtDespatchDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDespatchDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val takes the leading number in the text, so an empty or non-numeric total ("",
            ' "abc") reads as 0 and a negative total reads below 0, and both are rejected. A total
            ' of "12abc" reads as 12 and passes.
            If Val(TxtTotal.Text) <= 0 Then
                MsgBox("Invalid Amount")
                Exit Sub
            End If
            ' Save is reached from here only after the total check.
            Save()
        End If
    End Sub

    Private Sub TxtDespatchDate_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDespatchDate.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
