Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Management
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmRentalCharges
    Inherits System.Windows.Forms.Form
#Region "SAVE"

    ''' <summary>
    ''' Saves one rental-charges voucher. It checks the form, asks the user to confirm, waits until
    ''' the BControl row is not flagged Lok='Y', and takes the next receipt and reference numbers
    ''' under an update lock. It then writes all Collection rows, plus an optional OutStanding row,
    ''' inside one transaction on TranCon and commits together with the ADO transaction on
    ''' ADOMainCon. Any runtime error jumps to L1, which rolls back and can restart the whole
    ''' sequence from L0.
    ''' </summary>
    Private Sub SAVE()
        Dim rs As New ADODB.Recordset
        ' Holds the rental-charges account code read from paramcontrol. It becomes the CusCode of
        ' the total row and, when CHKCUSTOMER is checked, the AgainstCusCode of the OutStanding
        ' row.
        Dim Schk As Double
        ' Combo texts carry their code after a backtick, so Mid starts one character past the
        ' backtick and Val reads the number: "PARTY`45" gives 45. With no backtick, InStr returns
        ' 0, Mid starts at 1 and Val of the plain name gives 0, which is rejected here.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Party Name")
            Exit Sub
        End If
        ' The limit is the server date held on MainForm, not the local clock. The pay/receipt
        ' check sits in the ElseIf, so it runs only when the date passed.
        If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            Exit Sub
        ElseIf cboPayRec.Text = "PAYMENT" Or cboPayRec.Text = "RECEIPT" Then
        Else
            MsgBox("Invalid Payment Receipt Type")
            Exit Sub
        End If
        ' Same backtick parsing as the party code, but without Trim. A project text with no
        ' backtick gives 0 and stops the save.
        If Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) = 0 Then
            MsgBox("Project Name Empty")
            Exit Sub
        End If
        ' Val returns 0 for empty or non-numeric text, so a blank or typed-over total is refused
        ' here before any database work.
        If Val(TxtTotal.Text) = 0 Then
            MsgBox("Invalid Amount")
            Exit Sub
        End If

        Dim PP As String

        PP = ""
        ' EntMode 1 asks "Save" and EntMode 2 asks "Edit". For any other value no question is
        ' shown and PP stays empty. Only a Yes answer reaches the database code.
        If EntMode = 1 Then PP = MsgBox("Do You Want Save", vbYesNo + MsgBoxStyle.Question, "S.SOLSATRO")
        If EntMode = 2 Then PP = MsgBox("Do You Want Edit", vbYesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical, "S.SOLSATRO")
        If PP = vbYes Then
            Dim inti As Integer
            Dim intk As Integer
            Dim SlNo As Long
            Dim VouNo As Double
            Dim STKRS As SqlDataReader
            Dim YEAR As String
            ' The handler is set before L0, so a retry through Resume L0 runs again with errors
            ' still routed to L1.
            On Error GoTo L1
            Dim StrSql As New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
' Re-entry point for a retry after an error. intk is reset to 0 here so that a failure before the
' transactions start does not try to roll back.
L0:
            Dim LSTGRID As System.Windows.Forms.ListView
            LSTGRID = LstAdd
            intk = 0
            ' Counts consecutive polls that found BControl locked by another save.
            Dim Flag As Integer
            Flag = 0
            ' The rental-charges account must be set as ParamLong under RENTALCHARGESCODE. A
            ' missing row or a NULL value leaves Schk at its previous value, which is 0 on the
            ' first pass.
            STKRS = SKDATA("select * from paramcontrol where paramcode='RENTALCHARGESCODE'", MainCon)
            If STKRS.Read Then
                If STKRS.Item("paramlong") Is DBNull.Value = False Then
                    Schk = STKRS("ParamLong")
                End If
            End If
            ' A zero code means the account is not configured. Saving stops before any number is
            ' taken or any lock is set.
            If Val(Schk) = 0 Then
                MsgBox("Please Fill ParamControl Set RENTAL CHARGES Account Code")
                TxtBal.Focus()
                Exit Sub
            End If
