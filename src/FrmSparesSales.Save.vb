Imports System.Data.SqlClient

Partial Public Class FrmSparesSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Save button only delegates to SAVE, which handles validation, numbering, writing and
    ''' printing.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Call SAVE()
    End Sub

    ''' <summary>
    ''' Validates the form and reserves the next bill number from BControl inside a transaction. It
    ''' then writes to Collection the item rows, one account row and, when tax is entered, a CGST
    ''' row and an SGST row; credit-balance sales also get an OutStanding row. Finally it commits
    ''' and prints. New entries (EntMode 1) take fresh numbers, while edits (EntMode 2) keep
    ''' EReceiptNo, mark the old rows deleted and insert replacements.
    ''' </summary>
    Private Sub SAVE()
        Dim CUSTCODE As Double, RS As ADODB.Recordset, I As Integer, J As Integer, KK As Long, RefNo As Double, YearNo As String
        Dim SDR As SqlDataReader, STR As String, STRSQL As SqlCommand, TryCount As Integer
        RS = New ADODB.Recordset
        ' Combo texts hold a name and a code separated by a backtick, and the code after the first
        ' backtick is used: "ABC`1045" gives 1045. Text without a backtick is read whole, and Val
        ' of a leading name gives 0, which is rejected.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Invalid Party Name") : Exit Sub
        ' Dates later than the server date held on MainForm are refused.
        If DtpTranDate.Value > MainForm.DtpServerDate.Value Then MsgBox("Not Accept Future Date ") : Exit Sub
        ' Only the exact texts PAYMENT and RECEIPT pass. Later branches test for PAYMENT and treat
        ' everything else as RECEIPT.
        If cboPayRec.Text <> "PAYMENT" And cboPayRec.Text <> "RECEIPT" Then MsgBox("Invalid Payment Receipt Type") : Exit Sub
        If Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) = 0 Then MsgBox("Project Name Empty") : Exit Sub
        ' Val yields 0 for empty or non-numeric text, so such totals are refused as well.
        If Val(TxtTotal.Text) = 0 Then
            MsgBox("Invalid Amount")
            Exit Sub
        End If
        STR = ""
        ' The prompt result is stored in a String as its numeric text and compares equal to vbYes
        ' after conversion. An EntMode other than 1 or 2 leaves STR empty, which leads to the No
        ' Record Save branch.
        If EntMode = 1 Then STR = MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "M.ANAND")
        If EntMode = 2 Then STR = MsgBox("Do You Want Edit", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical, "M.ANAND")
        If STR <> "" AndAlso STR = vbYes Then
            ' From here on, any runtime error jumps to L1, including errors raised later inside
            ' RecPrint.
            On Error GoTo L1
            STRSQL = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
' L is where Resume L restarts after an error the user chose to retry. The parameter read and the
' lock wait then run again and a new transaction is opened.
L:
            With LstAdd
                I = 0
                TryCount = 0
                ' CUSTCODE is the spares account code, written on the account row and used as
                ' AgainstCusCode. A missing or zero value stops the save before any transaction is
                ' opened.
                SDR = SKDATA("select * from paramcontrol where paramcode='SPARESSALESCODE'", MainCon)
                If SDR.Read Then
                    If Not SDR.Item("paramlong") Is DBNull.Value Then CUSTCODE = SDR.Item("ParamLong")
                End If
                If Not SDR.IsClosed Then SDR.Close()
                If Val(CUSTCODE) = 0 Then MsgBox("Please Fill ParamControl Set SPARES SALES Account Code") : TxtBal.Focus() : Exit Sub
