' Event handlers for the form's entry fields and its grid of saved records. Most handlers call
' BackColorSk with 1 when a control gains focus and with 0 when it loses focus. The grid's KeyDown
' handler maps keys to actions. D writes the selected row's bill keys to SupSalPrint.txt and calls
' RecPrint, and Escape hides FrameView. Delete runs user, permission, backup-flag and reason
' checks, marks the row's Collection and OutStanding records as deleted in one transaction, then
' reloads the grid through CmdView_Click. Other handlers fill the customer list by category,
' compute tax from a percentage and route focus, and a timer ends the program once MainForm's
' from-date passes its to-date.
Imports System.Data.SqlClient
Partial Public Class FrmSparesSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter handlers pass 1 and the matching Leave handlers pass 0 to BackColorSk, so a control's
    ''' focus styling is set on entry and reset on exit.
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
    ''' This is tied to Layout rather than Leave, so the 0 call runs whenever the box is laid out,
    ''' such as when the form first shows or resizes.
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
    ''' Each tick compares the two date pickers on MainForm, so the check follows whatever values
    ''' those pickers hold at that moment.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            ' The timer is stopped before the message box because the box's message loop still
            ' lets Tick fire. End then terminates the whole application, not just this form.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        ' Plain D is matched with no modifier check, so any D keystroke in the grid starts a
        ' print.
        If e.KeyCode = Keys.D Then
            With DataView
                ' Val gives 0 for blank or non-numeric text, so a row without a positive RefNo
                ' does nothing.
                If Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) <= 0 Then Exit Sub
                ' File number 1 is opened for Output, so any earlier SupSalPrint.txt in SKCurDir
                ' is replaced. File number 1 must not already be open elsewhere when this runs.
                FileOpen(1, SKCurDir + "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))         ''OPEN
                ' Each label is padded to 12 characters ("RefNo" is 5 plus 7 spaces, "YearControl"
                ' is 11 plus 1), so the colons line up. BillType is always written as R.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value))
                PrintLine(1, "BillType" & Space(4) & ":" & "R")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value))
                ' The date is written as a two-digit day, a three-letter month and a four-digit
                ' year, the same pattern the delete queries use for RDate.
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy"))
                ' The file is closed before RecPrint runs so that its contents are complete on
                ' disk.
                FileClose(1)
                Call RecPrint()
            End With

        ElseIf e.KeyCode = Keys.Escape Then
            FrameView.Visible = False

        ElseIf e.KeyCode = Keys.Delete Then
            ' The user code is the Val of the main form's label, so blank or non-numeric text
            ' gives 0 and is rejected before any permission check.
            If Val(Trim(frmSKSUNMAIN.lblusercode.Text)) = 0 Then MsgBox("Invalid User") : Exit Sub
            ' Permission comes from SKAccess with "SK20" and the user code. A False result blocks
            ' the delete.
            If SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then MsgBox("You are not Authorised") : Exit Sub
            ' The row is identified by seven key columns: RefNo, RecIssNo, Branch, YearControl,
            ' RDate, CashCounterCode and Node_Id. Text values have their single quotes doubled so
            ' they stay inside the SQL literals. This check also requires reciss='R' and a bckup
            ' value of 'Y', with null treated as empty. Any matching row blocks the delete.
            Dim Sqlstr As String = "select * from Collection C where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and reciss='R' and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' and isnull(bckup,'')='Y'"
            Dim DE As SqlDataReader
            ' The reader runs on TranCon and is closed on both paths before TranCon starts the
            ' transaction below.
            DE = SKDATA(Sqlstr, TranCon)
            If DE.Read Then DE.Close() : MsgBox("Not Allow Delete") : Exit Sub
            DE.Close()
            If MsgBox("Confirm Delete", vbYesNo, "Sales Desk") = vbYes Then
                Dim D As Boolean = False
                Dim DeletReason As String
                ' InputBox returns an empty string on Cancel, so cancelling fails the length check
                ' and aborts with the message. A reason such as "wrong item" (10 characters,
                ' including the space) passes the check.
                DeletReason = InputBox("Delete Reason", "Sales Desk")
                If Len(Trim(DeletReason)) < 10 Then MsgBox("Reason Minimum 10 Letters") : Exit Sub
                ' The rows are only marked, not removed. de='Y' marks them, Transfered is cleared,
                ' and the reason, staff code and time are stored. The time is built without zero
                ' padding, so 9h 5m 3s is stored as "9:5:3". Both updates run in one transaction on
                ' TranCon (fresh from the check above), kept only when both succeed.
                TRANS = TranCon.BeginTransaction
                ' The WHERE clause uses the same seven key columns as the check. The OutStanding
                ' update is tried only after the Collection update succeeds, and DeStaff records
                ' the same user code that passed the checks above.
                If SKCREATE("Update Collection  set Transfered='',DelReason='" & Replace(Trim(DeletReason), "'", "''") & "',de='Y',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' ", TranCon, TRANS) Then
                    ' Commit happens only here, after both updates succeed, and it is the only
                    ' place D is set.
                    If SKCREATE("Update OutStanding set Transfered='',DelReason='" & Replace(Trim(DeletReason), "'", "''") & "',de='Y',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView.Item("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Replace(Trim(DataView.Item("CashCounterCode", DataView.CurrentRow.Index).Value), "'", "''") & "' and node_id='" & Replace(Trim(DataView.Item("Node_Id", DataView.CurrentRow.Index).Value), "'", "''") & "' ", TranCon, TRANS) Then TRANS.Commit() : D = True
                End If
                ' D becomes True only when both updates succeed and are committed. Otherwise what
                ' ran is rolled back, the user sees "Fail" and the list is not refreshed.
                If TRANS.Connection IsNot Nothing Then TRANS.Rollback()
                If D = True Then
                    ' The grid is reloaded by calling the view button's handler directly, with
                    ' SKClick as the event arguments.
                    CmdView_Click(CmdView, SKClick)
                Else : MsgBox("Fail")
                End If
            End If
        End If
    End Sub

    Private Sub ChkOpening_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkOpening.CheckedChanged

    End Sub

    Private Sub ChkOpening_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkOpening.KeyDown
        ' Pressing Enter on the checkbox moves focus to the collection combo, continuing the
        ' keyboard entry order.
        If e.KeyCode = Keys.Enter Then CboColl.Focus()
    End Sub

    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Blank or "ALL" lists every customer whose de is not 'Y'. Any other text filters on
            ' an exact category match, with quotes doubled. Both queries sort by name and return
            ' the code as the second column.
            If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
            Else
                CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the distinct, sorted categories from Customer and passes "ALL", which the
            ' Enter branch treats as no filter.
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
            ' Tax is reset to 0 first, so a zero or non-numeric percentage leaves it at 0.
            ' Otherwise it is the amount times the percentage over 100, rounded to a whole number.
            ' For example, 250 at 18 gives 45, and 1234 at 5 gives 61.7, shown as 62.
            TxtTax.Text = 0
            If Val(TxtTaxPer.Text) <> 0 Then
                TxtTax.Text = Format(Val(TxtAmount.Text) * Val((Val(TxtTaxPer.Text)) / 100), "0")
            End If
            ' For the collection types CASH and CREDIT BALANCE, focus skips the bank field and
            ' goes to the remarks. Every other collection text goes to CboBank.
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

    Private Sub TxtTaxPer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTaxPer.TextChanged

    End Sub

    Private Sub TxtRemarks2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks2.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
