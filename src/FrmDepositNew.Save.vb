' Saves one outstanding-deposit payment or receipt, and wires keyboard and colour behaviour for
' the form's search fields. Save first validates the party, date, type and amount, then asks for
' confirmation. It polls BControl until the row is not flagged locked, then opens a SqlClient
' transaction on TranCon and an ADO transaction on ADOMainCon. Under those transactions it reads
' and advances the counters and inserts a DEPOSITOUTSTANDINGS row. After committing it writes
' SupSalPrint.txt, offers RecPrint and calls the Add handler. The search fields chain focus on
' Enter from DtpFrDate to TxtToAmt, which then runs CmdView_Click.
Partial Public Class FrmDepositNew
    Inherits System.Windows.Forms.Form

    Private Sub Save()
        Dim MIssue As New ADODB.Recordset
        Dim ST As Integer
        Dim MRefno As Long
        Dim MbillNo As Double
        Dim YC As String
        Dim lockk As String
        ' The party code is the number after the backtick in the combo text, so "ABC`245" gives
        ' 245. With no backtick InStr returns 0, Mid starts at 1 and Val("ABC") is 0, so the entry
        ' is rejected.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Party Name")
            Exit Sub
        End If
        ' The server date on the main form is the upper bound, so a deposit date later than it is
        ' refused.
        If DtpDepDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            Exit Sub
        End If
        ' Only these two exact strings pass, and later steps branch on the same two values.
        If CboType.Text = "PAYMENT" Or CboType.Text = "RECEIPT" Then
        Else
            MsgBox("Invalid Payment Receipt Type")
            Exit Sub
        End If
        ' Val returns 0 for blank or non-numeric text, so both cases are refused here.
        If Val(TxtAmount.Text) = 0 Then
            MsgBox("Invalid Amount")
            Exit Sub
        End If
        lockk = ""
        ' Entmode 1 asks to save and 2 asks to edit. Any other value leaves lockk empty, so the
        ' test below fails and "No Record Save" is shown.
        If Entmode = 1 Then
            lockk = MsgBox("Do You Want Save", vbYesNo + vbQuestion, "S.SOLSATRO")
        End If
        If Entmode = 2 Then
            lockk = MsgBox("Do You Want Edit", vbYesNo + vbQuestion + vbCritical, "S.SOLSATRO")
        End If
        If lockk = vbYes Then
            ' From here until both commits, any runtime error jumps to L1, which offers a rollback
            ' and a retry from L4.
            On Error GoTo L1
            Dim CMDCON1 As New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