' Polling loop: a row with Lok other than 'Y' (NULL counts as free through isnull) means no other
' save holds the number block. An empty result means another save has it flagged.
READNEXT:
            STKRS = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
            If STKRS.Read = True Then
                If STKRS.Item("RefNo") Is DBNull.Value = False Then
                    VouNo = STKRS.Item("RefNo")
                End If
                YEAR = IIf((STKRS.Item("YearControl") & "") = "", "", STKRS.Item("YearControl"))
                ' The reader is closed on both paths because an open SqlDataReader keeps its
                ' connection busy. TranCon must be free for BeginTransaction and the next reader.
                If STKRS.IsClosed = False Then STKRS.Close()
                GoTo NEXTRECORD
            Else
                If STKRS.IsClosed = False Then STKRS.Close()
                ' After 1000 misses in a row the user is asked whether to keep waiting. Flag is
                ' not reset on Yes, so from then on every further miss asks again.
                Flag = Flag + 1
                If Flag >= 1000 Then
                    Dim s As String
                    s = MsgBox("Another Processing Going Do You Want Retry", vbYesNo + MsgBoxStyle.Question, "Lantalor Question?")
                    If s = vbYes Then
                        GoTo READNEXT
                    Else
                        ' Declining leaves without opening a transaction, so nothing has to be
                        ' rolled back.
                        MsgBox("Sorry this Record Not Save")
                        Exit Sub
                    End If
                Else
                    GoTo READNEXT
                End If
            End If
