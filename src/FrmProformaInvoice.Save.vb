' Saves the proforma invoice entered on the form. It first checks the header, the advance grid,
' the item grid and the account codes in paramcontrol. It then takes the next invoice numbers from
' the BControl row and writes the customer and one ProformaInvoice row per filled item line, all
' in a single transaction on TranCon. Numbering is serialised by a Lok flag in BControl. Save
' polls until Lok is not 'Y', reads the counters under an update lock, stores the new counters
' with Lok='Y' (except in EntMode 2), and sets Lok='N' after the lines are written. Any runtime
' error after confirmation goes to ProcessOver, which rolls back and either restarts or leaves; on
' success the commit is followed by a print file and the Add button handler.
Imports System.Data.SqlClient
Partial Public Class FrmProformaInvoice
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Each check before the confirmation prompt exits without touching the database, so a failed
    ''' check leaves nothing to undo.
    ''' </summary>
    Private Sub Save()
        Dim NewRec As Long, S As Integer, RefNo As Double, trancontrol As Integer, RetryCount As Integer
        Dim WYearControl As String
        Dim UPJavaIP As String, Ans As String, PrevSLNo As String
        Dim StrSql As SqlCommand
        Dim RSS As SqlDataReader, RsCode As SqlDataReader
        Dim AdvanceCode As Double, Bankcode As Double, DiscCode As Double, RoundOff As Double, SLNo As String = ""

        ' An empty tax type is refused because its text is written into every ProformaInvoice row
        ' as TaxType.
        If Trim(CboTaxType.Text) = "" Then
            MsgBox("Invalid Type") : CboTaxType.Focus() : Exit Sub
        End If
        ' Compares the full DateTime values of the picker and the server date control, so any date
        ' later than the server's is refused.
        If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ") : Exit Sub
        End If

        ' Grid rows start at index 1, so row 0 is never checked. With no data rows the loop does
        ' not run. For example, customer code 15 with an advance row whose column 11 holds 16
        ' aborts the save.
        With MsfAdvance
            For S = 1 To .Rows.Count - 1
                If Val(.Item(S, 11) & "") <> Val(TxtCusCode.Text) Then
                    MsgBox("Advance Fill Mismatch Customer") : Exit Sub
                End If
            Next S
        End With

        ' The ADVANCECODE parameter is only required when an advance amount is entered. A missing
        ' or zero value stops the save.
        If Val(TxtAdvance.Text) <> 0 Then
            UPJavaIP = ""
            UPJavaIP = conset.SKPARAMCONTROL("ADVANCECODE", "ParamLong")
            If Val(UPJavaIP) = 0 Then
                MsgBox("Please Set ADVANCECODE in ParamControl") : Exit Sub
            Else
                AdvanceCode = Val(UPJavaIP)
            End If
        End If

        ' Column 8 is the line Total. At least one row must have a non-zero total, or there is
        ' nothing to insert.
        With Msf
            For S = 1 To .Rows.Count - 1
                If Val(.Item(S, 8)) <> 0 Then
                    GoTo CHECKPROCEED
                End If
            Next S
        End With
        ' Reached only when no row has a non-zero total. The method leaves silently, with no
        ' message and no prompt.
        Exit Sub

