' Handles key presses on the DataView grid, each acting on the selected row. D writes that row's
' RefNo, bill number, year control and date as labelled lines to SupSalPrint.txt in
' conset.SKCurDir, then calls RecPrint. S writes the same file, sets SalesTable and
' CollectionTable, calls ViewShow and shows C1FlexGrid2. Escape hides the view panels and returns
' focus to TxtName. Delete marks the row as deleted in ProformaInvoice and then in collection, and
' reloads the grid through CmdView_Click only when both updates succeed.
Imports System.Data.SqlClient
Partial Public Class FrmProformaInvoice
    Inherits System.Windows.Forms.Form

    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        Dim RD As SqlDataReader
        Dim Qstr As String
        Dim ConfTF As Boolean
        Dim Reason As String

        'PrintReport
        If e.KeyCode = Keys.D Then
            With DataView '  **** For Note Print *****
                Try
                ' Both print branches use file number 1, and the Finally closes it even if a cell
                ' read throws, so the next FileOpen on that number does not fail because it is
                ' still open.
                FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                ' Each label is padded with Space so every colon falls in the same column: "RefNo"
                ' (5 characters) plus 7 spaces and "YearControl" (11) plus 1 both come to 12.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", .CurrentRow.Index).Value))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Trim(.Item("BillNo", .CurrentRow.Index).Value))
                PrintLine(1, "BillType" & Space(4) & ":" & "I")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", .CurrentRow.Index).Value))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy"))
                Finally
                FileClose(1)
                End Try
            End With
            ' RecPrint runs only after the file is closed, and Exit Sub stops the D press before
            ' the other key checks.
            RecPrint()
            Exit Sub
        End If

        'View
        If e.KeyCode = Keys.S Then
            ViewShowTF = True
            With DataView '  **** For Hist Need *****
                ' On the grid's last row, S exits without writing the file or showing the view,
                ' though ViewShowTF has already been set True.
                If .CurrentCell.RowIndex = .Rows.Count - 1 Then Exit Sub
                If (ViewShowTF = False) Then Exit Sub
                Try
                FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                ' Unlike the D branch, BillNo goes through Val here, so "12A" is written as 12.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", .CurrentCell.RowIndex).Value))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("BillNo", .CurrentCell.RowIndex).Value))
                PrintLine(1, "BillType" & Space(4) & ":" & "I")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", .CurrentCell.RowIndex).Value))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("RDate", .CurrentCell.RowIndex).Value, "dd/MMM/yyyy"))
                Finally
                FileClose(1)
                End Try

                ' The table names are set before ViewShow is called, after the file is closed.
                SalesTable = "Sales"
                CollectionTable = "Collection"
                ViewShow()

            End With
            C1FlexGrid2.Visible = True
        End If

        'Back
        If e.KeyCode = Keys.Escape Then
            ' Escape undoes what S set up by hiding both panels and clearing ViewShowTF.
            FrameView.Visible = False
            C1FlexGrid2.Visible = False
            ViewShowTF = False
            TxtName.Focus()
        End If

        'Delete - Del
        If e.KeyCode = Keys.Delete Then
            ' A collection row with the same RefNo, BillNo, YearControl and RDate whose bckup is
            ' 'Y' blocks the delete; isnull makes a NULL bckup count as empty, so it does not
            ' block.
            Qstr = "select * from collection C where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and isnull(bckup,'')='Y'"
            RD = SKDATA(Qstr, TranCon)

            ' Only one Read is needed to know whether a match exists, and the reader is closed
            ' before TranCon is used for the updates.
            Dim Found As Boolean = RD.Read
            RD.Close()
            If Found = True Then
                MsgBox("Not Allow Delete")
                Exit Sub
            End If

            If MsgBox("Confirm Delete", MsgBoxStyle.YesNo, "J.Smith") = vbYes Then

                ConfTF = False
                Reason = InputBox("Enter the Reason")

                ' The trimmed reason needs at least 5 characters; a cancelled InputBox returns an
                ' empty string and is rejected here as well.
                If Len(Trim(Reason)) < 5 Then
                    MsgBox("Invalid Reason")
                    Exit Sub
                End If

                ' The row is kept but flagged: de becomes 'Y', and the reason, the staff code from
                ' lblusercode and the current date and time are stored, with Transfered cleared.
                ' DeTime is built from unpadded parts, so 9:05:03 is stored as 9:5:3.
                Qstr = "Update ProformaInvoice set Transfered='',DelReason='" & Replace(Trim(Reason), "'", "''") & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "'"

                ' The collection update runs only if the ProformaInvoice update returns True, and
                ' ConfTF becomes True only when both do.
                If SKCREATE(Qstr, TranCon) = True Then
                    Qstr = "Update collection set Transfered='',DelReason='" & Replace(Trim(Reason), "'", "''") & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView.Item("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView.Item("BillNo", DataView.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataView.Item("YearControl", DataView.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataView.Item("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "'"
                    If SKCREATE(Qstr, TranCon) = True Then ConfTF = True
                End If

                If ConfTF = True Then
                    ' Calls the view button's handler with SKClick to reload the grid after a
                    ' successful delete.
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
