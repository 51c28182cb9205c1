' Handles keys pressed on the MsfView grid, where each row is one bill. Delete soft-deletes the
' selected bill across several tables in one transaction and then reloads the grid. D writes the
' bill's keys to a text file and calls RecPrint. P prints the grid, and F4 exports it to an Excel
' file and opens that file in Excel.
Imports System.Drawing.Printing
Partial Public Class FrmGasInvoice
    Inherits System.Windows.Forms.Form

    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape only hides the FrameView panel; no data changes.
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.Delete Then
            ' DefaultButton2 makes No the default button, so pressing Enter at the prompt does not
            ' delete.
            If MsgBox("Confirm Delete", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "M.Ravi") = MsgBoxResult.Yes Then
                Dim DON As String = InputBox("Delete Reason", "M.Ravi")
                ' The trimmed reason must have at least 10 characters: "wrong bill" (10) passes
                ' and "typo" (4) exits. Exiting here happens before the transaction is opened, so
                ' nothing is changed.
                If Len(Trim(DON)) < 10 Then MsgBox("Reason Minimum 10 Letters") : Exit Sub
                ' The updates run in this order, each only when the one before returned True. The
                ' first False skips all later updates and shows the failure message. All run in one
                ' transaction on TranCon, reopened first to close any reader left on it, and are
                ' kept only when all succeed; else rolled back below.
                TranCon.Close() : TranCon.Open() : TRANS = TranCon.BeginTransaction
                ' Finds the GasDC rows adjusted against this bill through the Adjt* key columns
                ' plus CusCode, and clears Transfered and Adjt on them. It leaves Adjtrefno and
                ' the other key columns unchanged, which is why the SubProduct subquery further
                ' down still finds these rows.
                If SKCREATE("Update GasDC set Transfered='',Adjt='' where Adjtrefno=" & Val(MsfView.Item(MsfView.Row, "RefNo") & "") & " and AdjtRecIssNo=" & Val(MsfView.Item(MsfView.Row, "RecIssNo") & "") & " and AdjtBranch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "") & " and AdjtYearControl='" & Replace(Trim(MsfView.Item(MsfView.Row, "YearControl") & ""), "'", "''") & "' and AdjtDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and AdjtBillNo='" & Replace(Trim(MsfView.Item(MsfView.Row, "BillNo") & ""), "'", "''") & "' and CusCode=" & Val(MsfView.Item(MsfView.Row, "CusCode") & "") & " ", TranCon, TRANS) = True Then
                    ' Marks the OutStanding row as deleted rather than removing it. The staff code
                    ' comes from the main form's label, and the time is built without zero
                    ' padding, so 09:05:03 is stored as "9:5:3".
                    If SKCREATE("Update OutStanding set Transfered='',DelReason='" & Replace(Trim(DON), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(MsfView.Item(MsfView.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "RecIssNo") & "") & " and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "") & " and YearControl='" & Replace(Trim(MsfView.Item(MsfView.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and BillNo='" & Replace(Trim(MsfView.Item(MsfView.Row, "BillNo") & ""), "'", "''") & "'  ", TranCon, TRANS) = True Then
                        ' Applies the same deletion marking to Collection, using the same key
                        ' columns as OutStanding.
                        If SKCREATE("Update Collection set Transfered='',DelReason='" & Replace(Trim(DON), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(MsfView.Item(MsfView.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "RecIssNo") & "") & " and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "") & " and YearControl='" & Replace(Trim(MsfView.Item(MsfView.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and BillNo='" & Replace(Trim(MsfView.Item(MsfView.Row, "BillNo") & ""), "'", "''") & "' ", TranCon, TRANS) = True Then
                            ' SubProduct lives in the database named by MAINDB. Its LBillDate is
                            ' set to Null for each SubCode that the GasDC subquery returns for
                            ' this bill.
                            If SKCREATE("Update " & MAINDB & ".Dbo.SubProduct set Transfered='',LBillDate=Null where SubCode in(select SubCode from GasDC where Adjtrefno=" & Val(MsfView.Item(MsfView.Row, "RefNo") & "") & " and AdjtRecIssNo=" & Val(MsfView.Item(MsfView.Row, "RecIssNo") & "") & " and AdjtBranch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "") & " and AdjtYearControl='" & Replace(Trim(MsfView.Item(MsfView.Row, "YearControl") & ""), "'", "''") & "' and AdjtDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and AdjtBillNo='" & Replace(Trim(MsfView.Item(MsfView.Row, "BillNo") & ""), "'", "''") & "' and CusCode=" & Val(MsfView.Item(MsfView.Row, "CusCode") & "") & ") ", TranCon, TRANS) = True Then
                                ' GasSales is marked last, and its match also includes CusCode.
                                If SKCREATE("Update GasSales set Transfered='',DelReason='" & Replace(Trim(DON), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(MsfView.Item(MsfView.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfView.Item(MsfView.Row, "RecIssNo") & "") & " and Branch=" & Val(MsfView.Item(MsfView.Row, "Branch") & "") & " and YearControl='" & Replace(Trim(MsfView.Item(MsfView.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "' and BillNo='" & Replace(Trim(MsfView.Item(MsfView.Row, "BillNo") & ""), "'", "''") & "' and CusCode=" & Val(MsfView.Item(MsfView.Row, "CusCode") & "") & " ", TranCon, TRANS) = True Then
                                    TRANS.Commit()
                                    MsgBox("Delete Success")
                                    ' Reloads the grid so the deleted bill's row is refreshed.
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
                ' Once Commit has run, the transaction's Connection is Nothing, so this line rolls
                ' back only after a failed update.
                If TRANS.Connection IsNot Nothing Then TRANS.Rollback()
            End If
        ElseIf e.KeyCode = Keys.D Then
            With MsfView
                ' A blank or non-numeric RefNo gives Val = 0, so rows without a bill are skipped.
                If Val(.Item(.Row, "RefNo") & "") <= 0 Then Exit Sub
                ' File number 1 is opened for output, which overwrites SupSalPrint.txt in SKCurDir
                ' on each press.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                ' Each label is padded to 12 characters so the colons line up: "RefNo" plus 7
                ' spaces, "RecIssNo" plus 4, "YearControl" plus 1.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item(.Row, "RefNo") & ""))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item(.Row, "RecIssNo") & ""))
                ' BillType is written as the fixed value J, not read from the grid.
                PrintLine(1, "BillType" & Space(4) & ":J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item(.Row, "YearControl") & ""))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy"))
                ' The file is closed before RecPrint runs, so all lines have been written out by
                ' then.
                FileClose(1)
                RecPrint()
            End With
        ElseIf e.KeyCode = Keys.P Then
            ' These settings change the grid's own PrintDocument, so they carry over to the
            ' PrintGrid call below.
            Dim MPrint As PrintDocument = MsfView.PrintParameters.PrintDocument
            Dim MSetup As PageSettings = MPrint.DefaultPageSettings
            MSetup.Landscape = False
            MSetup.PrinterSettings.MinimumPage = 1
            ' Minimum, maximum, from and to page are all set to 1, so the print dialog starts with
            ' a one-page range.
            MSetup.PrinterSettings.MaximumPage = 1
            MSetup.PrinterSettings.FromPage = 1
            MSetup.PrinterSettings.ToPage = 1
            ' This clears only the local variable; the page settings stay on the document.
            MSetup = Nothing
            Dim MHead As String = ""
            ' The header shows the selected range, for example "SALES INVOICE  01/Apr/2023 -
            ' 30/Apr/2023" (dates formatted from DtpFrDate and DtpToDate).
            MHead = "SALES INVOICE  " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The preview, page setup and print dialogs are each shown before printing. The
            ' footer's tab and "Page {0} of {1}" give the page number and the page count.
            MsfView.PrintGrid("SALESREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, MHead, " " & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SSaveDialog As New SaveFileDialog
            Dim MFileName As String = ""
            SSaveDialog.Filter = "(*.xls)|*.xls"
            If SSaveDialog.ShowDialog() = DialogResult.OK Then
                MFileName = SSaveDialog.FileName
            End If
            SSaveDialog.Dispose()
            If Trim(MFileName) = "" Then MsgBox("InValid File") : Exit Sub
            ' IncludeFixedCells also writes the grid's fixed header cells to the sheet.
            MsfView.SaveExcel(MFileName, "SALESREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim XlApp As Object = Nothing
            Try
                ' Excel is bound late through CreateObject, so any failure to start it is caught
                ' and XlApp stays Nothing.
                XlApp = CreateObject("Excel.Application")
            Catch ex As Exception
                XlApp = Nothing
            End Try
            ' The workbook has already been saved at this point, so the file remains even when
            ' Excel cannot be started.
            If XlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", vbCritical)
                Exit Sub
            End If
            XlApp.Workbooks.Open(MFileName)
            ' Excel is made visible so the user sees the opened workbook.
            XlApp.Visible = True
        End If
    End Sub
End Class
