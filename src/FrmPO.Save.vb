' Saves the purchase order on the form. It first checks the entry and reads the cash or bank,
' discount and round-off account codes, then polls BControl until it finds a row whose Lok is not
' 'Y'. In one transaction on TranCon it reserves the next order and reference numbers, adds or
' updates the customer, and inserts one POInvoice row for each grid line with a nonzero total. An
' error before the commit rolls the work back and can restart from TrnTag. After the commit it
' writes SupSalPrint.txt, can call RecPrint, and then runs CmdAdd_Click; the form-level CusCode,
' TRANS, StrColumn, StrInsert, MainForm.RSS and MainForm.StrSqlT carry state between these steps.
#Region "Imports"
Imports System
Imports System.IO
Imports System.ComponentModel
Imports System.Management
Imports C1.Win.C1BarCode
Imports System.Data.SqlClient
Imports RENRIVIK.My.Crystal85
Imports System.Drawing
Imports System.Drawing.Printing
#End Region
Partial Public Class FrmPO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing is written until the user confirms, and every write made before TRANS.Commit is
    ''' either committed together or rolled back together.
    ''' </summary>
    Private Sub Save()
        Dim Cnt1, I As Integer
        Dim RsTemp, RsTemp1 As SqlDataReader
        Dim AdvanceCode As Double
        Dim CashCode, PurDisCode, RoundOffCode As Double
        Dim strYearControl As String
        Dim StrRecNo As Double
        Dim PurOseNo As Long
        Dim StrTrnNo As String
        Dim TCount As Integer
        Dim BillNo As String = ""

        ' A blank tax type stops the save before any database access, because TaxType is written
        ' on every order line.
        If Trim(CboTaxType.Text) = "" Then
            MsgBox("Invalid Type")
            CboTaxType.Focus()
            Exit Sub
        End If
        ' The entry date is compared with the date on MainForm.DtpServerDate, not with the local
        ' clock, so a later date is refused.
        If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            Exit Sub
        End If

        ' Row 0 is never checked. Each advance row's column 11 must equal the customer code;
        ' appending "" turns a Nothing cell into "", which Val reads as 0.
        For i = 1 To MsfAdvance.Rows.Count - 1
            If Val(MsfAdvance(i, 11) & "") <> Val(TxtCusCode.Text) Then
                MsgBox("Advance Fill Mismatch Customer")
                Exit Sub
            End If
        Next

        ' ADVANCECODE has to be set in paramcontrol only when an advance amount is entered; a
        ' value of 0 counts as not set.
        If Val(TxtAdvance.Text) <> 0 Then
            Dim strcommand As String = ""
            strcommand = conset.SKPARAMCONTROL("ADVANCECODE", "ParamLong")
            If Val(strcommand) = 0 Then
                MsgBox("Please Set ADVANCECODE in ParamControl")
                Exit Sub
            End If
            AdvanceCode = Val(strcommand)
        End If
        ' The save goes on only if at least one grid row has a nonzero value in column 8. If none
        ' does, the method exits without any message.
        For i = 1 To Msf.Rows.Count - 1
            If Val(Msf(i, 8)) <> 0 Then GoTo SaveTag
        Next
        Exit Sub
SaveTag:
        Dim AdvAmt As String = ""

        If MsgBox("Do You Want Add Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?") = MsgBoxResult.Yes Then
            ' From here until the commit, any runtime error, including the exception thrown when
            ' the lock fails, jumps to TrnAccept with Err.Description filled in.
            On Error GoTo TrnAccept
            Dim CmdBControl As SqlCommand
            CmdBControl = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
            ' The incoming customer code is kept so that both error branches can put it back after
            ' a rollback.
            Dim SaveCusCode As Double = CusCode
