Imports System.Data.SqlClient
Partial Public Class FrmBulkInvoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the bulk invoice in one pass. It checks the form and the configured account codes,
    ''' takes the next numbers from the control tables under lock, and writes one sale row per grid
    ''' line, marking the matching delivery rows. It then posts grouped ledger rows, discount,
    ''' round-off and the cash or credit settlement, and commits both transactions together. Every
    ''' write after the confirmation goes through MainForm.StrSqlT inside TRANS, so an error
    ''' anywhere rolls all of them back.
    ''' </summary>
    Private Sub Save()
        Dim ADORcvAMT As ADODB.Recordset
        Dim SBCode As Double
        Dim DiscCode As Double
        Dim CashCode As Double
        Dim NewRefNo As Long
        Dim TaxCode As Double
        Dim Kar As Integer, GridRow As Integer
        Dim ServerResp As String, TmpStr As String
        Dim RSSs As SqlDataReader, RCODE As String
        Dim ROffCode As Double
        Dim NewBillNo As Double
        Dim BackReco As SqlDataReader
        Dim BTYPE As String
        Dim NewTotalAmount As Double, NewAmount As Double, NewLessWt As Double
        Dim NewCusCode As Double, NewCode As Double
        Dim NewWt As Double, NewNetWt As Double, NewnewPureWt As Double
        Dim NewPcs As Integer, NewFlag As String
        Dim RsCount As Integer, TRY_AGAIN As String


        ADORcvAMT = New ADODB.Recordset

        ' The tax type must be chosen because it later decides whether each tax total posts as one
        ' IGST row (text OTHERSTATE, any case) or as a CGST and SGST pair. These checks run before
        ' the error handler is set, so they simply leave without touching the database.
        If Trim(CboTaxType.Text) = "" Then
            MsgBox("Invalid Type")
            CboTaxType.Focus()
            Exit Sub
        End If

        ' SKPARAMCONTROL returns the setting as text, and Val turns a blank, missing or
        ' non-numeric value into 0, which stops the save here. The round-off, discount and cash
        ' codes read in this block are the account codes written as CusCode on the round-off,
        ' discount and cash collection rows.
        TmpStr = conset.SKPARAMCONTROL("ROUNDOFFCODE", "ParamLong")
        If Val(TmpStr) = 0 Then
            MsgBox("Please Set ROUNDOFFCODE in ParamControl")
            Exit Sub
        End If
        ROffCode = Val(TmpStr)

        TmpStr = conset.SKPARAMCONTROL("DiscountCode", "ParamLong")
        If Val(TmpStr) = 0 Then
            MsgBox("Please Set DISCOUNTCODE in ParamControl")
            Exit Sub
        End If
        DiscCode = Val(TmpStr)


        TmpStr = conset.SKPARAMCONTROL("CASHCODE", "ParamLong")
        If Val(TmpStr) = 0 Then
            MsgBox("Please Set CASHCODE in ParamControl")
            Exit Sub
        End If
        CashCode = Val(TmpStr)

        ' Only the first category row with code GASES is read, and a missing row stops the save. A
        ' row whose SalesCode or SalTaxCode is blank or non-numeric yields 0 through Val and is
        ' rejected by the next check.
        BackReco = conset.SKDATA("select * from category where categorycode='" & "GASES" & "'", MainCon)
        If BackReco.Read = True Then
            SBCode = Val(BackReco("SalesCode") & "")
            TaxCode = Val(BackReco("SalTaxCode") & "")
        Else
            MsgBox("Category Invalid")
            Exit Sub
        End If

        If Val(SBCode) = 0 Or Val(TaxCode) = 0 Then
            MsgBox("Sales A/c or Sales Tax A/C no Exist")
            Exit Sub
        End If

        ' Party entries are held as display text, a backtick, then the numeric code. Example:
        ' "PARTY A`125" gives InStr 8, Mid from position 9 returns "125", and Val gives 125. Text
        ' without a backtick makes InStr return 0, so Mid returns the whole text, and Val of a
        ' name that starts with letters is 0, which is rejected. The same parse is repeated
        ' wherever the party, branch or cash counter code is needed.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Party Name")
            Exit Sub
        End If

        ' The invoice date is compared with the server date shown on MainForm, not with the local
        ' clock; equal dates pass.
        If DtpDcDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            Exit Sub
        End If

        ' Row 0 of the grid is the header, so a count of one or less means there are no item
        ' lines. The write loop below starts at row 1 for the same reason.
        If Msf.Rows.Count <= 1 Then
            MsgBox("Invalid Items")
            Exit Sub
        End If

        ' These running values are cleared before any row is processed; the ledger loop resets
        ' them again for every grouped row it reads.
        NewAmount = 0 : NewLessWt = 0 : NewCode = 0
        NewCusCode = 0

        ' Only Entmode 1 (save) or 2 (edit) asks for confirmation. Any other value leaves the
        ' reply blank, which fails the vbYes test and falls through to the "No Record Save"
        ' message at the end.
        ServerResp = ""
        If Entmode = 1 Then
            ServerResp = MsgBox("Do You Want Save", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "S.SOLSATRO")
        End If

        If Entmode = 2 Then
            ServerResp = MsgBox("Do You Want Edit", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "S.SOLSATRO")
        End If



        If ServerResp = vbYes Then
            ' From here any runtime error jumps to ERR1, which shows the message and rolls back
            ' whatever transactions Kar and TRANS show as open. Errors in the checks above are not
            ' covered by this handler.
            On Error GoTo ERR1
            Dim StrSqlT As New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
            ' Kar records how far the save has got. At 0 no transaction is open yet, so the
            ' handler must not roll back the ADO connection; it becomes 1 once both transactions
            ' are open and 2 after the grid lines are written.
            Kar = 0 : RsCount = 0
            ' Polls BControl for a row whose Lok is not 'Y', which is how another save that holds
            ' the numbers is detected. The numbers read here are provisional and are read again
            ' under lock once the transactions start. Each pass queries at once with no pause.
            ' After 1000 passes in a row that find every row locked, the user may retry (the
            ' counter resets) or give up before anything is written.
            Do
                BackReco = conset.SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                If BackReco.Read = True Then
                    If BackReco!RefNo Is DBNull.Value = False Then
                        NewBillNo = BackReco!RefNo
                    End If
                    RCODE = IIf(BackReco!YearControl & "" = "", "", BackReco!YearControl)
                    If BackReco.IsClosed = False Then BackReco.Close()
                    Exit Do
                End If

                If BackReco.IsClosed = False Then BackReco.Close()
                RsCount = RsCount + 1
                If RsCount >= 1000 Then
                    TRY_AGAIN = ""
                    TRY_AGAIN = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
                    If TRY_AGAIN = vbYes Then
                        RsCount = 0
                    Else
                        MsgBox("Sorry this Record Not Save")
                        Exit Sub
                    End If
                End If
            Loop
            ' Two transactions run side by side: TRANS on TranCon for the SQL writes, and a
            ' separate ADO transaction on ADOMainCon. They are committed together on success and
            ' rolled back together on failure, so both stay open until ERR1.
            TRANS = TranCon.BeginTransaction
            ADOMainCon.BeginTrans()

            Kar = 1
            ' A connection state of 0 is Closed, so CInt(State) is non-zero when the MainCon
            ' connection behind StrSqlT is open. Closing it first lets the following Open succeed,
            ' since Open on an already open connection throws.
            If CInt(StrSqlT.Connection.State) Then StrSqlT.Connection.Close()
            StrSqlT = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
            StrSqlT.Connection.Open()
            StrSqlT.ExecuteNonQuery()
            ' The updlock hint takes update locks on the BControl rows read inside TRANS and holds
            ' them until the transaction ends. A second save running the same locked read
            ' therefore waits here instead of taking the same numbers. Only the first row is used.
            MainForm.RSS = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (updlock)", TranCon, TRANS).ExecuteReader()
            ' Defaults apply when the table is empty or a column is null: sales number 1,
            ' reference 0 and a blank year code. Example: SalesNo 41 and RefNo 900 give NewRefNo
            ' 42 and NewBillNo 901.
            NewRefNo = 1
            NewBillNo = 0
            RCODE = ""
            If MainForm.RSS.Read = True Then
                If MainForm.RSS("SalesNo") Is DBNull.Value = False Then NewRefNo = MainForm.RSS("SalesNo") + 1

                If MainForm.RSS("RefNo") Is DBNull.Value = False Then NewBillNo = MainForm.RSS("RefNo") + 1

                RCODE = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))

            End If
            ' The reader must be closed before StrSqlT runs on TranCon. A SqlConnection without
            ' multiple active result sets allows only one open reader, and any other command on it
            ' throws.
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

            ' This shared command is bound to TranCon and enlisted in TRANS. Every insert and
            ' update that follows only swaps its CommandText, which keeps all of them in the one
            ' transaction.
            MainForm.StrSqlT = New SqlClient.SqlCommand("select * from BControl", TranCon)
            MainForm.StrSqlT.Transaction = TRANS

            ' In edit mode this first claim is skipped, but the same Bcontrol update runs again
            ' after the number check below in both modes. The update has no WHERE clause, so every
            ' BControl row gets Lok 'Y' and the new RefNo. Because it runs inside TRANS, a
            ' rollback restores the previous values.
            If Entmode = 2 Then
            Else
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='" & "Y" & "',RefNo=" & NewBillNo & ""
                MainForm.StrSqlT.ExecuteNonQuery()
            End If


            ' With automatic billing off, the sales number is typed in. A cancelled or non-numeric
            ' entry gives Val 0, and zero or negative is refused. CANCEL1 then rolls back both
            ' transactions without an error message, because Err.Description is blank.
            If ChkAutoBill.Checked = False Then
                NewRefNo = Val(InputBox("Enter the BillNo"))
                If Val(NewRefNo) <= 0 Then
                    MsgBox("Invalid BillNo")
                    GoTo CANCEL1
                End If
            Else
                ' With automatic billing on, the branch's own counter in BranchBControl replaces
                ' the SalesNo taken from BControl, so numbering runs per branch. Example: SalesNo
                ' 17 for the branch gives 18, while a missing row or null gives 1. This read goes
                ' through MainCon, outside TRANS.
                If CInt(StrSqlT.Connection.State) Then StrSqlT.Connection.Close()
                StrSqlT = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BranchBControl where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", MainCon)
                StrSqlT.Connection.Open()
                StrSqlT.ExecuteNonQuery()
                MainForm.RSS = StrSqlT.ExecuteReader()
                NewRefNo = 1
                If MainForm.RSS.Read = True Then
                    If MainForm.RSS("SalesNo") Is DBNull.Value = False Then NewRefNo = MainForm.RSS("SalesNo") + 1
                End If
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            End If

            ' Checks that the sales number is not already used by an invoice or bulk invoice row
            ' in the same branch and year code, ignoring rows whose de is 'Y'. A typed number that
            ' clashes cancels the save. An automatic number is raised by one until it is free: if
            ' 18 and 19 are taken, it becomes 20. The nolock hint also counts rows written but not
            ' yet committed by other sessions.
            Do
                BackReco = conset.SKDATA("Select * from " & TRANDB & ".Dbo.GASSALES with (nolock) where isnull(Entrypoint,'') in('" & "INVOICE ENTRY" & "','" & "BULK INVOICE ENTRY" & "') and isnull(de,'')<>'Y' and RecIssno=" & NewRefNo & " and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and YearControl='" & RCODE & "'", MainCon)
                If BackReco.Read = True Then
                    If ChkAutoBill.Checked = False Then
                        MsgBox("This BillNo Already Exist")
                        GoTo CANCEL1
                    Else
                        NewRefNo = NewRefNo + 1
                    End If
                Else
                    Exit Do
                End If
            Loop
            ' Both branches claim Bcontrol again with the final RefNo. Automatic numbering also
            ' stores the chosen sales number in the branch row, so the next automatic save for
            ' this branch starts from it plus one. A typed number leaves BranchBcontrol's SalesNo
            ' unchanged.
            If ChkAutoBill.Checked = False Then
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='" & "Y" & "',RefNo=" & NewBillNo & ""
                MainForm.StrSqlT.ExecuteNonQuery()
            Else
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='" & "Y" & "',RefNo=" & NewBillNo & ""
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update BranchBcontrol set Lok='" & "Y" & "',SalesNo=" & NewRefNo & " where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                MainForm.StrSqlT.ExecuteNonQuery()
            End If
            ' One GASSALES row is inserted per grid line. StrColumn and StrInsert are built in
            ' step, so every column added to one needs its value added to the other in the same
            ' position. Grid columns read: 1 DC number, 3 gas, 4 type, 5 and 6 numeric codes, 7 to
            ' 12 quantities and money, 13 to 16 and 18 the delivery row's keys, 17 its date, 20
            ' HSN and 21 category.
            With Msf
                For GridRow = 1 To .Rows.Count - 1
                    StrColumn = "CusCode,"
                    ' The first value is assigned with no trailing comma; the RDate step supplies
                    ' the separating comma by starting with ",'". Every insert below that starts
                    ' with a bare number follows the same pattern, so reordering the first two
                    ' columns means moving the commas too.
                    StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))

                    StrColumn = StrColumn & "RDate,"
                    ' Dates go into SQL as text with a two-digit day, an abbreviated month and a
                    ' four-digit year. The month abbreviation and the separator follow the current
                    ' culture.
                    StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "DCNo,"
                    ' Doubling each single quote keeps a text value inside its SQL string literal;
                    ' for example, A'B is written as 'A''B'.
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(GridRow, 1) & ""), "'", "''") & "',"

                    StrColumn = StrColumn & "DcDate,"
                    StrInsert = StrInsert & "'" & Format(.Item(GridRow, 17), "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "GasName,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(GridRow, 3) & ""), "'", "''") & "',"

                    StrColumn = StrColumn & "HSNCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(GridRow, 20) & ""), "'", "''") & "',"

                    StrColumn = StrColumn & "CategoryCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(GridRow, 21) & ""), "'", "''") & "',"

                    StrColumn = StrColumn & "TypeName,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(GridRow, 4) & ""), "'", "''") & "',"

                    StrColumn = StrColumn & "ProCode,"
                    ' Numeric grid cells go through Val, so a blank or non-numeric cell writes 0
                    ' rather than failing.
                    StrInsert = StrInsert & "" & Val(Trim(.Item(GridRow, 5) & "")) & ","

                    StrColumn = StrColumn & "TagType,"
                    StrInsert = StrInsert & "" & Val(Trim(.Item(GridRow, 6) & "")) & ","

                    StrColumn = StrColumn & "Pieces,"
                    ' Pieces keeps three decimals while the money columns keep two; for example, a
                    ' rate of 12.3456 is written as 12.35.
                    StrInsert = StrInsert & "" & Format(Val(Trim(.Item(GridRow, 7) & "")), "0.000") & ","

                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & "" & Format(Val(Trim(.Item(GridRow, 8) & "")), "0.00") & ","

                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & "" & Format(Val(Trim(.Item(GridRow, 9) & "")), "0.00") & ","

                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & "" & Format(Val(Trim(.Item(GridRow, 10) & "")), "0.00") & ","

                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "" & Format(Val(Trim(.Item(GridRow, 11) & "")), "0.00") & ","


                    StrColumn = StrColumn & "Total,"
                    StrInsert = StrInsert & "" & Format(Val(Trim(.Item(GridRow, 12) & "")), "0.00") & ","

                    StrColumn = StrColumn & "DCRefNo,"
                    ' These five values copy the identity of the delivery row being invoiced. The
                    ' same cells form the match used to mark that row adjusted after the insert.
                    StrInsert = StrInsert & "" & Val(Trim(.Item(GridRow, 13) & "")) & ","

                    StrColumn = StrColumn & "DCBranch,"
                    StrInsert = StrInsert & "" & Val(Trim(.Item(GridRow, 14) & "")) & ","

                    StrColumn = StrColumn & "DcRecIssNo,"
                    StrInsert = StrInsert & "" & Val(Trim(.Item(GridRow, 15) & "")) & ","

                    StrColumn = StrColumn & "DCYearControl,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(GridRow, 16) & ""), "'", "''") & "',"

                    StrColumn = StrColumn & "DCBillNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(GridRow, 18) & ""), "'", "''") & "',"

                    StrColumn = StrColumn & "DCTYPE,"
                    StrInsert = StrInsert & "'" & Replace(Trim(CboDcType.Text), "'", "''") & "',"

                    StrColumn = StrColumn & "BillNo,"
                    ' The bill number text joins "SA", the cash counter code after its backtick,
                    ' the sales number, a hyphen, the year code and the branch code. Example:
                    ' counter code K1, sales number 42, year code Y1 and branch 3 give SAK142-Y13.
                    ' The same text is rebuilt for the delivery update and for every ledger row,
                    ' so all of them must change together.
                    StrInsert = StrInsert & "'" & "SA" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(NewRefNo) & "-" & RCODE & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

                    StrColumn = StrColumn & "BType,"
                    StrInsert = StrInsert & "'" & "SA" & "',"

                    StrColumn = StrColumn & "BillType,"
                    ' Only the exact text CREDIT (after trimming, case-sensitive) gives CR; any
                    ' other bill type, blank included, is written as C. The discount, round-off
                    ' and settlement rows use the same rule.
                    If Trim(CboBillType.Text) = "CREDIT" Then
                        StrInsert = StrInsert & "'" & "CR" & "',"
                    Else
                        StrInsert = StrInsert & "'" & "C" & "',"
                    End If

                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'" & "SA" & "',"

                    ' RefNo, RecIssNo and YearControl, together with the date, branch and cash
                    ' counter, are the keys the grouping query below filters on to find the rows
                    ' written here.
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & NewBillNo & ","

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "" & NewRefNo & ","

                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & RCODE & "',"

                    StrColumn = StrColumn & "Discount,"
                    StrInsert = StrInsert & "" & Format(Val(TxtDiscount.Text), "0.00") & ","

                    StrColumn = StrColumn & "RoundOff,"
                    StrInsert = StrInsert & "" & Format(Val(TxtRndOff.Text), "0.00") & ","

                    ' IntLineSet stores the 1-based grid row, so the lines keep their entry order.
                    StrColumn = StrColumn & "IntLineSet,"
                    StrInsert = StrInsert & "" & GridRow & ","

                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_Id & "',"

                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "updated,"
                    ' The audit date and time come from the local clock. The time is written as
                    ' hour:minute:second without zero padding, e.g. 9:5:7.
                    StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblUserCode.Text)) & ","

                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'" & "N" & "',"

                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'" & "N" & "',"


                    ' The fixed value 16 is written to ProjectCode on every row this method
                    ' inserts.
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "16,"

                    StrColumn = StrColumn & "DespatchDate,"
                    StrInsert = StrInsert & "'" & Replace(Trim(txtDespatchDate.Text), "'", "''") & "',"


                    StrColumn = StrColumn & "TransportDetails,"
                    StrInsert = StrInsert & "'" & Replace(Trim(txtTransport.Text), "'", "''") & "',"


                    StrColumn = StrColumn & "Vehicle,"
                    StrInsert = StrInsert & "'" & Replace(Trim(txtVehicle.Text), "'", "''") & "',"

                    StrColumn = StrColumn & "TaxType,"
                    StrInsert = StrInsert & "'" & Replace(Trim(CboTaxType.Text), "'", "''") & "',"

                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'" & "BULK INVOICE ENTRY" & "',"

                    ' RecIss is the last column and takes no trailing comma. Every sale row
                    ' written here carries 'I', which is what the first two selects of the
                    ' grouping query match.
                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'" & "I" & "'"


                    MainForm.StrSqlT.CommandText = "insert into GASSALES(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()

                    ' TmpStr begins with " and" so it can be appended to a WHERE that already has
                    ' a condition. It matches the delivery row on DC number, the date in grid
                    ' column 17, gas, type and the two numeric codes. It also matches the
                    ' reference, branch, sales number, year code and bill number held in columns
                    ' 13 to 16 and 18.
                    TmpStr = " and DCNo='" & Replace(Trim(.Item(GridRow, 1) & ""), "'", "''") & "' and RDate='" & Format(.Item(GridRow, 17), "dd/MMM/yyyy") & "' and GasName='" & Replace(Trim(.Item(GridRow, 3) & ""), "'", "''") & "' and TypeName='" & Replace(Trim(.Item(GridRow, 4) & ""), "'", "''") & "' and ProCode=" & Val(Trim(.Item(GridRow, 5) & "")) & ""
                    TmpStr = TmpStr & " and TagType=" & Val(Trim(.Item(GridRow, 6) & "")) & " and RefNo=" & Val(Trim(.Item(GridRow, 13) & "")) & " and Branch=" & Val(Trim(.Item(GridRow, 14) & "")) & " and RecIssNo=" & Val(Trim(.Item(GridRow, 15) & "")) & " and YearControl='" & Replace(Trim(.Item(GridRow, 16) & ""), "'", "''") & "' and BillNo='" & Replace(Trim(.Item(GridRow, 18) & ""), "'", "''") & "' "

                    ' Marks the matching delivery rows as adjusted and records this invoice's bill
                    ' text, branch, numbers, date and year code on them. Rows already marked 'Y',
                    ' or whose de is 'Y', are not touched, so a delivery row that is already
                    ' billed keeps its first invoice. If nothing matches, no error is raised and
                    ' the sale row stays.
                    MainForm.StrSqlT.CommandText = "UpDate GASDC Set Transfered='',Adjt='Y',AdjtBillNo ='" & "SA" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(NewRefNo) & "-" & RCODE & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "'," & "AdjtBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "" & ",AdjtRefNo = " & NewBillNo & ",AdjtDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',AdjtUpDated='" & Now.Date.ToString("dd/MMM/yyyy") & "',AdjtUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',AdjtRecIssNo=" & NewRefNo & ",AdjtYearControl='" & RCODE & "' where isnull(Adjt,'')<>'" & "Y" & "' and isnull(de,'')<>'Y' " & TmpStr & ""
                    MainForm.StrSqlT.ExecuteNonQuery()

                    ' Sets the last bill date on the sub-products of the matched delivery rows in
                    ' the MAINDB database. The subquery does not test Adjt, so it still finds the
                    ' rows just marked by the previous update.
                    MainForm.StrSqlT.CommandText = "UpDate " & MAINDB & ".Dbo.SubProduct Set LBillDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',Transfered='' where SubCode in(select subcode from GasDC where isnull(de,'')<>'Y' " & TmpStr & ") "
                    MainForm.StrSqlT.ExecuteNonQuery()

                Next
            End With
            Kar = 2
            'Update collection for IGST
            Dim Signvar As String = "S"
            Dim SignVar1 As String = "SR"
            ' Five selects joined by union all group this invoice's GASSALES rows by customer,
            ' bill type, bill number and category. Each returns the category's CGST, SGST and IGST
            ' account codes, the posting account in Code, a direction in RecIss and a flag. Rows
            ' stored as 'I' give a sales-amount row (flag S, SalesCODE) and a tax row (flag T,
            ' SalTaxCODE), both posted as 'R'. Rows stored as 'R' give a return-amount row (flag
            ' SR, SalReturnCODE) posted as 'I', plus a tax row described below.
            TmpStr = "select (Select top 1 SalTaxCGSTCODE from " & MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) CGSTCODE,(Select top 1 SalTaxSGSTCODE from " & MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) SGSTCODE,(Select top 1 SalTaxIGSTCODE from " & MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) IGSTCODE,Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'R' RecIss,'" & Trim(Signvar) & "' flag,BillType,isnull(sum(isnull(pieces,0)),0) Pcs,ISNULL(CusCode,0) TCusCode,(Select top 1 SalesCODE from " & MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,isnull(sum(isnull(amount,0)),0) Amount,ISNULL(sum(ISNULL(weight,0)),0) Wt,0 LessWt,0 NetWt,0 PureWt" &
                         " from " & TRANDB & ".Dbo.Gassales D with (nolock)" &
                         " where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "'" &
                         " and refno=" & NewBillNo & "" &
                         " and recissno=" & NewRefNo & " " &
                         " and RecIss='" & "I" & "' and yearcontrol='" & RCODE & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "'" &
                         " group by CusCode,BillType,RecIssNo,Branch,RecIssno,BillNo,CategoryCode"
            ' Tax rows carry 0 pieces and 0 weight and sum the Tax column instead of the amount.
            TmpStr = TmpStr & " union all " &
                  "select (Select top 1 SalTaxCGSTCODE from " & MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) CGSTCODE,(Select top 1 SalTaxSGSTCODE from " & MAINDB & ".Dbo.Category with (nolock)  where categorycode=D.CategoryCode) SGSTCODE,(Select top 1 SalTaxIGSTCODE from " & MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) IGSTCODE,Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'R' RecIss,'" & "T" & "' flag,BillType,0 Pcs,ISNULL(CusCode,0) TCusCode,(Select top 1 SalTaxCODE from " & MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,isnull(sum(isnull(Tax,0)),0) Amount,0 Wt,0 LessWt,0 NetWt,0 PureWt" &
                  " from " & TRANDB & ".Dbo.Gassales D with (nolock) " &
                  " where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "'" &
                  " and refno=" & NewBillNo & " " &
                  " and recissno=" & NewRefNo & "" &
                  " and RecIss='" & "I" & "' and yearcontrol='" & RCODE & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "'" &
                  " group by CusCode,BillType,RecIssno,Branch,BillNo,CategoryCode"
            'Update Collection for Sales Return
            TmpStr = TmpStr & " union all " &
                  " select (Select top 1 SalRetTaxCGSTCODE from " & MAINDB & ".Dbo.Category with (nolock)  where categorycode=D.CategoryCode) CGSTCODE,(Select top 1 SalRetTaxSGSTCODE from " & MAINDB & ".Dbo.Category with (nolock)  where categorycode=D.CategoryCode) SGSTCODE,(Select top 1 SalRetTaxIGSTCODE from " & MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) IGSTCODE,Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'I' RecIss,'" & Trim(SignVar1) & "' flag,BillType,isnull(sum(isnull(pieces,0)),0) Pcs,ISNULL(CusCode,0) TCusCode,(Select top 1 SalReturnCODE from " & MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,isnull(sum(isnull(amount,0)),0) Amount,ISNULL(sum(ISNULL(weight,0)),0) Wt,0 LessWt,0 NetWt,0 PureWt" &
                  " from " & TRANDB & ".Dbo.Gassales D with (nolock)" &
                  " where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "'" &
                  " and refno=" & NewBillNo & " " &
                  " and recissno=" & NewRefNo & "" &
                  " and RecIss='" & "R" & "' and yearcontrol='" & RCODE & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "'" &
                  " group by CusCode,BillType,RecIssno,Branch,BillNo,CategoryCode"


            ' 'R' rows with BillType SR take the return tax accounts and post as 'I'. The next
            ' select takes the remaining 'R' rows with the sales tax accounts and posts them as
            ' 'R', so each 'R' row's tax lands in exactly one of the two.
            TmpStr = TmpStr & " union all " &
                "select (Select top 1 SalRetTaxCGSTCODE from " & MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) CGSTCODE,(Select top 1 SalRetTaxSGSTCODE from " & MAINDB & ".Dbo.Category with (nolock)  where categorycode=D.CategoryCode) SGSTCODE,(Select top 1 SalRetTaxIGSTCODE from " & MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) IGSTCODE,Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'I' RecIss,'" & "T" & "' flag,BillType,0 Pcs,ISNULL(CusCode,0) TCusCode,(Select top 1 SalRetTaxCODE from " & MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,isnull(sum(isnull(Tax,0)),0) Amount,0 Wt,0 LessWt,0 NetWt,0 PureWt" &
                  " from " & TRANDB & ".Dbo.Gassales D with (nolock) " &
                  " where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "'" &
                  " and refno=" & NewBillNo & " " &
                  " and recissno=" & NewRefNo & "" &
                  " and RecIss='" & "R" & "' and yearcontrol='" & RCODE & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "' " &
                  " and isnull(Billtype,'') in ('SR') group by CusCode,BillType,RecIssno,Branch,BillNo,CategoryCode"

            TmpStr = TmpStr & " union all " &
           "select (Select top 1 SalTaxCGSTCODE from " & MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) CGSTCODE,(Select top 1 SalTaxSGSTCODE from " & MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) SGSTCODE,(Select top 1 SalTaxIGSTCODE from " & MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) IGSTCODE,Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'R' RecIss,'" & "T" & "' flag,BillType,0 Pcs,ISNULL(CusCode,0) TCusCode,(Select top 1 SalTaxCODE from " & MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,isnull(sum(isnull(Tax,0)),0) Amount,0 Wt,0 LessWt,0 NetWt,0 PureWt" &
           " from " & TRANDB & ".Dbo.Gassales D with (nolock) " &
           " where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "'" &
           " and refno=" & NewBillNo & " " &
           " and recissno=" & NewRefNo & "" &
           " and RecIss='" & "R" & "' and yearcontrol='" & RCODE & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "'" &
           " and isnull(Billtype,'') not in ('SR') group by CusCode,BillType,RecIssno,Branch,BillNo,CategoryCode"

            ' The grouped read goes through BackCon rather than TranCon. Its nolock hints let it
            ' read rows that are written but not yet committed, and keep it from waiting on locks
            ' held by other transactions.
            RSSs = conset.SKDATA(TmpStr, BackCon)
            R = 0
            ' Running net of the grouped amounts: rows that post as 'R' add to it and the others
            ' subtract from it.
            NewTotalAmount = 0
            Do While RSSs.Read = True
                If UCase(Trim(RSSs("RecIss") & "")) = UCase("R") Then
                    NewTotalAmount = NewTotalAmount + Val(RSSs("Amount") & "")
                Else
                    NewTotalAmount = NewTotalAmount - Val(RSSs("Amount") & "")
                End If

                ' Every select filters recissno on NewRefNo, so this assignment leaves the value
                ' as it was and the bill numbers built below stay the same.
                NewRefNo = Val(RSSs("RecIssNo") & "")

                ' Each field is reset per row so that a null column gives 0 or blank instead of
                ' carrying over the previous row's value. LessWt, NetWt and PureWt always come
                ' back as 0 from the query, and weight is summed only on amount rows.
                NewCusCode = 0 : NewCode = 0
                NewAmount = 0 : NewWt = 0
                NewLessWt = 0 : NewNetWt = 0
                NewnewPureWt = 0
                NewPcs = 0 : NewFlag = ""
                BTYPE = ""
                If RSSs("tcuscode") Is DBNull.Value = False Then NewCusCode = RSSs("tcuscode")
                If RSSs("code") Is DBNull.Value = False Then NewCode = RSSs("code")
                If RSSs("amount") Is DBNull.Value = False Then NewAmount = RSSs("amount")
                If RSSs("wt") Is DBNull.Value = False Then NewWt = RSSs("wt")
                If RSSs("lesswt") Is DBNull.Value = False Then NewLessWt = RSSs("lesswt")
                If RSSs("netwt") Is DBNull.Value = False Then NewNetWt = RSSs("netwt")
                If RSSs("purewt") Is DBNull.Value = False Then NewnewPureWt = RSSs("purewt")
                If RSSs("pcs") Is DBNull.Value = False Then NewPcs = RSSs("pcs")
                If RSSs("flag") Is DBNull.Value = False Then NewFlag = RSSs("flag")
                If RSSs("BillType") Is DBNull.Value = False Then
                    BTYPE = RSSs("BillType")
                End If

                ' Tax rows (flag T) go to the category's tax accounts from the query, not to Code.
                ' OTHERSTATE writes one IGST row with the full tax; any other tax type writes a
                ' CGST row and an SGST row with half each. Example: tax of 180.00 gives IGST
                ' 180.00, or CGST 90.00 plus SGST 90.00. The sign is dropped in every case, and
                ' the direction is carried by RecIss.
                If UCase(Trim(NewFlag)) = UCase("T") Then
                    If UCase(Trim(CboTaxType.Text)) = UCase("OTHERSTATE") Then
                        StrColumn = "CusCode,"
                        ' The ledger account is written as CusCode and the party as TCusCode. A
                        ' category with no IGST code gives Val("") = 0 here.
                        StrInsert = Val(RSSs("IGSTCode") & "")

                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "BillDate,"
                        ' Ledger rows from the grouped query record both RDate and BillDate as the
                        ' invoice date.
                        StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "BillNo,"
                        StrInsert = StrInsert & "'" & Replace(Trim(RSSs("Billno") & ""), "'", "''") & "',"

                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & "" & Format(Val(NewPcs), "0.0") & ","

                        StrColumn = StrColumn & "Weight,"
                        StrInsert = StrInsert & "" & Format(Val(NewWt), "0.00") & ","

                        StrColumn = StrColumn & "LessWeight,"
                        StrInsert = StrInsert & "" & Format(Val(NewLessWt), "0.00") & ","

                        StrColumn = StrColumn & "NetWeight,"
                        StrInsert = StrInsert & "" & Format(Val(NewNetWt), "0.00") & ","

                        StrColumn = StrColumn & "PureWeight,"
                        StrInsert = StrInsert & "" & Format(Val(NewnewPureWt), "0.00") & ","

                        StrColumn = StrColumn & "Amount,"
                        If Val(NewAmount) > 0 Then
                            StrInsert = StrInsert & "" & Format(Val(NewAmount), "0.00") & ","
                        Else
                            StrInsert = StrInsert & "" & Format(Val(NewAmount) * -1, "0.00") & ","
                        End If

                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'" & UCase(Trim(NewFlag)) & "',"


                        ' TaxID names the GST component of the row: IGST here, and CGST or SGST in
                        ' the split branch.
                        StrColumn = StrColumn & "TaxID,"
                        StrInsert = StrInsert & "'" & "IGST" & "',"

                        StrColumn = StrColumn & "CategoryCode,"
                        StrInsert = StrInsert & "'" & Replace(Trim(RSSs("CategoryCode") & ""), "'", "''") & "',"

                        StrColumn = StrColumn & "BillType,"
                        StrInsert = StrInsert & "'" & UCase(Trim(BTYPE)) & "',"

                        StrColumn = StrColumn & "TCusCode,"
                        StrInsert = StrInsert & "" & Val(NewCusCode) & ","

                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'" & "BULK INVOICE ENTRY" & "',"

                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & "" & NewBillNo & ","

                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & "" & NewRefNo & ","

                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & RCODE & "',"

                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "'" & Node_Id & "',"

                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

                        StrColumn = StrColumn & "CompanyID,"
                        ' Every select returns a blank CompanyID, so this writes an empty string.
                        StrInsert = StrInsert & "'" & Trim(RSSs("CompanyID") & "") & "',"

                        StrColumn = StrColumn & "CompCode,"
                        StrInsert = StrInsert & "'" & UCase(Trim(compcode)) & "',"

                        StrColumn = StrColumn & "branch,"
                        StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "upstaff,"
                        StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblUserCode.Text)) & ","

                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'" & "N" & "',"

                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'" & "N" & "',"

                        StrColumn = StrColumn & "ProjectCode,"
                        StrInsert = StrInsert & "16,"

                        StrColumn = StrColumn & "RecIss"
                        ' The direction comes from the query: 'R' for sales amounts and their tax,
                        ' 'I' for return amounts and for SR tax.
                        StrInsert = StrInsert & "'" & Trim(RSSs("RecIss") & "") & "'"

                        ' Collection has no database prefix, so it lands in the database TranCon
                        ' is connected to, within TRANS.
                        MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()

                    Else
                        StrColumn = "CusCode,"
                        StrInsert = Val(RSSs("CGSTCode") & "")

                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "BillNo,"
                        StrInsert = StrInsert & "'" & Replace(Trim(RSSs("Billno") & ""), "'", "''") & "',"

                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & "" & Format(Val(NewPcs), "0.0") & ","

                        StrColumn = StrColumn & "Weight,"
                        StrInsert = StrInsert & "" & Format(Val(NewWt), "0.00") & ","

                        StrColumn = StrColumn & "LessWeight,"
                        StrInsert = StrInsert & "" & Format(Val(NewLessWt), "0.00") & ","

                        StrColumn = StrColumn & "NetWeight,"
                        StrInsert = StrInsert & "" & Format(Val(NewNetWt), "0.00") & ","

                        StrColumn = StrColumn & "PureWeight,"
                        StrInsert = StrInsert & "" & Format(Val(NewnewPureWt), "0.00") & ","

                        StrColumn = StrColumn & "Amount,"
                        ' Each half is rounded on its own, so an odd last digit makes the pair
                        ' differ from the total. Example: 180.05 halves to 90.025 for both rows,
                        ' which format to the same two-decimal value and together give 180.04 or
                        ' 180.06.
                        If Val(NewAmount) > 0 Then
                            StrInsert = StrInsert & "" & Format(Val(NewAmount) / 2, "0.00") & ","
                        Else
                            StrInsert = StrInsert & "" & Format(Val(NewAmount) / 2 * -1, "0.00") & ","
                        End If

                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'" & UCase(Trim(NewFlag)) & "',"


                        StrColumn = StrColumn & "TaxID,"
                        StrInsert = StrInsert & "'" & "CGST" & "',"

                        StrColumn = StrColumn & "CategoryCode,"
                        StrInsert = StrInsert & "'" & Replace(Trim(RSSs("CategoryCode") & ""), "'", "''") & "',"

                        StrColumn = StrColumn & "BillType,"
                        StrInsert = StrInsert & "'" & UCase(Trim(BTYPE)) & "',"

                        StrColumn = StrColumn & "TCusCode,"
                        StrInsert = StrInsert & "" & Val(NewCusCode) & ","

                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'" & "BULK INVOICE ENTRY" & "',"

                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & "" & NewBillNo & ","

                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & "" & NewRefNo & ","

                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & RCODE & "',"

                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "'" & Node_Id & "',"

                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

                        StrColumn = StrColumn & "CompanyID,"
                        StrInsert = StrInsert & "'" & Trim(RSSs("CompanyID") & "") & "',"

                        StrColumn = StrColumn & "CompCode,"
                        StrInsert = StrInsert & "'" & UCase(Trim(compcode)) & "',"

                        StrColumn = StrColumn & "branch,"
                        StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "upstaff,"
                        StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblUserCode.Text)) & ","

                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'" & "N" & "',"

                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'" & "N" & "',"

                        StrColumn = StrColumn & "ProjectCode,"
                        StrInsert = StrInsert & "16,"

                        StrColumn = StrColumn & "RecIss"
                        StrInsert = StrInsert & "'" & Trim(RSSs("RecIss") & "") & "'"

                        MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()

                        'SGST Insert

                        StrColumn = "CusCode,"
                        ' The SGST row repeats the CGST row except for its account, taken from the
                        ' category's SGST code, and the TaxID text.
                        StrInsert = Val(RSSs("SGSTCode") & "")

                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "BillNo,"
                        StrInsert = StrInsert & "'" & Replace(Trim(RSSs("Billno") & ""), "'", "''") & "',"

                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & "" & Format(Val(NewPcs), "0.0") & ","

                        StrColumn = StrColumn & "Weight,"
                        StrInsert = StrInsert & "" & Format(Val(NewWt), "0.00") & ","

                        StrColumn = StrColumn & "LessWeight,"
                        StrInsert = StrInsert & "" & Format(Val(NewLessWt), "0.00") & ","

                        StrColumn = StrColumn & "NetWeight,"
                        StrInsert = StrInsert & "" & Format(Val(NewNetWt), "0.00") & ","

                        StrColumn = StrColumn & "PureWeight,"
                        StrInsert = StrInsert & "" & Format(Val(NewnewPureWt), "0.00") & ","

                        StrColumn = StrColumn & "Amount,"
                        If Val(NewAmount) > 0 Then
                            StrInsert = StrInsert & "" & Format(Val(NewAmount) / 2, "0.00") & ","
                        Else
                            StrInsert = StrInsert & "" & Format(Val(NewAmount) / 2 * -1, "0.00") & ","
                        End If

                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'" & UCase(Trim(NewFlag)) & "',"


                        StrColumn = StrColumn & "TaxID,"
                        StrInsert = StrInsert & "'" & "SGST" & "',"

                        StrColumn = StrColumn & "CategoryCode,"
                        StrInsert = StrInsert & "'" & Replace(Trim(RSSs("CategoryCode") & ""), "'", "''") & "',"

                        StrColumn = StrColumn & "BillType,"
                        StrInsert = StrInsert & "'" & UCase(Trim(BTYPE)) & "',"


                        StrColumn = StrColumn & "TCusCode,"
                        StrInsert = StrInsert & "" & Val(NewCusCode) & ","

                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'" & "BULK INVOICE ENTRY" & "',"

                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & "" & NewBillNo & ","

                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & "" & NewRefNo & ","

                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & RCODE & "',"

                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "'" & Node_Id & "',"

                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

                        StrColumn = StrColumn & "CompanyID,"
                        StrInsert = StrInsert & "'" & Trim(RSSs("CompanyID") & "") & "',"

                        StrColumn = StrColumn & "CompCode,"
                        StrInsert = StrInsert & "'" & UCase(Trim(compcode)) & "',"

                        StrColumn = StrColumn & "branch,"
                        StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "upstaff,"
                        StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblUserCode.Text)) & ","

                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'" & "N" & "',"

                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'" & "N" & "',"

                        StrColumn = StrColumn & "ProjectCode,"
                        StrInsert = StrInsert & "16,"

                        StrColumn = StrColumn & "RecIss"
                        StrInsert = StrInsert & "'" & Trim(RSSs("RecIss") & "") & "'"

                        MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If

                Else

                    ' Amount rows (flags S and SR) post to Code, which holds the category's sales
                    ' or sales-return account from the query. They carry no TaxID column.
                    StrColumn = "CusCode,"
                    StrInsert = NewCode

                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(RSSs("Billno") & ""), "'", "''") & "',"

                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "" & Format(Val(NewPcs), "0.0") & ","

                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "" & Format(Val(NewWt), "0.00") & ","

                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "" & Format(Val(NewLessWt), "0.00") & ","

                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & "" & Format(Val(NewNetWt), "0.00") & ","

                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "" & Format(Val(NewnewPureWt), "0.00") & ","

                    StrColumn = StrColumn & "Amount,"
                    ' A zero amount takes the Else branch and is written as 0.00; grouped rows are
                    ' posted even when their sum is 0.
                    If Val(NewAmount) > 0 Then
                        StrInsert = StrInsert & "" & Format(Val(NewAmount), "0.00") & ","
                    Else
                        StrInsert = StrInsert & "" & Format(Val(NewAmount) * -1, "0.00") & ","
                    End If


                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'" & UCase(Trim(NewFlag)) & "',"

                    StrColumn = StrColumn & "CategoryCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(RSSs("CategoryCode") & ""), "'", "''") & "',"

                    StrColumn = StrColumn & "BillType,"
                    StrInsert = StrInsert & "'" & UCase(Trim(BTYPE)) & "',"

                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & "" & Val(NewCusCode) & ","


                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'" & "BULK INVOICE ENTRY" & "',"

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & NewBillNo & ","

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "" & NewRefNo & ","

                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & RCODE & "',"

                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_Id & "',"

                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

                    StrColumn = StrColumn & "CompanyID,"
                    StrInsert = StrInsert & "'" & Trim(RSSs("CompanyID") & "") & "',"

                    StrColumn = StrColumn & "CompCode,"
                    StrInsert = StrInsert & "'" & UCase(Trim(compcode)) & "',"

                    StrColumn = StrColumn & "branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblUserCode.Text)) & ","

                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'" & "N" & "',"

                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'" & "N" & "',"


                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "16,"


                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'" & Trim(RSSs("RecIss") & "") & "'"

                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()

                End If

            Loop

            ' A discount row is written only when the discount box holds a non-zero number. It
            ' posts to the discount account with flag LS and the absolute amount; the direction is
            ' 'I' for a positive discount and 'R' for a negative one. It has no BillDate or
            ' CategoryCode, and its bill number text is rebuilt from the form fields exactly as
            ' for the sale rows.
            If Val(TxtDiscount.Text) <> 0 Then
                StrColumn = "CusCode,"
                StrInsert = DiscCode

                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'" & "SA" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(NewRefNo) & "-" & RCODE & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

                StrColumn = StrColumn & "Pieces,"
                ' Pieces on the discount, round-off and cash rows come from the total quantity
                ' box, not from the grid.
                StrInsert = StrInsert & "" & Format(Val(TxtTotQty.Text), "0.000") & ","

                StrColumn = StrColumn & "Amount,"
                If Val(TxtDiscount.Text) < 0 Then
                    StrInsert = StrInsert & "" & Format(Val(TxtDiscount.Text) * -1, "0.00") & ","
                Else
                    StrInsert = StrInsert & "" & Format(Val(TxtDiscount.Text), "0.00") & ","
                End If

                StrColumn = StrColumn & "BillType,"
                If Trim(CboBillType.Text) = "CREDIT" Then
                    StrInsert = StrInsert & "'" & "CR" & "',"
                Else
                    StrInsert = StrInsert & "'" & "C" & "',"
                End If

                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'" & "LS" & "',"

                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & NewBillNo & ","

                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & NewRefNo & ","

                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & RCODE & "',"

                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"

                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"


                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblUserCode.Text)) & ","

                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'" & "N" & "',"

                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'" & "N" & "',"

                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & "16,"

                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'" & "BULK INVOICE ENTRY" & "',"

                StrColumn = StrColumn & "RecIss"

                If Val(TxtDiscount.Text) < 0 Then
                    StrInsert = StrInsert & "'" & "R" & "'"
                Else
                    StrInsert = StrInsert & "'" & "I" & "'"
                End If

                MainForm.StrSqlT.CommandText = "insert into collection (" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
            End If


            ' Round-off posts to the round-off account with flag RO and runs opposite to the
            ' discount. Example: +0.40 writes 0.40 as 'R', and -0.40 writes 0.40 as 'I'.
            If Val(TxtRndOff.Text) <> 0 Then
                StrColumn = "CusCode,"
                StrInsert = ROffCode

                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'" & "SA" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(NewRefNo) & "-" & RCODE & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "" & Format(Val(TxtTotQty.Text), "0.000") & ","

                StrColumn = StrColumn & "Amount,"
                If Val(TxtRndOff.Text) < 0 Then
                    StrInsert = StrInsert & "" & Format(Val(TxtRndOff.Text) * -1, "0.00") & ","
                Else
                    StrInsert = StrInsert & "" & Format(Val(TxtRndOff.Text), "0.00") & ","
                End If

                StrColumn = StrColumn & "BillType,"
                If Trim(CboBillType.Text) = "CREDIT" Then
                    StrInsert = StrInsert & "'" & "CR" & "',"
                Else
                    StrInsert = StrInsert & "'" & "C" & "',"
                End If

                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'" & "RO" & "',"

                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & NewBillNo & ","

                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & NewRefNo & ","

                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & RCODE & "',"

                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"

                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"


                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblUserCode.Text)) & ","

                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'" & "N" & "',"

                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'" & "N" & "',"

                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & "16,"

                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'" & "BULK INVOICE ENTRY" & "',"

                StrColumn = StrColumn & "RecIss"

                If Val(TxtRndOff.Text) < 0 Then
                    StrInsert = StrInsert & "'" & "I" & "'"
                Else
                    StrInsert = StrInsert & "'" & "R" & "'"
                End If


                MainForm.StrSqlT.CommandText = "insert into collection (" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
            End If

            ' A credit bill with a non-zero total posts the total to the party's own account with
            ' flag CR and also opens an OutStanding row. Any other bill type with a non-zero total
            ' posts to the cash account with flag C instead. A zero total writes neither.
            If Trim(CboBillType.Text) = "CREDIT" And Val(TxtTotal.Text) <> 0 Then
                StrColumn = "CusCode,"
                StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))

                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'" & "SA" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(NewRefNo) & "-" & RCODE & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "" & Format(Val(TxtTotQty.Text), "0.000") & ","

                StrColumn = StrColumn & "Amount,"
                If Val(TxtTotal.Text) < 0 Then
                    StrInsert = StrInsert & "" & Format(Val(TxtTotal.Text) * -1, "0.00") & ","
                Else
                    StrInsert = StrInsert & "" & Format(Val(TxtTotal.Text), "0.00") & ","
                End If

                StrColumn = StrColumn & "BillType,"
                ' Within this branch the bill type is always CREDIT, so only CR can be written
                ' here.
                If Trim(CboBillType.Text) = "CREDIT" Then
                    StrInsert = StrInsert & "'" & "CR" & "',"
                Else
                    StrInsert = StrInsert & "'" & "C" & "',"
                End If

                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'" & "CR" & "',"

                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & NewBillNo & ","

                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & NewRefNo & ","

                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & RCODE & "',"

                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"

                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblUserCode.Text)) & ","

                StrColumn = StrColumn & "edi,"

                StrInsert = StrInsert & "'" & "N" & "',"

                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'" & "N" & "',"

                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & "16,"

                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'" & "BULK INVOICE ENTRY" & "',"

                StrColumn = StrColumn & "RecIss"

                ' The total's sign decides the direction: positive gives 'I', negative gives 'R',
                ' and the amount itself is written unsigned.
                If Val(TxtTotal.Text) < 0 Then
                    StrInsert = StrInsert & "'" & "R" & "'"
                Else
                    StrInsert = StrInsert & "'" & "I" & "'"
                End If

                MainForm.StrSqlT.CommandText = "insert into collection (" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
                ' This OutStanding insert differs from the others: its first value already carries
                ' its comma, and RDate starts with a plain quote, so the two must not be changed
                ' independently.
                StrColumn = "CusCode,"
                StrInsert = "" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "DueDate,"
                ' The due date is always seven days after the invoice date; for example, an
                ' invoice dated the 25th of a 30-day month falls due on the 2nd of the next month.
                StrInsert = StrInsert & "'" & Format(DateAdd(DateInterval.Day, 7, DtpDcDate.Value), "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'" & "SA" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(NewRefNo) & "-" & RCODE & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

                StrColumn = StrColumn & "Amount,"
                ' Math.Abs writes the total unsigned. Since a zero total never reaches here, a
                ' positive total is marked 'I' and a negative one 'R'.
                StrInsert = StrInsert & "" & Format(Math.Abs(Val(TxtTotal.Text)), "0.00") & ","

                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & NewBillNo & ","

                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & Val(NewRefNo) & ","

                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & RCODE & "',"

                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"

                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"


                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & "16,"

                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblUserCode.Text)) & ","

                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'" & "N" & "',"

                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'" & "N" & "',"

                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'" & "BULK INVOICE ENTRY" & "',"

                StrColumn = StrColumn & "RecIss"

                If Val(TxtTotal.Text) > 0 Then
                    StrInsert = StrInsert & "'" & "I" & "'"
                Else
                    StrInsert = StrInsert & "'" & "R" & "'"
                End If
                MainForm.StrSqlT.CommandText = "insert into OutStanding(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()

            ElseIf Val(TxtTotal.Text) <> 0 Then

                StrColumn = "CusCode,"
                ' Cash settlement posts the total to the configured cash account. The party goes
                ' in TCusCode only, and no OutStanding row is written.
                StrInsert = CashCode

                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'" & "SA" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(NewRefNo) & "-" & RCODE & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "" & Format(Val(TxtTotQty.Text), "0.000") & ","

                StrColumn = StrColumn & "Amount,"
                If Val(TxtTotal.Text) < 0 Then
                    StrInsert = StrInsert & "" & Format(Val(TxtTotal.Text) * -1, "0.00") & ","
                Else
                    StrInsert = StrInsert & "" & Format(Val(TxtTotal.Text), "0.00") & ","
                End If

                StrColumn = StrColumn & "BillType,"
                If Trim(CboBillType.Text) = "CREDIT" Then
                    StrInsert = StrInsert & "'" & "CR" & "',"
                Else
                    StrInsert = StrInsert & "'" & "C" & "',"
                End If

                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'" & "C" & "',"

                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & NewBillNo & ","

                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & NewRefNo & ","

                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & RCODE & "',"

                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"

                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"


                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblUserCode.Text)) & ","

                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'" & "N" & "',"

                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'" & "N" & "',"

                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & "16,"

                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'" & "BULK INVOICE ENTRY" & "',"

                StrColumn = StrColumn & "RecIss"

                If Val(TxtTotal.Text) < 0 Then
                    StrInsert = StrInsert & "'" & "R" & "'"
                Else
                    StrInsert = StrInsert & "'" & "I" & "'"
                End If

                MainForm.StrSqlT.CommandText = "insert into collection (" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
            End If

            ' Releasing the flags is part of TRANS, so it only takes effect on commit, and the
            ' committed rows end with Lok 'N'. On rollback the earlier 'Y' writes are undone as
            ' well, which leaves Lok as it was before this save. Only the selected branch's
            ' BranchBcontrol row is released here.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='" & "N" & "'"
            MainForm.StrSqlT.ExecuteNonQuery()
            MainForm.StrSqlT.CommandText = "Update BranchBcontrol set Lok='" & "N" & "' where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
            MainForm.StrSqlT.ExecuteNonQuery()