NEXTRECORD:
            ' Two transactions are opened: TRANS on TranCon carries every write below, and the ADO
            ' one on ADOMainCon is committed or rolled back alongside it. intk = 1 tells the L1
            ' handler that both exist and must be rolled back on error.
            TRANS = TranCon.BeginTransaction

            ADOMainCon.BeginTrans()
            intk = 1
            ' State 0 is ConnectionState.Closed. An open MainCon is closed first because
            ' SqlConnection.Open throws if the connection is already open, and the next lines
            ' reopen it through a new command.
            If StrSql.Connection.State = 0 Then
            Else
                StrSql.Connection.Close()
            End If
            StrSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
            StrSql.Connection.Open()
            StrSql.ExecuteNonQuery()
            ' Reading BControl with UPDLOCK inside TRANS keeps the row locked until commit or
            ' rollback. Another save running the same read waits instead of taking the same
            ' numbers.
            MainForm.RSS = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (updlock)", TranCon, TRANS).ExecuteReader
            ' Defaults are used when BControl has no row or the columns are NULL: SlNo 1, VouNo 0,
            ' YEAR empty. The values read while polling are discarded here.
            SlNo = 1
            VouNo = 0
            YEAR = ""
            ' Both numbers are the stored value plus one. RentReceiptNo 41 and RefNo 900 give SlNo
            ' 42 and VouNo 901, and these two values tie together every row this save writes.
            If MainForm.RSS.Read = True Then
                If MainForm.RSS.Item("RentReceiptNo") Is DBNull.Value = False Then
                    SlNo = MainForm.RSS.Item("RentReceiptNo") + 1
                End If
                If MainForm.RSS.Item("RefNo") Is DBNull.Value = False Then
                    VouNo = MainForm.RSS.Item("RefNo") + 1
                End If
                YEAR = IIf((MainForm.RSS.Item("YearControl") & "") = "", "", MainForm.RSS.Item("YearControl"))
            End If
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            ' This command only carries the transaction and the shared parameters. Its "where 1=2"
            ' text is replaced before every ExecuteNonQuery, and all inserts and updates below run
            ' on it inside TRANS.
            MainForm.StrSqlT = New SqlClient.SqlCommand("select * from Collection where 1=2", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            ' @CashCounter keeps the text after the backtick as a string, not a number. It is used
            ' both in the BillNo expression and in the CashCounterCode column.
            MainForm.StrSqlT.Parameters.AddWithValue("@CashCounter", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
            ' @CusCode, @Flag and @ChqDate start empty and are overwritten for each list row. The
            ' header and tax inserts never reference them.
            MainForm.StrSqlT.Parameters.AddWithValue("@CusCode", "")
            MainForm.StrSqlT.Parameters.AddWithValue("@Flag", "")
            MainForm.StrSqlT.Parameters.AddWithValue("@ChqDate", "")
            ' Edit mode keeps the voucher's own receipt number, EReceiptNo, and still moves
            ' Bcontrol's RefNo to the new VouNo. The old rows therefore stay under the old RefNo
            ' while the new ones get the new one.
            If EntMode = 2 Then
                SlNo = EReceiptNo
                MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & VouNo
                MainForm.StrSqlT.ExecuteNonQuery()
                ' Old rows are not deleted. They are marked de='Y' with the staff code, date and
                ' time. The match also requires Rdate to equal the date now in DtpTranDate, so old
                ' rows stored under another date are left unmarked.
                MainForm.StrSqlT.CommandText = "Update Collection set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where BillNo=" & Val(EReceiptNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearNo) & " and Rdate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
                MainForm.StrSqlT.ExecuteNonQuery()
                ' OutStanding rows link by RecIssNo rather than BillNo, so the old credit-balance
                ' row is marked the same way as the Collection rows.
                MainForm.StrSqlT.CommandText = "Update OutStanding set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(EReceiptNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearNo) & " and Rdate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
                MainForm.StrSqlT.ExecuteNonQuery()
            Else
                ' New entries set Lok='Y' in the same update that stores the numbers. The final
                ' Bcontrol update inside this transaction sets it back to 'N', and a rollback
                ' restores it as well.
                If cboPayRec.Text = "PAYMENT" Then
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RentPaymentNo=" & SlNo & ",RefNo=" & VouNo
                    MainForm.StrSqlT.ExecuteNonQuery()
                Else
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RentReceiptNo=" & SlNo & ",RefNo=" & VouNo
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
            End If
            ' One Collection row is written per list item. The list subitems are read by position:
            ' 1 is the customer code, 2 the amount, 3 the flag, 6 the remarks, 7 the cheque number
            ' and 8 the cheque date.
            For inti = 0 To LSTGRID.Items.Count - 1
                MainForm.StrSqlT.Parameters("@CusCode").Value = Trim(LSTGRID.Items(inti).SubItems(1).Text)
                MainForm.StrSqlT.Parameters("@Flag").Value = Trim(LSTGRID.Items(inti).SubItems(3).Text)
                MainForm.StrSqlT.Parameters("@ChqDate").Value = Trim(LSTGRID.Items(inti).SubItems(8).Text)
                ' StrColumn and StrInsert are built in step, so every column appended must get
                ' exactly one value in the same position. Conditional columns such as BillDate,
                ' ChqNo and ChqDate are always added to both strings together.
                StrColumn = "CusCode,"
                StrInsert = "@CusCode"
                StrColumn = StrColumn & "RDate,"
                ' The value string began with "@CusCode" and no comma, so the RDate value supplies
                ' the leading comma itself.
                StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                ' BillDate is written only when the date picker's checkbox is ticked. Otherwise
                ' the column is left out entirely.
                If DtpTranDate.Checked = True Then StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                ' BillNo is a SQL expression, not a literal: 'RC' + @CashCounter +
                ' 'SlNo-YEARBranch'. With counter C1, SlNo 42, YEAR A and branch 3 it becomes
                ' RCC142-A3. Both PAYMENT and RECEIPT build the same value.
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'RC' + @CashCounter + '" & Val(SlNo) & "-" & YEAR & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                Else
                    StrInsert = StrInsert & "'RC' + @CashCounter + '" & Val(SlNo) & "-" & YEAR & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                End If
                StrColumn = StrColumn & "BType,"
                StrInsert = StrInsert & "'RENC',"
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
                ' Each row's amount is its own list amount plus the whole TxtTax, formatted to two
                ' decimals. A row of 1000 with tax 180 is stored as 1180.00.
                StrInsert = StrInsert & Format(Val(LSTGRID.Items(inti).SubItems(2).Text) + Val(TxtTax.Text), "0.00") & ","
                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "@Flag,"
                StrColumn = StrColumn & "TCusCode,"
                ' TCusCode is the party chosen in CmbParty and is the same on every row of the
                ' voucher.
                StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo,"
                ' RefNo, RecIssNo and YearControl together identify the voucher. The edit branch
                ' matches old rows by these values.
                StrInsert = StrInsert & VouNo & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & SlNo & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YEAR & "',"
                StrColumn = StrColumn & "Remarks,"
                ' Single quotes are doubled so that a remark such as O'Neil stays inside its SQL
                ' string literal.
                StrInsert = StrInsert & "'" & Replace(Trim(LSTGRID.Items(inti).SubItems(6).Text), "'", "''") & "',"
                If Trim(LSTGRID.Items(inti).SubItems(7).Text) <> "" Then
                    StrColumn = StrColumn & "ChqNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(LSTGRID.Items(inti).SubItems(7).Text), "'", "''") & "',"
                End If
                ' The cheque date comes from the list as text through @ChqDate. It is written only
                ' when that subitem is non-empty.
                If Trim(LSTGRID.Items(inti).SubItems(8).Text) <> "" Then
                    StrColumn = StrColumn & "ChqDate,"
                    StrInsert = StrInsert & "@ChqDate,"
                End If
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "CategoryCode,"
                StrInsert = StrInsert & "'" & CategoryCode & "',"

                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "@CashCounter,"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                ' The date is stored as dd/MMM/yyyy text. The time is built from unpadded parts,
                ' so 9:05:07 is stored as 9:5:7.
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff,"
                ' The staff code is read from frmSKSUNMAIN's label, while the edit marking above
                ' uses UserCode.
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
                StrInsert = StrInsert & "'RENTAL CHARGES',"
                ' RecIss is the last column and its value carries no trailing comma, so both lists
                ' close cleanly. List rows get 'R' for PAYMENT and 'I' for RECEIPT, the opposite
                ' of the total and tax rows below.
                StrColumn = StrColumn & "RecIss"
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'R'"
                Else
                    StrInsert = StrInsert & "'I'"
                End If
                MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
            Next

            ' The total row is posted to the rental-charges account. Assigning the Double Schk to
            ' the string starts the value list with its number text, for example 5001.
            StrColumn = "CusCode,"
            StrInsert = Schk

            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            If DtpTranDate.Checked = True Then StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
            StrColumn = StrColumn & "BillNo,"
            If cboPayRec.Text = "PAYMENT" Then
                StrInsert = StrInsert & "'RC' + @CashCounter + '" & Val(SlNo) & "-" & YEAR & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
            Else
                StrInsert = StrInsert & "'RC' + @CashCounter + '" & Val(SlNo) & "-" & YEAR & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
            End If
            ' BType follows the collection mode and direction: CREDITCARD gives RPAY or RREC,
            ' CHEQUE gives BPAY or BREC, ONLINE gives OPAY or OREC, and CREDIT BALANCE gives CR
            ' for both. Any other text, including empty, gives CPAY or CREC.
            StrColumn = StrColumn & "BType,"
            If cboPayRec.Text = "PAYMENT" Then
                If Trim(CboColl.Text) = "CREDITCARD" Then
                    StrInsert = StrInsert & "'RPAY',"
                Else
                    If Trim(CboColl.Text) = "CHEQUE" Then
                        StrInsert = StrInsert & "'BPAY',"
                    Else
                        If Trim(CboColl.Text) = "ONLINE" Then
                            StrInsert = StrInsert & "'OPAY',"
                        Else
                            If Trim(CboColl.Text) = "CREDIT BALANCE" Then
                                StrInsert = StrInsert & "'CR',"
                            Else
                                StrInsert = StrInsert & "'CPAY',"
                            End If
                        End If
                    End If
                End If
            Else
                If Trim(CboColl.Text) = "CREDITCARD" Then
                    StrInsert = StrInsert & "'RREC',"
                Else
                    If Trim(CboColl.Text) = "CHEQUE" Then
                        StrInsert = StrInsert & "'BREC',"
                    Else
                        If Trim(CboColl.Text) = "ONLINE" Then
                            StrInsert = StrInsert & "'OREC',"
                        Else
                            If Trim(CboColl.Text) = "CREDIT BALANCE" Then
                                StrInsert = StrInsert & "'CR',"
                            Else
                                StrInsert = StrInsert & "'CREC',"
                            End If
                        End If
                    End If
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
            ' The total row carries TxtTotal without tax. Tax, when present, is posted in its own
            ' CGST and SGST rows below.
            StrInsert = StrInsert & Format(Val(TxtTotal.Text), "0.00") & ","
            StrColumn = StrColumn & "flag,"
            ' The flag is RP for a payment and RR for a receipt. List rows carry the flag from
            ' their own subitem instead.
            If cboPayRec.Text = "PAYMENT" Then
                StrInsert = StrInsert & "'RP',"
            Else
                StrInsert = StrInsert & "'RR',"
            End If
            StrColumn = StrColumn & "TCusCode,"
            StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & VouNo & ","
            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & SlNo & ","
            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & YEAR & "',"
            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
            StrColumn = StrColumn & "Remarks1,"
            StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks1.Text), "'", "''") & "',"
            StrColumn = StrColumn & "Remarks2,"
            StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks2.Text), "'", "''") & "',"
            ' ChqNo and ChqDate are both gated on the cheque number, so DtpChqdate is ignored when
            ' TxtChqNo is blank.
            If Trim(TxtChqNo.Text) <> "" Then
                StrColumn = StrColumn & "ChqNo,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
            End If
            If Trim(TxtChqNo.Text) <> "" Then
                StrColumn = StrColumn & "ChqDate,"
                StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
            End If
            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_Id & "',"
            StrColumn = StrColumn & "CategoryCode,"
            StrInsert = StrInsert & "'" & CategoryCode & "',"

            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "@CashCounter,"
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
            StrInsert = StrInsert & "'RENTAL CHARGES',"
            StrColumn = StrColumn & "RecIss"
            ' The total row takes the opposite RecIss of the list rows: a PAYMENT gives list rows
            ' 'R' and this row 'I'.
            If cboPayRec.Text = "PAYMENT" Then
                StrInsert = StrInsert & "'I'"
            Else
                StrInsert = StrInsert & "'R'"
            End If
            MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Tax rows are written only for a non-zero tax. The tax is split evenly into a CGST
            ' row and an SGST row, so a tax of 181 is posted as 90.50 on each.
            If Val(TxtTax.Text) <> 0 Then
                StrColumn = "CusCode,"
                ' CGSTCODE is the customer code of the CGST row, started the same way Schk starts
                ' the total row.
                StrInsert = CGSTCODE

                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                If DtpTranDate.Checked = True Then StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'RC' + @CashCounter + '" & Val(SlNo) & "-" & YEAR & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                Else
                    StrInsert = StrInsert & "'RC' + @CashCounter + '" & Val(SlNo) & "-" & YEAR & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                End If
                StrColumn = StrColumn & "BType,"
                If cboPayRec.Text = "PAYMENT" Then
                    If Trim(CboColl.Text) = "CREDITCARD" Then
                        StrInsert = StrInsert & "'RPAY',"
                    Else
                        If Trim(CboColl.Text) = "CHEQUE" Then
                            StrInsert = StrInsert & "'BPAY',"
                        Else
                            If Trim(CboColl.Text) = "ONLINE" Then
                                StrInsert = StrInsert & "'OPAY',"
                            Else
                                If Trim(CboColl.Text) = "CREDIT BALANCE" Then
                                    StrInsert = StrInsert & "'CR',"
                                Else
                                    StrInsert = StrInsert & "'CPAY',"
                                End If
                            End If
                        End If
                    End If
                Else
                    If Trim(CboColl.Text) = "CREDITCARD" Then
                        StrInsert = StrInsert & "'RREC',"
                    Else
                        If Trim(CboColl.Text) = "CHEQUE" Then
                            StrInsert = StrInsert & "'BREC',"
                        Else
                            If Trim(CboColl.Text) = "ONLINE" Then
                                StrInsert = StrInsert & "'OREC',"
                            Else
                                If Trim(CboColl.Text) = "CREDIT BALANCE" Then
                                    StrInsert = StrInsert & "'CR',"
                                Else
                                    StrInsert = StrInsert & "'CREC',"
                                End If
                            End If
                        End If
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
                ' Both tax rows use flag 'T' and are told apart by TaxID.
                StrInsert = StrInsert & "'T',"
                StrColumn = StrColumn & "TaxID,"
                StrInsert = StrInsert & "'CGST',"

                StrColumn = StrColumn & "CategoryCode,"
                StrInsert = StrInsert & "'" & CategoryCode & "',"

                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & VouNo & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & SlNo & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YEAR & "',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                StrColumn = StrColumn & "Remarks1,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks1.Text), "'", "''") & "',"
                StrColumn = StrColumn & "Remarks2,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks2.Text), "'", "''") & "',"
                If Trim(TxtChqNo.Text) <> "" Then
                    StrColumn = StrColumn & "ChqNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                End If
                If Trim(TxtChqNo.Text) <> "" Then
                    StrColumn = StrColumn & "ChqDate,"
                    StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"

                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "@CashCounter,"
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
                StrInsert = StrInsert & "'RENTAL CHARGES',"
                StrColumn = StrColumn & "RecIss"
                ' The tax rows use the same RecIss as the total row, not the list rows.
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'I'"
                Else
                    StrInsert = StrInsert & "'R'"
                End If
                MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()

                StrColumn = "CusCode,"
                ' The SGST row repeats the CGST row column for column, with only CusCode and TaxID
                ' changed.
                StrInsert = SGSTCODE

                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                If DtpTranDate.Checked = True Then StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"

                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'RC' + @CashCounter + '" & Val(SlNo) & "-" & YEAR & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                Else
                    StrInsert = StrInsert & "'RC' + @CashCounter + '" & Val(SlNo) & "-" & YEAR & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                End If
                StrColumn = StrColumn & "BType,"
                If cboPayRec.Text = "PAYMENT" Then
                    If Trim(CboColl.Text) = "CREDITCARD" Then
                        StrInsert = StrInsert & "'RPAY',"
                    Else
                        If Trim(CboColl.Text) = "CHEQUE" Then
                            StrInsert = StrInsert & "'BPAY',"
                        Else
                            If Trim(CboColl.Text) = "ONLINE" Then
                                StrInsert = StrInsert & "'OPAY',"
                            Else
                                If Trim(CboColl.Text) = "CREDIT BALANCE" Then
                                    StrInsert = StrInsert & "'CR',"
                                Else
                                    StrInsert = StrInsert & "'CPAY',"
                                End If
                            End If
                        End If
                    End If
                Else
                    If Trim(CboColl.Text) = "CREDITCARD" Then
                        StrInsert = StrInsert & "'RREC',"
                    Else
                        If Trim(CboColl.Text) = "CHEQUE" Then
                            StrInsert = StrInsert & "'BREC',"
                        Else
                            If Trim(CboColl.Text) = "ONLINE" Then
                                StrInsert = StrInsert & "'OREC',"
                            Else
                                If Trim(CboColl.Text) = "CREDIT BALANCE" Then
                                    StrInsert = StrInsert & "'CR',"
                                Else
                                    StrInsert = StrInsert & "'CREC',"
                                End If
                            End If
                        End If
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
                StrInsert = StrInsert & VouNo & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & SlNo & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YEAR & "',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                StrColumn = StrColumn & "Remarks1,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks1.Text), "'", "''") & "',"
                StrColumn = StrColumn & "Remarks2,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks2.Text), "'", "''") & "',"
                If Trim(TxtChqNo.Text) <> "" Then
                    StrColumn = StrColumn & "ChqNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                End If
                If Trim(TxtChqNo.Text) <> "" Then
                    StrColumn = StrColumn & "ChqDate,"
                    StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"

                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "@CashCounter,"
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
                StrInsert = StrInsert & "'RENTAL CHARGES',"
                StrColumn = StrColumn & "RecIss"
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'I'"
                Else
                    StrInsert = StrInsert & "'R'"
                End If
                MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
            End If
            ' This clears only the local reference. LstAdd and its items stay as they are.
            LSTGRID = Nothing
            ' An OutStanding row is added only for CREDIT BALANCE. Its BType chain therefore
            ' always ends at 'CR'.
            If Trim(CboColl.Text) = "CREDIT BALANCE" Then
                StrColumn = "CusCode,"
                StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "AgainstCusCode,"
                ' With CHKCUSTOMER checked the balance is held against the rental-charges account.
                ' Otherwise the party is recorded against itself.
                If CHKCUSTOMER.Checked = True Then
                    StrInsert = StrInsert & Schk & ","
                Else
                    StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                End If
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                If DtpTranDate.Checked = True Then StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "DueDate,"
                ' DueDate is set to the transaction date, so the balance is due at once.
                StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'RC' + @CashCounter + '" & Val(SlNo) & "-" & YEAR & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                Else
                    StrInsert = StrInsert & "'RC' + @CashCounter + '" & Val(SlNo) & "-" & YEAR & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                End If
                StrColumn = StrColumn & "BType,"

                If cboPayRec.Text = "PAYMENT" Then
                    If Trim(CboColl.Text) = "CREDITCARD" Then
                        StrInsert = StrInsert & "'RPAY',"
                    Else
                        If Trim(CboColl.Text) = "CHEQUE" Then
                            StrInsert = StrInsert & "'BPAY',"
                        Else
                            If Trim(CboColl.Text) = "ONLINE" Then
                                StrInsert = StrInsert & "'OPAY',"
                            Else
                                If Trim(CboColl.Text) = "CREDIT BALANCE" Then
                                    StrInsert = StrInsert & "'CR',"
                                Else
                                    StrInsert = StrInsert & "'CPAY',"
                                End If
                            End If
                        End If
                    End If
                Else
                    If Trim(CboColl.Text) = "CREDITCARD" Then
                        StrInsert = StrInsert & "'RREC',"
                    Else
                        If Trim(CboColl.Text) = "CHEQUE" Then
                            StrInsert = StrInsert & "'BREC',"
                        Else
                            If Trim(CboColl.Text) = "ONLINE" Then
                                StrInsert = StrInsert & "'OREC',"
                            Else
                                If Trim(CboColl.Text) = "CREDIT BALANCE" Then
                                    StrInsert = StrInsert & "'CR',"
                                Else
                                    StrInsert = StrInsert & "'CREC',"
                                End If
                            End If
                        End If
                    End If

                End If

                StrColumn = StrColumn & "Amount,"
                ' The outstanding amount is the total plus tax: TxtTotal 1000 and TxtTax 180 give
                ' 1180.00.
                StrInsert = StrInsert & Format(Val(TxtTotal.Text) + Val(TxtTax.Text), "0.00") & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & VouNo & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & Val(SlNo) & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YEAR & "',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                If Trim(TxtChqNo.Text) <> "" Then
                    StrColumn = StrColumn & "ChqNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                End If
                If Trim(TxtChqNo.Text) <> "" Then
                    StrColumn = StrColumn & "ChqDate,"
                    StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "@CashCounter,"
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
                ' RecPay 'M' is written only to OutStanding. Its RecIss follows the list rows: 'R'
                ' for PAYMENT, 'I' for RECEIPT.
                StrColumn = StrColumn & "RecPay,"
                StrInsert = StrInsert & "'M',"
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'RENTAL CHARGES',"
                StrColumn = StrColumn & "RecIss"
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'R'"
                Else
                    StrInsert = StrInsert & "'I'"
                End If

                MainForm.StrSqlT.CommandText = "insert into OutStanding(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
            End If
            ' Clears the lock flag inside the same transaction as the writes. A failure anywhere
            ' above rolls back the 'Y' with everything else.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()
