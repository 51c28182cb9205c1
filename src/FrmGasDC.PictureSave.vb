' Saves the photo shown in PhotoPicture under the DC subfolder of the configured picture path and
' records it against the selected GasDC row. The file is named from the selected grid row's RefNo
' and BillNo. An existing picture with that name is first kept as a timestamped copy. An UPDATE
' statement then stores that base name in PictPath and stamps the edit user, date and time.
' Changing the grid row refreshes the preview through FillPicture, but only while viewing is
' active and the preview is visible.
Imports System.Data.SqlClient
Partial Public Class FrmGasDC
    Inherits System.Windows.Forms.Form

    '...Tag Picture

    Private Sub CmdPictureSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdPictureSave.Click
        ' k holds the MsgBox answer first and is later reused as the index into the query
        ' fragments.
        Dim SKPictName As String, PictName As String, k As Integer
        PictName = ""
        ' The base path is read from the parameter table on every click, so the text box always
        ' shows the stored value.
        TxtPictPath.Text = conset.SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
        If Trim(TxtPictPath.Text) = "" Then
            MsgBox("Invalid Picture Path")
        Else
            TxtPictPath.Text = TxtPictPath.Text
            PICTPATH = TxtPictPath.Text & "\DC"
            If Trim(PICTPATH) = "" Then
                MsgBox("Invalid Image Path")
            Else
                ' Appending "" turns empty cells into text; for example RefNo 12 and BillNo A5
                ' give 12A5, saved as 12A5.jpg.
                SKPictName = Trim(MsfView.Item(MsfView.Row, "RefNo") & "") & Trim(MsfView.Item(MsfView.Row, "BillNo") & "")
                If Dir(PICTPATH & "\tmp.jpg") = "" Then
                    ' CreateDirectory does nothing when the folder already exists, so calling it
                    ' is harmless.
                    System.IO.Directory.CreateDirectory(PICTPATH)
                End If
                ' The default image from SKCurDir means no picture was chosen; the comparison
                ' ignores case.
                If UCase(Trim(PhotoPicture.ImageLocation)) <> UCase(Trim(SKCurDir & "\lantalor.jpg")) Then
                    PICTPATH = TxtPictPath.Text & "\DC"
                    PictName = ""
                    ' Dir returns "" when the chosen source file does not exist.
                    If Dir(PhotoPicture.ImageLocation) <> "" Then
                        If Dir(PICTPATH & "\" & SKPictName & ".jpg") <> "" Then
                            ' Answering No copies nothing, but the database update below still
                            ' runs.
                            k = MsgBox("Already Picture Set Are You Replace", vbYesNo, "Ravi Menon")
                            If k = vbYes Then
                                ' The backup name is the base name plus "copy", the
                                ' day-month-year, and the hour, minute, second and millisecond, so
                                ' repeated replacements do not collide.
                                PictName = PICTPATH & "\" & SKPictName & "copy" & ((Now).ToString("dd-MMM-yyyy")) & "-" & CStr(Now.Hour) & "-" & CStr(Now.Minute) & "-" & CStr(Now.Second) & "-" & CStr(Now.Millisecond) & ".jpg"
                                FileCopy(PICTPATH & "\" & SKPictName & ".jpg", PictName)
                                ' The new image is staged in a tmp file suffixed with Node_Id
                                ' before the old file is deleted. This keeps it intact even if
                                ' ImageLocation points at the file being replaced.
                                FileCopy(PhotoPicture.ImageLocation, PICTPATH & "\tmp" & Node_Id & ".jpg")
                                Kill(PICTPATH & "\" & SKPictName & ".jpg")
                                FileCopy(PICTPATH & "\tmp" & Node_Id & ".jpg", PICTPATH & "\" & SKPictName & ".jpg")
                                Kill(PICTPATH & "\tmp" & Node_Id & ".jpg")
                            End If
                        Else
                            FileCopy(PhotoPicture.ImageLocation, PICTPATH & "\" & SKPictName & ".jpg")
                        End If
                    Else
                        ' Resets the preview to the default image before rejecting the save.
                        LoadPicture(PhotoPicture, SKCurDir & "\lantalor.jpg")
                        MsgBox("InValid Image")
                        Exit Sub
                    End If
                Else
                    MsgBox("InValid Image")
                    Exit Sub
                End If
                ' The 27 slots match the index notes 0 to 26, and String.Concat joins them. Adding
                ' a fragment means enlarging the array.
                Dim xx As String() = New String(26) {} : k = 0
                xx(k) = "Update GasDC set PictPath='" : k = k + 1 '...0
                ' PictPath stores only the base name, without folder or extension.
                xx(k) = Replace(SKPictName, "'", "''") & "" : k = k + 1 '...1
                xx(k) = "',Transfered='',Edi='Y',Edistaff=" : k = k + 1 '...2
                ' Val turns a blank or non-numeric user code into 0.
                xx(k) = Val(Trim(frmSKSUNMAIN.lblusercode.Text)) : k = k + 1 '...3
                xx(k) = ",Edidated='" : k = k + 1 '...4
                xx(k) = (Now).ToString("dd/MMM/yyyy") : k = k + 1 '...5
                xx(k) = "',Editime='" : k = k + 1 '...6
                ' The time parts are not zero-padded, so a time just after nine o'clock is written
                ' like 9:5:7.
                xx(k) = CStr(Now.Hour) : k = k + 1 '...7
                xx(k) = ":" : k = k + 1 '...8
                xx(k) = CStr(Now.Minute) : k = k + 1 '...9
                xx(k) = ":" : k = k + 1 '...10
                xx(k) = CStr(Now.Second) : k = k + 1 '...11
                xx(k) = "' where refno=" : k = k + 1 '...12
                xx(k) = Val(MsfView.Item(MsfView.Row, "RefNo") & "") : k = k + 1 '...13
                xx(k) = " and RecIssNo=" : k = k + 1 '...14
                xx(k) = Val(MsfView.Item(MsfView.Row, "RecIssNo") & "") : k = k + 1 '...15
                xx(k) = " and Branch=" : k = k + 1 '...16
                xx(k) = Val(MsfView.Item(MsfView.Row, "Branch") & "") : k = k + 1 '...17
                xx(k) = " and YearControl='" : k = k + 1 '...18
                xx(k) = Replace(Trim(MsfView.Item(MsfView.Row, "YearControl") & ""), "'", "''") : k = k + 1 '...19
                xx(k) = "' and RDate='" : k = k + 1 '...20
                xx(k) = Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") : k = k + 1 '...21
                xx(k) = "' and BillNo='" : k = k + 1 '...22
                xx(k) = Replace(Trim(MsfView.Item(MsfView.Row, "BillNo") & ""), "'", "''") : k = k + 1 '...23
                xx(k) = "' and CusCode=" : k = k + 1 '...24
                xx(k) = Val(Trim(MsfView.Item(MsfView.Row, "CusCode") & "")) : k = k + 1 '...25
                xx(k) = " " : k = k + 1 '...26
                ' Success hides the picture frame and returns focus to the grid; failure leaves
                ' the frame open so the user can retry.
                If RENRIVIK.conset.SKCREATE(String.Concat(xx), RENRIVIK.conset.TranCon) Then
                    MsgBox("UpDate Over") : FramePicture.Visible = False : MsfView.Focus()
                Else
                    MsgBox("Fail Kindly ReTry")
                End If
            End If
        End If
    End Sub

    '...Tag Picture
    Private Sub MsfView_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfView.RowColChange
        ' Row changes are ignored unless the grid is in view mode and the preview is showing.
        If ViewShowTF = False Then Exit Sub
        If PhotoPictureV.Visible = False Then Exit Sub
        ' Rows without a positive RefNo have no picture, so the preview is hidden.
        If Val(MsfView.Item(MsfView.Row, "RefNo") & "") <= 0 Then
            PhotoPictureV.Visible = False : Exit Sub
        End If
        FillPicture()
    End Sub
End Class
