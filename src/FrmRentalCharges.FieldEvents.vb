' Event handlers for a rental charges form. Most text boxes and combos call BackColorSk with 1
' when focus enters them and with 0 when it leaves. A timer ends the program once the main form's
' from-date passes its to-date. In the DataView grid, D writes the current row's keys to
' SupSalPrint.txt and calls RecPrint, Escape hides FrameView, and Delete flags the row's
' Collection and OutStanding records in one transaction after user, backup and reason checks.
' Enter keys on ChkOpening, CboCategory and TxtTaxPer refill lists, compute tax and move focus
' along the entry order.
Imports System.Data
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmRentalCharges
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Enter handlers pass 1 and the Leave handlers pass 0; a field wired to only one of the
    ''' two events gets only that call.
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
    ''' TxtBal gets the 0 call on each Layout event rather than on Leave, so the call follows layout
    ''' passes, not focus; TxtToAmt below works the same way.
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

    ''' <summary>
    ''' The timer is disabled before the message box, so no further tick raises another message
    ''' while the box is open; End then terminates the whole program, not just this form.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If (MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value) Then
            SkTimer.Enabled = False : MsgBox("License Expired") : End
        End If
    End Sub

    ''' <summary>
    ''' Every branch reads DataView.CurrentRow, and the D and Delete branches fetch cells by column
    ''' name (RefNo, RecIssNo, YearControl, RDate, plus Branch, CashCounterCode and Node_Id for
    ''' Delete), so the grid must carry those columns.
    ''' </summary>
    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        If e.KeyCode = Keys.D Then
            With DataView
                ' Val turns a blank or non-numeric RefNo into 0, so such rows write no file and
                ' print nothing.
                If Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) <= 0 Then Exit Sub
                ' Output mode recreates the file on each press. Each label is padded to 12
                ' characters before the colon, e.g. "RefNo" plus 7 spaces and "YearControl" plus 1
                ' space, so every colon sits in column 13.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value))
                PrintLine(1, "BillType" & Space(4) & ":R")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy"))
                ' The file is closed before RecPrint runs, so its contents are flushed to disk
                ' when RecPrint is called.
                FileClose(1)
                RecPrint()
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.Delete Then
            ' A blank or non-numeric user code gives Val 0 and is refused before the "SK20" access
            ' check runs.
            If Val(Trim(frmSKSUNMAIN.lblusercode.Text)) = 0 Then MsgBox("Invalid User") : Exit Sub
            If SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then MsgBox("You are not Authorised") : Exit Sub
            Dim Str As String
            Dim aRs As SqlDataReader
            ' The row is matched on its seven key columns plus reciss='R'; isnull makes a NULL
            ' bckup count as not 'Y', so only rows explicitly marked 'Y' block the delete.
            ' Apostrophes in text keys are doubled so they stay inside the SQL quotes.
            Str = "select * from Collection C where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and reciss='R' and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' and isnull(bckup,'')='Y'"
            aRs = SKDATA(Str, TranCon)
            ' The reader is closed on both paths before the transaction starts on the same
            ' TranCon.
            If aRs.Read Then aRs.Close() : MsgBox("Not Allow Delete") : Exit Sub
            aRs.Close()
            ' Answering No leaves both tables untouched and shows no message.
            If MsgBox("Confirm Delete", MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.Yes Then
                Dim f As Boolean = False
                Dim Str1 As String = InputBox("Delete Reason", "S.Solsatro")
                ' Cancelling the InputBox returns an empty string, which fails this check; the
                ' reason is trimmed first, so "wrong bill" (10 letters) passes but a padded
                ' 8-letter reason does not.
                If Len(Trim(Str1)) < 10 Then MsgBox("Reason Minimum 10 Letters") : Exit Sub
                ' The delete is a flag: de='Y' with the reason, staff code and time is written and
                ' Transfered is cleared. Rows are not removed. DeTime is not zero-padded, e.g.
                ' 9:05:07 is stored as "9:5:7". Both updates run in one transaction on TranCon
                ' (fresh from the check above), kept only when both succeed.
                TRANS = TranCon.BeginTransaction
                If SKCREATE("Update Collection  set Transfered='',DelReason='" & Replace(Trim(Str1), "'", "''") & "',de='Y',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' ", TranCon, TRANS) = True Then
                    ' OutStanding is updated only after the Collection update reports success, and
                    ' f becomes True only when both succeed and are committed; otherwise what ran
                    ' is rolled back.
                    If SKCREATE("Update OutStanding set Transfered='',DelReason='" & Replace(Trim(Str1), "'", "''") & "',de='Y',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' ", TranCon, TRANS) = True Then TRANS.Commit() : f = True
                End If
                ' After Commit, SqlTransaction.Connection is Nothing, so this rollback runs only
                ' when Commit was not reached, whether the first or the second update failed.
                If TRANS.Connection IsNot Nothing Then TRANS.Rollback()
                If f Then
                    ' On success the view button's click handler is re-run with SKClick as its
                    ' event argument; on failure only "Fail" is shown.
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
        ' Enter on the opening check box moves focus to the collection-mode combo.
        If e.KeyCode = Keys.Enter Then CboColl.Focus()
    End Sub

    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank category or "ALL" loads every customer not flagged de='Y'; any other text
            ' filters on that category, with apostrophes doubled.
            If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
            Else
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
            End If

        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 refills the category list from distinct Customer categories, passing "ALL" as
            ' well so the no-filter choice tested above can be selected.
            CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category From Customer Order By Category", MainCon, "ALL")
        End If
    End Sub

    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged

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
            ' TxtTax is reset to 0 first, so a blank, zero or non-numeric percentage leaves the
            ' tax at 0.
            TxtTax.Text = 0
            If Val(TxtTaxPer.Text) <> 0 Then
                ' Tax is the amount times the percentage over 100, rounded by the "0" format to a
                ' whole number; e.g. amount 1255 at 18 gives 225.9, shown as 226.
                TxtTax.Text = Format((Val(TxtAmount.Text) * Val(Val(TxtTaxPer.Text) / 100)), "0")
            End If

            ' CASH and CREDIT BALANCE need no bank, so focus skips to remarks; every other
            ' collection mode goes to CboBank.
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

    Private Sub TxtTaxPer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTaxPer.TextChanged

    End Sub

    ''' <summary>
    ''' TxtRemarks2 has an Enter handler here but no Leave handler, so only the 1 call is made for
    ''' it.
    ''' </summary>
    Private Sub TxtRemarks2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks2.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