' TRY1 polls BControl until its row is not marked Lok = 'Y'. Each empty poll adds to TryCount;
' from the 1000th on, the user is asked after every further failed poll, since TryCount is never
' reset. The RefNo and YearNo read here are replaced by the locked read below.
TRY1:
                SDR = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                If SDR.Read Then
                    If Not SDR.Item("RefNo") Is DBNull.Value Then RefNo = SDR.Item("RefNo")
                    YearNo = IIf(SDR.Item("YearControl") & "" = "", "", SDR.Item("YearControl"))
                    ' The reader is closed on both branches before moving on, so each poll starts
                    ' with no reader open.
                    If Not SDR.IsClosed Then SDR.Close()
                Else
                    If Not SDR.IsClosed Then SDR.Close()
                    TryCount = TryCount + 1
                    If TryCount >= 1000 Then
                        If MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?") = vbYes Then
                            GoTo TRY1
                        Else
                            MsgBox("Sorry this Record Not Save")
                            Exit Sub
                        End If
                    End If
                    GoTo TRY1
                End If
                TRANS = TranCon.BeginTransaction
                ADOMainCon.BeginTrans()
                I = 1
                ' UPDLOCK with HOLDLOCK keeps the BControl row locked until commit or rollback.
                ' Another save therefore cannot read the same counters before this one writes them
                ' back.
                STRSQL = New SqlCommand("Select * from BControl with (updlock, holdlock)", TranCon, TRANS)
                STRSQL.ExecuteNonQuery()
                MainForm.RSS = STRSQL.ExecuteReader
                ' Counters default to KK = 1 and RefNo = 0 when the columns are NULL. PAYMENT
                ' takes RentPaymentNo + 1 and RECEIPT takes OtherIssueNo + 1, and RefNo advances
                ' by one: RentPaymentNo 57 and RefNo 300 give payment 58 on reference 301.
                KK = 1 : RefNo = 0 : YearNo = ""
                If MainForm.RSS.Read Then
                    If cboPayRec.Text = "PAYMENT" Then
                        If Not MainForm.RSS.Item("RentPaymentNo") Is DBNull.Value Then KK = MainForm.RSS.Item("RentPaymentNo") + 1
                    Else
                        If Not MainForm.RSS.Item("OtherIssueNo") Is DBNull.Value Then KK = MainForm.RSS.Item("OtherIssueNo") + 1
                    End If
                    If Not MainForm.RSS.Item("RefNo") Is DBNull.Value Then RefNo = MainForm.RSS.Item("RefNo") + 1
                    YearNo = IIf(MainForm.RSS.Item("YearControl") & "" = "", "", MainForm.RSS.Item("YearControl"))
                End If
                If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                ' This single command carries TRANS and is reused for every write below. SqlClient
                ' refuses commands on a connection with a pending local transaction unless that
                ' transaction is attached.
                MainForm.StrSqlT = New SqlCommand("select * from Collection where 1=2", TranCon)
                MainForm.StrSqlT.Transaction = TRANS
                ' Editing keeps the original number in KK but still advances RefNo. It then flags
                ' the old Collection and OutStanding rows as deleted (de = 'Y'), stamping the
                ' editing staff, date and time, matched by number, old reference, year and the
                ' form's date. The replacement rows below carry the new RefNo.
                If EntMode = 2 Then
                    KK = EReceiptNo
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & RefNo
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update Collection set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where BillNo=" & Val(EReceiptNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearNo) & " and Rdate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update OutStanding set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(EReceiptNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearNo) & " and Rdate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                Else
                    ' New entries store the advanced counter and RefNo and set Lok = 'Y'. That
                    ' flag makes other saves wait in TRY1 until the Lok = 'N' update near the end.
                    If cboPayRec.Text = "PAYMENT" Then
                        MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RentPaymentNo=" & KK & ",RefNo=" & RefNo
                    Else
                        MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',OtherIssueNo=" & KK & ",RefNo=" & RefNo
                    End If
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
                ' One Collection row is written per LstAdd item, with SubItems 1, 2, 3, 6, 7 and 8
                ' supplying customer code, amount, flag, remarks, cheque number and cheque date.
                ' Every column name and value ends in a comma except RecIss, which must stay last
                ' for both lists to close correctly.
                For J = 0 To .Items.Count - 1
                    StrColumn = "CusCode,"
                    StrInsert = "" & Val(Trim(.Items(J).SubItems(1).Text))
                    StrColumn = StrColumn & "RDate,"
                    ' RDate is always the form's date in dd/MMM/yyyy, the same format RecPrint
                    ' matches on.
                    StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    ' BillDate is written only when the date picker's check box is ticked. The
                    ' column and its value are added together so the two lists stay aligned.
                    If DtpTranDate.Checked = True Then
                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    ' Bill numbers join SP, the cash-counter code, KK, a dash, the year code and
                    ' the branch code. Counter C1, KK 58, year Y1 and branch 3 give SPC158-Y13.
                    StrColumn = StrColumn & "BillNo,"
                    If cboPayRec.Text = "PAYMENT" Then
                        StrInsert = StrInsert & "'SP" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(KK) & "-" & YearNo & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                    Else
                        StrInsert = StrInsert & "'SP" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(KK) & "-" & YearNo & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                    End If
                    StrColumn = StrColumn & "BType,"
                    ' Item rows have BType SPAR and zero pieces and weights.
                    StrInsert = StrInsert & "'SPAR',"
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
                    ' Each item's amount includes the full TxtTax value, so an item of 1000 with
                    ' tax 180.50 is stored as 1180.50.
                    StrInsert = StrInsert & "" & Format(Val(.Items(J).SubItems(2).Text) + Val(TxtTax.Text), "0.00") & ","
                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Items(J).SubItems(3).Text), "'", "''") & "',"
                    StrColumn = StrColumn & "TCusCode,"
                    ' TCusCode is the party on every row of the bill; RecPrint uses it to find the
                    ' customer.
                    StrInsert = StrInsert & "" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & RefNo & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "" & KK & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YearNo & "',"
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Items(J).SubItems(6).Text), "'", "''") & "',"
                    ' Cheque columns are added only when the item has a value, which keeps the
                    ' column and value counts equal.
                    If Trim(.Items(J).SubItems(7).Text) <> "" Then
                        StrColumn = StrColumn & "ChqNo,"
                        StrInsert = StrInsert & "'" & Replace(Trim(.Items(J).SubItems(7).Text), "'", "''") & "',"
                    End If
                    If Trim(.Items(J).SubItems(8).Text) <> "" Then
                        StrColumn = StrColumn & "ChqDate,"
                        StrInsert = StrInsert & "'" & Replace(Trim(.Items(J).SubItems(8).Text), "'", "''") & "',"
                    End If
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_Id & "',"
                    StrColumn = StrColumn & "CategoryCode,"
                    StrInsert = StrInsert & "'" & CategoryCode & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime,"
                    ' Times are written unpadded, so 9:05:07 is stored as 9:5:7.
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    ' de = 'N' marks a live row; RecPrint and the edit update treat de = 'Y' as
                    ' deleted.
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "" & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'SPARES SALES',"
                    StrColumn = StrColumn & "RecIss"
                    If cboPayRec.Text = "PAYMENT" Then
                        StrInsert = StrInsert & "'R'"
                    Else
                        StrInsert = StrInsert & "'I'"
                    End If
                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                Next
                ' The account row uses the spares account as CusCode. StrInsert starts from the
                ' numeric CUSTCODE, which is converted to text on assignment.
                StrColumn = "CusCode,"
                StrInsert = CUSTCODE
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                If DtpTranDate.Checked = True Then
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn & "BillNo,"
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'SP" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(KK) & "-" & YearNo & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                Else
                    StrInsert = StrInsert & "'SP" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(KK) & "-" & YearNo & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                End If
                ' BType is chosen from the payment mode. CREDITCARD, CHEQUE and ONLINE give RPAY,
                ' BPAY and OPAY for payments, or RREC, BREC and OREC for receipts; CREDIT BALANCE
                ' gives CR either way, and any other text falls back to CPAY or CREC. The same
                ' mapping repeats for the tax and OutStanding rows.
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
                ' The account row holds the form total without tax; tax goes into the separate T
                ' rows.
                StrInsert = StrInsert & "" & Format(Val(TxtTotal.Text), "0.00") & ","
                ' Flag SPP or SPR marks the account row, but RecPrint finds that row by the spares
                ' account code, not by this flag.
                StrColumn = StrColumn & "flag,"
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'SPP',"
                Else
                    StrInsert = StrInsert & "'SPR',"
                End If
                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & RefNo & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & KK & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YearNo & "',"
                ' Remarks, Remarks1 and Remarks2 on this row are the three centred lines that
                ' RecPrint prints.
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                StrColumn = StrColumn & "Remarks1,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks1.Text), "'", "''") & "',"
                StrColumn = StrColumn & "Remarks2,"
                StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks2.Text), "'", "''") & "',"
                ' The cheque date depends on the cheque number test, so a date without a number is
                ' not stored.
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
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "updated,"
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
                StrInsert = StrInsert & "" & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'SPARES SALES',"
                StrColumn = StrColumn & "RecIss"
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'I'"
                Else
                    StrInsert = StrInsert & "'R'"
                End If
                MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
                ' Tax rows are written only for non-zero tax: one to CGSTCODE and one to SGSTCODE.
                ' Each carries half of TxtTax, flag T and the CategoryCode that RecPrint groups
                ' by, so tax of 180.50 becomes two rows of 90.25.
                If Val(TxtTax.Text) <> 0 Then
                    StrColumn = "CusCode,"
                    StrInsert = CGSTCODE
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    If DtpTranDate.Checked = True Then
                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn & "BillNo,"
                    If cboPayRec.Text = "PAYMENT" Then
                        StrInsert = StrInsert & "'SP" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(KK) & "-" & YearNo & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                    Else
                        StrInsert = StrInsert & "'SP" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(KK) & "-" & YearNo & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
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
                    StrInsert = StrInsert & "" & Format(Val(TxtTax.Text) / 2, "0.00") & ","
                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'T',"
                    StrColumn = StrColumn & "TaxID,"
                    StrInsert = StrInsert & "'CGST',"
                    StrColumn = StrColumn & "CategoryCode,"
                    StrInsert = StrInsert & "'" & CategoryCode & "',"
                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & RefNo & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "" & KK & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YearNo & "',"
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
                    StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated,"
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
                    StrInsert = StrInsert & "" & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'SPARES SALES',"
                    StrColumn = StrColumn & "RecIss"
                    If cboPayRec.Text = "PAYMENT" Then
                        StrInsert = StrInsert & "'I'"
                    Else
                        StrInsert = StrInsert & "'R'"
                    End If
                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' The same column list is rebuilt for the SGST row, differing only in CusCode
                    ' and TaxID.
                    StrColumn = "CusCode,"
                    StrInsert = SGSTCODE
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    If DtpTranDate.Checked = True Then
                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn & "BillNo,"
                    If cboPayRec.Text = "PAYMENT" Then
                        StrInsert = StrInsert & "'SP" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(KK) & "-" & YearNo & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                    Else
                        StrInsert = StrInsert & "'SP" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(KK) & "-" & YearNo & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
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
                    StrInsert = StrInsert & "" & Format(Val(TxtTax.Text) / 2, "0.00") & ","
                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'T',"
                    StrColumn = StrColumn & "TaxID,"
                    StrInsert = StrInsert & "'SGST',"
                    StrColumn = StrColumn & "CategoryCode,"
                    StrInsert = StrInsert & "'" & CategoryCode & "',"
                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & RefNo & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "" & KK & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YearNo & "',"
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
                    StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated,"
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
                    StrInsert = StrInsert & "" & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'SPARES SALES',"
                    StrColumn = StrColumn & "RecIss"
                    If cboPayRec.Text = "PAYMENT" Then
                        StrInsert = StrInsert & "'I'"
                    Else
                        StrInsert = StrInsert & "'R'"
                    End If
                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
            End With
            ' A CREDIT BALANCE sale also records an OutStanding row for the party, with the total
            ' plus tax. AgainstCusCode is the spares account when CHKCUSTOMER is ticked, otherwise
            ' the party itself.
            If Trim(CboColl.Text) = "CREDIT BALANCE" Then
                StrColumn = "CusCode,"
                StrInsert = "" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "AgainstCusCode,"
                If CHKCUSTOMER.Checked = True Then
                    StrInsert = StrInsert & "" & CUSTCODE & ","
                Else : StrInsert = StrInsert & "" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                End If
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                If DtpTranDate.Checked = True Then
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                End If
                StrColumn = StrColumn & "DueDate,"
                ' DueDate is set to the transaction date.
                StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'SP" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(KK) & "-" & YearNo & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                Else
                    StrInsert = StrInsert & "'SP" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(KK) & "-" & YearNo & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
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
                ' A total of 1000 with tax 180.50 gives 1180.50 here.
                StrInsert = StrInsert & "" & Format(Val(TxtTotal.Text) + Val(TxtTax.Text), "0.00") & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & RefNo & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & Val(KK) & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YearNo & "',"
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
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & "" & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "RecPay,"
                StrInsert = StrInsert & "'M',"
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'SPARES SALES',"
                StrColumn = StrColumn & "RecIss"
                If cboPayRec.Text = "PAYMENT" Then
                    StrInsert = StrInsert & "'R'"
                Else
                    StrInsert = StrInsert & "'I'"
                End If
                ' This insert still runs on StrSqlT, so it commits or rolls back together with the
                ' Collection rows.
                MainForm.StrSqlT.CommandText = "insert into OutStanding(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
            End If
            ' Lok is cleared inside the same transaction, so the release becomes visible with the
            ' commit. Edits clear it too, even though they never set it.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()
        Else : MsgBox("No Record Save") : Exit Sub
        End If
