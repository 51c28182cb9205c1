' Handles keyboard navigation and focus colouring for the branch, branch-filter, tax type and
' remarks inputs of the invoice form. Pressing Enter moves focus along a fixed chain: branch to DC
' number, branch filter to from-date, tax type to DC date, and remarks to discount. F1 reloads a
' branch combo with only the active branch tied to the active cash counter for Node_Id, while F3
' reloads it with every branch. Each Enter/Leave pair calls BackColorSk with 1 on entry and 0 on
' exit.
Imports Microsoft.SqlServer.Management.Smo
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class FrmGas1Invoice
    Inherits System.Windows.Forms.Form

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDcNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The query yields Name and Code columns. Node_Id is trimmed and its single quotes are
            ' doubled before being spliced into the SQL literal. A null Active counts as active
            ' through isnull. The subquery is compared with =, so it must return at most one
            ' branchcode.
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        ElseIf e.KeyCode = Keys.F3 Then
            ' F3 applies no filter, so inactive branches and those not linked to the counter are
            ' listed too.
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch ", MainCon, "")
        End If
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub CboBranchV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Enter
        ' Passes 1 here, and the Leave handler passes 0 for the same control.
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranchV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchV.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' This uses the same F1 filter as CboBranch, but for the branch combo that is followed
            ' by the from-date picker.
            CboBranchV = FillComboBox(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        ElseIf e.KeyCode = Keys.F3 Then
            CboBranchV = FillComboBox(CboBranchV, "select Branch Name,BranchCode Code from Branch ", MainCon, "")
        End If
    End Sub

    Private Sub CboBranchV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchV.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranchV_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranchV.SelectedIndexChanged

    End Sub

    Private Sub CboTaxType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaxType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTaxType_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTaxType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank or whitespace-only tax type shows a message and leaves focus here. Only a
            ' non-blank value advances to the DC date.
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

    Private Sub TxtRemarks_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged

    End Sub

    Private Sub TxtTotal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotal.TextChanged

    End Sub

End Class
