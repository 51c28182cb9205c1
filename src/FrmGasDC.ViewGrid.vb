' Handles keystrokes on the MsfView results grid, each key running one action on the selected row
' or on the whole grid. Escape hides the view frame. Delete soft-deletes a row and clears the
' links other rows hold to it, in one transaction on the shared TranCon connection. Alt+P opens
' the picture frame, Ctrl+P prints the grid and F4 exports it to Excel. S shows the stored photo
' through FillPicture, which runs only after ViewShowTF has been set to True.
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.IO
Imports System.IO.Directory
Imports System.Drawing.Printing.PrintDocument
Imports System.Drawing.Printing.PaperKind
Imports C1.Win.C1FlexGrid
Partial Public Class FrmGasDC
    Inherits System.Windows.Forms.Form

    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        If e.KeyCode = Keys.Escape Then
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.Delete Then
            ' DefaultButton2 makes No the default, so pressing Enter at this prompt does not
            ' delete.
            If MsgBox("Confirm Delete", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical, "S.Solsatro") = MsgBoxResult.Yes Then
                Dim delreason As String
                delreason = InputBox("Delete Reason", "S.Solsatro")
                ' A cancelled InputBox returns an empty string, which fails this check. A
                ' nine-letter reason such as "duplicate" is also refused, while "wrong bill" (10
                ' characters) passes.
                If Len(Trim(delreason)) < 10 Then
                    MsgBox("Reason Minimum 10 Letters")
                    Exit Sub
                End If
                With MsfView
                    ' Soft delete: the row is kept but flagged de='Y', with the reason, staff
                    ' code, date and time. It is matched on the full key RefNo, RecIssNo, Branch,
                    ' YearControl, RDate, BillNo and CusCode. Val turns an empty cell into 0, and
                    ' single quotes are doubled in text values. detime is not zero-padded, so
                    ' 9:05:03 is stored as 9:5:3. Both updates run in one transaction on TranCon,
                    ' reopened first to close any reader left on it, and are kept only when both
                    ' succeed; else rolled back below.
                    TranCon.Close() : TranCon.Open() : TRANS = TranCon.BeginTransaction
                    If conset.SKCREATE("Update GasDC set Transfered='',DelReason='" & Replace(Trim(delreason), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and Branch=" & Val(.Item(.Row, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Microsoft.VisualBasic.Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and BillNo='" & Replace(Trim(.Item(.Row, "BillNo") & ""), "'", "''") & "' and CusCode=" & Val(Trim(.Item(.Row, "CusCode") & "")) & " ", TranCon, TRANS) = True Then
                        ' Clears the received-link columns on every row that recorded this row as
                        ' received. These rows are matched on the same key fields in their Recd
                        ' columns, without CusCode.
                        If conset.SKCREATE("Update GasDC set Transfered='',RecdNode_Id=Null,RecdCashCounterCode=Null,RecdUpStaff=Null,RecdBillNo=Null,RecdDcNo=Null,RecdBranch=Null,RecdRefNo=Null,RecdDate=Null,RecdUpDated=Null,RecdUpTime=Null,RecdRecIssNo=Null,RecdYearControl=Null where Recdrefno=" & Val(.Item(.Row, "RefNo") & "") & " and RecdRecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and RecdBranch=" & Val(.Item(.Row, "Branch") & "") & " and RecdYearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and RecdDate='" & Microsoft.VisualBasic.Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and RecdBillNo='" & Replace(Trim(.Item(.Row, "BillNo") & ""), "'", "''") & "' ", TranCon, TRANS) = True Then
                            TRANS.Commit()
                            MsgBox("Delete Success")
                            ' Re-runs the view query so the grid no longer shows the flagged row.
                            CmdView_Click(CmdView, SKClick)
                        Else
                            MsgBox("Fail Kindly ReTry")
                        End If
                    Else
                        MsgBox("Fail Kindly ReTry")
                    End If
                    ' After a Commit the transaction's Connection is Nothing, so this rollback
                    ' runs only on the failure paths.
                    If TRANS.Connection IsNot Nothing Then TRANS.Rollback()
                End With
            End If
        ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Alt Then
            ' Matches only when Alt is the sole modifier, so Ctrl+Alt+P triggers neither this
            ' branch nor the print branch.
            PhotoPictureV.Visible = False
            With FramePicture
                .Left = 690
                .Width = 283
                .Height = 350
                .Visible = True
                .Refresh()
            End With
            ' A zero size leaves the close-camera button in place but gives it no area to show or
            ' be clicked.
            cmdCloseCamara.Width = 0
            cmdCloseCamara.Height = 0
            cmdFile.Width = 91
            cmdFile.Height = 31
            CmdPictureExit.Width = 91
            CmdPictureExit.Height = 31
            CmdPictureSave.Width = 91
            CmdPictureSave.Height = 31
            cmdSnap.Width = 91
            cmdSnap.Height = 31
            cmdCamara.Width = 91
            cmdCamara.Height = 31
            cmdphotoclear.Width = 91
            cmdphotoclear.Height = 31
        ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim pd As System.Drawing.Printing.PrintDocument = MsfView.PrintParameters.PrintDocument
            Dim pFill As Printing.PageSettings = pd.DefaultPageSettings
            ' Limits the page range to page 1 and sets portrait orientation before the print
            ' dialogs open.
            With pFill
                .Landscape = False
                .PrinterSettings.MinimumPage = 1
                .PrinterSettings.MaximumPage = 1
                .PrinterSettings.FromPage = 1
                .PrinterSettings.ToPage = 1
            End With
            Dim HD As String = ""
            HD = "DC REPORT " + Microsoft.VisualBasic.Format(DtpFrDate.Value, "dd/MMM/yyyy") + " - " + Microsoft.VisualBasic.Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The header carries the selected date range. The grid fills {0} and {1} in the footer
            ' with the page number and the page count.
            MsfView.PrintGrid("DCREPORT", PrintGridFlags.FitToPage Or PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog, HD, " " + vbTab + "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim oSFD As New SaveFileDialog : Dim FilePath As String = ""
            oSFD.Filter = "(*.xls)|*.xls"
            If oSFD.ShowDialog = DialogResult.OK Then
                FilePath = oSFD.FileName
            End If
            oSFD.Dispose()
            ' Cancelling the dialog leaves FilePath empty, so nothing is written.
            If Trim(FilePath) = "" Then MsgBox("InValid File") : Exit Sub
            ' IncludeFixedCells writes the fixed header rows too, so the sheet keeps its column
            ' titles.
            MsfView.SaveExcel(FilePath, "DCREPORT", FileFlags.IncludeFixedCells)
            Dim oApp As Object
            Try
                ' Late binding through COM. If no Excel automation server can be created, oApp
                ' stays Nothing, but the file saved above remains on disk.
                oApp = CreateObject("Excel.Application")
            Catch
                oApp = Nothing
            End Try
            If oApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            oApp.Workbooks.Open(FilePath)
            oApp.Visible = True
        ElseIf e.KeyCode = Keys.S Then
            ' A second S press while the photo is showing only hides it.
            If PhotoPictureV.Visible = True Then PhotoPictureV.Visible = False : Exit Sub
            ' Val turns an empty RefNo cell into 0, so blank rows are refused.
            If Val(MsfView.Item(MsfView.Row, "RefNo") & "") <= 0 Then
                MsgBox("Invalid Selection")
                Exit Sub
            End If
            ' FillPicture returns at once unless this flag is True.
            ViewShowTF = True
            PhotoPictureV.Visible = True
            FillPicture()
        End If
    End Sub

    ''' <summary>
    ''' Loads the default image first, so it stays on screen when there is no matching row, PictPath
    ''' is empty, or the file is missing. The picture path is TxtPictPath\DC\&lt;PictPath&gt;.jpg,
    ''' so a folder of D:\Pics and a PictPath of A12 give D:\Pics\DC\A12.jpg.
    ''' </summary>
    Private Sub FillPicture()
        ' Lets callers turn off photo loading by clearing ViewShowTF.
        If ViewShowTF = False Then Exit Sub
        Dim filepath As String
        Dim drGasDCF As SqlDataReader
        PhotoPictureV.Visible = True
        filepath = ""
        LoadPicture(PhotoPictureV, SKCurDir & "\lantalor.jpg")
        With MsfView
            ' Reads with the same key as the delete, but skips rows flagged de='Y' and rows with
            ' no PictPath. No match leaves the default image on screen.
            drGasDCF = SKDATA("Select * from GASDC where refno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and Branch=" & Val(.Item(.Row, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Microsoft.VisualBasic.Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and BillNo='" & Replace(Trim(.Item(.Row, "BillNo") & ""), "'", "''") & "' and CusCode=" & Val(Trim(.Item(.Row, "CusCode") & "")) & " and isnull(de,'')<>'Y' and isnull(PictPath,'')<>'' ", TranCon)
            If drGasDCF.Read = True Then
                If Trim(drGasDCF("PictPath") & "") <> "" Then
                    filepath = Trim(drGasDCF("PictPath") & "") & ".jpg"
                    ' Dir returns an empty string when the file does not exist. In that case the
                    ' default image is reloaded.
                    If Dir(Trim(TxtPictPath.Text) & "\" & "DC" & "\" & filepath) <> "" Then
                        LoadPicture(PhotoPictureV, Trim(TxtPictPath.Text) & "\" & "DC" & "\" & filepath)
                    Else
                        LoadPicture(PhotoPictureV, SKCurDir & "\lantalor.jpg")
                    End If
                Else
                    LoadPicture(PhotoPictureV, SKCurDir & "\lantalor.jpg")
                End If
            End If
        End With
    End Sub
End Class
