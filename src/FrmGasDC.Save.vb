' Saves a gas cylinder delivery challan entered on this form. It first checks the party, the date
' and the item grid, then waits until the BControl counter row is not locked. Inside a SQL
' transaction on TranCon it reads and advances the DC and reference numbers and inserts one GASDC
' issue row per non-blank item. Older unreceived GASDC rows for the same SubCodes, from the item
' grid and from rows ticked in MSFEmpty, are stamped with this challan's receipt details. Every
' statement runs through the shared MainForm.StrSqlT command, whose named parameters are added
' once and reused. On success both transactions commit, a key/value print file is written and
' CmdAdd_Click is invoked; on error the user can retry from the counter poll or give up with a
' rollback.
Imports System.Data.SqlClient
Imports System.Management
Imports Microsoft.SqlServer.Management.Smo
Imports C1.Win.C1FlexGrid
Partial Public Class FrmGasDC
    Inherits System.Windows.Forms.Form

    Private Sub Save()
        Dim RsPay As New ADODB.Recordset
        Dim K As Integer
        Dim JK As Integer
        Dim SLNO As Long
        Dim RefNo As Double
        Dim RSS As SqlDataReader
        Dim ANS As String
        Dim StrSqlC As SqlCommand
        Dim YearControl As String
        Dim CHK_RES As Integer
        Dim CON_BACK As String
        ' The party combo text carries its numeric code after a backtick, and Val of that tail
        ' must be nonzero; "Party`105" gives 105. With no backtick InStr returns 0, so the whole
        ' text is read, which gives 0 when it starts with a letter.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Party Name")
            Exit Sub
        End If
        ' The comparison uses the server date held on MainForm, not the local clock.
        If DtpDcDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            Exit Sub
        End If
        ' Row 0 is the grid header, so a count of 1 means there are no item rows.
        If Msf.Rows.Count = 1 Then
            MsgBox("Invalid DC Items")
            Exit Sub
        End If
        ANS = ""
        If Entmode = 1 Then
            ANS = MsgBox("Do You Want Save", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "S.SOLSATRO")
        End If
        If Entmode = 2 Then
            ANS = MsgBox("Do You Want Edit", MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.YesNo, "S.SOLSATRO")
        End If

        If ANS = vbYes Then
            ' From here any runtime error jumps to L1. Normal completion also falls through to L1,
            ' where an empty Err.Description is taken as success.
            On Error GoTo L1
            StrSqlC = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
