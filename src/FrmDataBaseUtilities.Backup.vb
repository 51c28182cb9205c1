' Backs up the SQL Server databases checked in CboDatabase into the folder typed in TxtFile. The
' backup click makes two passes over the checked items. The first pass switches each database to
' simple recovery, sends DBCC SHRINKFILE for file id 2 over a connection to that database, and
' then returns it to full recovery. The second pass writes and runs a hidden batch file that
' deletes the current weekday's backup, then issues BACKUP DATABASE to either a weekday name or a
' timestamped name. The other handlers pick the folder, tint the path box on focus, hand the view
' back to the main form, and preset a 1 April start date.
Imports System.Data.SqlClient

Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    Private Sub cmdBackUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBackUp.Click
        Dim Findrec As Boolean = False
        Dim Cnt As Integer
        imgFish.Visible = True
        imgFish.Refresh()
        Dim SqlRd, RdBackUP As SqlDataReader
        Dim Cmd As SqlCommand
        Dim Cn As SqlConnection
        For Cnt = 0 To CboDatabase.Items.Count - 1
            imgFish.Refresh()
            With CboDatabase.Items(Cnt)
                If .Checked = True Then
                    Findrec = True
                    LblProcessing.Visible = True
                    LblProcessing.Text = Trim(.SubItems(0).Text) & "    DataBase Logfile Clear Processing"
                    LblProcessing.Refresh()
                    Cn = New SqlConnection
                    Cn.ConnectionString = MastStr
                    Cn.Open()
                    ' A closing bracket is doubled so the name stays inside one bracketed
                    ' identifier: a]b becomes [a]]b].
                    SqlRd = SKDATA("ALTER DATABASE [" & Replace(Trim(.SubItems(0).Text), "]", "]]") & "] SET RECOVERY SIMPLE WITH NO_WAIT", Cn)
                    If Cn.State <> 0 Then Cn.Close()
                    ' SYSFILES lists only the current database's files, so this query runs over a
                    ' connection built for that database instead of MastStr.
                    Cn = SKConnection(Trim(.SubItems(0).Text))
                    SqlRd = SKDATA("SELECT NAME FROM SYSFILES WHERE FILEID = 2", Cn)
                    If SqlRd.Read Then
                        ' The target size for the shrink is 1 MB.
                        RdBackUP = SKDATA(" dbcc shrinkfile([" & Replace(Trim(SqlRd!Name), "]", "]]") & "],1)", Cn)
                    End If
                    If Cn.State <> 0 Then Cn.Close()
                    ' ConnectionString can only be changed while the connection is closed, so the
                    ' close above must come first.
                    Cn.ConnectionString = MastStr
                    Cn.Open()
                    SqlRd = SKDATA("ALTER DATABASE [" & Replace(Trim(.SubItems(0).Text), "]", "]]") & "] SET RECOVERY FULL WITH NO_WAIT", Cn)
                    If Cn.State <> 0 Then Cn.Close()
                    Cn.ConnectionString = MastStr
                    Cn.Open()
                    If Cn.State <> 0 Then Cn.Close()
                End If
            End With
        Next
        ' Findrec stays False when no item is checked, and then nothing below runs.
        If Findrec = False Then
            imgFish.Visible = False
            imgFish.Refresh()
            MsgBox("Select Database First")
            Exit Sub
        End If

        ' Only the backup pass is covered by Herr, because the handler is set up after the log
        ' pass.
        On Error GoTo Herr
        With CboDatabase
            If Trim(TxtFile.Text) <> "" Then
                ' A trailing backslash is dropped so the later joins with "\" do not double it:
                ' "D:\Bak\" becomes "D:\Bak".
                If Mid(Trim(TxtFile.Text), Len(Trim(TxtFile.Text)), 1) = "\" Then
                    TxtFile.Text = Mid(Trim(TxtFile.Text), 1, Len(Trim(TxtFile.Text)) - 1)
                End If
                ' With the default first day, Weekday returns 1 for Sunday through 7 for Saturday,
                ' so exactly one branch below sets Comm.
                Dim DT As Date = Format(Now.ToString("dd/MMM/yyyy"))
                Dim Comm, PathStr As String
                For Cnt = 0 To .Items.Count - 1
                    imgFish.Refresh()
                    If .Items(Cnt).Checked = True Then
                        LblProcessing.Visible = True
                        LblProcessing.Text = Trim(.Items(Cnt).SubItems(0).Text) & "    DataBase BackUp Processing"
                        LblProcessing.Refresh()
                        Comm = ""
                        ' For example, database Sales on a Monday gives "SkMonSales".
                        If Weekday(DT) = 1 Then Comm = "SkSun" & Trim(.Items(Cnt).SubItems(0).Text)
                        If Weekday(DT) = 2 Then Comm = "SkMon" & Trim(.Items(Cnt).SubItems(0).Text)
                        If Weekday(DT) = 3 Then Comm = "SkTue" & Trim(.Items(Cnt).SubItems(0).Text)
                        If Weekday(DT) = 4 Then Comm = "SkWed" & Trim(.Items(Cnt).SubItems(0).Text)
                        If Weekday(DT) = 5 Then Comm = "SkThu" & Trim(.Items(Cnt).SubItems(0).Text)
                        If Weekday(DT) = 6 Then Comm = "SkFri" & Trim(.Items(Cnt).SubItems(0).Text)
                        If Weekday(DT) = 7 Then Comm = "SkSat" & Trim(.Items(Cnt).SubItems(0).Text)
                        ' The same skde.bat in the target folder is overwritten for each database.
                        FileOpen(1, Trim(TxtFile.Text) & "\skde.bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                        PrintLine(1, "@ echo off")
                        PrintLine(1, "CD\")
                        PrintLine(1, "CD /D """ & Trim(TxtFile.Text) & "\""")
                        If Weekday(DT) = 1 Then PrintLine(1, "del ""SkSun" & Trim(.Items(Cnt).SubItems(0).Text) & ".bak""")
                        If Weekday(DT) = 2 Then PrintLine(1, "del ""SkMon" & Trim(.Items(Cnt).SubItems(0).Text) & ".bak""")
                        If Weekday(DT) = 3 Then PrintLine(1, "del ""SkTue" & Trim(.Items(Cnt).SubItems(0).Text) & ".bak""")
                        If Weekday(DT) = 4 Then PrintLine(1, "del ""SkWed" & Trim(.Items(Cnt).SubItems(0).Text) & ".bak""")
                        If Weekday(DT) = 5 Then PrintLine(1, "del ""SkThu" & Trim(.Items(Cnt).SubItems(0).Text) & ".bak""")
                        If Weekday(DT) = 6 Then PrintLine(1, "del ""SkFri" & Trim(.Items(Cnt).SubItems(0).Text) & ".bak""")
                        If Weekday(DT) = 7 Then PrintLine(1, "del ""SkSat" & Trim(.Items(Cnt).SubItems(0).Text) & ".bak""")
                        PrintLine(1, "exit")
                        FileClose(1)
                        ' Shell starts the batch hidden and returns without waiting for it to
                        ' finish.
                        Call Shell(Trim(TxtFile.Text) & "\skde.bat", vbHide)
                        If Radiodate.Checked Then
                            ' The time parts are not zero-padded, so 9:05:03 gives "H9M5S3".
                            PathStr = Trim(TxtFile.Text) & "\" & Trim(.Items(Cnt).SubItems(0).Text) & Now.Day & MonthName(Now.Month, True) & Now.Year & "H" & Now.Hour & "M" & Now.Minute & "S" & Now.Second & ".bak"
                        Else
                            ' A weekday name means each weekday's file is reused one week later,
                            ' and WITH FORMAT rewrites the media.
                            PathStr = Trim(TxtFile.Text) & "\" & Comm & ".bak"
                        End If
                        Cn = New SqlConnection
                        Cn.ConnectionString = MastStr
                        Cn.Open()
                        ' Single quotes in the path and backup name are doubled to keep the N'...'
                        ' literals intact.
                        Cmd = New SqlCommand("BACKUP DATABASE [" & Replace(Trim(.Items(Cnt).SubItems(0).Text), "]", "]]") & "] TO  DISK = N'" & Replace(Trim(PathStr), "'", "''") & "' with format,name='" & Replace(Trim(Comm), "'", "''") & ".bak'", Cn)
                        If Cmd.Connection.State <> 0 Then Cmd.Connection.Close()
                        Cmd.Connection.Open()
                        ' 720 seconds gives each backup up to 12 minutes.
                        Cmd.CommandTimeout = 720
                        Cmd.ExecuteNonQuery()
                        If Cn.State <> 0 Then Cn.Close()
                    End If
                Next
                Fill_grid()
                imgFish.Visible = False
                imgFish.Refresh()
                MsgBox("Backup Sucessfully")
                LblProcessing.Text = ""
                LblProcessing.Refresh()
                LblProcessing.Visible = False
            Else
                imgFish.Visible = False
                imgFish.Refresh()
                MsgBox("Please Fill Path")
                CmdBrowse.Focus()
            End If
        End With
        imgFish.Visible = False
        imgFish.Refresh()
        Exit Sub
Herr:
        ' Cn is Nothing if the error came before any connection was created, so it is checked
        ' first.
        If Cn IsNot Nothing AndAlso Cn.State <> 0 Then Cn.Close()
        imgFish.Visible = False
        imgFish.Refresh()
        MsgBox(Err.Description)

    End Sub

    Private Sub CmdBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdBrowse.Click
        If SKFolderBrowserDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' This runs only when a folder is chosen, so a cancelled dialog keeps the typed path.
            TxtFile.Text = SKFolderBrowserDialog.SelectedPath
        End If
        TxtFile.Focus()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' The form is minimized rather than closed, so its state stays in place for the main form.
        My.Forms.MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        My.Forms.MainForm.ViewSet()
    End Sub

    Private Sub TxtFile_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFile.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtFile_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFile.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Str is late-bound, so any object with a backcolor property works: Pattern 1 gives aqua, and
    ''' anything else gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CmdInstall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdInstall.Click
        FrameInstall.Visible = True
        DtpFrDate.Value = Now.ToString("dd/MMM/yyyy")
        ' This sets the start of an April-to-March year from the two-digit year text: if "yy" is
        ' 25, dates up to 31/Mar/25 give 01/Apr/24, and later dates give 01/Apr/25.
        If DtpFrDate.Value <= "31/Mar/" & Now.ToString("yy") Then
            ' "yy" minus 1 is numeric, so "25" becomes 24 before it is joined back into the date
            ' text.
            DtpFrDate.Value = "01/Apr/" & Now.ToString("yy") - 1
        Else
            DtpFrDate.Value = "01/Apr/" & Now.ToString("yy")
        End If
        DtpFrDate.Focus()
    End Sub
End Class
