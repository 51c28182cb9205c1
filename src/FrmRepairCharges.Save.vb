Partial Public Class FrmRepairCharges

    Private Sub SAVE()
        Dim TCOUNT As Integer
        Dim RSTEMP As ADODB.Recordset
        RSTEMP = New ADODB.Recordset
        ' The party code is the text after the first backtick in the combo entry, read with Val.
        ' For "ABC`15" InStr returns 4, Mid starts at 5 and yields "15", so the code is 15. With
        ' no backtick InStr returns 0, Mid starts at 1, and Val of a plain name is normally 0, so
        ' the entry is rejected. The same backtick extraction is used later for project, branch
        ' and cash counter codes.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Party Name")
            Exit Sub
        End If
        ' The transaction date is compared with the server date held on MainForm, not with the
        ' local clock.
        If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            Exit Sub
        End If
        ' Only these two exact words are accepted. Every later branch tests for "PAYMENT" and
        ' treats anything else as a receipt, which holds only because of this check.
        If cboPayRec.Text <> "PAYMENT" And cboPayRec.Text <> "RECEIPT" Then
            MsgBox("Invalid Payment Receipt Type")
            Exit Sub
        End If
        ' The project code uses the same backtick extraction as the party. A zero or missing code
        ' stops the save before any database work.
        If Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) = 0 Then
            MsgBox("Project Name Empty")
            Exit Sub
        End If
        ' Val returns 0 for blank or non-numeric text, so those are rejected as well. Only zero is
        ' refused; a negative total passes this check.
        If Val(TxtTotal.Text) = 0 Then
            MsgBox("Invalid Amount")
            Exit Sub
        End If
        Dim mess As String
        mess = ""
        ' EntMode 1 is a new bill and 2 an edit of an existing one. For any other value mess stays
        ' empty, the Yes test below fails, and the user sees "No Record Save".
        If EntMode = 1 Then
            mess = MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "J.DOE")
        End If
        If EntMode = 2 Then
            mess = MsgBox("Do You Want Edit", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical, "J.DOE")
        End If
        ' Everything below runs only after the user confirms. Declining ends in the "No Record
        ' Save" message and writes nothing.
        If mess = vbYes Then
            Dim cmdcompany As SqlClient.SqlCommand
            Dim bilno As Long
            Dim YEARNO As String
            Dim REFNO As Double
            Dim RSS As SqlClient.SqlDataReader
            ' From here any runtime error jumps to label 104. Normal completion also falls through
            ' to 104, and the handler tells the two apart only by whether Err.Description is
            ' blank.
            On Error GoTo 104

            cmdcompany = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
101:        Dim LSTITM As ListView
            ' Label 101 above is where a retry resumes after an error. The account lookup, the
            ' lock wait and the whole transaction run again with freshly read numbers. TCOUNT is
            ' reset here so the handler knows no transaction is open until both transactions are
            ' begun.
            LSTITM = LstAdd
            Dim drv As Integer
            Dim param As Double
            TCOUNT = 0
            drv = 0
            ' The repair-charges account code comes from the paramcontrol row REPAIRCHARGESCODE.
            ' It becomes the CusCode of the counter row and, for credit balance with CHKCUSTOMER
            ' ticked, the AgainstCusCode of the OutStanding row. param starts at 0, so a missing
            ' row or a NULL ParamLong leaves it 0 and stops the save.
            RSS = SKDATA("select * from paramcontrol where paramcode='REPAIRCHARGESCODE'", MainCon)
            If RSS.Read Then
                If Not RSS.Item("paramlong") Is DBNull.Value Then param = RSS.Item("ParamLong")
            End If
            If Val(param) = 0 Then
                MsgBox("Please Fill ParamControl Set REPAIR CHARGES Account Code")
                TxtBal.Focus()
                Exit Sub
            End If

