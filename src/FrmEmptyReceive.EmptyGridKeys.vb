' Handles keyboard commands on the MSFEmpty grid. Ctrl+P prints the grid with a date-range header,
' and F4 saves it as an .xls file and opens that file in Excel through COM. Space, Ctrl+A and
' Ctrl+R set or clear the "Sele" mark on rows whose Sno is zero, and Escape moves focus. F3
' records selected rows as received. It checks the party and date, then waits for an unlocked
' BControl row. Inside an SQL transaction and an ADO transaction, it takes the next counters under
' lock, updates GASEMPTYDC for each selected row and releases the lock. At L1 it commits both
' transactions or rolls both back.
Partial Public Class FrmEmptyReceive
    Inherits System.Windows.Forms.Form

    Private Sub MSFEmpty_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MSFEmpty.KeyDown

        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not match this branch.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim PD As Printing.PrintDocument
            Dim Header As String
            PD = MSFEmpty.PrintParameters.PrintDocument
            ' The page range is preset to page 1. The preview and print dialogs shown below still
            ' let the user change it.
            With PD.DefaultPageSettings
                .Landscape = False
                .PrinterSettings.MinimumPage = 1
                .PrinterSettings.MaximumPage = 1
                .PrinterSettings.FromPage = 1
                .PrinterSettings.ToPage = 1
            End With
            Header = ""
            ' The dates use the "dd/MMM/yyyy" format: day, abbreviated month name and four-digit
            ' year.
            Header = "EMPTY REPORT " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' In the footer, {0} and {1} are filled with the page number and the page count.
            MSFEmpty.PrintGrid("EMPTYREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Header, " " & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim DIALOG_SAVE As New SaveFileDialog
            Dim FILEPATHNAME As String = ""
            DIALOG_SAVE.Filter = "(*.xls)|*.xls"

            If DIALOG_SAVE.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FILEPATHNAME = DIALOG_SAVE.FileName
            End If
            ' A cancelled dialog leaves FILEPATHNAME empty, so the blank check below stops the
            ' export.
            DIALOG_SAVE.Dispose()

            If Trim(FILEPATHNAME) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' IncludeFixedCells writes the fixed header row into the sheet as well.
            MSFEmpty.SaveExcel(FILEPATHNAME, "EMPTYREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            Dim Exapp As Object
            ' A failure in CreateObject leaves Exapp as Nothing instead of raising an error. On
            ' Error GoTo 0 restores normal error handling before the check.
            On Error Resume Next
            Exapp = CreateObject("Excel.Application")
            On Error GoTo 0
            If Exapp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            Else
                ' Opens the workbook just written and shows Excel to the user. The Excel instance
                ' stays open under the user's control.
                Exapp.Workbooks.Open(FILEPATHNAME)
                Exapp.Visible = True
            End If

        ElseIf e.KeyCode = Keys.Space Then
            With MSFEmpty
                Dim Nrow = .Row
                ' Appending "" turns an empty cell into a string, so a blank Sno gives Val 0. Only
                ' such rows can be toggled.
                If Val(.Item(Nrow, "Sno") & "") = 0 Then
                    If UCase(Trim(.Item(Nrow, "Sele") & "")) = "Y" Then
                        .Item(Nrow, "Sele") = ""
                    Else
                        .Item(Nrow, "Sele") = "Y"
                    End If
                End If
            End With
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            With MSFEmpty
                ' The loop starts at 1 to skip fixed header row 0. The Ctrl+R loop below does the
                ' same.
                For I = 1 To .Rows.Count - 1
                    If Val(.Item(I, "Sno") & "") = 0 Then
                        .Item(I, "Sele") = "Y"
                    End If
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            With MSFEmpty
                For I = 1 To .Rows.Count - 1
                    If Val(.Item(I, "Sno") & "") = 0 Then
                        .Item(I, "Sele") = ""
                    End If
                Next
            End With
        ElseIf e.KeyCode = Keys.F3 Then
            If MsgBox("Are You Update Empty", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "J.Smith") = MsgBoxResult.Yes Then
                Dim RSST As New ADODB.Recordset
                Dim StrSql As SqlClient.SqlCommand
                ' The party code is the text after the backtick, so "Name`12" gives 12. With no
                ' backtick, InStr returns 0, Mid keeps the whole text, and a name starting with
                ' letters gives Val 0 and is rejected.
                If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                    MsgBox("Invalid Party Name")
                    Exit Sub
                End If
                If DtpDcDate.Value > MainForm.DtpServerDate.Value Then
                    MsgBox("Not Accept Future Date ")
                    Exit Sub
                End If
                ' Any runtime error from here on jumps to L1, which decides between retrying and
                ' rolling back.
                On Error GoTo L1
                StrSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
' L1 resumes here when the user chooses to continue after an error. ER is reset to 0 below, so
' transactions are rolled back only once they have been started.
ReTry:
                Dim ER, SCount As Integer
                Dim RSK As SqlClient.SqlDataReader
                Dim RecCount As Double
                Dim YEAR, MSG As String
                ER = 0 : SCount = 0
                ' Polls until a BControl row has Lok other than 'Y'. After 1000 misses the user is
                ' asked whether to keep waiting. SCount is never reset, so every later miss asks
                ' again.
                Do
                    RSK = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                    If RSK.Read Then
                        If Not IsDBNull(RSK("RefNo")) Then RecCount = RSK("RefNo")
                        YEAR = IIf(RSK("YearControl") & "" = "", "", RSK("YearControl"))
                        If Not RSK.IsClosed Then RSK.Close()
                        Exit Do
                    Else
                        If Not RSK.IsClosed Then RSK.Close()
                        SCount = SCount + 1
                        If SCount >= 1000 Then
                            MSG = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Lantalor Question?")
                            If MSG = vbYes Then
                                Continue Do
                            Else
                                MsgBox("Sorry this Record Not Save")
                                Exit Sub
                            End If
                        End If
                    End If
                Loop
                ' From here on ER = 1 tells L1 that both transactions are open and must be rolled
                ' back on error.
                TRANS = TranCon.BeginTransaction
                ADOMainCon.BeginTrans()
                ER = 1
                ' Closes the MainCon connection if it is open, reopens it, and runs the BControl
                ' select against TRANDB.
                If StrSql.Connection.State <> ConnectionState.Closed Then StrSql.Connection.Close()
                StrSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
                StrSql.Connection.Open()
                StrSql.ExecuteNonQuery()
                ' The updlock and holdlock hints keep the BControl row locked until TRANS ends.
                ' Another session therefore cannot take the same counters at the same time.
                MainForm.RSS = New SqlClient.SqlCommand("Select * from BControl with (updlock, holdlock)", TranCon, TRANS).ExecuteReader
                ' If no row is read or a column is DBNull, the defaults stay: issue number 1 and
                ' RefNo 0. A stored DCEmptyNO of 41 gives 42.
                Dim RECISSNO As Long = 1
                Dim RefNo As Double = 0
                YEAR = ""
                If MainForm.RSS.Read Then
                    If Not IsDBNull(MainForm.RSS("DCEmptyNO")) Then RECISSNO = MainForm.RSS("DCEmptyNO") + 1
                    If Not IsDBNull(MainForm.RSS("RefNo")) Then RefNo = MainForm.RSS("RefNo") + 1
                    YEAR = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
                End If
                If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                MainForm.StrSqlT = New SqlClient.SqlCommand("select * from BControl", TranCon) : MainForm.StrSqlT.Transaction = TRANS
                ' Saves the incremented counters and sets Lok to 'Y' in the same transaction. Lok
                ' is set back to 'N' before the commit.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & RefNo & ",DCEmptyNO=" & RECISSNO
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.Parameters.Clear()
                MainForm.StrSqlT.Parameters.AddWithValue("@CashCounter", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                ' The bill number is "EM" + counter code + issue number + "-" + YEAR + branch
                ' number. Counter 3, issue 42, YEAR "Y1" and branch 5 give "EM342-Y15".
                MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", "EM" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RECISSNO) & "-" & YEAR & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
                MainForm.StrSqlT.Parameters.AddWithValue("@DcNo", Trim(TxtDcNo.Text))
                With MSFEmpty
                    For R As Integer = 1 To .Rows.Count - 1
                        ' This loop selects rows by an uppercase "Y" in column 0. The parameters
                        ' are not cleared inside it, so every row gets the same bill, DC and
                        ' counter values.
                        If UCase(Trim(.Item(R, 0) & "")) = "Y" Then
                            ' Only rows with this SubCode are updated, and only if they have no
                            ' RecdDate yet, an RDate not after the DC date, a RefNo different from
                            ' the new one, and flag and BType both 'DC'.
                            MainForm.StrSqlT.CommandText = "update GASEMPTYDC Set RecdNode_Id='" & Node_Id & "',RecdCashCounterCode=@CashCounter,RecdUpStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",RecdBillNo=@BillNo,RecdDcNo=@DcNo,RecdBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ",RecdRefNo=" & RefNo & ",RecdDate='" & Format(DtpDcDate.Value, "dd/MMMM/yyyy") & "',RecdUpDated='" & Now.ToString("dd/MMM/yyyy") & "',RecdUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',RecdRecIssNo=" & RECISSNO & ",RecdYearControl='" & YEAR & "' where SubCode=" & Val(Trim(.Item(R, "SubCode") & "")) & " and isnull(RecdDate,'')='' and RDate<='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and isnull(RefNo,0)<>" & RefNo & " and flag='DC' and BType='DC' "
                            MainForm.StrSqlT.ExecuteNonQuery()
                        End If
                    Next
                End With
                MainForm.StrSqlT.Parameters.Clear()
                ' Releases the BControl lock flag before the commit at L1.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
                MainForm.StrSqlT.ExecuteNonQuery()

' L1 is reached by normal fall-through after a success as well as by an error jump. An empty
' Err.Description marks the success case.
L1:
                If Not Trim(Err.Description) = "" Then
                    ' Yes rolls back and restarts from ReTry, which draws new counters. No only
                    ' rolls back.
                    If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Err.Description = ""
                        If ER = 1 Then
                            TRANS.Rollback() : ADOMainCon.RollbackTrans()
                        End If
                        Err.Description = ""
                        Resume ReTry
                    Else
                        Err.Description = ""
                        If ER = 1 Then
                            TRANS.Rollback() : ADOMainCon.RollbackTrans()
                        End If
                    End If
                Else
                    ' Commits the SQL transaction and then the ADO transaction, and runs the
                    ' CmdAdd click handler after the success message.
                    TRANS.Commit() : ADOMainCon.CommitTrans()
                    MsgBox("Update Success")
                    CmdAdd_Click(CmdAdd, SKClick)
                End If
            Else
                MsgBox("No Record Save")
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape moves focus from the grid back to TxtVehicle.
            TxtVehicle.Focus()
        End If
    End Sub

    Private Sub TxtEmptyCylinder_TextChanged(sender As Object, e As EventArgs) Handles TxtEmptyCylinder.TextChanged

    End Sub
End Class