CHECKPROCEED:
        PrevSLNo = ""
        ' Only a Yes answer reaches the database work. Any other answer falls to the "No Record
        ' Save" branch at the end.
        If MsgBox("Do You Want Add Record", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?") = vbYes Then
            ' From here until the commit, any runtime error jumps to ProcessOver.
            On Error GoTo ProcessOver
            StrSql = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
            ' Captured once, before LoopStart, so every retry restores the value the form had
            ' before the first attempt, not a value from an earlier failed pass.
            Dim SaveCusCode As Double = CusCode
LoopStart:
            ' trancontrol tells ProcessOver whether this pass began TRANS. RetryCount is reset so
            ' each pass gets 1000 silent polls before asking the user.
            trancontrol = 0 : RetryCount = 0
            If UCase(Trim(CboType.Text)) <> "CASH" Then
                ' The account code is the text after the backtick. "Bank`12" gives 12. With no
                ' backtick InStr returns 0, so Mid starts at 1, Val reads the whole text and
                ' "Bank" gives 0, which triggers the message.
                Bankcode = Val(Trim(Mid(CboBank.Text, InStr(Trim(CboBank.Text), "`") + 1)))
                If Val(Bankcode) = 0 Then
                    MsgBox("Please Fill BANK Account Code") : TxtBalance.Focus() : Exit Sub
                End If
            Else
                ' A cash payment takes its account from the CASHCODE parameter instead of the
                ' combo. A DBNull value or a missing row leaves the code unset.
                RSS = conset.SKDATA("select * from paramcontrol where paramcode='CASHCODE'", conset.MainCon)
                If RSS.Read Then
                    If Not RSS.Item("paramlong") Is DBNull.Value Then Bankcode = RSS.Item("ParamLong")
                End If
                If Val(Bankcode) = 0 Then
                    MsgBox("Please Fill ParamControl Set CASH Account Code") : TxtBalance.Focus() : Exit Sub
                End If
            End If

            ' Reset on every pass so that a value from an earlier retry cannot satisfy the check
            ' when the parameter is missing or null.
            DiscCode = 0
            RSS = conset.SKDATA("select * from paramcontrol where paramcode='DISCOUNTCODE'", conset.MainCon)
            If RSS.Read Then
                If Not RSS.Item("paramlong") Is DBNull.Value Then DiscCode = RSS.Item("ParamLong")
            End If

            If Val(DiscCode) = 0 Then
                MsgBox("Please Fill ParamControl Set DISCOUNTCODE Account Code") : TxtBalance.Focus() : Exit Sub
            End If

            ' Same pattern as DISCOUNTCODE. Zero, null or a missing row all stop the save.
            RoundOff = 0
            RSS = conset.SKDATA("select * from paramcontrol where paramcode='ROUNDOFFCODE'", conset.MainCon)
            If RSS.Read Then
                If Not RSS.Item("paramlong") Is DBNull.Value Then RoundOff = RSS.Item("ParamLong")
            End If

            If Val(RoundOff) = 0 Then
                MsgBox("Please Fill ParamControl Set ROUNDOFF Account Code") : TxtBalance.Focus() : Exit Sub
            End If
LoopControl:
            ' A plain check outside any transaction. RefNo and WYearControl read here are cleared
            ' and read again under the lock below, so only the fact that an unlocked row exists
            ' matters.
            RSS = conset.SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", conset.TranCon)
            If RSS.Read Then
                If Not RSS.Item("RefNo") Is DBNull.Value Then RefNo = RSS.Item("RefNo")
                WYearControl = IIf(RSS.Item("YearControl") & "" = "", "", RSS.Item("YearControl"))
                If RSS.IsClosed = False Then RSS.Close()
            Else
                If RSS.IsClosed = False Then RSS.Close()
                ' The loop spins with no pause between polls.
                RetryCount = RetryCount + 1
                ' RetryCount is not reset after a Yes, so once it passes 1000 every later failed
                ' poll asks the question again.
                If RetryCount >= 1000 Then
                    Ans = MsgBox("Another Processing Going Do You Want Retry", vbQuestion + vbYesNo, "Lantalor Question?")
                    If Ans = vbYes Then GoTo LoopControl
                    MsgBox("Sorry this Record Not Save") : Exit Sub
                End If
                GoTo LoopControl
            End If

            ' From here on, every write goes through TRANS on TranCon, so a rollback undoes the
            ' counters, the customer and the invoice lines together.
            TRANS = conset.TranCon.BeginTransaction
            trancontrol = 1
            ' SqlConnection.Open throws if the connection is already open, so it is closed first.
            ' On a retry StrSql is still on TranCon from the customer writes, so MainCon itself is
            ' closed.
            If MainCon.State <> ConnectionState.Closed Then MainCon.Close()
            StrSql = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
            StrSql.Connection.Open()
            ' ExecuteNonQuery runs the SELECT and discards its rows. Its effect here is that
            ' MainCon is left open, and MainCon is the connection the Code lookup for a new
            ' customer reads through.
            StrSql.ExecuteNonQuery()
            ' With updlock inside TRANS, the BControl rows stay update-locked until commit or
            ' rollback, so a second save running the same read waits instead of taking the same
            ' numbers.
            MainForm.RSS = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (updlock)", conset.TranCon, TRANS).ExecuteReader
            ' Defaults used when BControl has no row: invoice number 1, RefNo 0 and an empty year
            ' control.
            NewRec = 1
            RefNo = 0
            WYearControl = ""
            If MainForm.RSS.Read Then
                ' Both counters are the stored value plus one. POEnqNo 41 and RefNo 900 give
                ' NewRec 42 and RefNo 901. A null column keeps the default.
                If Not MainForm.RSS.Item("POEnqNo") Is DBNull.Value Then NewRec = MainForm.RSS.Item("POEnqNo") + 1
                If Not MainForm.RSS.Item("RefNo") Is DBNull.Value Then RefNo = MainForm.RSS.Item("RefNo") + 1
                WYearControl = IIf(MainForm.RSS.Item("YearControl") & "" = "", "", MainForm.RSS.Item("YearControl"))
            End If
            ' The reader is closed before the next command runs on TranCon, since SqlClient allows
            ' one open reader per connection unless multiple active result sets are enabled.
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            ' The "where 1=2" text is never run. CommandText is replaced before every
            ' ExecuteNonQuery on this command.
            MainForm.StrSqlT = New SqlCommand("select * from ProformaInvoice where 1=2", TranCon)
            MainForm.StrSqlT.Transaction = TRANS

            ' In EntMode 2 the counters and Lok are not written, so BControl keeps its old POEnqNo
            ' and RefNo, although Lok='N' is still written after the lines.
            If EntMode = 2 Then GoTo CheckOk
            ' Stores the new numbers and marks the row locked in the same transaction. Other
            ' sessions polling at LoopControl see Lok='Y' only after this pass commits.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',POEnqNo=" & NewRec & ",RefNo=" & RefNo : MainForm.StrSqlT.ExecuteNonQuery()
CheckOk:
            ' A blank name saves the invoice against customer code 0 and writes no customer
            ' record.
            If Trim(TxtName.Text) = "" Then
                CusCode = 0
            Else
                ' The Code and Customer writes go through StrSql on TranCon in TRANS, so a
                ' rollback undoes them with the invoice rows.
                StrSql = New SqlCommand("", conset.TranCon, TRANS)
                ' A zero CusCode means a new customer. The next code is read from the Code table
                ' through MainCon, outside TRANS, while the update of Code is inside TRANS.
                If Val(CusCode) = 0 Then
                    CusCode = 1
                    RsCode = conset.SKDATA("select * from Code", MainCon)
                    ' cuscode 57 gives 58. An empty cuscode gives 1, and a missing Code row leaves
                    ' the 1 set just above.
                    If RsCode.Read Then CusCode = IIf(RsCode.Item("cuscode") & "" = "", 1, RsCode.Item("cuscode") + 1)
                    RsCode.Close()
                    StrSql.CommandText = "Update " & MAINDB & ".Dbo.Code set CusCode=" & CusCode : StrSql.ExecuteNonQuery()

                    ' Every text value is trimmed, upper-cased and passed through QuoteSql before
                    ' it is placed in the literal INSERT.
                    StrColumn = "cusname,"
                    StrInsert = "'" & QuoteSql(UCase(Trim(TxtName.Text))) & "',"
                    StrColumn = StrColumn & "cof,"
                    StrInsert = StrInsert & "'" & QuoteSql(UCase(Trim(TxtCo.Text))) & "',"
                    StrColumn = StrColumn & "doorno,"
                    StrInsert = StrInsert & "'" & QuoteSql(UCase(Trim(TxtDoorNo.Text))) & "',"
                    StrColumn = StrColumn & "add1,"
                    StrInsert = StrInsert & "'" & QuoteSql(UCase(Trim(TxtAddress1.Text))) & "',"
                    StrColumn = StrColumn & "add2,"
                    StrInsert = StrInsert & "'" & QuoteSql(UCase(Trim(TxtAddress2.Text))) & "',"
                    StrColumn = StrColumn & "add3,"
                    StrInsert = StrInsert & "'" & QuoteSql(UCase(Trim(TxtAddress3.Text))) & "',"
                    StrColumn = StrColumn & "area,"
                    StrInsert = StrInsert & "'" & QuoteSql(UCase(Trim(CboArea.Text))) & "',"
                    StrColumn = StrColumn & "city,"
                    StrInsert = StrInsert & "'" & QuoteSql(UCase(Trim(CboCity.Text))) & "',"
                    StrColumn = StrColumn & "pincode,"
                    StrInsert = StrInsert & "'" & QuoteSql(UCase(Trim(TxtPincode.Text))) & "',"
                    StrColumn = StrColumn & "phone,"
                    StrInsert = StrInsert & "'" & QuoteSql(UCase(Trim(TxtPhone.Text))) & "',"
                    StrColumn = StrColumn & "cell,"
                    StrInsert = StrInsert & "'" & QuoteSql(UCase(Trim(TxtCellNo.Text))) & "',"
                    StrColumn = StrColumn & "PanNo,"
                    StrInsert = StrInsert & "'" & QuoteSql(UCase(Trim(TxtPanNo.Text))) & "',"
                    StrColumn = StrColumn & "GstNos,"
                    StrInsert = StrInsert & "'" & QuoteSql(UCase(Trim(TxtGstNo.Text))) & "',"
                    StrColumn = StrColumn & "category,"
                    StrInsert = StrInsert & "'CUSTOMER',"
                    StrColumn = StrColumn & "Accounts,"
                    StrInsert = StrInsert & "'Y',"
                    StrColumn = StrColumn & "baddebts,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "updated,"
                    ' Dates are written as text in dd/MMM/yyyy form.
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    ' The time is built from unpadded parts, so 9:05:07 is written as 9:5:7.
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & Val((Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1)))) & ","
                    StrColumn = StrColumn & "Branch,"
                    ' The customer's Branch comes from DefaultBranch, while the invoice lines
                    ' below always store branch 1.
                    StrInsert = StrInsert & Val(DefaultBranch) & ","
                    StrColumn = StrColumn & "Cuscode"
                    StrInsert = StrInsert & CusCode
                    StrSql.CommandText = "insert into " & MAINDB & ".Dbo.Customer(" & StrColumn & ") values (" & StrInsert & ")" : StrSql.ExecuteNonQuery()
                Else
                    ' For an existing customer the name is not in the SET list, so only the
                    ' address, contact, tax and status fields change. The row is matched on
                    ' Ecuscode, not on CusCode.
                    StrColumn = "cof="
                    StrColumn = StrColumn & "'" & QuoteSql(UCase(Trim(TxtCo.Text))) & "',"
                    StrColumn = StrColumn & "doorno="
                    StrColumn = StrColumn & "'" & QuoteSql(UCase(Trim(TxtDoorNo.Text))) & "',"
                    StrColumn = StrColumn & "add1="
                    StrColumn = StrColumn & "'" & QuoteSql(UCase(Trim(TxtAddress1.Text))) & "',"
                    StrColumn = StrColumn & "add2="
                    StrColumn = StrColumn & "'" & QuoteSql(UCase(Trim(TxtAddress2.Text))) & "',"
                    StrColumn = StrColumn & "add3="
                    StrColumn = StrColumn & "'" & QuoteSql(UCase(Trim(TxtAddress3.Text))) & "',"
                    StrColumn = StrColumn & "area="
                    StrColumn = StrColumn & "'" & QuoteSql(UCase(Trim(CboArea.Text))) & "',"
                    StrColumn = StrColumn & "city="
                    StrColumn = StrColumn & "'" & QuoteSql(UCase(Trim(CboCity.Text))) & "',"
                    StrColumn = StrColumn & "pincode="
                    StrColumn = StrColumn & "'" & QuoteSql(UCase(Trim(TxtPincode.Text))) & "',"
                    StrColumn = StrColumn & "phone="
                    StrColumn = StrColumn & "'" & QuoteSql(UCase(Trim(TxtPhone.Text))) & "',"
                    StrColumn = StrColumn & "cell="
                    StrColumn = StrColumn & "'" & QuoteSql(UCase(Trim(TxtCellNo.Text))) & "',"
                    StrColumn = StrColumn & "PanNo="
                    StrColumn = StrColumn & "'" & QuoteSql(UCase(Trim(TxtPanNo.Text))) & "',"
                    StrColumn = StrColumn & "GstNos="
                    StrColumn = StrColumn & "'" & QuoteSql(UCase(Trim(TxtGstNo.Text))) & "',"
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
                    ' Unlike the insert, this update writes edi='Y' and clears Transfered.
                    StrSql.CommandText = "update " & MAINDB & ".Dbo.Customer set " & StrColumn & " where cuscode=" & Ecuscode : StrSql.ExecuteNonQuery()
                End If
            End If
            ' The bill number is "PI", then the cash counter code, the invoice number, "-", the
            ' year control and the branch code. Counter "Main`3", NewRec 42, year control "AB" and
            ' branch "X`2" give "PI342-AB2".
            SLNo = "PI" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(NewRec) & "-" & WYearControl & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            With Msf
                For S = 1 To .Rows.Count - 1
                    ' Only rows with a non-zero Total become invoice lines. All of them share
                    ' SLNo, RefNo and NewRec.
                    If Val(.Item(S, 8)) <> 0 Then
                        StrColumn = "CusCode,"
                        ' The values list starts with the customer code, which is 0 when the name
                        ' was blank.
                        StrInsert = Val(CusCode)
                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                        ' When the date box is unchecked, the BillDate column is left out of the
                        ' insert and its value is left to the table.
                        If DtpTranDate.Checked = True Then
                            StrColumn = StrColumn & "BillDate,"
                            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                        End If

                        StrColumn = StrColumn & "BillNo,"
                        StrInsert = StrInsert & "'" & QuoteSql(SLNo) & "',"
                        StrColumn = StrColumn & "IntLineSet,"
                        ' IntLineSet is the grid row index, so skipped rows leave gaps. Lines at
                        ' rows 1 and 3 store 1 and 3.
                        StrInsert = StrInsert & S & ","
                        StrColumn = StrColumn & "Particulars,"
                        ' Grid columns 1 to 8 map in order to Particulars, Pieces, Unit, Rate,
                        ' TaxPer, Amount, Tax and Total.
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(.Item(S, 1))) & "',"
                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & Val(.Item(S, 2)) & ","
                        StrColumn = StrColumn & "Unit,"
                        StrInsert = StrInsert & "'" & QuoteSql(UCase(Trim(.Item(S, 3)))) & "',"
                        StrColumn = StrColumn & "Rate,"
                        StrInsert = StrInsert & Format(Val(.Item(S, 4)), "0.00") & ","
                        StrColumn = StrColumn & "TaxPer,"
                        StrInsert = StrInsert & Format(Val(.Item(S, 5)), "0.00") & ","
                        StrColumn = StrColumn & "Amount,"
                        StrInsert = StrInsert & Format(Val(.Item(S, 6)), "0.00") & ","
                        StrColumn = StrColumn & "Tax,"
                        StrInsert = StrInsert & Format(Val(.Item(S, 7)), "0.00") & ","
                        StrColumn = StrColumn & "Total,"
                        StrInsert = StrInsert & Format(Val(.Item(S, 8)), "0.00") & ","
                        StrColumn = StrColumn & "flag,"
                        ' CHEQUE maps to 'Q' and ONLINE to 'O'. Every other payment type, CASH
                        ' included, maps to 'C'.
                        If UCase(Trim(CboType.Text)) = "CHEQUE" Then
                            StrInsert = StrInsert & "'Q',"
                        ElseIf UCase(Trim(CboType.Text)) = "ONLINE" Then
                            StrInsert = StrInsert & "'O',"
                        Else
                            StrInsert = StrInsert & "'C',"
                        End If
                        StrColumn = StrColumn & "DiscPer,"
                        ' The discount fields are header values, so the same discount is repeated
                        ' on every line of the invoice.
                        StrInsert = StrInsert & Format(Val(TxtDiscPer.Text), "0.00") & ","
                        StrColumn = StrColumn & "Discount,"
                        StrInsert = StrInsert & Format(Val(TxtDiscount.Text), "0.00") & ","
                        StrColumn = StrColumn & "PONo,"
                        ' With no PO number entered, one is generated. For NewRec 42 and year
                        ' control "AB" it is "RG/42/AB" when compcode is SRR24, otherwise
                        ' "PI42/AB".
                        If Trim(TxtPONo.Text) <> "" Then
                            StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtPONo.Text)) & "',"
                        Else
                            If UCase(Trim(compcode)) = "SRR24" Then
                                StrInsert = StrInsert & "'RG/" & NewRec & "/" & WYearControl & "',"
                            Else
                                StrInsert = StrInsert & "'PI" & NewRec & "/" & WYearControl & "',"
                            End If
                        End If
                        StrColumn = StrColumn & "TrackNo,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtTrackNo.Text)) & "',"
                        StrColumn = StrColumn & "TransporterNo,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtTransPorterNo.Text)) & "',"
                        StrColumn = StrColumn & "LRNo,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtLRNo.Text)) & "',"
                        StrColumn = StrColumn & "DCNo,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtDCNo.Text)) & "',"
                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & RefNo & ","
                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & NewRec & ","
                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & WYearControl & "',"
                        ' Cheque number and date are written only when a cheque number is entered.
                        ' Otherwise both columns are left out.
                        If Trim(TxtChqNo.Text) <> "" Then
                            StrColumn = StrColumn & "ChqNo,"
                            StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtChqNo.Text)) & "',"
                            StrColumn = StrColumn & "ChqDate,"
                            StrInsert = StrInsert & "'" & Format(DtpChqDate.Value, "dd/MMM/yyyy") & "',"
                        End If
                        StrColumn = StrColumn & "DeliveryDates,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtDeliveryDate.Text)) & "',"
                        StrColumn = StrColumn & "DeliveryInstruction,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtDelInstruction.Text)) & "',"
                        StrColumn = StrColumn & "DispatchMode,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtDispatchMode.Text)) & "',"
                        StrColumn = StrColumn & "PackingForwarding,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtPackingForwarding.Text)) & "',"
                        StrColumn = StrColumn & "PaymentTerms,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtPaymentTerms.Text)) & "',"
                        StrColumn = StrColumn & "Words,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtWords.Text)) & "',"
                        StrColumn = StrColumn & "ExciseDuty,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtExciseDuty.Text)) & "',"
                        StrColumn = StrColumn & "Insurances,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtInsurance.Text)) & "',"
                        StrColumn = StrColumn & "Others,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtOthers.Text)) & "',"
                        StrColumn = StrColumn & "Frieghts,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtFrieght.Text)) & "',"
                        StrColumn = StrColumn & "PacingInstructions,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtPacingInstructions.Text)) & "',"
                        StrColumn = StrColumn & "AdvanceDetail,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtAdvanceDetail.Text)) & "',"
                        StrColumn = StrColumn & "DiscountDetail,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtDiscountDetail.Text)) & "',"
                        StrColumn = StrColumn & "ShipName,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtShipName.Text)) & "',"
                        StrColumn = StrColumn & "ShipAdd1,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtShipAdd1.Text)) & "',"
                        StrColumn = StrColumn & "ShipAdd2,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtShipAdd2.Text)) & "',"
                        StrColumn = StrColumn & "ShipAdd3,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtShipAdd3.Text)) & "',"
                        StrColumn = StrColumn & "ShipAdd4,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtShipAdd4.Text)) & "',"
                        StrColumn = StrColumn & "ShipAdd5,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtShipAdd5.Text)) & "',"
                        StrColumn = StrColumn & "TransportAmt,"
                        StrInsert = StrInsert & Format(Val(TxtShipmentAmt.Text), "0.00") & ","
                        StrColumn = StrColumn & "InspectionCertAmt,"
                        StrInsert = StrInsert & Format(Val(TxtInspectionAmt.Text), "0.00") & ","
                        StrColumn = StrColumn & "AdvancePaidAmt,"
                        StrInsert = StrInsert & Format(Val(TxtAdvancePaidAmt.Text), "0.00") & ","
                        StrColumn = StrColumn & "OtherAmt,"
                        StrInsert = StrInsert & Format(Val(TxtOthersAmt.Text), "0.00") & ","
                        StrColumn = StrColumn & "OtherAmtReason,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(TxtOthersAmtReason.Text)) & "',"
                        StrColumn = StrColumn & "Node_Id,"
                        ' Node_Id and WYearControl are placed in quotes without QuoteSql.
                        StrInsert = StrInsert & "'" & Node_Id & "',"
                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & "',"
                        StrColumn = StrColumn & "Branch,"
                        StrInsert = StrInsert & "1,"
                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "upstaff,"
                        ' upstaff is the numeric value of the user code label on the main form.
                        ' Non-numeric text gives 0.
                        StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "TaxType,"
                        StrInsert = StrInsert & "'" & QuoteSql(Trim(CboTaxType.Text)) & "',"
                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'ProformaInvoice',"
                        StrColumn = StrColumn & "ProjectCode,"
                        StrInsert = StrInsert & Val((Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1)))) & ","
                        StrColumn = StrColumn & "RecIss"
                        StrInsert = StrInsert & "'R'"
                        ' StrSqlT carries TRANS, so each line insert is rolled back with the rest
                        ' if a later line fails.
                        MainForm.StrSqlT.CommandText = "insert into ProformaInvoice(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()
                    End If
                Next S
            End With
            ' The unlock is written in the same transaction as the new counters, so commit
            ' publishes both at once. An error before this point leaves the lock state to the
            ' rollback.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'" : MainForm.StrSqlT.ExecuteNonQuery()
