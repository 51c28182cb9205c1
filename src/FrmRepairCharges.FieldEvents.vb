' Handles focus and keyboard events for the repair-charges form's entry fields and its result
' grid. Text and combo boxes call BackColorSk with 1 when they gain focus and 0 when they lose it,
' and the Enter key moves focus between fields. On the grid, D exports the selected receipt to a
' text file for RecPrint, Escape hides the grid's frame, and Delete marks the matching Collection
' and OutStanding rows as deleted in one transaction, then refreshes through CmdView_Click. A
' timer ends the application once the main form's from-date passes its to-date. The category box
' fills the party list, and the tax-percent box derives the tax from the amount.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Partial Public Class FrmRepairCharges
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Focus handlers follow one pattern: Enter passes 1 to BackColorSk and Leave passes 0.
    ''' </summary>
    Private Sub TxtDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotBal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtChqNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' This handler runs on Layout rather than on focus, so it passes 0 whenever the box lays
    ''' itself out, not only when focus leaves it.
    ''' </summary>
    Private Sub TxtBal_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtBal.Layout
        BackColorSk(sender, 0)
    End Sub


    Private Sub cboProject_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles cboProject.Layout

    End Sub

    Private Sub cboProject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboPBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Both dates come from pickers on MainForm and are checked on every tick. The timer is
        ' disabled before the message box so later ticks cannot raise the message again while it
        ' is open. End then stops the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        ' D exports the current grid row as key:value lines. A row whose RefNo is zero, negative,
        ' blank or non-numeric gives Val <= 0, so nothing is written.
        If e.KeyCode = Keys.D Then
            With DataView
                If Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) <= 0 Then Exit Sub
                ' Each key is padded to 12 characters before the colon, for example "RefNo" plus 7
                ' spaces and "YearControl" plus 1, so all values start in the same column.
                FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value))
                '-------------------------------
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value))
                '-------------------------------
                PrintLine(1, "BillType" & Space(4) & ":R")
                '-------------------------------
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(CStr(DataView.Item("YearControl", DataView.CurrentRow.Index).Value)))
                '-------------------------------
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy"))
                ' The file is closed before RecPrint runs, so every line written above is flushed
                ' to disk first.
                FileClose(1)
                RecPrint()
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape only hides the frame. The grid's data stays loaded.
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.Delete Then
            ' The user code is read from the main form's label. If the label is blank or
            ' non-numeric, Val returns 0 and the delete stops here.
            If Val(Trim(frmSKSUNMAIN.lblusercode.Text)) = 0 Then
                MsgBox("Invalid User")
                Exit Sub
            End If
            ' The delete needs permission "SK20" for this user code, in addition to the code being
            ' non-zero.
            If SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then
                MsgBox("You are not Authorised")
                Exit Sub
            End If
            Dim Sql As String
            ' The check matches the selected row on all its key columns, with reciss='R' and a
            ' bckup value of 'Y'. Any match blocks the delete. Dates use the same dd/MMM/yyyy text
            ' as the export above.
            Sql = "select * from Collection C where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and reciss='R' and YearControl='" & Trim(CStr(DataView.Item("YearControl", DataView.CurrentRow.Index).Value)) & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Trim(CStr(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value)) & "' and node_id='" & Trim(CStr(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value)) & "' and isnull(bckup,'')='Y'"

            Dim Dr As SqlDataReader = SKDATA(Sql, TranCon)
            ' The reader is closed on both paths before anything else runs on TranCon, because the
            ' transaction below starts on that same connection.
            If Dr.Read = True Then
                Dr.Close()
                MsgBox("Not Allow Delete")
                Exit Sub
            End If
            Dr.Close()


            If MsgBox("Confirm Delete", MsgBoxStyle.YesNo, "M.Ravi") = MsgBoxResult.Yes Then
                Dim Ok As Boolean
                Dim Reason As String
                Ok = False

                Reason = InputBox("Delete Reason", "M.Ravi")
                ' The reason is trimmed before it is counted, so padding with spaces does not
                ' reach the 10-character minimum.
                If Len(Trim(Reason)) < 10 Then
                    MsgBox("Reason Minimum 10 Letters")
                    Exit Sub
                End If

                ' The row is not removed. The update sets de='Y', clears Transfered, and stores
                ' the reason (single quotes doubled), the staff code and the time. The time is not
                ' zero-padded: at 09:05:07 DeTime becomes '9:5:7'.
                Sql = "Update Collection  set Transfered='',DelReason='" & Replace(Trim(Reason), "'", "''") & "',de='Y',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Trim(CStr(DataView.Item("YearControl", DataView.CurrentRow.Index).Value)) & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Trim(CStr(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value)) & "' and node_id='" & Trim(CStr(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value)) & "' "

                ' OutStanding is updated only after the Collection update succeeds, and Ok is set
                ' only when both succeed and are committed: both run in one transaction on TranCon
                ' (fresh from the check above). If the second update fails, the Collection update
                ' is rolled back and the user sees "Fail".
                TRANS = TranCon.BeginTransaction
                If SKCREATE(Sql, TranCon, TRANS) = True Then
                    ' OutStanding is filtered on the same key values as the Collection update, so
                    ' both tables mark the matching record.
                    Sql = "Update OutStanding set Transfered='',DelReason='" & Replace(Trim(Reason), "'", "''") & "',de='Y',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Trim(CStr(DataView.Item("YearControl", DataView.CurrentRow.Index).Value)) & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Trim(CStr(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value)) & "' and node_id='" & Trim(CStr(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value)) & "' "
                    If SKCREATE(Sql, TranCon, TRANS) = True Then
                        TRANS.Commit()
                        Ok = True
                    End If
                End If
                ' After Commit, an ADO.NET SqlTransaction's Connection becomes Nothing. This
                ' rollback therefore runs only when an update failed and the transaction is still
                ' open.
                If TRANS.Connection IsNot Nothing Then TRANS.Rollback()
                If Ok = True Then
                    ' On success the grid is reloaded by running the view button's click handler,
                    ' so the deleted row's new state is shown.
                    CmdView_Click(CmdView, SKClick)
                Else
                    MsgBox("Fail")
                End If
            End If

        End If
    End Sub

    Private Sub ChkOpening_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkOpening.CheckedChanged

    End Sub

    Private Sub ChkOpening_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkOpening.KeyDown
        ' Enter on the opening checkbox moves focus to the collection-type combo, CboColl.
        If e.KeyCode = Keys.Enter Then
            CboColl.Focus()
        End If
    End Sub

    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank category or "ALL" loads every customer not marked deleted. Otherwise the
            ' list is limited to the typed category, with its quotes doubled.
            If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                CmbParty = conset.FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
            Else
                CmbParty = conset.FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the distinct customer categories and passes "ALL" to FillComboBoxNormal.
            ' That is the same text the Enter branch treats as no filter.
            CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category From Customer Order By Category", MainCon, "ALL")
        End If
    End Sub

    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged

    End Sub

    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click

    End Sub


    Private Sub cbouser_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtFrAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProName.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSearchBillNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtSearchBillNoTo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNoTo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtToAmt_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtToAmt.Layout
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTaxPer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTaxPer.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTaxPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTaxPer.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtTaxPer.Text) <> 0 Then
                ' Tax is amount times percent divided by 100, rounded to a whole number by the "0"
                ' format. For example, 1234 at 5 gives 61.7, shown as 62. A zero or non-numeric
                ' percent leaves TxtTax unchanged.
                TxtTax.Text = Format(Val(TxtAmount.Text) * Val(Val(TxtTaxPer.Text) / 100), "0")
            End If
            ' For CASH and CREDIT BALANCE collections, focus skips the bank combo and goes
            ' straight to remarks. Any other collection type needs a bank, so focus goes to
            ' CboBank.
            If Trim(CboColl.Text) = "CASH" Or Trim(CboColl.Text) = "CREDIT BALANCE" Then
                TxtRemarks.Focus()
            Else
                CboBank.Focus()
            End If
        End If
    End Sub

    Private Sub TxtTaxPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTaxPer.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
