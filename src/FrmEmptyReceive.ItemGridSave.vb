' Builds the line grid of an empty-receipt form and saves it as one GASEMPTYDC row per grid line.
' The E key looks up a serial number in SubProduct and fills the current grid row, Delete removes
' a row, and calc renumbers column 0, which Save stores as IntLineSet. Save waits until the
' BControl lock flag Lok is not 'Y', opens a SqlClient and an ADODB transaction, and reads
' BControl under an update lock to take the next numbers. It then sets Lok='Y', inserts the lines,
' clears Lok, and commits both transactions or rolls them back through a single error label.
Imports ADODB
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmEmptyReceive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' E fills the current row from a serial lookup, Delete removes the current row and renumbers,
    ''' and Escape moves focus to TxtSLNo. Other keys are ignored.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim RData As SqlDataReader
        Dim I As Integer
        If e.KeyCode = Keys.E Then
            If MsgBox("Confirm Edit", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.Yes Then
                With Msf
                    ' Single quotes in the typed serial are doubled so they stay inside the SQL
                    ' literal. A cancelled InputBox yields an empty string, which is searched like
                    ' any other serial. Rows whose Active is NULL still match because isnull turns
                    ' them into ''.
                    RData = conset.SKDATA("Select  (Select ProName from Product where Procode=D.ProCode) TypeName,(Select Type from TagType where TagTypeCode=D.TagType) GasName,* from SubProduct D where SubProName='" & Replace(Trim(InputBox("Enter The SerialNo")), "'", "''") & "' and isnull(Active,'')<>'N'", MainCon)
                    If RData.Read Then
                        ' Row 0 is the header, so data rows start at 1. The current row is checked
                        ' too, so re-entering the serial that is already on it is reported as a
                        ' duplicate.
                        For I = 1 To .Rows.Count - 1
                            ' Duplicates are found by the numeric SubCode in column 4, not by the
                            ' serial text.
                            If Val(Trim(.Item(I, 4))) = Val(Trim(RData("SubCode") & "")) Then
                                MsgBox("This Serial_No Already Exist at Line " & I)
                                RData.Close()
                                Exit Sub
                            End If
                        Next I
                        .Row = .Row
                        .Item(.Row, 0) = .Row
                        .Item(.Row, 1) = Trim(RData("SubProName") & "")
                        .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                        .Item(.Row, 2) = Trim(RData("TypeName") & "")
                        .Cols(2).TextAlign = TextAlignEnum.LeftCenter
                        .Item(.Row, 3) = Trim(RData("GasName") & "")
                        .Cols(3).TextAlign = TextAlignEnum.LeftCenter
                        ' Columns 4 to 6 hold the numeric codes that Save writes as SubCode,
                        ' ProCode and TagType.
                        .Item(.Row, 4) = Val(Trim(RData("SubCode") & ""))
                        .Item(.Row, 5) = Val(Trim(RData("ProCode") & ""))
                        .Item(.Row, 6) = Val(Trim(RData("TagType") & ""))
                        RData.Close()
                    Else
                        MsgBox("Invalid Serial_No")
                        RData.Close()
                    End If
                End With
            End If
        ElseIf e.KeyCode = Keys.Delete Then
            If MsgBox("Confirm Delete", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.Yes Then
                ' Removing a row leaves gaps in the column 0 numbers, so calc runs right after to
                ' close them.
                Msf.Rows.Remove(Msf.Row)
                calc()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            TxtSLNo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Rewrites column 0 as 1..n in grid order. Save writes these numbers as IntLineSet, so they
    ''' must be contiguous after deletions.
    ''' </summary>
    Private Sub calc()
        Dim I As Integer
        With Msf
            For I = 1 To .Rows.Count - 1
                .Item(I, 0) = I
            Next I
        End With
    End Sub

    Private Sub TxtVehicle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVehicle.Enter
        ' BackColorSk receives 1 when the box gains focus and 0 when it leaves.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtVehicle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVehicle.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves on to the product box instead of inserting a newline.
            CboProduct.Focus()
        End If
    End Sub

    Private Sub TxtVehicle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVehicle.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRefNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRefNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRefNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRefNo.KeyDown
        If e.KeyCode = Keys.Enter Then
        End If
    End Sub

    Private Sub Save()
        Dim Commit As Integer
        Dim J As Integer
        Dim Inqno As String
        Dim cmd As SqlCommand
        Dim CmdLock As SqlCommand
        Dim StrRefNo As Long
        Dim strRecIssNo As Double
        Dim strYearControl As String
        Dim ADOR As New ADODB.Recordset

        ' The party code is the text after the backtick. For "ABC TRADERS`125", InStr gives 12,
        ' Mid starts at 13, and Val gives 125. Without a backtick, InStr returns 0 and Val parses
        ' the whole name, which gives 0 for a name with no leading digits, so the save is refused.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Invalid Party Name") : Exit Sub
        If DtpDcDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ") : Exit Sub
        End If
        ' A count of 1 means only the header row exists.
        If Msf.Rows.Count = 1 Then MsgBox("Invalid Empty Items") : Exit Sub
        Inqno = ""
        If Entmode = 1 Then Inqno = MsgBox("Do You Want Save", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.DOE")
        If Entmode = 2 Then Inqno = MsgBox("Do You Want Edit", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "J.DOE")
        If Inqno = vbYes Then
            ' From here on, any runtime error jumps to L1, which decides between retry and
            ' rollback.
            On Error GoTo L1
            cmd = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
' Resume L11 re-enters here, so a retried save polls the lock and reads fresh numbers again.
L11:
            Commit = 0
            ' RCount is only initialised when this line runs. GoTo NextR skips it, so the count
            ' keeps growing across polls. After the first prompt it stays at 1000 or more, and
            ' each further failed poll asks again at once.
            Dim RCount As Integer = 0
            Dim Rec As SqlDataReader
NextR:
            ' A row appears only while Lok is not 'Y'. An empty result means another save holds
            ' the flag, so the loop polls again.
            Rec = conset.SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
            If Rec.Read Then
                If Not Rec("RefNo") Is System.DBNull.Value Then
                    strRecIssNo = Rec("RefNo")
                End If
                strYearControl = IIf(Rec("YearControl") & "" = "", "", Rec("YearControl"))
                If Not Rec.IsClosed Then Rec.Close()
            Else
                If Not Rec.IsClosed Then Rec.Close()
                RCount = RCount + 1
                If RCount < 1000 Then
                    GoTo NextR
                Else
                    Dim RecMsg As String
                    RecMsg = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
                    If RecMsg <> vbYes Then
                        MsgBox("Sorry this Record Not Save")
                        Exit Sub
                    End If
                    GoTo NextR
                End If
            End If
            ' Commit=1 tells the L1 handler that both transactions are open and must be rolled
            ' back on error.
            TRANS = TranCon.BeginTransaction
            ADOMainCon.BeginTrans()
            Commit = 1
            If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
            cmd = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
            ' updlock keeps the BControl rows update-locked until this transaction commits or
            ' rolls back, so two saves cannot take the same counter values.
            CmdLock = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (updlock)", TranCon, TRANS)
            MainForm.RSS = CmdLock.ExecuteReader
            ' These defaults apply when BControl has no row or the counters are NULL. The first
            ' receipt then gets StrRefNo 1 and strRecIssNo 0.
            StrRefNo = 1
            strRecIssNo = 0
            strYearControl = ""

            If MainForm.RSS.Read Then
                If Not MainForm.RSS("DCEMPTYNO") Is System.DBNull.Value Then
                    ' Each receipt takes the stored counter plus one. For example, a stored
                    ' DCEMPTYNO of 41 gives receipt 42.
                    StrRefNo = MainForm.RSS("DCEMPTYNO") + 1
                End If
                If Not MainForm.RSS("RefNo") Is System.DBNull.Value Then
                    strRecIssNo = MainForm.RSS("RefNo") + 1
                End If
                strYearControl = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
            End If

            ' The reader must be closed before another command runs on TranCon. The next command
            ' is given TRANS because a connection with a pending transaction rejects commands
            ' without it.
            If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
            MainForm.StrSqlT = New SqlCommand("select * from BControl", TranCon)
            MainForm.StrSqlT.Transaction = TRANS

            If Entmode = 2 Then

            Else
                ' The UPDATE has no WHERE, so it applies to every BControl row. It stores the new
                ' numbers and sets Lok='Y', which makes other saves' polling loop wait. A rollback
                ' undoes this together with the inserts.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & strRecIssNo & ",DCEMPTYNO=" & StrRefNo
                MainForm.StrSqlT.ExecuteNonQuery()
            End If

            With Msf
                For J = 1 To .Rows.Count - 1
                    ' Lines with no empty count (column 3) and no SubCode (column 4) are not stored.
                    If Val(Trim(.Item(J, 3) & "")) <> 0 Or Val(Trim(.Item(J, 4) & "")) <> 0 Then

                        ' The same command is reused for every line, so parameters from the
                        ' previous line must be removed before AddWithValue adds the same names
                        ' again.
                        MainForm.StrSqlT.Parameters.Clear()
                        ' StrColumn and StrInsert are not declared in Save and are rebuilt per
                        ' line in parallel. Every column and value gets a trailing comma except
                        ' the last pair, RecIss, so the two lists stay aligned.
                        StrColumn = "CusCode,"
                        StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))
                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "DCNO,"
                        StrInsert = StrInsert & "'" & Replace(Trim(TxtDcNo.Text), "'", "''") & "',"
                        StrColumn = StrColumn & "BillNo,"
                        StrInsert = StrInsert & "@BillNo,"
                        ' The bill number is "EM", the counter code, the receipt number, "-",
                        ' YearControl and the branch code. With counter "Counter`2", receipt 42,
                        ' YearControl "A" and branch "Town`3", it becomes "EM242-A3".
                        MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", "EM" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(StrRefNo) & "-" & strYearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
                        StrColumn = StrColumn & "DCTYPE,"
                        StrInsert = StrInsert & "'EMPTY',"
                        StrColumn = StrColumn & "BType,"
                        StrInsert = StrInsert & "'EM',"
                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'EM',"
                        StrColumn = StrColumn & "RefNo,"
                        ' The RefNo column receives strRecIssNo (BControl.RefNo + 1) and RecIssNo
                        ' receives StrRefNo (DCEMPTYNO + 1).
                        StrInsert = StrInsert & "" & strRecIssNo & ","
                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & "" & StrRefNo & ","
                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "@YearControl,"
                        MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", strYearControl & "")
                        StrColumn = StrColumn & "Vehicle,"
                        StrInsert = StrInsert & "'" & Replace(Trim(TxtVehicle.Text), "'", "''") & "',"
                        StrColumn = StrColumn & "DCQty,"
                        ' DCQty is the number of grid data rows, including skipped lines. It is
                        ' the same on every inserted row, so a grid with 5 lines stores 5 on each.
                        StrInsert = StrInsert & "" & .Rows.Count - 1 & ","
                        StrColumn = StrColumn & "EmptyQty,"
                        StrInsert = StrInsert & "" & Val(.Item(J, 3) & "") & ","
                        StrColumn = StrColumn & "ReferNo,"
                        StrInsert = StrInsert & "'" & Replace(Trim(TxtRefNo.Text), "'", "''") & "',"
                        StrColumn = StrColumn & "SerialNo,"
                        StrInsert = StrInsert & "@SerialNo,"
                        MainForm.StrSqlT.Parameters.AddWithValue("@SerialNo", UCase(Trim(.Item(J, 1) & "")))
                        StrColumn = StrColumn & "TypeName,"
                        StrInsert = StrInsert & "@TypeName,"
                        MainForm.StrSqlT.Parameters.AddWithValue("@TypeName", UCase(Trim(.Item(J, 2) & "")))
                        StrColumn = StrColumn & "SubCode,"
                        StrInsert = StrInsert & "" & Val(Trim(.Item(J, 4) & "")) & ","
                        StrColumn = StrColumn & "ProCode,"
                        StrInsert = StrInsert & "" & Val(Trim(.Item(J, 5) & "")) & ","
                        StrColumn = StrColumn & "TagType,"
                        StrInsert = StrInsert & "" & Val(Trim(.Item(J, 6) & "")) & ","
                        StrColumn = StrColumn & "IntLineSet,"
                        StrInsert = StrInsert & "" & Val(Trim(.Item(J, 0) & "")) & ","
                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "@Node_Id,"
                        MainForm.StrSqlT.Parameters.AddWithValue("@Node_Id", Node_Id & "")
                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "@CashCounterCode,"
                        MainForm.StrSqlT.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                        StrColumn = StrColumn & "Branch,"
                        StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                        StrColumn = StrColumn & "updated,"
                        ' The date uses a day, an abbreviated month name and a four-digit year.
                        ' The time parts are not zero-padded, so 9 hours 5 minutes 7 seconds
                        ' becomes 9:5:7.
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "upstaff,"
                        StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "ProjectCode,"
                        StrInsert = StrInsert & "16,"
                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'EMPTYENTRY',"
                        StrColumn = StrColumn & "RecIss"
                        StrInsert = StrInsert & "'R'"

                        MainForm.StrSqlT.CommandText = "insert into GASEMPTYDC(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If
                Next J
            End With
            ' The parameters are cleared and Lok is reset to 'N' in both entry modes, inside the
            ' same transaction as the inserts.
            MainForm.StrSqlT.Parameters.Clear()
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()

' Success also falls through to this label. An empty Err.Description marks that path.
L1:
            If Trim(Err.Description) <> "" Then

                ' Yes rolls back whatever is open and restarts at L11 with new numbers. No rolls
                ' back and leaves without saving. An error before the transactions begin leaves
                ' Commit at 0, so nothing is rolled back.
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes Then
                    Err.Description = ""
                    If Commit = 1 Then TRANS.Rollback() : ADOMainCon.RollbackTrans()
                    Err.Description = "" : Resume L11

                Else
                    Err.Description = ""
                    If Commit = 1 Then TRANS.Rollback() : ADOMainCon.RollbackTrans()
                End If
            Else

                TRANS.Commit()
                ADOMainCon.CommitTrans()
                ' Error trapping is switched off after the commit, so a failure while writing the
                ' print file is raised normally and the save is not retried.
                On Error GoTo 0
                MsgBox("Empty ReceiptNo : " & StrRefNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "J.Doe")
                ' Output mode overwrites the file on each save. The Space padding puts every colon
                ' in column 13, for example "RefNo" with 5 letters plus 7 spaces.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(strRecIssNo))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(StrRefNo))
                PrintLine(1, "BillType" & Space(4) & ":" & "J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(strYearControl))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpDcDate.Value, "dd/MMM/yyyy"))
                FileClose(1)
                CmdAdd_Click(CmdAdd, SKClick)
            End If
        Else
            ' Reached when the user answers No to the save or edit question.
            MsgBox("No Record Save")
        End If
    End Sub

End Class