' L1 is reached both by falling through after a successful write and by the error jump; a
' non-empty Err.Description tells the two apart.
L1:
        If Trim(Err.Description) <> "" Then
            ' File number 1 is closed in case the error came while the key file or RecPrint's
            ' output file was open.
            FileClose(1)
            ' Yes retries only while the save is not yet committed: an open transaction is rolled
            ' back and Resume L starts again from label L. No, or any error after commit (I = 2),
            ' rolls back only a still-open transaction and then continues to the form reset below.
            If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes AndAlso I <> 2 Then
                Err.Description = ""
                If I = 1 Then TRANS.Rollback() : ADOMainCon.RollbackTrans()
                Err.Description = ""
                Resume L
            Else : Err.Description = "" : If I = 1 Then TRANS.Rollback() : ADOMainCon.RollbackTrans()
            End If

        Else
            TRANS.Commit() : ADOMainCon.CommitTrans() : I = 2
            ' The number shown is KK, the payment or receipt number just reserved or, when
            ' editing, the original one.
            If cboPayRec.Text = "PAYMENT" Then
                MsgBox("PaymentNo : " & KK, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "M.Anand")
            Else
                MsgBox("ReceiptNo : " & KK, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "M.Anand")
            End If
            ' The key file for RecPrint holds five labelled lines, with each label padded to 12
            ' characters before the colon, e.g. "RecIssNo    :58". RecPrint reads these lines by
            ' position, so this order must match its reader.
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNo))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(KK))
            PrintLine(1, "BillType" & Space(4) & ":" & "J")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YearNo))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
            FileClose(1)
            ' Printing runs only after commit, so RecPrint's queries on MainCon find the rows just
            ' written.
            RecPrint()
        End If
        ' This runs after a successful save and after a declined or post-commit error alike. The
        ' form is then readied by calling the Add button's click handler directly.
        cls()
        CmdAdd_Click(CmdAdd, SKClick)
    End Sub
End Class