' Reached both by falling through after the last write and by any runtime error. A blank
' Err.Description means success and leads to the commit; otherwise the message is shown and the
' save is undone.
ERR1:
            If Trim(Err.Description & "") = "" Then

            Else
                MsgBox(Err.Description)
' CANCEL1 is also the target of the typed-number checks, which arrive with no error to show.
' Err.Description is cleared so the next save does not read a stale message. A SqlTransaction's
' Connection is Nothing once it has been committed or rolled back, so only a live TRANS is rolled
' back. The ADO rollback runs only if Kar shows that BeginTrans was reached.
CANCEL1:
                Err.Description = ""
                If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
                If Kar > 0 Then ADOMainCon.RollbackTrans()
                GoTo ERR2
            End If

            ' The SQL transaction commits first and the ADO one second; Kar returns to 0 once both
            ' are done.
            TRANS.Commit()
            ADOMainCon.CommitTrans()
            Kar = 0
            MsgBox("Sales No : " & NewRefNo, MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "S.Solsatro")
            ' Writes the saved keys to SupSalPrint.txt in SKCurDir, replacing any earlier content.
            ' Each label is padded to 12 characters (e.g. "RefNo" plus 7 spaces, "YearControl"
            ' plus 1), so every colon sits in column 13. BillType is always written as J.
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(NewBillNo))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(NewRefNo))
            PrintLine(1, "BillType" & Space(4) & ":" & "J")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(RCODE))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpDcDate.Value, "dd/MMM/yyyy"))
            FileClose(1)
            ' Printing is offered only after both commits, and RecPrint runs after the key file
            ' above has been written and closed.
            If MsgBox("Do You Want Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = vbYes Then
                RecPrint()
            End If
            ' After a successful save the Add button's click handler is called directly, with
            ' SKClick as its event arguments.
            CmdAdd_Click(CmdAdd, SKClick)
' ERR2 is where a rolled-back save rejoins, skipping the commit, the key file, printing and the
' Add handler.
ERR2:
        Else
            ' Reached when the confirmation is declined or Entmode is neither 1 nor 2.
            MsgBox("No Record Save")

        End If

    End Sub

End Class
