' Handles keys pressed on the DataView grid for its selected row. D and S both rewrite
' SupSalPrint.txt in SKCurDir with the row's reference, bill number, type I, year control and date
' as label:value lines. D then calls RecPrint, while S sets the sales and collection table names,
' calls ViewShow and shows C1FlexGrid2. Escape hides the view panels and clears ViewShowTF. Delete
' soft-deletes the row's POInvoice and collection records after a check, a confirmation and a
' reason.
Imports System.Data.SqlClient
Partial Public Class FrmPO
    Inherits System.Windows.Forms.Form

    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        If e.KeyCode = Keys.D Then
            With DataView
                ' OpenMode.Output replaces any earlier contents, so the file only ever holds the
                ' latest row.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                ' Each label is padded to 12 characters so the colons line up: RefNo is 5 + 7,
                ' RecIssNo 8 + 4, YearControl 11 + 1. Val keeps only the leading number, so "12A"
                ' is written as 12.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", .CurrentRow.Index).Value))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Trim(.Item("BillNo", .CurrentRow.Index).Value))
                PrintLine(1, "BillType" & Space(4) & ":I")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", .CurrentRow.Index).Value))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy"))
                FileClose(1)
                ' The file is closed, and so flushed to disk, before RecPrint runs.
                RecPrint()
            End With
        ElseIf e.KeyCode = Keys.S Then
            ' The flag is set before the checks below, so it stays True even when the last-row
            ' check exits early.
            ViewShowTF = True
            With DataView
                ' With the current cell on the grid's last row, nothing is written or shown.
                If .CurrentCell.RowIndex = .Rows.Count - 1 Then Exit Sub
                If ViewShowTF = False Then Exit Sub
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", .CurrentCell.RowIndex).Value))
                ' Unlike the D path, the bill number goes through Val here, so a non-numeric bill
                ' number is written as its leading number, or 0 if it has none.
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("BillNo", .CurrentCell.RowIndex).Value))
                PrintLine(1, "BillType" & Space(4) & ":I")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", .CurrentCell.RowIndex).Value))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("RDate", .CurrentCell.RowIndex).Value, "dd/MMM/yyyy"))
                FileClose(1)
                SalesTable = "Sales"
                CollectionTable = "Collection"
                ViewShow()
            End With
            C1FlexGrid2.Visible = True
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape undoes what S shows and returns focus to TxtName.
            FrameView.Visible = False
            C1FlexGrid2.Visible = False
            ViewShowTF = False
            TxtName.Focus()

        ElseIf e.KeyCode = Keys.Delete Then
            Dim dmt As SqlDataReader
            Dim SqlQy As String
            Dim Grn As Boolean
            Dim Reason As String
            ' The match uses the same four fields that are written to the file. isnull makes a
            ' null bckup count as not Y.
            SqlQy = "select * from collection C where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value) & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and isnull(bckup,'')='Y'"
            dmt = SKDATA(SqlQy, TranCon)
            Dim Blocked As Boolean = dmt.Read
            ' The reader is closed before the updates because, unless MARS is enabled, a
            ' SqlConnection cannot run other commands while a reader on it is open.
            dmt.Close()
            If Blocked = True Then MsgBox("Not Allow Delete") : Exit Sub
            If MsgBox("Confirm Delete", MsgBoxStyle.YesNo, "P.Smith") = MsgBoxResult.Yes Then
                Grn = False
                Reason = InputBox("Enter the Reason")
                ' Reasons shorter than 5 characters after trimming are refused; "late" has 4.
                ' Cancelling the InputBox gives an empty reply, which is refused too.
                If Len(Trim(Reason)) < 5 Then MsgBox("Invalid Reason") : Exit Sub
                ' The delete is a soft delete: de='Y', Transfered is cleared, and the reason,
                ' date, staff code and time are recorded. DeTime is not zero-padded, so 9:05:03 is
                ' stored as "9:5:3". Both updates run in one transaction on TranCon (fresh from the
                ' check above), kept only when both succeed.
                TRANS = TranCon.BeginTransaction
                ' Single quotes in the reason are doubled, so O'Neil is stored as O'Neil rather
                ' than ending the SQL string early.
                If SKCREATE("Update POInvoice set Transfered='',DelReason='" & Replace(Trim(Reason), "'", "''") & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value) & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "'", TranCon, TRANS) Then
                    ' The collection update runs only if the invoice update succeeded, and Grn
                    ' becomes True only when both succeed and are committed; otherwise what ran is
                    ' rolled back.
                    If SKCREATE("Update collection set Transfered='',DelReason='" & Replace(Trim(Reason), "'", "''") & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value) & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "'", TranCon, TRANS) = True Then TRANS.Commit() : Grn = True
                End If
                ' After Commit the transaction's Connection becomes Nothing, so this rollback runs
                ' only when the updates were not committed.
                If TRANS.Connection IsNot Nothing Then TRANS.Rollback()
                If Grn = True Then
                    ' On success the view button's click handler is run again, passing SKClick as
                    ' its event arguments.
                    CmdView_Click(CmdView, SKClick)
                Else
                    MsgBox("Fail")
                End If
            End If
        End If
    End Sub

    Private Sub TxtAddress3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAddress3.TextChanged

    End Sub
End Class