ProcessOver:
            ' Reached either by falling through after the last write, with no error description,
            ' or by the jump from On Error on any runtime error after confirmation.
            If Trim(Err.Description) <> "" Then
                ' Yes rolls back, if a transaction was begun, and restarts at LoopStart, which
                ' re-reads the account codes, polls the lock again and takes fresh numbers. No
                ' rolls back and leaves without writing the print file. Either way a customer code
                ' taken in the rolled-back pass is given back, so a new customer is written again.
                If MsgBox(Err.Description & "Are You Continue", vbYesNo) = vbYes Then
                    Err.Description = ""
                    ' An error during the parameter reads or the polling happens before
                    ' BeginTransaction. trancontrol is then 0 and there is nothing to roll back.
                    If trancontrol = 1 Then
                        TRANS.Rollback()
                    End If
                    CusCode = SaveCusCode
                    Err.Description = ""
                    ' Resume, not GoTo, clears the active error and re-arms On Error GoTo
                    ' ProcessOver. Without it, a second failure in the next pass would not be
                    ' trapped here.
                    Resume LoopStart
                Else
                    Err.Description = ""
                    If trancontrol = 1 Then TRANS.Rollback()
                    CusCode = SaveCusCode
                    Exit Sub
                End If
            Else
                ' Error trapping is switched off only after the commit, so a failure in the
                ' message, the print file or the print step goes to the caller instead of back
                ' into ProcessOver.
                TRANS.Commit()
                On Error GoTo 0
                MsgBox("PI No : " & NewRec, vbInformation + vbMsgBoxSetForeground, "S.Solsatro")
            End If
            ' The file is opened for Output, so each save overwrites the previous contents. It is
            ' written before the print question, so it holds this invoice's numbers whatever the
            ' answer.
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' Each label is padded to 12 characters before the colon: "RefNo" plus 7 spaces,
            ' "RecIssNo" plus 4 and "YearControl" plus 1.
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNo))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(NewRec))
            PrintLine(1, "BillType" & Space(4) & ":J")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(WYearControl))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
            FileClose(1)
            If MsgBox("Do You Want Print", vbYesNo) = vbYes Then RecPrint()
            ' Calls the Add button's click handler directly, as if the user had clicked it, once
            ' the save and the optional print are done.
            CmdAdd_Click(CmdAdd, SKClick)
        Else
            ' Declining the confirmation leaves without any database work.
            MsgBox("No Record Save") : TxtBalance.Focus() : Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a '...' literal. "A'B" becomes "A''B",
    ''' which SQL Server reads back as A'B.
    ''' </summary>
    Private Function QuoteSql(ByVal Value As String) As String
        Return Replace(Value, "'", "''")
    End Function

End Class