102:        RSS = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
            ' Label 102 is a busy wait on the BControl soft lock: it needs a row whose Lok is not
            ' 'Y'. A new save sets Lok to 'Y' inside its transaction and sets it back to 'N'
            ' before commit, so while that is pending this query finds no qualifying row. The
            ' values read here are reset and re-read under the row lock further down, so this read
            ' acts only as a gate.
            If RSS.Read Then
                If Not RSS.Item("RefNo") Is DBNull.Value Then REFNO = RSS.Item("RefNo")
                YEARNO = IIf(RSS.Item("YearControl") & "" = "", "", RSS.Item("YearControl"))
                ' The reader is closed on both branches because the connection runs further
                ' commands. SqlClient allows only one open reader per connection unless multiple
                ' active result sets are enabled.
                If RSS.IsClosed = False Then RSS.Close()
            Else
                If RSS.IsClosed = False Then RSS.Close()
                ' drv counts failed reads. The first 999 failures loop straight back to 102. From
                ' the 1000th on, every failure asks the user, because drv never drops below 1000
                ' again. Answering No abandons the save with nothing written.
                drv = drv + 1
                If drv < 1000 Then
                    GoTo 102
                Else
                    Dim s As String
                    s = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
                    If s = vbYes Then
                        GoTo 102
                    Else
                        MsgBox("Sorry this Record Not Save")
                        Exit Sub
                    End If
                End If
            End If
            ' Both transactions start together, and TCOUNT=1 records that they must be rolled back
            ' if an error reaches label 104. Errors raised before this point leave TCOUNT at 0, so
            ' there is nothing to undo.
            TRANS = TranCon.BeginTransaction
            ADOMainCon.BeginTrans()
            TCOUNT = 1
            ' The updlock, holdlock hints keep the BControl rows locked until this transaction
            ' commits or rolls back, so two saves cannot read the same RepairNo and RefNo. The
            ' statement runs once as a non-query and again as a reader on the next line.
            cmdcompany = New SqlClient.SqlCommand("Select * from BControl with (updlock, holdlock)", TranCon, TRANS)
            cmdcompany.ExecuteNonQuery()
            MainForm.RSS = cmdcompany.ExecuteReader
            bilno = 1
            REFNO = 0
            YEARNO = ""
            If MainForm.RSS.Read Then
                ' The next numbers are the stored ones plus one: RepairNo 41 and RefNo 900 give
                ' bilno 42 and REFNO 901. With no row, or NULL columns, bilno stays 1 and REFNO
                ' stays 0.
                If Not MainForm.RSS("RepairNo") Is DBNull.Value Then bilno = MainForm.RSS("RepairNo") + 1
                If Not MainForm.RSS("RefNo") Is DBNull.Value Then REFNO = MainForm.RSS("RefNo") + 1
                ' YearControl is kept as text. NULL or empty becomes an empty string, which then
                ' adds nothing to the bill number and is written as '' in the YearControl columns.
                YEARNO = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
            End If
            ' MainForm.RSS is a reader field shared through MainForm. It is closed here so StrSqlT
            ' can run on the same connection.
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            ' StrSqlT, another MainForm field, carries every later statement. Binding it to TRANS
            ' makes all writes commit or roll back together. Its initial text is replaced before
            ' each execution.
            MainForm.StrSqlT = New SqlClient.SqlCommand("select * from Collection where 1=2", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            ' In edit mode the bill keeps its existing number, EReceiptNo, and only RefNo advances
            ' in BControl; RepairNo and Lok are not set here. The old rows are marked de='Y' with
            ' the editing user and time rather than deleted. The new rows written below carry the
            ' same bill number with the new REFNO.
            If EntMode = 2 Then
                bilno = EReceiptNo
                MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & REFNO
                MainForm.StrSqlT.ExecuteNonQuery()
                ' The old Collection rows are matched on bill number, the old reference ERefNo,
                ' the year EYearNo and the date now shown in DtpTranDate, so they are found only
                ' if that date equals the one they were saved with. Dates are written as
                ' dd/MMM/yyyy text, and times as hour:minute:second without padding.
                MainForm.StrSqlT.CommandText = "Update Collection set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & _
                  Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & _
                  Now.Second & "' where BillNo=" & Val(EReceiptNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearNo) & " and Rdate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
                MainForm.StrSqlT.ExecuteNonQuery()
                ' The same marking is applied to the old bill's OutStanding rows, matched on
                ' RecIssNo instead of BillNo.
                MainForm.StrSqlT.CommandText = "Update OutStanding set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & _
                  Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & _
                  Now.Second & "' where RecIssNo=" & Val(EReceiptNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearNo) & " and Rdate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
                MainForm.StrSqlT.ExecuteNonQuery()

            Else
                ' For a new bill, Lok='Y' holds other saves at label 102. The allocated numbers
                ' are stored back so the next save continues from them.
                If cboPayRec.Text = "PAYMENT" Then
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RepairNo=" & bilno & ",RefNo=" & REFNO
                    MainForm.StrSqlT.ExecuteNonQuery()
                Else
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RepairNo=" & bilno & ",RefNo=" & REFNO
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
            End If
            ' One Collection row is written per line of LstAdd. Subitem 1 gives CusCode, 2 the
            ' amount, 3 the flag, 6 the remarks, and 7 and 8 the cheque number and date. An empty
            ' list writes no item rows, but the counter row below is still written. Every column
            ' added to StrColumn must add exactly one value to StrInsert, and each piece ends in a
            ' comma except the last one, RecIss.
            For d As Integer = 0 To LSTITM.Items.Count - 1
                StrColumn = "CusCode,"
                StrInsert = Val(Trim(LSTITM.Items(d).SubItems(1).Text))

                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                ' BillDate is added only when the date picker's check box is ticked. The column
                ' name and value are appended together so the two lists stay the same length.
                If DtpTranDate.Checked = True Then StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                If cboPayRec.Text = "PAYMENT" Then
                    ' The bill number text is "RR", then the cash counter code, the bill number,
                    ' "-", the year and the branch code. With counter "7", bilno 42, YEARNO "9"
                    ' and branch 3 it reads RR742-93. Single quotes in the counter text are
                    ' doubled so the SQL literal stays intact.
                    StrInsert = StrInsert & "'RR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)).Replace("'", "''") & Val(bilno) & "-" & YEARNO & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                Else
                    StrInsert = StrInsert & "'RR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)).Replace("'", "''") & Val(bilno) & "-" & YEARNO & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                End If
                StrColumn = StrColumn & "BType,"
                StrInsert = StrInsert & "'REPC',"
                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "Amount,"
                ' The full TxtTax value is added to every item's amount. An item of 500 with tax
                ' 90 is stored as 590.00, and with two items each one gets the 90.
                StrInsert = StrInsert & Format(Val(LSTITM.Items(d).SubItems(2).Text) + Val(TxtTax.Text), "0.00") & ","
                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'" & Trim(LSTITM.Items(d).SubItems(3).Text).Replace("'", "''") & "',"
                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & REFNO & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & bilno & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YEARNO & "',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Trim(LSTITM.Items(d).SubItems(6).Text).Replace("'", "''") & "',"
                ' The cheque number and date are optional per item and are inserted only when the
                ' subitem text is non-blank. The date text is passed through as typed, not
                ' reformatted.
                If Trim(LSTITM.Items(d).SubItems(7).Text) <> "" Then StrColumn = StrColumn & "ChqNo," : StrInsert = StrInsert & "'" & Trim(LSTITM.Items(d).SubItems(7).Text).Replace("'", "''") & "',"
                If Trim(LSTITM.Items(d).SubItems(8).Text) <> "" Then StrColumn = StrColumn & "ChqDate," : StrInsert = StrInsert & "'" & Trim(LSTITM.Items(d).SubItems(8).Text).Replace("'", "''") & "',"
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "CategoryCode,"
                StrInsert = StrInsert & "'" & CategoryCode & "',"
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)).Replace("'", "''") & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff,"
                ' upstaff comes from the user code label on frmSKSUNMAIN, while the edit-mode
                ' marking above uses UserCode.
                StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime,"
                ' The time is written without zero padding, so 9:05:07 is stored as 9:5:7.
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'REPAIR CHARGES',"
                ' RecIss is the last column and so carries no trailing comma. Item rows get 'R'
                ' for a payment and 'I' for a receipt, the opposite of the counter and tax rows,
                ' so each bill has entries on both sides.
                StrColumn = StrColumn & "RecIss"
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'R'"
                Else
                    StrInsert = StrInsert & "'I'"
                End If
                MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
            Next
            ' The counter row posts the bill total to the repair-charges account held in param.
            ' StrInsert starts with the bare number, and the comma before RDate comes from the
            ' next value string.
            StrColumn = "CusCode,"
            StrInsert = param

            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            If DtpTranDate.Checked = True Then StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "BillNo,"
            If cboPayRec.Text = "PAYMENT" Then
                StrInsert = StrInsert & "'RR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)).Replace("'", "''") & Val(bilno) & "-" & YEARNO & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
            Else
                StrInsert = StrInsert & "'RR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)).Replace("'", "''") & Val(bilno) & "-" & YEARNO & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
            End If
            StrColumn = StrColumn & "BType,"

            ' BType follows the collection mode. For a payment, CREDITCARD gives RPAY, CHEQUE
            ' gives BPAY, ONLINE gives OPAY, CREDIT BALANCE gives CR and anything else gives CPAY.
            ' A receipt uses RREC, BREC, OREC, CR and CREC. The same mapping is repeated for the
            ' tax and OutStanding rows.
            If cboPayRec.Text = "PAYMENT" Then
                If Trim(CboColl.Text) = "CREDITCARD" Then
                    StrInsert = StrInsert & "'RPAY',"
                ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                    StrInsert = StrInsert & "'BPAY',"
                ElseIf Trim(CboColl.Text) = "ONLINE" Then
                    StrInsert = StrInsert & "'OPAY',"
                ElseIf Trim(CboColl.Text) = "CREDIT BALANCE" Then
                    StrInsert = StrInsert & "'CR',"
                Else
                    StrInsert = StrInsert & "'CPAY',"
                End If
            Else
                If Trim(CboColl.Text) = "CREDITCARD" Then
                    StrInsert = StrInsert & "'RREC',"
                ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                    StrInsert = StrInsert & "'BREC',"
                ElseIf Trim(CboColl.Text) = "ONLINE" Then
                    StrInsert = StrInsert & "'OREC',"
                ElseIf Trim(CboColl.Text) = "CREDIT BALANCE" Then
                    StrInsert = StrInsert & "'CR',"
                Else
                    StrInsert = StrInsert & "'CREC',"
                End If
            End If
            StrColumn = StrColumn & "Pieces,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "Weight,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "LessWeight,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "NetWeight,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "PureWeight,"
            StrInsert = StrInsert & "0,"
            StrColumn = StrColumn & "Amount,"
            ' The counter amount is TxtTotal alone, without tax; the tax goes to the two rows
            ' below.
            StrInsert = StrInsert & Format(Val(TxtTotal.Text), "0.00") & ","
            StrColumn = StrColumn & "flag,"
            ' flag RP marks a payment and RR a receipt.
            If cboPayRec.Text = "PAYMENT" Then
                StrInsert = StrInsert & "'RP',"
            Else
                StrInsert = StrInsert & "'RR',"
            End If
            StrColumn = StrColumn & "CategoryCode,"
            StrInsert = StrInsert & "'" & CategoryCode & "',"
            StrColumn = StrColumn & "TCusCode,"
            StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & REFNO & ","
            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & bilno & ","
            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & YEARNO & "',"
            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "'" & Trim(TxtRemarks.Text).Replace("'", "''") & "',"
            ' The cheque number and date come from the header and are added only when TxtChqNo is
            ' non-blank. The date is taken from DtpChqdate and formatted like the other dates.
            If Trim(TxtChqNo.Text) <> "" Then StrColumn = StrColumn & "ChqNo," : StrInsert = StrInsert & "'" & Trim(TxtChqNo.Text).Replace("'", "''") & "',"
            If Trim(TxtChqNo.Text) <> "" Then StrColumn = StrColumn & "ChqDate," : StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_Id & "',"
            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)).Replace("'", "''") & "',"
            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "upstaff,"
            StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'N',"
            StrColumn = StrColumn & "ProjectCode,"
            StrInsert = StrInsert & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'REPAIR CHARGES',"
            StrColumn = StrColumn & "RecIss"
            If cboPayRec.Text = "PAYMENT" Then
                StrInsert = StrInsert & "'I'"
            Else
                StrInsert = StrInsert & "'R'"
            End If
            MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Tax rows are written only when TxtTax is nonzero. The tax is split equally: 90
            ' becomes 45.00 to the CGSTCODE account and 45.00 to the SGSTCODE account, each with
            ' flag 'T' and its own TaxID.
            If Val(TxtTax.Text) <> 0 Then
                StrColumn = "CusCode,"
                StrInsert = CGSTCODE
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                If DtpTranDate.Checked = True Then StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'RR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)).Replace("'", "''") & Val(bilno) & "-" & YEARNO & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                Else
                    StrInsert = StrInsert & "'RR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)).Replace("'", "''") & Val(bilno) & "-" & YEARNO & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                End If
                StrColumn = StrColumn & "BType,"
                If cboPayRec.Text = "PAYMENT" Then
                    If Trim(CboColl.Text) = "CREDITCARD" Then
                        StrInsert = StrInsert & "'RPAY',"
                    ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                        StrInsert = StrInsert & "'BPAY',"
                    ElseIf Trim(CboColl.Text) = "ONLINE" Then
                        StrInsert = StrInsert & "'OPAY',"
                    ElseIf Trim(CboColl.Text) = "CREDIT BALANCE" Then
                        StrInsert = StrInsert & "'CR',"
                    Else
                        StrInsert = StrInsert & "'CPAY',"
                    End If
                Else
                    If Trim(CboColl.Text) = "CREDITCARD" Then
                        StrInsert = StrInsert & "'RREC',"
                    ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                        StrInsert = StrInsert & "'BREC',"
                    ElseIf Trim(CboColl.Text) = "ONLINE" Then
                        StrInsert = StrInsert & "'OREC',"
                    ElseIf Trim(CboColl.Text) = "CREDIT BALANCE" Then
                        StrInsert = StrInsert & "'CR',"
                    Else
                        StrInsert = StrInsert & "'CREC',"
                    End If
                End If
                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "Amount,"
                ' This is half the tax, formatted to two decimals; a tax of 91 gives 45.50 here
                ' and 45.50 on the SGST row.
                StrInsert = StrInsert & Format(Val(TxtTax.Text) / 2, "0.00") & ","
                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'T',"
                StrColumn = StrColumn & "TaxID,"
                StrInsert = StrInsert & "'CGST',"
                StrColumn = StrColumn & "CategoryCode,"
                StrInsert = StrInsert & "'" & CategoryCode & "',"
                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & REFNO & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & bilno & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YEARNO & "',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Trim(TxtRemarks.Text).Replace("'", "''") & "',"
                If Trim(TxtChqNo.Text) <> "" Then StrColumn = StrColumn & "ChqNo," : StrInsert = StrInsert & "'" & Trim(TxtChqNo.Text).Replace("'", "''") & "',"
                If Trim(TxtChqNo.Text) <> "" Then StrColumn = StrColumn & "ChqDate," : StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)).Replace("'", "''") & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'REPAIR CHARGES',"
                StrColumn = StrColumn & "RecIss"
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'I'"
                Else
                    StrInsert = StrInsert & "'R'"
                End If
                MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
                StrColumn = "CusCode,"
                ' The second half of the tax is built the same way as the CGST row, but with
                ' SGSTCODE as CusCode and TaxID SGST.
                StrInsert = SGSTCODE
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                If DtpTranDate.Checked = True Then StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'RR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)).Replace("'", "''") & Val(bilno) & "-" & YEARNO & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                Else
                    StrInsert = StrInsert & "'RR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)).Replace("'", "''") & Val(bilno) & "-" & YEARNO & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                End If
                StrColumn = StrColumn & "BType,"
                If cboPayRec.Text = "PAYMENT" Then
                    If Trim(CboColl.Text) = "CREDITCARD" Then
                        StrInsert = StrInsert & "'RPAY',"
                    ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                        StrInsert = StrInsert & "'BPAY',"
                    ElseIf Trim(CboColl.Text) = "ONLINE" Then
                        StrInsert = StrInsert & "'OPAY',"
                    ElseIf Trim(CboColl.Text) = "CREDIT BALANCE" Then
                        StrInsert = StrInsert & "'CR',"
                    Else
                        StrInsert = StrInsert & "'CPAY',"
                    End If
                Else
                    If Trim(CboColl.Text) = "CREDITCARD" Then
                        StrInsert = StrInsert & "'RREC',"
                    ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                        StrInsert = StrInsert & "'BREC',"
                    ElseIf Trim(CboColl.Text) = "ONLINE" Then
                        StrInsert = StrInsert & "'OREC',"
                    ElseIf Trim(CboColl.Text) = "CREDIT BALANCE" Then
                        StrInsert = StrInsert & "'CR',"
                    Else
                        StrInsert = StrInsert & "'CREC',"
                    End If
                End If
                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "Amount,"
                StrInsert = StrInsert & Format(Val(TxtTax.Text) / 2, "0.00") & ","
                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'T',"
                StrColumn = StrColumn & "TaxID,"
                StrInsert = StrInsert & "'SGST',"
                StrColumn = StrColumn & "CategoryCode,"
                StrInsert = StrInsert & "'" & CategoryCode & "',"
                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & REFNO & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & bilno & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YEARNO & "',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Trim(TxtRemarks.Text).Replace("'", "''") & "',"
                If Trim(TxtChqNo.Text) <> "" Then StrColumn = StrColumn & "ChqNo," : StrInsert = StrInsert & "'" & Trim(TxtChqNo.Text).Replace("'", "''") & "',"
                If Trim(TxtChqNo.Text) <> "" Then StrColumn = StrColumn & "ChqDate," : StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)).Replace("'", "''") & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'REPAIR CHARGES',"
                StrColumn = StrColumn & "RecIss"
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'I'"
                Else
                    StrInsert = StrInsert & "'R'"
                End If
                MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
            End If
            ' Only the local reference is cleared; LstAdd and its items stay on the form.
            LSTITM = Nothing
            ' For credit-balance settlement, an OutStanding row is added for the party.
            ' AgainstCusCode is the repair-charges account when CHKCUSTOMER is ticked, and the
            ' party itself otherwise. Inside this block CboColl is always CREDIT BALANCE, so the
            ' BType cascade below always ends in CR.
            If Trim(CboColl.Text) = "CREDIT BALANCE" Then
                StrColumn = "CusCode,"
                ' Unlike the Collection rows, the comma after CusCode is part of the first value
                ' here, so the RDate value starts with a quote rather than a comma.
                StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "AgainstCusCode,"
                If CHKCUSTOMER.Checked = True Then
                    StrInsert = StrInsert & param & ","
                Else
                    StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                End If
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                If DtpTranDate.Checked = True Then StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                ' DueDate is set to the transaction date.
                StrColumn = StrColumn & "DueDate,"
                StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'RR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)).Replace("'", "''") & Val(bilno) & "-" & YEARNO & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                Else
                    StrInsert = StrInsert & "'RR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)).Replace("'", "''") & Val(bilno) & "-" & YEARNO & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                End If
                StrColumn = StrColumn & "BType,"

                If cboPayRec.Text = "PAYMENT" Then
                    If Trim(CboColl.Text) = "CREDITCARD" Then
                        StrInsert = StrInsert & "'RPAY',"
                    ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                        StrInsert = StrInsert & "'BPAY',"
                    ElseIf Trim(CboColl.Text) = "ONLINE" Then
                        StrInsert = StrInsert & "'OPAY',"
                    ElseIf Trim(CboColl.Text) = "CREDIT BALANCE" Then
                        StrInsert = StrInsert & "'CR',"
                    Else
                        StrInsert = StrInsert & "'CPAY',"
                    End If
                Else
                    If Trim(CboColl.Text) = "CREDITCARD" Then
                        StrInsert = StrInsert & "'RREC',"
                    ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                        StrInsert = StrInsert & "'BREC',"
                    ElseIf Trim(CboColl.Text) = "ONLINE" Then
                        StrInsert = StrInsert & "'OREC',"
                    ElseIf Trim(CboColl.Text) = "CREDIT BALANCE" Then
                        StrInsert = StrInsert & "'CR',"
                    Else
                        StrInsert = StrInsert & "'CREC',"
                    End If
                End If
                StrColumn = StrColumn & "Amount,"
                ' The amount here is total plus tax: a total of 590 with tax 90 gives 680.00.
                StrInsert = StrInsert & Format(Val(TxtTotal.Text) + Val(TxtTax.Text), "0.00") & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & REFNO & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & Val(bilno) & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YEARNO & "',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Trim(TxtRemarks.Text).Replace("'", "''") & "',"
                If Trim(TxtChqNo.Text) <> "" Then StrColumn = StrColumn & "ChqNo," : StrInsert = StrInsert & "'" & Trim(TxtChqNo.Text).Replace("'", "''") & "',"
                If Trim(TxtChqNo.Text) <> "" Then StrColumn = StrColumn & "ChqDate," : StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)).Replace("'", "''") & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "RecPay,"
                StrInsert = StrInsert & "'M',"
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'REPAIR CHARGES',"
                StrColumn = StrColumn & "RecIss"
                ' RecIss on the OutStanding row matches the item rows: 'R' for a payment, 'I' for
                ' a receipt.
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'R'"
                Else
                    StrInsert = StrInsert & "'I'"
                End If
                MainForm.StrSqlT.CommandText = "insert into OutStanding(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()

            End If
            ' Lok goes back to 'N' inside the same transaction, so the soft lock is released when
            ' the bill commits. On rollback the earlier Lok='Y' update is undone as well.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()