L4:
            ' ST = 0 means no transaction has begun yet. The handler at L1 uses it to decide
            ' whether a retry must roll back first.
            ST = 0
            Dim LOCk As Integer = 0
            ' The loop polls until BControl has a row whose Lok is not 'Y'. After 1000 empty polls
            ' the user is asked to retry. Because LOCk is never reset, every later failed poll
            ' asks again. Choosing No leaves before any transaction is opened.
            Do
                Dim RSS As SqlClient.SqlDataReader
                RSS = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                If RSS.Read = True Then
                    If Not RSS("RefNo") Is System.DBNull.Value Then
                        ' These values are discarded and re-read under the transaction below.
                        MbillNo = RSS("RefNo")
                    End If
                    YC = IIf(RSS("YearControl") & "" = "", "", RSS("YearControl"))
                    If RSS.IsClosed = False Then RSS.Close()
                    Exit Do
                End If
                If RSS.IsClosed = False Then RSS.Close()
                LOCk = LOCk + 1
                If LOCk >= 1000 Then
                    Dim ST1 As String
                    ST1 = MsgBox("Another Processing Going Do You Want Retry", vbQuestion + vbYesNo, "Lantalor Question?")
                    If ST1 = vbYes Then
                    Else
                        MsgBox("Sorry this Record Not Save")
                        Exit Sub
                    End If
                End If
            Loop
            ' Both transactions begin together and are committed or rolled back together at L1.
            TRANS = TranCon.BeginTransaction
            ADOMainCon.BeginTrans()
            ST = 1

            If CMDCON1.Connection.State Then CMDCON1.Connection.Close()
            CMDCON1 = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
            CMDCON1.Connection.Open()
            CMDCON1.ExecuteNonQuery()
            ' With updlock inside TRANS, SQL Server holds an update lock on the BControl rows
            ' until commit or rollback, so a second saver reading with updlock waits here.
            MainForm.RSS = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (updlock)", TranCon, TRANS).ExecuteReader
            ' These are the defaults used when BControl has no row or a counter is NULL. For
            ' example, OutStandDepIssueNo = 41 gives payment number 42, and a NULL count gives 1.
            MRefno = 1
            MbillNo = 0
            YC = ""
            If MainForm.RSS.Read = True Then
                If CboType.Text = "PAYMENT" Then
                    If Not MainForm.RSS("OutStandDepIssueNo") Is System.DBNull.Value Then
                        MRefno = MainForm.RSS("OutStandDepIssueNo") + 1
                    End If
                Else
                    If Not MainForm.RSS("OutStandDepReceiptNo") Is System.DBNull.Value Then
                        MRefno = MainForm.RSS("OutStandDepReceiptNo") + 1
                    End If
                End If
                If Not MainForm.RSS("RefNo") Is System.DBNull.Value Then
                    MbillNo = MainForm.RSS("RefNo") + 1
                End If
                YC = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
            End If
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            ' A fresh command is made on every pass, including retries from L4. Parameters added
            ' by an earlier failed attempt therefore do not carry over.
            MainForm.StrSqlT = New SqlClient.SqlCommand("select * from BControl", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            ' In edit mode BControl is left unchanged, but the insert below still uses the
            ' incremented numbers read above.
            If Entmode = 2 Then
            Else
                If CboType.Text = "PAYMENT" Then
                    ' Lok is set to 'Y' here and reset to 'N' just before commit, inside the same
                    ' transaction, so a rollback undoes both.
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & MbillNo & ",OutStandDepIssueNo=" & MRefno
                    MainForm.StrSqlT.ExecuteNonQuery()
                Else
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & MbillNo & ",OutStandDepReceiptNo=" & MRefno
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
            End If
            ' StrColumn and StrInsert grow in step, one column name to one value. Their order must
            ' match exactly. Some values are SQL literals, while others are @ parameters added to
            ' StrSqlT.
            StrColumn = "CusCode,"
            StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))
            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & ",'" & Format(DtpDepDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "BillNo,"
            StrInsert = StrInsert & "@BillNo,"
            If CboType.Text = "PAYMENT" Then
                ' Example: counter "Main`C1", MRefno 42, YC "24" and branch "North`3" give
                ' "CPC142-243". Receipts use the prefix "CR" instead of "CP".
                MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", "CP" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(MRefno) & "-" & YC & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
            Else
                MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", "CR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(MRefno) & "-" & YC & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
            End If
            StrColumn = StrColumn & "DepositNo,"
            StrInsert = StrInsert & "@DepositNo,"
            MainForm.StrSqlT.Parameters.AddWithValue("@DepositNo", Trim(TxtDepNo.Text))
            StrColumn = StrColumn & "BType,"
            If CboType.Text = "PAYMENT" Then
                StrInsert = StrInsert & "'CPAY',"
            Else
                StrInsert = StrInsert & "'CREC',"
            End If
            StrColumn = StrColumn & "Amount,"
            ' The amount is written as a numeric literal with two decimals, so "1500" becomes
            ' 1500.00.
            StrInsert = StrInsert & Format(Val(TxtAmount.Text), "0.00") & ","
            StrColumn = StrColumn & "flag,"
            If CboType.Text = "PAYMENT" Then
                StrInsert = StrInsert & "'CP',"
            Else
                StrInsert = StrInsert & "'CR',"
            End If
            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & MbillNo & ","
            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & MRefno & ","
            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "@YearControl,"
            MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", YC)
            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_Id & "',"
            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "@CashCounterCode,"
            MainForm.StrSqlT.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
            StrColumn = StrColumn & "uptime,"
            ' The hour, minute and second are not zero-padded, so 9:05:07 is stored as '9:5:7'.
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"


            StrColumn = StrColumn & "ProjectCode,"
            StrInsert = StrInsert & 16 & ","

            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "@Remarks,"
            MainForm.StrSqlT.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks1.Text))
            StrColumn = StrColumn & "Remarks1,"
            StrInsert = StrInsert & "@Remarks1,"
            MainForm.StrSqlT.Parameters.AddWithValue("@Remarks1", Trim(TxtRemarks2.Text))
            StrColumn = StrColumn & "Remarks2,"
            StrInsert = StrInsert & "@Remarks2,"
            MainForm.StrSqlT.Parameters.AddWithValue("@Remarks2", Trim(CboIdProof.Text))
            StrColumn = StrColumn & "Remarks3,"
            StrInsert = StrInsert & "@Remarks3,"
            MainForm.StrSqlT.Parameters.AddWithValue("@Remarks3", Trim(TxtPatientName.Text))
            StrColumn = StrColumn & "Remarks4,"
            StrInsert = StrInsert & "@Remarks4,"
            MainForm.StrSqlT.Parameters.AddWithValue("@Remarks4", Trim(TxtDoctor.Text))
            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'OutStandingDepGeneral',"

            ' This is the last column, so neither list ends with a comma.
            StrColumn = StrColumn & "RecIss"
            If CboType.Text = "PAYMENT" Then
                StrInsert = StrInsert & "'I'"
            Else
                StrInsert = StrInsert & "'R'"
            End If
            ' The insert runs on TranCon inside TRANS, together with the BControl updates.
            MainForm.StrSqlT.CommandText = "insert into DEPOSITOUTSTANDINGS(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()
