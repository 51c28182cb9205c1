' Handles keyboard actions on the MSFEmpty grid and the form's photo controls. Ctrl+P prints the
' grid under a date-range header, and F4 saves it as .xls and opens it through COM. Space, Ctrl+A
' and Ctrl+R set or clear the "Sele" mark, but only on rows whose "Sno" is zero. The photo
' handlers share hCap and the file named Node_Id plus ".jpg" in SKCurDir: cmdCamara starts the
' capture window, cmdSnap writes a frame to that file and then runs cmdCloseCamara's teardown, and
' cmdFile copies a chosen picture to the same path.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmGasDC
    Inherits System.Windows.Forms.Form

    Private Sub MSFEmpty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSFEmpty.Click

    End Sub
    Private Sub MSFEmpty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MSFEmpty.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim PrnDoc As System.Drawing.Printing.PrintDocument
            Dim StrHeader As String
            PrnDoc = MSFEmpty.PrintParameters.PrintDocument
            ' The printer page range is fixed at 1 to 1 before PrintGrid, and the dialog flags
            ' still let the user change the range in setup, preview or print.
            With PrnDoc.DefaultPageSettings
                .Landscape = False
                .PrinterSettings.MinimumPage = 1
                .PrinterSettings.MaximumPage = 1
                .PrinterSettings.FromPage = 1
                .PrinterSettings.ToPage = 1
            End With
            StrHeader = ""
            StrHeader = "EMPTY REPORT " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' PrintGrid fills the footer's "{0}" with the current page and "{1}" with the page
            ' count, so page 2 of 3 prints as "Page 2 of 3" after a tab.
            MSFEmpty.PrintGrid("EMPTYREPORT", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPrintDialog, StrHeader, " " & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SAV As SaveFileDialog
            Dim MyFile As String
            SAV = New SaveFileDialog
            MyFile = ""
            SAV.Filter = "(*.xls)|*.xls"
            If SAV.ShowDialog = Windows.Forms.DialogResult.OK Then
                MyFile = SAV.FileName
            End If
            SAV.Dispose()
            ' Cancelling the dialog leaves MyFile empty, so the message shows and nothing is
            ' saved.
            If Trim(MyFile) = "" Then MsgBox("InValid File") : Exit Sub
            ' IncludeFixedCells also writes the fixed header cells into the sheet.
            MSFEmpty.SaveExcel(MyFile, "EMPTYREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim X
            Try
                ' A failed late-bound creation becomes Nothing, so the message below shows; the
                ' .xls has already been written by then.
                X = CreateObject("Excel.Application", "")
            Catch
                X = Nothing
            End Try
            If X Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", vbCritical)
                Exit Sub
            End If
            X.Workbooks.Open(MyFile)
            X.Visible = True
        ElseIf e.KeyCode = Keys.Space Then
            With MSFEmpty
                Dim CRow As Integer
                CRow = .Row
                ' Val of a blank "Sno" is 0, so blank rows toggle too; a row with Sno "5" is left
                ' alone. The "Sele" test trims and upper-cases the value, so " y" counts as marked
                ' and is cleared.
                If Val(.Item(CRow, "Sno") & "") = 0 Then
                    If UCase(Trim(.Item(CRow, "Sele") & "")) = "Y" Then
                        .Item(CRow, "Sele") = ""
                    Else
                        .Item(CRow, "Sele") = "Y"
                    End If
                End If
            End With
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            With MSFEmpty
                ' The loop starts at 1 to skip header row 0, and it uses the same Sno rule as
                ' Space.
                For I = 1 To .Rows.Count - 1
                    If Val(.Item(I, "Sno") & "") = 0 Then .Item(I, "Sele") = "Y"
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            With MSFEmpty
                For I = 1 To .Rows.Count - 1
                    If Val(.Item(I, "Sno") & "") = 0 Then .Item(I, "Sele") = ""
                Next
            End With
        ElseIf e.KeyCode = Keys.F3 Then
            Exit Sub
        ElseIf e.KeyCode = Keys.Escape Then
            TxtVehicle.Focus()
        End If
    End Sub

    Private Sub cmdFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFile.Click
        ' Both boxes are reset to lantalor.jpg first, so a cancelled or missing choice leaves that
        ' image showing.
        LoadPicture(PhotoPicture, SKCurDir & "\lantalor.jpg")
        LoadPicture(PhotoPicture1, SKCurDir & "\lantalor.jpg")
        ' Cancelling blanks FileName, so the next test treats it like a missing file; Dir returns
        ' "" for a path that does not exist.
        If SKOpenFileDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then SKOpenFileDialog.FileName = ""
        If Trim(SKOpenFileDialog.FileName) = "" Or Dir(SKOpenFileDialog.FileName) = "" Then
            LoadPicture(PhotoPicture, SKCurDir & "\lantalor.jpg")
        Else
            ' The copy goes to the same Node_Id file that cmdSnap writes, so either source ends up
            ' in that one file.
            FileCopy(SKOpenFileDialog.FileName, SKCurDir & "\" & Node_Id & ".jpg")
            LoadPicture(PhotoPicture, SKCurDir & "\" & Node_Id & ".jpg")
        End If
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        CmdPictureSave.Focus()
    End Sub

    Private Sub cmdCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCamara.Click
        LoadPicture(PhotoPicture, SKCurDir & "\lantalor.jpg")
        LoadPicture(PhotoPicture1, SKCurDir & "\lantalor.jpg")
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = True
        ' The capture window below is created as a child of PhotoPicture1's handle with the same
        ' 625 by 500 size, so its preview fills the box at the top-left.
        PhotoPicture1.Width = 625
        PhotoPicture1.Height = 500
        PhotoPicture1.Top = 0
        PhotoPicture1.Left = 0
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
        hCap = capCreateCaptureWindow("Take a Camera Shot", &H50000000, 0, 0, PhotoPicture1.Width, PhotoPicture1.Height, PhotoPicture1.Handle.ToInt32, 0)
        ' The three setup messages are sent only when capCreateCaptureWindow returned a nonzero
        ' handle.
        If hCap Then
            SendMessage(hCap, 1034, 0, 0)
            SendMessage(hCap, 1076, 66, 0)
            SendMessage(hCap, 1074, -1, 0)
        End If
    End Sub

    Private Sub cmdSnap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSnap.Click
        Dim WebC As New SKWEBCAMARA.SKWEBCAM
        ' The 0 and -1 values wrap the save call. They are the same pair as the last message sent
        ' in cmdCamara.
        SendMessage(hCap, 1074, 0, 0)
        WebC.SKWeb(hCap, 1049, 0, SKCurDir & "\" & Node_Id & ".jpg")
        SendMessage(hCap, 1074, -1, 0)
        LoadPicture(PhotoPicture, SKCurDir & "\" & Node_Id & ".jpg")
        ' This runs the same teardown as the close button. It hides PhotoPicture1 and shows
        ' PhotoPicture with the saved snapshot.
        cmdCloseCamara_Click(cmdCloseCamara, e)
        CmdPictureSave.Focus()
    End Sub

    Private Sub cmdphotoclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdphotoclear.Click
        ' Only the displayed images are reset; the Node_Id file on disk stays.
        LoadPicture(PhotoPicture, SKCurDir & "\lantalor.jpg")
        LoadPicture(PhotoPicture1, SKCurDir & "\lantalor.jpg")
    End Sub

    Private Sub cmdCloseCamara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseCamara.Click
        Dim A As Integer
        A = SendMessage(hCap, 1035, 0, 0)
        SendMessage(hCap, &H10, 0, 0)
        PhotoPicture.Visible = True
        PhotoPicture1.Visible = False
        PhotoPicture.Refresh()
        PhotoPicture1.Refresh()
    End Sub

    Private Sub CmdPictureExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPictureExit.Click
        PhotoPicture1.Visible = False
        FramePicture.Visible = False
    End Sub
End Class