TrnTag:
            ' A retry resumes here, so Cnt1 is set back to 0 to mean that no transaction is open
            ' yet, and the poll counter starts again.
            Cnt1 = 0
            TCount = 0
            If UCase(Trim(CboType.Text)) <> "CASH" Then
                ' The bank code is the text after the backtick in CboBank. For example, "Bank
                ' A`1205" gives Val("1205") = 1205. If there is no backtick, InStr returns 0 and
                ' the whole text goes to Val, which usually gives 0 and stops the save.
                CashCode = Val(Trim(Mid(CboBank.Text, InStr(Trim(CboBank.Text), "`") + 1)))
                If Val(CashCode) = 0 Then
                    MsgBox("Please Fill BANK Account Code")
                    TxtBalance.Focus()
                    Exit Sub
                End If
            Else
                ' For cash payments the account code comes from the CASHCODE row of paramcontrol;
                ' a missing row or a NULL ParamLong leaves it at 0, which is refused.
                RsTemp1 = conset.SKDATA("select * from paramcontrol where paramcode='CASHCODE'", MainCon)
                If RsTemp1.Read Then
                    If Not RsTemp1("paramlong") Is DBNull.Value Then
                        CashCode = RsTemp1("ParamLong")
                    End If
                End If
                If Val(CashCode) = 0 Then
                    MsgBox("Please Fill ParamControl Set CASH Account Code")
                    TxtBalance.Focus()
                    Exit Sub
                End If
            End If
            ' The discount and round-off codes are reset to 0 before each lookup, so a retry
            ' cannot reuse a value from an earlier pass.
            PurDisCode = 0
            RsTemp1 = conset.SKDATA("select * from paramcontrol where paramcode='DISCOUNTCODE'", MainCon)
            If RsTemp1.Read Then
                If Not RsTemp1("paramlong") Is DBNull.Value Then
                    PurDisCode = RsTemp1("ParamLong")
                End If
            End If
            If Val(PurDisCode) = 0 Then
                MsgBox("Please Fill ParamControl Set DISCOUNTCODE Account Code")
                TxtBalance.Focus()
                Exit Sub
            End If
            RoundOffCode = 0
            RsTemp1 = conset.SKDATA("select * from paramcontrol where paramcode='ROUNDOFFCODE'", MainCon)
            If RsTemp1.Read Then
                If Not RsTemp1("paramlong") Is DBNull.Value Then
                    RoundOffCode = RsTemp1("ParamLong")
                End If
            End If
            If Val(RoundOffCode) = 0 Then
                MsgBox("Please Fill ParamControl Set ROUNDOFF Account Code")
                TxtBalance.Focus()
                Exit Sub
            End If
            ' The loop polls for a BControl row that is not flagged Lok='Y'. The RefNo and
            ' YearControl read here are reset and read again once the transaction has begun.
            Do
                RsTemp = conset.SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                If RsTemp.Read Then
                    If Not RsTemp("RefNo") Is DBNull.Value Then StrRecNo = RsTemp("RefNo")
                    strYearControl = IIf(RsTemp("YearControl") & "" = "", "", RsTemp("YearControl"))
                    If Not RsTemp.IsClosed Then RsTemp.Close()
                    Exit Do
                Else
                    If Not RsTemp.IsClosed Then RsTemp.Close()
                    TCount = TCount + 1
                    ' After 1000 failed polls the user is asked whether to retry. TCount is not
                    ' reset, so from then on every further failed poll asks again.
                    If TCount >= 1000 Then
                        StrTrnNo = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
                        If StrTrnNo = vbYes Then
                            Continue Do
                        Else
                            MsgBox("Sorry this Record Not Save")
                            Exit Sub
                        End If
                    End If
                End If
            Loop
            ' The transaction starts only after the poll succeeds. Cnt1 = 1 tells TrnAccept that
            ' TRANS exists and has to be rolled back.
            TRANS = TranCon.BeginTransaction
            Cnt1 = 1

            ' On a retry CmdBControl is still on TranCon from the customer writes, so MainCon
            ' itself is closed for the Open below.
            If MainCon.State <> 0 Then MainCon.Close()
            ' The counters are read over MainCon, outside TRANS. Only the first row is used, and
            ' the conditional update further down checks that nobody changed these counters in the
            ' meantime.
            CmdBControl = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
            CmdBControl.Connection.Open()
            CmdBControl.ExecuteNonQuery()
            MainForm.RSS = CmdBControl.ExecuteReader()
            ' The defaults cover NULL counters: a NULL PurOrderNo gives order number 1, and a NULL
            ' RefNo leaves StrRecNo at 0.
            PurOseNo = 1
            StrRecNo = 0
            strYearControl = ""
            If MainForm.RSS.Read Then
                If Not MainForm.RSS("PurOrderNo") Is DBNull.Value Then
                    PurOseNo = MainForm.RSS("PurOrderNo") + 1
                End If
                If Not MainForm.RSS("RefNo") Is DBNull.Value Then
                    StrRecNo = MainForm.RSS("RefNo") + 1
                End If
                strYearControl = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
            End If
            If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()

            MainForm.StrSqlT = New SqlCommand("select * from POInvoice where 1=2", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            ' When EntMode is 2, BControl is neither locked nor advanced, but the lines below are
            ' still written with the numbers just computed.
            If EntMode = 2 Then
            Else
                ' Lok is set to 'Y' and both counters are advanced only if they still hold the
                ' values read. For example, if PurOrderNo is 41 and RefNo is 900, the update
                ' writes 42 and 901 where the stored values are 41 and 900. If both were NULL, the
                ' values 1 and 0 match isnull(...,0) = 0 and isnull(...,-1) = -1.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',PurOrderNo=" & PurOseNo & ",RefNo=" & StrRecNo & " where isnull(PurOrderNo,0)=" & (PurOseNo - 1) & " and isnull(RefNo,-1)=" & (StrRecNo - 1)
                ' If no row matched, another save has changed the counters. The thrown exception
                ' goes to TrnAccept, where the user can roll back and retry.
                If MainForm.StrSqlT.ExecuteNonQuery() = 0 Then Throw New InvalidOperationException("Another Processing Going ")
            End If

            ' A blank name saves the order with customer code 0, and no Customer row is touched.
            If Trim(TxtName.Text) = "" Then
                CusCode = 0
            Else
                ' The customer code counter and the customer row are written through CmdBControl
                ' on TranCon in TRANS, so rolling back TRANS undoes them with the order lines.
                CmdBControl = New SqlCommand("", TranCon, TRANS)
                ' A code of 0 means a new customer. The next number is read from Code over
                ' MainCon, outside TRANS, but the counter update and the insert both run inside
                ' TRANS.
                If Val(CusCode) = 0 Then
                    CusCode = 1
                    RsTemp = conset.SKDATA("select * from Code", MainCon)
                    If RsTemp.Read Then
                        CusCode = IIf(RsTemp("cuscode") & "" = "", 1, RsTemp("cuscode") + 1)
                    End If
                    RsTemp.Close()
                    CmdBControl.CommandText = "Update " & MAINDB & ".Dbo.Code set CusCode=" & CusCode
                    CmdBControl.ExecuteNonQuery()
                    ' StrColumn and StrInsert are not declared in this method. They collect the
                    ' matching column and value lists here and are rebuilt for each order line
                    ' below.
                    StrColumn = "cusname,"
                    StrInsert = "@cusname,"
                    CmdBControl.Parameters.AddWithValue("@cusname", UCase(Trim(TxtName.Text)))
                    StrColumn = StrColumn & "cof,"
                    StrInsert = StrInsert & "@cof,"
                    CmdBControl.Parameters.AddWithValue("@cof", UCase(Trim(TxtCo.Text)))
                    StrColumn = StrColumn & "doorno,"
                    StrInsert = StrInsert & "@doorno,"
                    CmdBControl.Parameters.AddWithValue("@doorno", UCase(Trim(TxtDoorNo.Text)))
                    StrColumn = StrColumn & "add1,"
                    StrInsert = StrInsert & "@add1,"
                    CmdBControl.Parameters.AddWithValue("@add1", UCase(Trim(TxtAddress1.Text)))
                    StrColumn = StrColumn & "add2,"
                    StrInsert = StrInsert & "@add2,"
                    CmdBControl.Parameters.AddWithValue("@add2", UCase(Trim(TxtAddress2.Text)))
                    StrColumn = StrColumn & "add3,"
                    StrInsert = StrInsert & "@add3,"
                    CmdBControl.Parameters.AddWithValue("@add3", UCase(Trim(TxtAddress3.Text)))
                    StrColumn = StrColumn & "area,"
                    StrInsert = StrInsert & "@area,"
                    CmdBControl.Parameters.AddWithValue("@area", UCase(Trim(CboArea.Text)))
                    StrColumn = StrColumn & "city,"
                    StrInsert = StrInsert & "@city,"
                    CmdBControl.Parameters.AddWithValue("@city", UCase(Trim(CboCity.Text)))
                    StrColumn = StrColumn & "pincode,"
                    StrInsert = StrInsert & "@pincode,"
                    CmdBControl.Parameters.AddWithValue("@pincode", UCase(Trim(TxtPincode.Text)))
                    StrColumn = StrColumn & "phone,"
                    StrInsert = StrInsert & "@phone,"
                    CmdBControl.Parameters.AddWithValue("@phone", UCase(Trim(TxtPhone.Text)))
                    StrColumn = StrColumn & "cell,"
                    StrInsert = StrInsert & "@cell,"
                    CmdBControl.Parameters.AddWithValue("@cell", UCase(Trim(TxtCellNo.Text)))
                    StrColumn = StrColumn & "PanNo,"
                    StrInsert = StrInsert & "@PanNo,"
                    CmdBControl.Parameters.AddWithValue("@PanNo", UCase(Trim(TxtPanNo.Text)))
                    StrColumn = StrColumn & "GstNos,"
                    StrInsert = StrInsert & "@GstNos,"
                    CmdBControl.Parameters.AddWithValue("@GstNos", UCase(Trim(TxtGstNo.Text)))
                    StrColumn = StrColumn & "category,"
                    ' Fixed values are written straight into the SQL text instead of as
                    ' parameters. A new customer gets category CUSTOMER, Accounts 'Y', baddebts
                    ' 'N', edi 'N' and de 'N'.
                    StrInsert = StrInsert & "'CUSTOMER',"
                    StrColumn = StrColumn & "Accounts,"
                    StrInsert = StrInsert & "'Y',"
                    StrColumn = StrColumn & "baddebts,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    ' The time is not zero-padded, so 9 hours, 5 minutes and 3 seconds is stored
                    ' as "9:5:3".
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(DefaultBranch) & ","
                    ' Cuscode comes last and has no trailing comma, so the column list and the
                    ' value list both close cleanly.
                    StrColumn = StrColumn & "Cuscode"
                    StrInsert = StrInsert & CusCode
                    CmdBControl.CommandText = "insert into " & MAINDB & ".Dbo.Customer(" & StrColumn & ") values (" & StrInsert & ")"
                    CmdBControl.ExecuteNonQuery()
                Else
                    ' The update path does not set cusname. It rewrites the address and tax
                    ' fields, clears Transfered, and sets edi to 'Y', where the insert path uses
                    ' 'N'.
                    StrColumn = "cof="
                    StrColumn = StrColumn & "@cof,"
                    CmdBControl.Parameters.AddWithValue("@cof", UCase(Trim(TxtCo.Text)))
                    StrColumn = StrColumn & "doorno="
                    StrColumn = StrColumn & "@doorno,"
                    CmdBControl.Parameters.AddWithValue("@doorno", UCase(Trim(TxtDoorNo.Text)))
                    StrColumn = StrColumn & "add1="
                    StrColumn = StrColumn & "@add1,"
                    CmdBControl.Parameters.AddWithValue("@add1", UCase(Trim(TxtAddress1.Text)))
                    StrColumn = StrColumn & "add2="
                    StrColumn = StrColumn & "@add2,"
                    CmdBControl.Parameters.AddWithValue("@add2", UCase(Trim(TxtAddress2.Text)))
                    StrColumn = StrColumn & "add3="
                    StrColumn = StrColumn & "@add3,"
                    CmdBControl.Parameters.AddWithValue("@add3", UCase(Trim(TxtAddress3.Text)))
                    StrColumn = StrColumn & "area="
                    StrColumn = StrColumn & "@area,"
                    CmdBControl.Parameters.AddWithValue("@area", UCase(Trim(CboArea.Text)))
                    StrColumn = StrColumn & "city="
                    StrColumn = StrColumn & "@city,"
                    CmdBControl.Parameters.AddWithValue("@city", UCase(Trim(CboCity.Text)))
                    StrColumn = StrColumn & "pincode="
                    StrColumn = StrColumn & "@pincode,"
                    CmdBControl.Parameters.AddWithValue("@pincode", UCase(Trim(TxtPincode.Text)))
                    StrColumn = StrColumn & "phone="
                    StrColumn = StrColumn & "@phone,"
                    CmdBControl.Parameters.AddWithValue("@phone", UCase(Trim(TxtPhone.Text)))
                    StrColumn = StrColumn & "cell="
                    StrColumn = StrColumn & "@cell,"
                    CmdBControl.Parameters.AddWithValue("@cell", UCase(Trim(TxtCellNo.Text)))
                    StrColumn = StrColumn & "PanNo="
                    StrColumn = StrColumn & "@PanNo,"
                    CmdBControl.Parameters.AddWithValue("@PanNo", UCase(Trim(TxtPanNo.Text)))
                    StrColumn = StrColumn & "GstNos="
                    StrColumn = StrColumn & "@GstNos,"
                    CmdBControl.Parameters.AddWithValue("@GstNos", UCase(Trim(TxtGstNo.Text)))
                    StrColumn = StrColumn & "Accounts='Y',"
                    StrColumn = StrColumn & "Transfered='',"
                    StrColumn = StrColumn & "baddebts="
                    StrColumn = StrColumn & "'N',"
                    StrColumn = StrColumn & "updated="
                    StrColumn = StrColumn & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime="
                    StrColumn = StrColumn & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi="
                    StrColumn = StrColumn & "'Y',"
                    StrColumn = StrColumn & "de="
                    StrColumn = StrColumn & "'N'"
                    ' The row to update is chosen by Ecuscode, not by CusCode.
                    CmdBControl.CommandText = "update " & MAINDB & ".Dbo.Customer set " & StrColumn & " where cuscode=" & Ecuscode
                    CmdBControl.ExecuteNonQuery()
                End If
            End If

            ' The bill number joins "PO", the cash-counter code, the order number, "-",
            ' YearControl and the branch code. For example, counter "Main`3", order 42,
            ' YearControl "A" and branch "Head`2" give "PO342-A2".
            BillNo = "PO" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(PurOseNo) & "-" & strYearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            ' Each grid row whose column 8 total is nonzero becomes one POInvoice row. All of them
            ' use the single command MainForm.StrSqlT on TRANS.
            For i = 1 To Msf.Rows.Count - 1
                If Val(Msf(i, 8)) <> 0 Then
                    ' The parameters are cleared for each row. Without this, AddWithValue would
                    ' add @BillNo and the other names again on the reused command.
                    MainForm.StrSqlT.Parameters.Clear()
                    StrColumn = "CusCode,"
                    ' The value list starts with the customer code and no comma, so the next step
                    ' adds a leading comma before RDate.
                    StrInsert = Val(CusCode)
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    ' BillDate is written only when the date picker is checked; otherwise that
                    ' column is left out of the insert.
                    If DtpTranDate.Checked = True Then
                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "@BillNo,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", BillNo)
                    StrColumn = StrColumn & "IntLineSet,"
                    ' IntLineSet takes the grid row index, so skipped rows leave gaps. If only
                    ' rows 1 and 3 have totals, the lines are numbered 1 and 3.
                    StrInsert = StrInsert & i & ","
                    StrColumn = StrColumn & "Particulars,"
                    StrInsert = StrInsert & "@Particulars,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@Particulars", Trim(Msf(i, 1)))
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & Val(Msf(i, 2)) & ","
                    StrColumn = StrColumn & "Unit,"
                    StrInsert = StrInsert & "@Unit,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@Unit", UCase(Trim(Msf(i, 3))))
                    StrColumn = StrColumn & "Rate,"
                    ' Numbers are formatted with two decimals, so Val("12.5") is written as 12.50.
                    ' A cell that is not numeric is written as 0.00.
                    StrInsert = StrInsert & Format(Val(Msf(i, 4)), "0.00") & ","
                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & Format(Val(Msf(i, 5)), "0.00") & ","
                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & Format(Val(Msf(i, 6)), "0.00") & ","
                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & Format(Val(Msf(i, 7)), "0.00") & ","
                    StrColumn = StrColumn & "Total,"
                    StrInsert = StrInsert & Format(Val(Msf(i, 8)), "0.00") & ","
                    StrColumn = StrColumn & "flag,"
                    ' The payment type is stored as 'Q' for CHEQUE and 'O' for ONLINE. Any other
                    ' text, including CASH, is stored as 'C'.
                    If UCase(Trim(CboType.Text)) = "CHEQUE" Then
                        StrInsert = StrInsert & "'Q',"
                    Else
                        If UCase(Trim(CboType.Text)) = "ONLINE" Then
                            StrInsert = StrInsert & "'O',"
                        Else
                            StrInsert = StrInsert & "'C',"
                        End If
                    End If
                    StrColumn = StrColumn & "DiscPer,"
                    StrInsert = StrInsert & Format(Val(TxtDiscPer.Text), "0.00") & ","
                    StrColumn = StrColumn & "Discount,"
                    StrInsert = StrInsert & Format(Val(TxtDiscount.Text), "0.00") & ","
                    StrColumn = StrColumn & "PONo,"
                    ' A typed PO number is used as given. Otherwise one is built from the order
                    ' number and YearControl, with a different prefix when compcode is SRR24.
                    If Trim(TxtPONo.Text) <> "" Then
                        StrInsert = StrInsert & "@PONo,"
                        MainForm.StrSqlT.Parameters.AddWithValue("@PONo", Trim(TxtPONo.Text))
                    Else
                        If UCase(Trim(compcode)) = "SRR24" Then
                            StrInsert = StrInsert & "'RG/" & PurOseNo & "/" & strYearControl & "',"
                        Else
                            StrInsert = StrInsert & "'PO" & PurOseNo & "/" & strYearControl & "',"
                        End If
                    End If
                    StrColumn = StrColumn & "TrackNo,"
                    StrInsert = StrInsert & "@TrackNo,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@TrackNo", Trim(TxtTrackNo.Text))
                    StrColumn = StrColumn & "TransporterNo,"
                    StrInsert = StrInsert & "@TransporterNo,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@TransporterNo", Trim(TxtTransPorterNo.Text))
                    StrColumn = StrColumn & "LRNo,"
                    StrInsert = StrInsert & "@LRNo,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@LRNo", Trim(TxtLRNo.Text))
                    StrColumn = StrColumn & "DCNo,"
                    StrInsert = StrInsert & "@DCNo,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@DCNo", Trim(TxtDCNo.Text))
                    StrColumn = StrColumn & "RefNo,"
                    ' RefNo, RecIssNo and YearControl are the same on every line of this order, so
                    ' together they identify the order's rows.
                    StrInsert = StrInsert & StrRecNo & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & PurOseNo & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & strYearControl & "',"
                    ' The cheque number and cheque date are written only when a cheque number is
                    ' entered.
                    If Trim(TxtChqNo.Text) <> "" Then
                        StrColumn = StrColumn & "ChqNo,"
                        StrInsert = StrInsert & "@ChqNo,"
                        MainForm.StrSqlT.Parameters.AddWithValue("@ChqNo", Trim(TxtChqNo.Text))
                        StrColumn = StrColumn & "ChqDate,"
                        StrInsert = StrInsert & "'" & Format(DtpChqDate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn & "DeliveryDates,"
                    StrInsert = StrInsert & "@DeliveryDates,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@DeliveryDates", Trim(TxtDeliveryDate.Text))
                    StrColumn = StrColumn & "DeliveryInstruction,"
                    StrInsert = StrInsert & "@DeliveryInstruction,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@DeliveryInstruction", Trim(TxtDelInstruction.Text))
                    StrColumn = StrColumn & "DispatchMode,"
                    StrInsert = StrInsert & "@DispatchMode,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@DispatchMode", Trim(TxtDispatchMode.Text))
                    StrColumn = StrColumn & "PackingForwarding,"
                    StrInsert = StrInsert & "@PackingForwarding,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@PackingForwarding", Trim(TxtPackingForwarding.Text))
                    StrColumn = StrColumn & "PaymentTerms,"
                    StrInsert = StrInsert & "@PaymentTerms,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@PaymentTerms", Trim(TxtPaymentTerms.Text))
                    StrColumn = StrColumn & "Words,"
                    StrInsert = StrInsert & "@Words,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@Words", Trim(TxtWords.Text))
                    StrColumn = StrColumn & "ExciseDuty,"
                    StrInsert = StrInsert & "@ExciseDuty,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@ExciseDuty", Trim(TxtExciseDuty.Text))
                    StrColumn = StrColumn & "Insurances,"
                    StrInsert = StrInsert & "@Insurances,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@Insurances", Trim(TxtInsurance.Text))
                    StrColumn = StrColumn & "Others,"
                    StrInsert = StrInsert & "@Others,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@Others", Trim(TxtOthers.Text))
                    StrColumn = StrColumn & "Frieghts,"
                    StrInsert = StrInsert & "@Frieghts,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@Frieghts", Trim(TxtFrieght.Text))
                    StrColumn = StrColumn & "PacingInstructions,"
                    StrInsert = StrInsert & "@PacingInstructions,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@PacingInstructions", Trim(TxtPacingInstructions.Text))
                    StrColumn = StrColumn & "AdvanceDetail,"
                    StrInsert = StrInsert & "@AdvanceDetail,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@AdvanceDetail", Trim(TxtAdvanceDetail.Text))
                    StrColumn = StrColumn & "DiscountDetail,"
                    StrInsert = StrInsert & "@DiscountDetail,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@DiscountDetail", Trim(TxtDiscountDetail.Text))
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "@CashCounterCode,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                    StrColumn = StrColumn & "Branch,"
                    ' The order lines always get branch 1, while a new Customer row takes
                    ' DefaultBranch.
                    StrInsert = StrInsert & "1" & ","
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
                    StrColumn = StrColumn & "TaxType,"
                    StrInsert = StrInsert & "@TaxType,"
                    MainForm.StrSqlT.Parameters.AddWithValue("@TaxType", Trim(CboTaxType.Text))
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'POInvoice',"
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) & ","
                    ' RecIss comes last with no trailing comma and is always 'R'.
                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'R'"
                    MainForm.StrSqlT.CommandText = "insert into POInvoice(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
            Next
            ' The leftover line parameters are cleared before the Lok reset runs on the same
            ' command.
            MainForm.StrSqlT.Parameters.Clear()
            ' The reset has no WHERE clause, so it clears Lok on every BControl row. Because it
            ' runs inside TRANS, a rollback also undoes it.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()