' L1 is reached both by falling through after success, when Err.Description is empty, and by a
' jump from an error.
L1:
            If Trim(Err.Description) <> "" Then
                ' On Yes, a rollback happens only if the transactions were opened (ST = 1).
                ' Execution then resumes at L4 and repeats the wait and the whole save. On No,
                ' both transactions are rolled back and nothing is saved.
                If MsgBox(Err.Description & "Are You Continue", vbYesNo) = vbYes Then
                    ' The description is cleared so the next pass through L1 is not taken as
                    ' another failure.
                    Err.Description = ""
                    If ST = 1 Then
                        TRANS.Rollback()
                        ADOMainCon.RollbackTrans()
                    End If
                    Err.Description = ""
                    Resume L4
                Else
                    Err.Description = ""
                    TRANS.Rollback()
                    ADOMainCon.RollbackTrans()
                End If
            Else
                TRANS.Commit()
                ADOMainCon.CommitTrans()
                ' After the commit, error trapping is switched off. A failure in the file or print
                ' steps below is therefore not routed back to L1 to roll back committed work.
                On Error GoTo 0
                ' OpenMode.Output overwrites the file on each save. The Space padding puts every
                ' colon at column 13: for example, "RefNo" has 5 characters plus 7 spaces, and
                ' "YearControl" has 11 plus 1.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(MbillNo))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(MRefno))
                PrintLine(1, "BillType" & Space(4) & ":" & "J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YC))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpDepDate.Value, "dd/MMM/yyyy"))
                FileClose(1)
                If CboType.Text = "PAYMENT" Then
                    ' MRefno is shown as the payment or receipt number. RecPrint runs only if the
                    ' user answers Yes.
                    If MsgBox("PaymentNo : " & MRefno & " Are You Print", vbInformation + vbYesNo + vbMsgBoxSetForeground, "S.Solsatro") = vbYes Then
                        Call RecPrint()
                    End If
                Else
                    If MsgBox("ReceiptNo : " & MRefno & " Are You Print", vbInformation + vbYesNo + vbMsgBoxSetForeground, "S.Solsatro") = vbYes Then
                        Call RecPrint()
                    End If
                End If
                ' The Add button's handler is called as if the button were clicked, after the save
                ' and any printing.
                CmdAdd_Click(CmdAdd, SKClick)
            End If
        Else
            MsgBox("No Record Save")
        End If
    End Sub
    ''' <summary>
    ''' Each Enter handler passes 1 to BackColorSk for its control, and each Leave handler passes 0.
    ''' </summary>
    Private Sub TxtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged
    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        ' Pressing Enter moves through the search fields in order: DtpFrDate, DtpToDate, CboEType,
        ' TxtFrAmt, then TxtToAmt.
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CboEType.Focus()
    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

    Private Sub CboEType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboEType.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboEType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboEType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The whole of the from-amount is selected, so typing replaces it rather than
            ' appending to it.
            TxtFrAmt.SelectionStart = 0 : TxtFrAmt.SelectionLength = Len(TxtFrAmt.Text) : TxtFrAmt.Focus()
        End If
    End Sub

    Private Sub CboEType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboEType.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboEType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboEType.SelectedIndexChanged

    End Sub

    Private Sub TxtFrAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtFrAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The to-amount is copied from the from-amount, so a single value becomes the default
            ' range, and it is selected so it can be overtyped.
            TxtToAmt.Text = TxtFrAmt.Text : TxtToAmt.SelectionStart = 0 : TxtToAmt.SelectionLength = Len(TxtToAmt.Text) : TxtToAmt.Focus()
        End If
    End Sub

    Private Sub TxtFrAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtToAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtToAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToAmt.KeyDown
        ' Enter on the last search field starts the view as if CmdView had been clicked.
        If e.KeyCode = Keys.Enter Then CmdView_Click(CmdView, SKClick)

    End Sub

    Private Sub TxtToAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtToAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtToAmt.TextChanged

    End Sub

End Class
