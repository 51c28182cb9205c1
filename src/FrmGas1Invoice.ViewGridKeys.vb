' Handles keys pressed on the MsfView grid, always acting on its current row. Escape hides
' FrameView. Delete marks the row's invoice and its linked records as deleted in one transaction
' and then reloads the grid. D writes the row's keys to a text file just before calling RecPrint.
' P prints the grid, and F4 exports it to an .xls file that is then opened in Excel.
Imports C1.Win.C1FlexGrid

Partial Public Class FrmGas1Invoice
    Inherits System.Windows.Forms.Form

    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            FrameView.Visible = False
        ElseIf e.KeyCode = Windows.Forms.Keys.Delete Then
            ' DefaultButton2 makes No the default, so pressing Enter at the prompt cancels the
            ' delete.
            If MsgBox("Confirm Delete", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Gas Billing") = MsgBoxResult.Yes Then
                Dim strDeleteReason As String
                strDeleteReason = InputBox("Delete Reason", "Gas Billing")
                ' The reason is trimmed before it is counted. For example, "  bad entry " trims to
                ' 9 characters and is refused. A cancelled InputBox also fails this check.
                If Len(Trim(strDeleteReason)) < 10 Then
                    MsgBox("Reason Minimum 10 Letters")
                    Exit Sub
                End If
                With Me.MsfView
                    ' The row is matched on RefNo, RecIssNo, Branch, YearControl, RDate and
                    ' BillNo. GasDC and GasSales also match CusCode, but OutStanding and
                    ' Collection do not. Each later update runs only if the one before it returned
                    ' True. All run in one transaction on TranCon, reopened first to close any reader
                    ' left on it, and are kept only when all succeed; else rolled back below.
                    TranCon.Close() : TranCon.Open() : TRANS = TranCon.BeginTransaction
                    ' Numeric keys go through Val, so a blank or non-numeric cell becomes 0. Text
                    ' keys have single quotes doubled, and dates are written as dd/MMM/yyyy. This
                    ' step detaches matching GasDC rows by clearing Transfered and Adjt. The Adjt*
                    ' key columns are left as they are.
                    If SKCREATE("Update GasDC set Transfered='',Adjt='' where Adjtrefno=" & Val(.Item(.Row, "RefNo") & "") & " and AdjtRecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and AdjtBranch=" & Val(.Item(.Row, "Branch") & "") & " and AdjtYearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and AdjtDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and AdjtBillNo='" & Replace(Trim(.Item(.Row, "BillNo") & ""), "'", "''") & "' and CusCode=" & Val(.Item(.Row, "CusCode") & "") & " ", TranCon, TRANS) = True Then
                        ' The deleting user comes from frmSKSUNMAIN.lblusercode. detime is built
                        ' from unpadded parts, so 09:05:03 is stored as 9:5:3.
                        If SKCREATE("Update OutStanding set Transfered='',DelReason='" & Replace(Trim(strDeleteReason), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and Branch=" & Val(.Item(.Row, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and BillNo='" & Replace(Trim(.Item(.Row, "BillNo") & ""), "'", "''") & "'  ", TranCon, TRANS) = True Then
                            If SKCREATE("Update Collection set Transfered='',DelReason='" & Replace(Trim(strDeleteReason), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and Branch=" & Val(.Item(.Row, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and BillNo='" & Replace(Trim(.Item(.Row, "BillNo") & ""), "'", "''") & "' ", TranCon, TRANS) = True Then
                                ' The subquery finds GasDC rows through the Adjt* key columns,
                                ' which the first update left unchanged, so it still matches after
                                ' that update. The SubProduct table lives in the MAINDB database,
                                ' reached through the same transaction.
                                If SKCREATE("Update " & MAINDB & ".Dbo.SubProduct set Transfered='',LBillDate=Null where SubCode in(select SubCode from GasDC where Adjtrefno=" & Val(.Item(.Row, "RefNo") & "") & " and AdjtRecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and AdjtBranch=" & Val(.Item(.Row, "Branch") & "") & " and AdjtYearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and AdjtDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and AdjtBillNo='" & Replace(Trim(.Item(.Row, "BillNo") & ""), "'", "''") & "' and CusCode=" & Val(.Item(.Row, "CusCode") & "") & ") ", TranCon, TRANS) = True Then
                                    ' GasSales is flagged last, so the invoice is marked deleted
                                    ' only after every related record has been updated. If a step
                                    ' returns False, the steps before it are rolled back below.
                                    If SKCREATE("Update GasSales set Transfered='',DelReason='" & Replace(Trim(strDeleteReason), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and Branch=" & Val(.Item(.Row, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and BillNo='" & Replace(Trim(.Item(.Row, "BillNo") & ""), "'", "''") & "' and CusCode=" & Val(.Item(.Row, "CusCode") & "") & " ", TranCon, TRANS) = True Then
                                        TRANS.Commit()
                                        MsgBox("Delete Success")
                                        ' The grid is reloaded only after the commit, so the
                                        ' deleted invoice is re-read from the committed data.
                                        CmdView_Click(CmdView, SKClick)
                                    Else
                                        MsgBox("Fail Kindly ReTry")
                                    End If
                                Else
                                    MsgBox("Fail Kindly ReTry")
                                End If
                            Else
                                MsgBox("Fail Kindly ReTry")
                            End If
                        Else
                            MsgBox("Fail Kindly ReTry")
                        End If
                    Else
                        MsgBox("Fail Kindly ReTry")
                    End If
                    ' After Commit the transaction's Connection is Nothing, so this rollback runs
                    ' only on the failure paths.
                    If TRANS.Connection IsNot Nothing Then TRANS.Rollback()
                End With
            End If
        ElseIf e.KeyCode = Windows.Forms.Keys.D Then
            With Me.MsfView
                ' Rows whose RefNo is blank, zero or negative are ignored.
                If Val(.Item(.Row, "RefNo") & "") <= 0 Then Exit Sub
                ' File number 1 is opened for Output, so any earlier SupSalPrint.txt in SKCurDir
                ' is overwritten.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                ' Each label is padded with Space so the colon falls in column 13. For example,
                ' "RefNo" (5 letters) plus 7 spaces and "RecIssNo" (8) plus 4 both reach 12 before
                ' the colon.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item(.Row, "RefNo") & ""))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item(.Row, "RecIssNo") & ""))
                ' BillType is always written as J, whatever the row holds.
                PrintLine(1, "BillType" & Space(4) & ":" & "J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item(.Row, "YearControl") & ""))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy"))
                FileClose(1)
                ' RecPrint is called only after FileClose, so the file is fully written when it
                ' runs.
                RecPrint()
            End With
        ElseIf e.KeyCode = Windows.Forms.Keys.P Then
            Dim objPrintDoc As System.Drawing.Printing.PrintDocument
            Dim StrHead As String = ""
            ' The grid's own PrintDocument is used, and its default page range is set to page 1
            ' only.
            objPrintDoc = MsfView.PrintParameters.PrintDocument
            With objPrintDoc.DefaultPageSettings
                .Landscape = False
                .PrinterSettings.MinimumPage = 1
                .PrinterSettings.MaximumPage = 1
                .PrinterSettings.FromPage = 1
                .PrinterSettings.ToPage = 1
            End With
            StrHead = ""
            ' The header shows the date range from DtpFrDate and DtpToDate, each formatted as
            ' dd/MMM/yyyy.
            StrHead = "SALES INVOICE  " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The flags fit the grid to the page width and show the page setup, print and preview
            ' dialogs. {0} and {1} in the footer are replaced by the page number and the page
            ' count.
            MsfView.PrintGrid("SALESREPORT", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog Or PrintGridFlags.ShowPreviewDialog, StrHead, " " & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Windows.Forms.Keys.F4 Then
            Dim SavDlg As New SaveFileDialog
            Dim FilNam As String = ""
            Dim objApp As Object

            SavDlg.Filter = "(*.xls)|*.xls"
            ' If the dialog is cancelled, FilNam stays blank and the check below exits.
            If SavDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                FilNam = SavDlg.FileName
            End If
            SavDlg.Dispose()
            If Trim(FilNam) = "" Then MsgBox("InValid File") : Exit Sub

            ' FileFlags.IncludeFixedCells also writes the header cells. The file is saved before
            ' Excel is looked for, so it exists even if Excel cannot be started.
            MsfView.SaveExcel(FilNam, "SALESREPORT", FileFlags.IncludeFixedCells)
            Try
                ' Excel is late-bound through COM. Any failure to create it is caught and treated
                ' as Excel not being installed.
                objApp = CreateObject("Excel.Application")
            Catch ex As Exception
                objApp = Nothing
            End Try
            If objApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' The file just saved is opened in the new Excel instance, which is then made visible.
            objApp.Workbooks.Open(FilNam)
            objApp.Visible = True
        End If
    End Sub
End Class