TrnAccept:
            ' The normal path also reaches this label, but with an empty Err.Description, so it
            ' goes straight on to the commit.
            If Trim(Err.Description) <> "" Then
                ' Choosing Yes repeats everything from TrnTag: the account-code lookups, the poll,
                ' a new transaction and fresh numbers.
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Err.Description = ""
                    ' The order is rolled back only if the transaction was started. Choosing to
                    ' retry then jumps back to TrnTag. A customer code taken in the rolled-back
                    ' pass is given back, so the retry writes that customer again.
                    If Cnt1 = 1 Then TRANS.Rollback()
                    CusCode = SaveCusCode
                    Err.Description = ""
                    Resume TrnTag
                Else
                    ' Choosing No ends the save, and nothing from this pass is kept.
                    Err.Description = ""
                    If Cnt1 = 1 Then TRANS.Rollback()
                    CusCode = SaveCusCode
                    Exit Sub
                End If
            End If
            ' The commit is reached only when no error was recorded, and it makes the counters,
            ' the customer and all order lines permanent together.
            TRANS.Commit()
            ' From here on, errors go to PrintFail instead of TrnAccept, because a committed order
            ' can no longer be rolled back.
            On Error GoTo PrintFail
            MsgBox("PO No : " & (PurOseNo), MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
            'File Printing 
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' Each label is padded to 12 characters so the colons line up: "RefNo" plus 7 spaces
            ' and "YearControl" plus 1 space are both 12. BillType is always J.
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(StrRecNo))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(PurOseNo))
            PrintLine(1, "BillType" & Space(4) & ":" & "J")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(strYearControl))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
            FileClose(1)
            ' RecPrint is offered only after the file has been written and closed.
            If MsgBox("Do You Want Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then RecPrint()
' Both the normal path and a print error reach this label. The order is already committed.
PrintFail:
            ' File 1 is closed again here because a print error can skip the FileClose above.
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                FileClose(1)
            End If

            ' The Add button's handler runs after every committed save, whether or not printing
            ' failed.
            CmdAdd_Click(CmdAdd, SKClick)
        Else
            ' Answering No to the first question saves nothing and returns focus to TxtBalance.
            MsgBox("No Record Save")
            TxtBalance.Focus()
        End If
    End Sub
End Class