104:
            ' This point is reached both on error and on normal completion. A non-blank
            ' Err.Description means an error occurred; the description is shown directly joined to
            ' the question text.
            If Trim(Err.Description) <> "" Then
                ' Yes rolls back, if the transactions were opened, and resumes at label 101,
                ' restarting the lookup, the lock wait and the whole write with newly read
                ' numbers. No rolls back and falls through to label 103, which clears the form, so
                ' the entered data is lost.
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes Then
                    Err.Description = ""
                    If TCOUNT = 1 Then TRANS.Rollback() : ADOMainCon.RollbackTrans()
                    Err.Description = ""
                    Resume 101
                Else
                    Err.Description = ""
                    If TCOUNT = 1 Then TRANS.Rollback() : ADOMainCon.RollbackTrans()
                End If
            Else
                ' Both transactions commit only on this path. On Error GoTo 0 then switches off
                ' the handler, so a failure while showing or printing is not routed back into
                ' label 104 after the commit.
                TRANS.Commit()
                ADOMainCon.CommitTrans()
                On Error GoTo 0
                ' The number shown is bilno, which in edit mode is the original EReceiptNo.
                If cboPayRec.Text = "PAYMENT" Then
                    MsgBox("PaymentNo : " & bilno, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "J.Doe")
                Else
                    MsgBox("ReceiptNo : " & bilno, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "J.Doe")
                End If
                ' SupSalPrint.txt in SKCurDir is overwritten with key:value lines. Each label is
                ' padded to twelve characters so the colons line up. The file is closed before
                ' RecPrint is called.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(REFNO))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(bilno))
                PrintLine(1, "BillType" & Space(4) & ":J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YEARNO))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
                FileClose(1)
                Call RecPrint()
            End If
103:        Call cls()
            Call CmdAdd_Click(CmdAdd, SKClick)

        Else
            ' This message appears when the confirmation was declined, or when EntMode was neither
            ' 1 nor 2.
            MsgBox("No Record Save")
        End If
    End Sub

End Class