L0:
            ' L0 is the restart point for a retry. CHK_RES stays 0 until the transactions open, so
            ' L1 rolls back only what was actually begun.
            CHK_RES = 0
            K = 0
            ' Polls BControl until a row with Lok other than 'Y' is found, meaning no other save
            ' holds the counters. The values read here are replaced by the locked read below.
            Do
                RSS = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                If RSS.Read Then
                    If RSS.Item("RefNo") Is System.DBNull.Value = False Then RefNo = RSS.Item("RefNo")
                    YearControl = IIf(RSS.Item("YearControl") & "" = "", "", RSS.Item("YearControl"))
                    If RSS.IsClosed = False Then RSS.Close()
                    Exit Do
                Else
                    If RSS.IsClosed = False Then RSS.Close()
                End If
                K = K + 1
                ' K is not reset after the prompt, so once 1000 failed polls are reached every
                ' further failed poll asks again. Answering No leaves before any transaction
                ' starts.
                If K >= 1000 Then
                    CON_BACK = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
                    If CON_BACK = vbYes Then
                    Else
                        MsgBox("Sorry this Record Not Save")
                        Exit Sub
                    End If
                End If
            Loop
            ' The SqlClient transaction on TranCon carries all statements below, and the ADO
            ' transaction on ADOMainCon is committed or rolled back together with it at L1.
            TRANS = TranCon.BeginTransaction
            ADOMainCon.BeginTrans()
            CHK_RES = 1
            If StrSqlC.Connection.State <> ConnectionState.Closed Then StrSqlC.Connection.Close()
            StrSqlC = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
            StrSqlC.Connection.Open()
            StrSqlC.ExecuteNonQuery()
            ' The updlock holds the BControl row for the rest of TRANS, so no other session can
            ' take the same numbers before commit. With DCNO 41 and RefNo 1200, SLNO becomes 42
            ' and RefNo 1201; a null DCNO gives 1 and a null RefNo gives 0.
            MainForm.RSS = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (updlock)", TranCon, TRANS).ExecuteReader
            SLNO = 1
            RefNo = 0
            YearControl = ""
            If MainForm.RSS.Read Then
                If MainForm.RSS.Item("DCNO") Is System.DBNull.Value = False Then SLNO = MainForm.RSS.Item("DCNO") + 1
                If MainForm.RSS.Item("RefNo") Is System.DBNull.Value = False Then RefNo = MainForm.RSS.Item("RefNo") + 1
                YearControl = IIf(MainForm.RSS.Item("YearControl") & "" = "", "", MainForm.RSS.Item("YearControl"))
            End If
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            ' StrSqlT's select text is replaced before every execution. The parameters added below
            ' serve the insert and all of the updates.
            MainForm.StrSqlT = New SqlCommand("select * from BControl", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            MainForm.StrSqlT.Parameters.AddWithValue("@DcNo", Trim(TxtDcNo.Text))
            MainForm.StrSqlT.Parameters.AddWithValue("@Vehicle", Trim(TxtVehicle.Text))
            MainForm.StrSqlT.Parameters.AddWithValue("@ReferNo", Trim(TxtRefNo.Text))
            MainForm.StrSqlT.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
            ' Example: counter code 3, SLNO 42, YearControl "A" and branch "Main`2" give the bill
            ' number "DC342-A2".
            MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", "DC" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(SLNO) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
            ' Only the first letter of the DC type is stored, upper-cased.
            MainForm.StrSqlT.Parameters.AddWithValue("@DcType", UCase(Trim(Mid(Trim(CboDcType.Text), 1, 1))))
            MainForm.StrSqlT.Parameters.AddWithValue("@SerialNo", "")
            MainForm.StrSqlT.Parameters.AddWithValue("@TypeName", "")
            MainForm.StrSqlT.Parameters.AddWithValue("@GasName", "")
            ' In edit mode the counters are not written back, although SLNO and RefNo still hold
            ' the incremented values. For a new entry, BControl receives the new numbers and
            ' Lok='Y' within TRANS.
            If Entmode = 2 Then
            Else
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & RefNo & ",DCNO=" & SLNO
                MainForm.StrSqlT.ExecuteNonQuery()
            End If
            With Msf
                ' Grid columns are 0 line set, 1 serial, 2 type, 3 gas, 4 SubCode, 5 ProCode and 6
                ' TagType. Rows with a blank serial are skipped.
                For K = 1 To .Rows.Count - 1
                    If Trim(.Item(K, 1) & "") <> "" Then
                        MainForm.StrSqlT.Parameters("@SerialNo").Value = UCase(Trim(.Item(K, 1) & ""))
                        MainForm.StrSqlT.Parameters("@TypeName").Value = UCase(Trim(.Item(K, 2) & ""))
                        MainForm.StrSqlT.Parameters("@GasName").Value = UCase(Trim(.Item(K, 3) & ""))
                        ' StrColumn and StrInsert are rebuilt from scratch for each row, and the
                        ' column names and values must be appended in the same order. User-typed
                        ' text goes through parameters, while numbers and fixed codes are inlined.
                        StrColumn = "CusCode,"
                        StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))
                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "DCNO,"
                        StrInsert = StrInsert & "@DcNo,"
                        StrColumn = StrColumn & "BillNo,"
                        StrInsert = StrInsert & "@BillNo,"

                        StrColumn = StrColumn & "DCTYPE,"
                        StrInsert = StrInsert & "@DcType,"

                        StrColumn = StrColumn & "BType,"
                        StrInsert = StrInsert & "'" & "DC" & "',"

                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'" & "DC" & "',"

                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & RefNo & ","

                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & SLNO & ","

                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & YearControl & "',"

                        StrColumn = StrColumn & "Vehicle,"
                        StrInsert = StrInsert & "@Vehicle,"

                        StrColumn = StrColumn & "DCQty,"
                        ' DCQty counts every grid row except the header, including blank-serial
                        ' rows, and the same value goes on every inserted row. For example, 5 rows
                        ' with one blank give 4 on each of the 3 rows inserted.
                        StrInsert = StrInsert & Msf.Rows.Count - 1 & ","

                        StrColumn = StrColumn & "EmptyQty,"
                        StrInsert = StrInsert & Val(TxtEmptyCylinder.Text) & ","

                        StrColumn = StrColumn & "ReferNo,"
                        StrInsert = StrInsert & "@ReferNo,"

                        StrColumn = StrColumn & "SerialNo,"
                        StrInsert = StrInsert & "@SerialNo,"

                        StrColumn = StrColumn & "TypeName,"
                        StrInsert = StrInsert & "@TypeName,"

                        StrColumn = StrColumn & "GasName,"
                        StrInsert = StrInsert & "@GasName,"

                        StrColumn = StrColumn & "SubCode,"
                        StrInsert = StrInsert & Val(Trim(.Item(K, 4) & "")) & ","

                        StrColumn = StrColumn & "ProCode,"
                        StrInsert = StrInsert & Val(Trim(.Item(K, 5) & "")) & ","

                        StrColumn = StrColumn & "TagType,"
                        StrInsert = StrInsert & Val(Trim(.Item(K, 6) & "")) & ","

                        StrColumn = StrColumn & "IntLineSet,"
                        StrInsert = StrInsert & Val(Trim(.Item(K, 0) & "")) & ","

                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "'" & Node_Id & "',"

                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "@CashCounterCode,"

                        StrColumn = StrColumn & "Branch,"
                        StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "upstaff,"
                        StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

                        StrColumn = StrColumn & "uptime,"
                        ' The time is stored unpadded, so 09:05:07 becomes 9:5:7.
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'" & "N" & "',"

                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'" & "N" & "',"

                        StrColumn = StrColumn & "ProjectCode,"
                        StrInsert = StrInsert & 16 & ","

                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'" & "DCENTRY" & "',"

                        StrColumn = StrColumn & "RecIss"
                        StrInsert = StrInsert & "'" & "I" & "'"

                        MainForm.StrSqlT.CommandText = "insert into GASDC(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()

                        ' Marks earlier issues of the same SubCode that have no receipt date as
                        ' received by this challan. This statement takes the rows dated before the
                        ' DC date.
                        MainForm.StrSqlT.CommandText = "update GASDC Set RecdNode_Id='" & Node_Id & "',RecdCashCounterCode=@CashCounterCode,RecdUpStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",RecdBillNo=@BillNo,RecdDcNo=@DcNo,RecdBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ",RecdRefNo=" & RefNo & ",RecdDate='" & Format(DtpDcDate.Value, "dd/MMMM/yyyy") & "',RecdUpDated='" & Now.ToString("dd/MMM/yyyy") & "',RecdUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',RecdRecIssNo=" & SLNO & ",RecdYearControl='" & YearControl & "' where SubCode=" & Val(Trim(.Item(K, 4) & "")) & " and isnull(RecdDate,'')='' and RDate<'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and flag='DC' and BType='DC' "
                        MainForm.StrSqlT.ExecuteNonQuery()

                        ' This does the same stamping for issues dated on the DC date itself.
                        ' Excluding rows whose RefNo equals this save's RefNo stops the rows just
                        ' inserted from being marked as received by themselves.
                        MainForm.StrSqlT.CommandText = "update GASDC Set RecdNode_Id='" & Node_Id & "',RecdCashCounterCode=@CashCounterCode,RecdUpStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",RecdBillNo=@BillNo,RecdDcNo=@DcNo,RecdBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ",RecdRefNo=" & RefNo & ",RecdDate='" & Format(DtpDcDate.Value, "dd/MMMM/yyyy") & "',RecdUpDated='" & Now.ToString("dd/MMM/yyyy") & "',RecdUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',RecdRecIssNo=" & SLNO & ",RecdYearControl='" & YearControl & "' where SubCode=" & Val(Trim(.Item(K, 4) & "")) & " and isnull(RecdDate,'')='' and RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and isnull(RefNo,0)<>" & RefNo & " and flag='DC' and BType='DC' "
                        MainForm.StrSqlT.ExecuteNonQuery()

                    End If
                Next
            End With

            ' MSFEmpty rows ticked "Y" in column 0 get the same two receipt updates, matched
            ' through that grid's SubCode column.
            With MSFEmpty
                For K = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(K, 0) & "")) = "Y" Then

                        MainForm.StrSqlT.CommandText = "update GASDC Set RecdNode_Id='" & Node_Id & "',RecdCashCounterCode=@CashCounterCode,RecdUpStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",RecdBillNo=@BillNo,RecdDcNo=@DcNo,RecdBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ",RecdRefNo=" & RefNo & ",RecdDate='" & Format(DtpDcDate.Value, "dd/MMMM/yyyy") & "',RecdUpDated='" & Now.ToString("dd/MMM/yyyy") & "',RecdUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',RecdRecIssNo=" & SLNO & ",RecdYearControl='" & YearControl & "' where SubCode=" & Val(Trim(.Item(K, "SubCode") & "")) & " and isnull(RecdDate,'')='' and RDate<'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and flag='DC' and BType='DC' "
                        MainForm.StrSqlT.ExecuteNonQuery()

                        MainForm.StrSqlT.CommandText = "update GASDC Set RecdNode_Id='" & Node_Id & "',RecdCashCounterCode=@CashCounterCode,RecdUpStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",RecdBillNo=@BillNo,RecdDcNo=@DcNo,RecdBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ",RecdRefNo=" & RefNo & ",RecdDate='" & Format(DtpDcDate.Value, "dd/MMMM/yyyy") & "',RecdUpDated='" & Now.ToString("dd/MMM/yyyy") & "',RecdUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',RecdRecIssNo=" & SLNO & ",RecdYearControl='" & YearControl & "' where SubCode=" & Val(Trim(.Item(K, "SubCode") & "")) & " and isnull(RecdDate,'')='' and RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and isnull(RefNo,0)<>" & RefNo & " and flag='DC' and BType='DC' "
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If
                Next
            End With
            ' This runs inside TRANS, so the committed state ends with Lok='N'. A rollback also
            ' undoes the 'Y' set earlier.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()