' L1 is reached both by falling through after success and by the error jump, and an empty
' Err.Description tells the two apart.
L1:
            If Trim(Err.Description) <> "" Then
                ' Yes rolls back both transactions when they were opened and resumes at L0. That
                ' repeats the parameter check, the polling and the number allocation from the
                ' start.
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Err.Description = ""
                    If intk = 1 Then
                        TRANS.Rollback()
                        ADOMainCon.RollbackTrans()
                    End If
                    Err.Description = ""
                    Resume L0
                Else
                    ' No rolls back and falls through to the form reset. Nothing from this attempt
                    ' is kept.
                    Err.Description = ""
                    If intk = 1 Then
                        TRANS.Rollback()
                        ADOMainCon.RollbackTrans()
                    End If
                End If
            Else
                ' TranCon is committed before ADOMainCon. On Error GoTo 0 then lets errors in the
                ' messages, file writing and printing below surface normally instead of jumping
                ' back to L1.
                TRANS.Commit()
                ADOMainCon.CommitTrans()
                On Error GoTo 0
                If cboPayRec.Text = "PAYMENT" Then
                    MsgBox("PaymentNo : " & SlNo, MsgBoxStyle.Information + vbMsgBoxSetForeground, "S.Solsatro")
                Else
                    MsgBox("ReceiptNo : " & SlNo, MsgBoxStyle.Information + vbMsgBoxSetForeground, "S.Solsatro")
                End If
                ' File number 1 is opened in Output mode, so each save overwrites SupSalPrint.txt.
                ' Labels are padded with spaces so every colon falls after twelve characters:
                ' "RefNo" plus 7 spaces and "YearControl" plus 1.
                FileOpen(1, SKCurDir + "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(VouNo))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(SlNo))
                PrintLine(1, "BillType" & Space(4) & ":" & "J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YEAR))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
                FileClose(1)
                ' RecPrint runs only after the file has been written and closed.
                RecPrint()
            End If
            ' The form is reset and a new entry started after a success and after a declined retry
            ' alike.
            cls()
            CmdAdd_Click(CmdAdd, SKClick)
        Else
            ' Any answer other than Yes ends here without touching the database.
            MsgBox("No Record Save")
        End If
    End Sub

#End Region

End Class