L1:
            If Trim(Err.Description) <> "" Then
                ' Yes rolls back and resumes at L0, which repeats the poll and takes fresh
                ' numbers; No only rolls back. The description is cleared so that the next arrival
                ' at L1 is not read as an error.
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Err.Description = ""
                    If CHK_RES = 1 Then TRANS.Rollback() : ADOMainCon.RollbackTrans()
                    Err.Description = ""
                    Resume L0
                End If
                Err.Description = ""
                If CHK_RES = 1 Then TRANS.Rollback() : ADOMainCon.RollbackTrans()
            Else
                ' The error handler is switched off after commit, so a failure while writing the
                ' print file is not treated as a failed save.
                TRANS.Commit() : ADOMainCon.CommitTrans()
                On Error GoTo 0
                MsgBox("DC IssueNo : " & SLNO, MsgBoxStyle.ApplicationModal + MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                ' Each label plus its padding is 12 characters, so every colon lines up, as in
                ' "RefNo       :1201". BillType is always written as "J".
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNo))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(SLNO))
                PrintLine(1, "BillType" & Space(4) & ":" & "J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YearControl))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpDcDate.Value, "dd/MMM/yyyy"))
                FileClose(1)
                CmdAdd_Click(CmdAdd, SKClick)
            End If
        Else
            ' Reached when the user answers No to the save or edit confirmation.
            MsgBox("No Record Save")
        End If
    End Sub
End Class
