Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmGasInvoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the gas invoice on the form in one pass. It checks the inputs and the account codes it
    ''' needs, then takes the next reference and bill numbers from the BControl counters under a
    ''' lock. It writes one GASSALES row per grid line and marks the linked GASDC challans as
    ''' adjusted. It then posts ledger rows to Collection for sales, tax, discount, round off and
    ''' cash or party, plus an OutStanding row for credit bills. All writes run through
    ''' MainForm.StrSqlT inside TRANS, alongside an ADO transaction on ADOMainCon, and both commit
    ''' or roll back together.
    ''' </summary>
    Private Sub Save()
        Dim COMMISSIONST As New ADODB.Recordset

        Dim Newitem As Integer
        Dim DISCCODE As Double
        Dim ROUNDOFFCODE As Double
        Dim CASHCODE As Double
        Dim ROUNDNAME, DISCNAME As String
        Dim dummy As String

        ' NRECISSNO is the bill number and NREFNO the reference number of this save. Both come
        ' from the counter tables below and are stamped on every GASSALES, Collection and
        ' OutStanding row written here. The printed bill number text is also built from NRECISSNO.
        Dim NRECISSNO As Long
        Dim NREFNO As Double
        Dim RN As SqlDataReader
        ' YEARCONTROL comes from the BControl row. It is part of the bill number text and of every
        ' filter that looks up this invoice's rows.
        Dim YEARCONTROL As String = ""
        Dim GSalesCode, GSalesTaxCode As Double
        ' The checks from here down to the grid check only show a message and leave. Nothing has
        ' been written yet and no transaction exists, so no rollback is needed.
        If Trim(CboTaxType.Text) = "" Then
            MsgBox("Invalid Type")
            CboTaxType.Focus()
            Exit Sub
        End If
        '=======================ROUND OFF A/C GET====================================
        ROUNDNAME = conset.SKPARAMCONTROL("ROUNDOFFCODE", "ParamLong")
        ' Val of the parameter text is 0 when the parameter is missing or not numeric, so any such
        ' value stops the save. The same rule applies to the discount and cash codes below, which
        ' become CusCode on the discount and cash ledger rows.
        If Val(ROUNDNAME) = 0 Then MsgBox("Please Set ROUNDOFFCODE in ParamControl") : Exit Sub
        ROUNDOFFCODE = Val(ROUNDNAME)

        DISCNAME = conset.SKPARAMCONTROL("DiscountCode", "ParamLong")
        If Val(DISCNAME) = 0 Then MsgBox("Please Set DISCOUNTCODE in ParamControl") : Exit Sub
        DISCCODE = Val(DISCNAME)

        Dim CASH As String
        CASH = conset.SKPARAMCONTROL("CASHCODE", "ParamLong")
        If Val(CASH) = 0 Then MsgBox("Please Set CASHCODE in ParamControl") : Exit Sub
        CASHCODE = Val(CASH)
        Dim RW As SqlClient.SqlDataReader
        ' The GASES category must exist and carry both a sales account and a sales tax account.
        ' Either one being 0 (empty or non-numeric) stops the save at the check after the read.
        RW = conset.SKDATA("select * from category where categorycode='GASES'", conset.MainCon)
        If RW.Read = True Then
            GSalesCode = Val(RW.Item("SalesCode") & "")
            ' Both codes are read with Val after appending empty text, so a null column gives 0
            ' instead of raising an error.
            GSalesTaxCode = Val(RW.Item("SalTaxCode") & "")
        Else
            MsgBox("Category Invalid")
            Exit Sub
        End If
        If Val(GSalesCode) = 0 Or Val(GSalesTaxCode) = 0 Then MsgBox("Sales A/c or Sales Tax A/C no Exist") : Exit Sub

        ' The party combo holds text of the form name`code, and the part after the backtick is
        ' read with Val, e.g. "Party`1205" gives 1205. Without a backtick InStr returns 0, so the
        ' whole text is read; it usually gives 0, which is rejected.
        If Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) = 0 Then MsgBox("Invalid Party Name") : Exit Sub



        ' The invoice date is compared with the server date held on MainForm, not with the local
        ' clock.
        If DtpDcDate.Value > MainForm.DtpServerDate.Value Then MsgBox("Not Accept Future Date ") : Exit Sub


        ' Row 0 of Msf is the header row and the save loop skips it, so at least two rows are
        ' needed for one invoice line.
        If Msf.Rows.Count <= 1 Then MsgBox("Invalid Items") : Exit Sub



        Dim Ans As String = ""

        ' Entmode 1 asks to save and Entmode 2 asks to edit. For any other value Ans stays empty,
        ' fails the vbYes test and the user sees "No Record Save".
        If Entmode = 1 Then
            Ans = MsgBox("Do You Want Save", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "S.SOLSATRO")
        End If
        If Entmode = 2 Then
            Ans = MsgBox("Do You Want Edit", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "S.SOLSATRO")
        End If

        If Ans = vbYes Then
            ' From here on every runtime error jumps to ERR1. There a non-empty Err.Description
            ' sends control to ERR, which rolls back both transactions.
            On Error GoTo ERR1

            Dim StrSqlRef As New SqlClient.SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl", conset.MainCon)
            Dim Lockstat As Integer = 0
            Dim RSS As SqlClient.SqlDataReader

            Dim LCount As Integer = 0
            ' Polls BControl until some row has Lok other than 'Y', meaning no other save is
            ' holding the counters. The values read here only decide when to leave the loop;
            ' NREFNO and YEARCONTROL are reset and read again under the transaction lock below.
            Do While True
                RSS = conset.SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", conset.TranCon)
                If RSS.Read = True Then
                    If RSS("RefNo") IsNot DBNull.Value Then NREFNO = RSS("RefNo")
                    YEARCONTROL = IIf((RSS.Item("YearControl") & "") = "", "", RSS.Item("YearControl"))
                    If RSS.IsClosed = False Then RSS.Close()

                    Exit Do
                Else
                    If RSS.IsClosed = False Then RSS.Close()
                    ' LCount is never reset, so from the 1000th failed poll onward every further
                    ' miss asks the user. Yes keeps polling; No ends the save before any
                    ' transaction starts.
                    LCount = LCount + 1
                    If LCount >= 1000 Then
                        Dim retString5 As String
                        retString5 = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
                        If retString5 = vbYes Then
                        Else
                            MsgBox("Sorry this Record Not Save")
                            Exit Sub
                        End If
                    End If

                End If
            Loop


            ' Two transactions run side by side. TRANS on TranCon carries every SQL command issued
            ' through MainForm.StrSqlT, and the ADO transaction on ADOMainCon is committed and
            ' rolled back at the same points, so both stores end in the same state.
            TRANS = conset.TranCon.BeginTransaction
            conset.ADOMainCon.BeginTrans()
            Lockstat = 1
            ' Closes MainCon if it is open and opens it again through a fresh command. The select
            ' is run with ExecuteNonQuery, so no rows are read from it.
            If StrSqlRef.Connection.State <> ConnectionState.Closed Then StrSqlRef.Connection.Close()
            StrSqlRef = New SqlClient.SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl", conset.MainCon)
            StrSqlRef.Connection.Open()
            StrSqlRef.ExecuteNonQuery()
            ' Inside TRANS the updlock hint holds an update lock on the BControl row until commit
            ' or rollback. A second save reading the counters the same way waits here rather than
            ' taking the same numbers.
            MainForm.RSS = New SqlClient.SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl with (updlock)", conset.TranCon, TRANS).ExecuteReader
            ' When BControl has no row, the defaults are bill number 1 and reference 0. Otherwise
            ' both counters are read and incremented, e.g. SalesNo 41 and RefNo 900 give NRECISSNO
            ' 42 and NREFNO 901.
            NRECISSNO = 1
            NREFNO = 0
            YEARCONTROL = ""
            If MainForm.RSS.Read = True Then
                If MainForm.RSS("SalesNo") IsNot DBNull.Value Then NRECISSNO = MainForm.RSS("SalesNo") + 1
                If MainForm.RSS("RefNo") IsNot DBNull.Value Then NREFNO = MainForm.RSS("RefNo") + 1
                YEARCONTROL = IIf((MainForm.RSS.Item("YearControl") & "") = "", "", MainForm.RSS.Item("YearControl"))
            End If
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

            MainForm.StrSqlT = New SqlClient.SqlCommand("select * from BControl", conset.TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            ' Sets Lok only on the row whose RefNo still equals the value just read (NREFNO - 1).
            ' With no row read, NREFNO is 0 and the filter becomes isnull(RefNo,-1) = -1, which
            ' matches a row with a null RefNo. Zero rows updated means that row is gone or its
            ' RefNo has changed, so the save is abandoned through ERR, which rolls back.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y' where isnull(RefNo,-1)=" & NREFNO - 1 & ""
            If MainForm.StrSqlT.ExecuteNonQuery() = 0 Then MsgBox("Sorry this Record Not Save") : GoTo ERR
            If Entmode = 2 Then




            Else

                ' Outside edit mode the new reference number is stored now. It is stored again in
                ' both modes once the bill number is settled.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & NREFNO & ""
                MainForm.StrSqlT.ExecuteNonQuery()
            End If
            ' When ChkAutoBill is unchecked the user types the bill number. Cancel, or text
            ' without a leading number, gives 0 and aborts through ERR with a rollback.
            If ChkAutoBill.Checked = False Then
                NRECISSNO = Val(InputBox("Enter the BillNo"))
                If Val(NRECISSNO) <= 0 Then MsgBox("Invalid BillNo") : GoTo ERR
            Else
                If StrSqlRef.Connection.State <> ConnectionState.Closed Then StrSqlRef.Connection.Close()
                ' Automatic numbering takes the branch's own SalesNo from BranchBControl plus one;
                ' the branch code is the part of CboBranch after the backtick. With no row for the
                ' branch, the bill number starts at 1.
                StrSqlRef = New SqlClient.SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BranchBControl where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & "", conset.MainCon)
                StrSqlRef.Connection.Open()
                StrSqlRef.ExecuteNonQuery()
                MainForm.RSS = StrSqlRef.ExecuteReader
                NRECISSNO = 1
                If MainForm.RSS.Read = True Then
                    If MainForm.RSS("SalesNo") IsNot DBNull.Value Then NRECISSNO = MainForm.RSS("SalesNo") + 1
                End If
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            End If


' Again1 is re-entered each time an automatic bill number is found taken, so the check below
' repeats until a free number turns up.
Again1:

            Dim strb As String
            ' Looks for a live invoice with this bill number, branch and YearControl: entry point
            ' INVOICE ENTRY or BULK INVOICE ENTRY, and de not 'Y'. The nolock hint also lets it
            ' see rows that other saves have written but not yet committed.
            strb = "Select * from " & conset.TRANDB & ".Dbo.GASSALES with (nolock) where isnull(Entrypoint,'') in('INVOICE ENTRY','BULK INVOICE ENTRY') and isnull(de,'')<>'Y' and RecIssno=" & NRECISSNO & " and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & " and YearControl='" & YEARCONTROL & "'"
            RN = conset.SKDATA(strb, conset.MainCon)
            If RN.Read = True Then
                ' A typed bill number that already exists is refused, and everything done so far
                ' in TRANS, including the Lok flag, is rolled back. An automatic number is bumped
                ' by one and checked again, e.g. 42 taken leads to 43.
                If ChkAutoBill.Checked = False Then

                    MsgBox("This BillNo Already Exist")


                    GoTo ERR
                Else
                    NRECISSNO = NRECISSNO + 1
                    GoTo Again1
                End If
            End If

            ' Both branches store the reference number. The automatic branch also stores the final
            ' bill number as the branch SalesNo, so the next automatic bill for this branch starts
            ' after it. These updates belong to TRANS and disappear on rollback.
            If ChkAutoBill.Checked = False Then

                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & NREFNO & ""
                MainForm.StrSqlT.ExecuteNonQuery()
            Else

                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & NREFNO & ""
                MainForm.StrSqlT.ExecuteNonQuery()

                MainForm.StrSqlT.CommandText = "Update BranchBcontrol set Lok='Y',SalesNo=" & NRECISSNO & " where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ""
                MainForm.StrSqlT.ExecuteNonQuery()
            End If


            ' Grid columns used below: 1 DC number, 3 gas name, 4 type name, 5 sub code (stored as
            ' both SubCode and ProCode), 6 tag type, 7 pieces, 8 rate, 9 amount, 10 tax percent,
            ' 11 tax, 12 total. Columns 13 to 16 hold the challan's RefNo, Branch, RecIssNo and
            ' YearControl; 17 is the challan date, 18 the challan bill number, 19 the challan
            ' type, 20 the HSN code and 21 the category code.
            With Msf

                ' StrColumn and StrInsert are rebuilt from scratch for each line as two parallel
                ' comma lists. A column added to one must be added to the other at the same
                ' position, and the last entry of each (RecIss) has no trailing comma.
                For Newitem = 1 To .Rows.Count - 1

                    StrColumn = "CusCode,"
                    ' StrInsert starts with the bare party code and no comma. The RDate piece that
                    ' follows therefore opens with its own comma.
                    StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1)))


                    StrColumn = StrColumn & "RDate,"
                    ' RDate is the invoice date from DtpDcDate, written as day/short month/year
                    ' text. The challan's own date goes into DcDate from grid column 17.
                    StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "DCNo,"
                    ' Text values from the grid go in as named parameters, added just before the
                    ' insert runs. Numbers are written straight into the SQL text through Val and
                    ' Format.
                    StrInsert = StrInsert & "@DCNo,"

                    StrColumn = StrColumn & "DcDate,"
                    StrInsert = StrInsert & "@DcDate,"

                    StrColumn = StrColumn & "GasName,"
                    StrInsert = StrInsert & "@GasName,"

                    StrColumn = StrColumn & "HSNCode,"
                    StrInsert = StrInsert & "@HSNCode,"

                    StrColumn = StrColumn & "CategoryCode,"
                    StrInsert = StrInsert & "@CategoryCode,"


                    StrColumn = StrColumn & "TypeName,"
                    StrInsert = StrInsert & "@TypeName,"
                    StrColumn = StrColumn & "SubCode,"
                    ' SubCode and ProCode both take grid column 5. The same value is used to find
                    ' the challan and the SubProduct rows after the insert.
                    StrInsert = StrInsert & "" & Val(Trim(Msf.Item(Newitem, 5) & "")) & ","

                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & "" & Val(Trim(Msf.Item(Newitem, 5) & "")) & ","
                    StrColumn = StrColumn & "TagType,"
                    StrInsert = StrInsert & "" & Val(Trim(Msf.Item(Newitem, 6) & "")) & ","

                    StrColumn = StrColumn & "Pieces,"
                    ' Pieces keep three decimals and money values two, e.g. 12.5 becomes 12.500
                    ' and 1234.5 becomes 1234.50.
                    StrInsert = StrInsert & "" & Format(Val(Trim(Msf.Item(Newitem, 7) & "")), "0.000") & ","

                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & "" & Format(Val(Trim(Msf.Item(Newitem, 8) & "")), "0.00") & ","

                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & "" & Format(Val(Trim(Msf.Item(Newitem, 9) & "")), "0.00") & ","

                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & "" & Format(Val(Trim(Msf.Item(Newitem, 10) & "")), "0.00") & ","

                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "" & Format(Val(Trim(Msf.Item(Newitem, 11) & "")), "0.00") & ","

                    StrColumn = StrColumn & "Total,"
                    StrInsert = StrInsert & "" & Format(Val(Trim(Msf.Item(Newitem, 12) & "")), "0.00") & ","

                    StrColumn = StrColumn & "DCRefNo,"
                    ' Columns 13 to 15 identify the source challan by its own reference, branch
                    ' and bill number. They are matched back against GASDC after the insert.
                    StrInsert = StrInsert & "" & Val(Trim(Msf.Item(Newitem, 13) & "")) & ","

                    StrColumn = StrColumn & "DCBranch,"
                    StrInsert = StrInsert & "" & Val(Trim(Msf.Item(Newitem, 14) & "")) & ","

                    StrColumn = StrColumn & "DcRecIssNo,"
                    StrInsert = StrInsert & "" & Val(Trim(Msf.Item(Newitem, 15) & "")) & ","

                    StrColumn = StrColumn & "DCYearControl,"
                    StrInsert = StrInsert & "@DCYearControl,"

                    StrColumn = StrColumn & "DCBillNo,"
                    StrInsert = StrInsert & "@DCBillNo,"

                    StrColumn = StrColumn & "DCTYPE,"
                    StrInsert = StrInsert & "@DCTYPE,"

                    StrColumn = StrColumn & "BillNo,"
                    ' The bill number text is "SA", the cash counter code, the bill number, a
                    ' dash, YearControl and the branch code. For example, counter C1, bill 42,
                    ' YearControl Y and branch 3 give SAC142-Y3. The same text is rebuilt for the
                    ' challan update and for the discount, round off, cash and credit rows.
                    StrInsert = StrInsert & "'SA" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "" & Val(NRECISSNO) & "-" & YEARCONTROL & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & "',"

                    StrColumn = StrColumn & "BType,"
                    StrInsert = StrInsert & "'SA',"
                    StrColumn = StrColumn & "BillType,"

                    ' BillType is 'CR' only when the combo text is exactly CREDIT; anything else
                    ' is saved as cash, 'C'.
                    If Trim(CboBillType.Text) = "CREDIT" Then
                        StrInsert = StrInsert & "'CR',"
                    Else
                        StrInsert = StrInsert & "'C',"
                    End If

                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'SA',"

                    StrColumn = StrColumn & "RefNo,"
                    ' Every line of one invoice shares NREFNO and NRECISSNO, and the ledger query
                    ' below finds the lines again by these two values.
                    StrInsert = StrInsert & "" & NREFNO & ","

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "" & NRECISSNO & ","

                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YEARCONTROL & "',"

                    StrColumn = StrColumn & "Discount,"
                    StrInsert = StrInsert & "" & Format(Val(TxtDiscount.Text), "0.00") & ","

                    StrColumn = StrColumn & "RoundOff,"
                    StrInsert = StrInsert & "" & Format(Val(TxtRndOff.Text), "0.00") & ","

                    ' IntLineSet records the grid row number, so the invoice's lines are numbered
                    ' 1, 2, 3 in grid order.
                    StrColumn = StrColumn & "IntLineSet,"
                    StrInsert = StrInsert & "" & Newitem & ","

                    StrColumn = StrColumn & "Node_Id,"
                    ' Node_Id comes from conset, CashCounterCode from the part of CboCashCounter
                    ' after the backtick, and upstaff from the user code label on frmSKSUNMAIN,
                    ' read with Val.
                    StrInsert = StrInsert & "'" & conset.Node_Id & "',"

                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated,"

                    ' updated and uptime record the moment of saving. uptime is built from
                    ' unpadded parts, so 9:05:07 is stored as 9:5:7.
                    StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"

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

                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "@Remarks,"


                    StrColumn = StrColumn & "TaxType,"
                    StrInsert = StrInsert & "'" & Trim(CboTaxType.Text) & "',"


                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'INVOICE ENTRY',"

                    ' Every line is written with RecIss 'I'. Of the five selects in the ledger
                    ' query below, only the two that read RecIss 'I' rows pick up this invoice's
                    ' lines.
                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'I'"


                    ' The command is reused for every statement, so its parameter list is cleared
                    ' and refilled for each line before the insert runs.
                    MainForm.StrSqlT.CommandText = "insert into GASSALES(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.Parameters.Clear()
                    MainForm.StrSqlT.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
                    ' @DCNo and the other DC parameters are also used, through the dummy filter,
                    ' by the two updates that follow the insert.
                    MainForm.StrSqlT.Parameters.AddWithValue("@DCNo", Trim(Msf.Item(Newitem, 1) & ""))
                    ' Grid column 17 is formatted as day/short month/year text, the same form used
                    ' for RDate, so it can be matched against GASDC.RDate in the challan filter.
                    MainForm.StrSqlT.Parameters.AddWithValue("@DcDate", Format(Msf.Item(Newitem, 17), "dd/MMM/yyyy"))
                    MainForm.StrSqlT.Parameters.AddWithValue("@GasName", Trim(Msf.Item(Newitem, 3) & ""))
                    MainForm.StrSqlT.Parameters.AddWithValue("@HSNCode", Trim(Msf.Item(Newitem, 20) & ""))
                    MainForm.StrSqlT.Parameters.AddWithValue("@CategoryCode", Trim(Msf.Item(Newitem, 21) & ""))
                    MainForm.StrSqlT.Parameters.AddWithValue("@TypeName", Trim(Msf.Item(Newitem, 4) & ""))
                    MainForm.StrSqlT.Parameters.AddWithValue("@DCYearControl", Trim(Msf.Item(Newitem, 16) & ""))
                    MainForm.StrSqlT.Parameters.AddWithValue("@DCBillNo", Trim(Msf.Item(Newitem, 18) & ""))
                    MainForm.StrSqlT.Parameters.AddWithValue("@DCTYPE", Trim(Msf.Item(Newitem, 19) & ""))
                    MainForm.StrSqlT.ExecuteNonQuery()


                    ' dummy is a filter that finds this grid line's challan in GASDC. It matches
                    ' the DC number, date, gas, type, product and tag, plus the challan's RefNo,
                    ' Branch, RecIssNo, YearControl and BillNo from columns 13 to 16 and 18. It
                    ' reuses the parameters still attached to the command.
                    dummy = " and DCNo=@DCNo and RDate=@DcDate and GasName=@GasName and TypeName=@TypeName and ProCode=" & Val(Trim(Msf.Item(Newitem, 5) & "")) & ""


                    dummy = dummy & " and TagType=" & Val(Trim(Msf.Item(Newitem, 6) & "")) & " and RefNo=" & Val(Trim(Msf.Item(Newitem, 13) & "")) & " and Branch=" & Val(Trim(Msf.Item(Newitem, 14) & "")) & " and RecIssNo=" & Val(Trim(Msf.Item(Newitem, 15) & "")) & " and YearControl=@DCYearControl and BillNo=@DCBillNo "

                    ' Marks the matching challan rows as adjusted against this invoice and stores
                    ' the invoice's bill number, branch, reference, date and time on them. The
                    ' isnull(Adjt,'')<>'Y' test leaves challans already adjusted by another bill
                    ' untouched, and the number of rows affected is not checked.
                    MainForm.StrSqlT.CommandText = "UpDate GASDC Set Transfered='',Adjt='Y',AdjtBillNo ='SA" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "" & Val(NRECISSNO) & "-" & YEARCONTROL & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & "',AdjtBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ",AdjtRefNo = " & NREFNO & ",AdjtDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',AdjtUpDated='" & Now.Date.ToString("dd/MMM/yyyy") & "',AdjtUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',AdjtRecIssNo=" & NRECISSNO & ",AdjtYearControl='" & YEARCONTROL & "' where isnull(Adjt,'')<>'Y' and isnull(de,'')<>'Y' " & dummy
                    MainForm.StrSqlT.ExecuteNonQuery()


                    ' Sets the last bill date on every SubProduct whose SubCode appears in the
                    ' matching challan rows. The subquery has no Adjt test, so it still finds the
                    ' rows just marked adjusted.
                    MainForm.StrSqlT.CommandText = "UpDate " & conset.MAINDB & ".Dbo.SubProduct Set LBillDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',Transfered='' where SubCode in(select subcode from GasDC where isnull(de,'')<>'Y' " & dummy & ") "
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' The parameter list is cleared only at this point, because the challan and
                    ' SubProduct updates above need the same parameters as the insert.
                    MainForm.StrSqlT.Parameters.Clear()

                Next Newitem

            End With
            Lockstat = 2

            ' S and SR are the flag values for sales amount rows and sales return amount rows in
            ' the ledger query; tax rows get T.
            Dim SL1 As String = "S"
            Dim PL1 As String = "SR"

            ' The ledger query is five selects joined by union all, each returning the same
            ' columns in the same order. Each reads this invoice's GASSALES rows by date,
            ' reference, bill number, YearControl, branch and cash counter, grouped by party, bill
            ' type, bill number and category. This first select sums the amounts of RecIss 'I'
            ' rows against the category's sales account, posted as RecIss 'R' with flag S.
            dummy = "select (Select top 1 SalTaxCGSTCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) CGSTCODE,(Select top 1 SalTaxSGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) SGSTCODE,(Select top 1 SalTaxIGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) IGSTCODE,Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'R' RecIss,'" & Trim(SL1) & "' flag,BillType,isnull(sum(isnull(pieces,0)),0) Pcs,ISNULL(CusCode,0) TCusCode,(Select top 1 SalesCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,isnull(sum(isnull(amount,0)),0) Amount,ISNULL(sum(ISNULL(weight,0)),0) Wt,0 LessWt,0 NetWt,0 PureWt from " & conset.TRANDB & ".Dbo.Gassales D with (nolock) where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and refno=" & NREFNO & " and recissno=" & NRECISSNO & "  and RecIss='I' and yearcontrol='" & YEARCONTROL & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "' group by CusCode,BillType,RecIssNo,Branch,RecIssno,BillNo,CategoryCode"
            dummy = dummy & " union all "
            ' Second select: the summed tax of RecIss 'I' rows against the category's sales tax
            ' account, with flag T and RecIss 'R'.
            dummy = dummy & "select (Select top 1 SalTaxCGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) CGSTCODE,(Select top 1 SalTaxSGSTCODE from " & conset.MAINDB & ".Dbo.Category with (nolock)  where categorycode=D.CategoryCode) SGSTCODE,(Select top 1 SalTaxIGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) IGSTCODE,Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'R' RecIss,'T' flag,BillType,0 Pcs,ISNULL(CusCode,0) TCusCode,(Select top 1 SalTaxCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,isnull(sum(isnull(Tax,0)),0) Amount,0 Wt,0 LessWt,0 NetWt,0 PureWt from " & conset.TRANDB & ".Dbo.Gassales D with (nolock)  where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and refno=" & NREFNO & "  and recissno=" & NRECISSNO & " and RecIss='I' and yearcontrol='" & YEARCONTROL & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "' group by CusCode,BillType,RecIssno,Branch,BillNo,CategoryCode"
            dummy = dummy & " union all "
            ' Third select: RecIss 'R' rows summed against the category's sales return account,
            ' posted with RecIss 'I' and flag SR.
            dummy = dummy & " select (Select top 1 SalRetTaxCGSTCODE from " & conset.MAINDB & ".Dbo.Category with (nolock)  where categorycode=D.CategoryCode) CGSTCODE,(Select top 1 SalRetTaxSGSTCODE from " & conset.MAINDB & ".Dbo.Category with (nolock)  where categorycode=D.CategoryCode) SGSTCODE,(Select top 1 SalRetTaxIGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) IGSTCODE,Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'I' RecIss,'" & Trim(PL1) & "' flag,BillType,isnull(sum(isnull(pieces,0)),0) Pcs,ISNULL(CusCode,0) TCusCode,(Select top 1 SalReturnCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,isnull(sum(isnull(amount,0)),0) Amount,ISNULL(sum(ISNULL(weight,0)),0) Wt,0 LessWt,0 NetWt,0 PureWt from " & conset.TRANDB & ".Dbo.Gassales D with (nolock) where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and refno=" & NREFNO & "  and recissno=" & NRECISSNO & " and RecIss='R' and yearcontrol='" & YEARCONTROL & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "' group by CusCode,BillType,RecIssno,Branch,BillNo,CategoryCode"
            dummy = dummy & " union all "
            ' Fourth select: the tax of RecIss 'R' rows whose BillType is SR, against the sales
            ' return tax accounts, with flag T and RecIss 'I'.
            dummy = dummy & "select (Select top 1 SalRetTaxCGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) CGSTCODE,(Select top 1 SalRetTaxSGSTCODE from " & conset.MAINDB & ".Dbo.Category with (nolock)  where categorycode=D.CategoryCode) SGSTCODE,(Select top 1 SalRetTaxIGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) IGSTCODE,Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'I' RecIss,'T' flag,BillType,0 Pcs,ISNULL(CusCode,0) TCusCode,(Select top 1 SalRetTaxCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,isnull(sum(isnull(Tax,0)),0) Amount,0 Wt,0 LessWt,0 NetWt,0 PureWt from " & conset.TRANDB & ".Dbo.Gassales D with (nolock)  where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and refno=" & NREFNO & "  and recissno=" & NRECISSNO & " and RecIss='R' and yearcontrol='" & YEARCONTROL & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "'  and isnull(Billtype,'') in ('SR') group by CusCode,BillType,RecIssno,Branch,BillNo,CategoryCode"

            dummy = dummy & " union all "
            ' Fifth select: the tax of RecIss 'R' rows of any other bill type, against the
            ' ordinary sales tax accounts, with flag T and RecIss 'R'.
            dummy = dummy & "select (Select top 1 SalTaxCGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) CGSTCODE,(Select top 1 SalTaxSGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) SGSTCODE,(Select top 1 SalTaxIGSTCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) IGSTCODE,Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'R' RecIss,'T' flag,BillType,0 Pcs,ISNULL(CusCode,0) TCusCode,(Select top 1 SalTaxCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,isnull(sum(isnull(Tax,0)),0) Amount,0 Wt,0 LessWt,0 NetWt,0 PureWt from " & conset.TRANDB & ".Dbo.Gassales D with (nolock)  where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and refno=" & NREFNO & "  and recissno=" & NRECISSNO & " and RecIss='R' and yearcontrol='" & YEARCONTROL & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "' and isnull(Billtype,'') not in ('SR') group by CusCode,BillType,RecIssno,Branch,BillNo,CategoryCode"


            ' The query runs on BackCon, a connection outside TRANS. The GASSALES rows it reads
            ' are still uncommitted, and the nolock hints let it read them instead of waiting for
            ' TRANS to finish.
            RN = conset.SKDATA(dummy, conset.BackCon)

            R = 0
            Dim Tot As Double = 0

            ' Each result row becomes one Collection row, or two for intra-state tax.
            Do While RN.Read = True
                If UCase(Trim(RN!RecIss & "")) = "R" Then
                    Tot = Tot + Val(RN!Amount & "")

                Else
                    Tot = Tot - Val(RN!Amount & "")

                End If
                ' Every result row was filtered on recissno = NRECISSNO, so this reassignment
                ' keeps the same value.
                NRECISSNO = Val(RN.Item("RecIssNo") & "")
                Dim Tcuscode As Double = 0
                Dim Taxcode As Double = 0
                Dim TaxCode2 As Double = 0
                Dim Quantity1 As Double = 0
                Dim LessQuantity1 As Double = 0
                Dim NetQuantity1 As Double = 0
                Dim PureQuantity1 As Double = 0
                Dim Quantity4 As Integer = 0
                Dim Recissflag As String = ""
                Dim ReceiptBill As String = ""



                ' Null columns fall back to 0 or empty text. In this query LessWt, NetWt and
                ' PureWt are constant 0, and tax rows carry 0 pieces and 0 weight.
                If RN.Item("tcuscode") IsNot DBNull.Value Then Tcuscode = RN.Item("tcuscode")
                If RN.Item("code") IsNot DBNull.Value Then Taxcode = RN.Item("code")
                If RN.Item("amount") IsNot DBNull.Value Then TaxCode2 = RN.Item("amount")

                If Not RN.Item("wt") Is DBNull.Value Then Quantity1 = RN.Item("wt")
                If Not RN.Item("lesswt") Is DBNull.Value Then LessQuantity1 = RN.Item("lesswt")
                If Not RN.Item("netwt") Is DBNull.Value Then NetQuantity1 = RN.Item("netwt")
                If Not RN.Item("purewt") Is DBNull.Value Then PureQuantity1 = RN.Item("purewt")
                If Not RN.Item("pcs") Is DBNull.Value Then Quantity4 = RN.Item("pcs")
                If Not RN.Item("flag") Is DBNull.Value Then Recissflag = RN.Item("flag")
                If Not RN.Item("BillType") Is DBNull.Value Then ReceiptBill = RN.Item("BillType")
                ' @CategoryCode is the only parameter used by this result row's Collection
                ' inserts. It is reset for each row because each group can have a different
                ' category.
                MainForm.StrSqlT.Parameters.Clear()
                MainForm.StrSqlT.Parameters.AddWithValue("@CategoryCode", Trim(RN.Item("CategoryCode") & ""))

                ' Tax rows (flag T) are split by tax type. Sales and sales return rows become a
                ' single Collection row under the account in the Code column.
                If UCase(Trim(Recissflag)) = "T" Then
                    ' OTHERSTATE posts the whole tax as one IGST row. Any other tax type posts it
                    ' as a CGST row and an SGST row of half each, e.g. tax 180.00 gives 90.00 and
                    ' 90.00.
                    If UCase(Trim(CboTaxType.Text)) = "OTHERSTATE" Then

                        'IGST
                        StrColumn = "CusCode,"
                        ' CusCode here is the category's IGST account for the row's direction, not
                        ' the party; the party goes into TCusCode.
                        StrInsert = Val(RN!IGSTCode & "")

                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"


                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "BillNo,"
                        ' BillNo comes from the GASSALES rows, so it is the SA bill text built for
                        ' the invoice lines.
                        StrInsert = StrInsert & "'" & Trim(RN.Item("Billno") & "") & "',"


                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & "" & Format(Val(Quantity4), "0.0") & ","

                        StrColumn = StrColumn & "Weight,"
                        StrInsert = StrInsert & "" & Format(Val(Quantity1), "0.00") & ","

                        StrColumn = StrColumn & "LessWeight,"
                        StrInsert = StrInsert & "" & Format(Val(LessQuantity1), "0.00") & ","

                        StrColumn = StrColumn & "NetWeight,"
                        StrInsert = StrInsert & "" & Format(Val(NetQuantity1), "0.00") & ","

                        StrColumn = StrColumn & "PureWeight,"
                        StrInsert = StrInsert & "" & Format(Val(PureQuantity1), "0.00") & ","


                        StrColumn = StrColumn & "Amount,"
                        ' Amount is stored as a non-negative figure, and the direction is carried
                        ' by RecIss.
                        If Val(TaxCode2) > 0 Then
                            StrInsert = StrInsert & "" & Format(Val(TaxCode2), "0.00") & ","
                        Else
                            StrInsert = StrInsert & "" & Format(Val(TaxCode2) * -1, "0.00") & ","
                        End If

                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'" & UCase(Trim(Recissflag)) & "',"


                        StrColumn = StrColumn & "TaxID,"
                        StrInsert = StrInsert & "'IGST',"

                        StrColumn = StrColumn & "CategoryCode,"
                        StrInsert = StrInsert & "@CategoryCode,"

                        StrColumn = StrColumn & "BillType,"
                        StrInsert = StrInsert & "'" & UCase(Trim(ReceiptBill)) & "',"

                        StrColumn = StrColumn & "TCusCode,"
                        StrInsert = StrInsert & "" & Val(Tcuscode) & ","

                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'INVOICE ENTRY',"

                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & "" & NREFNO & ","

                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & "" & NRECISSNO & ","

                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & YEARCONTROL & "',"

                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "'" & conset.Node_Id & "',"

                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"

                        StrColumn = StrColumn & "CompanyID,"
                        ' The query returns CompanyID as constant empty text, so that is what
                        ' lands here; CompCode comes from conset.
                        StrInsert = StrInsert & "'" & Trim(RN.Item("CompanyID") & "") & "',"

                        StrColumn = StrColumn & "CompCode,"
                        StrInsert = StrInsert & "'" & UCase(Trim(conset.compcode)) & "',"


                        StrColumn = StrColumn & "branch,"
                        StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"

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

                        StrColumn = StrColumn & "RecIss"
                        ' RecIss is copied from the query row, so sales tax is posted as 'R' and
                        ' sales return tax as 'I'.
                        StrInsert = StrInsert & "'" & Trim(RN!RecIss & "") & "'"


                        MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()

                    Else
                        'CGST

                        StrColumn = "CusCode,"
                        ' Takes the category's CGST account from the query row.
                        StrInsert = Val(RN!CGSTCode & "")

                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"


                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "BillNo,"
                        StrInsert = StrInsert & "'" & Trim(RN.Item("Billno") & "") & "',"


                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & "" & Format(Val(Quantity4), "0.0") & ","

                        StrColumn = StrColumn & "Weight,"
                        StrInsert = StrInsert & "" & Format(Val(Quantity1), "0.00") & ","

                        StrColumn = StrColumn & "LessWeight,"
                        StrInsert = StrInsert & "" & Format(Val(LessQuantity1), "0.00") & ","

                        StrColumn = StrColumn & "NetWeight,"
                        StrInsert = StrInsert & "" & Format(Val(NetQuantity1), "0.00") & ","

                        StrColumn = StrColumn & "PureWeight,"
                        StrInsert = StrInsert & "" & Format(Val(PureQuantity1), "0.00") & ","


                        StrColumn = StrColumn & "Amount,"
                        If Val(TaxCode2) > 0 Then
                            ' Each half is formatted to two decimals, e.g. 45.50 gives 22.75.
                            StrInsert = StrInsert & "" & Format(Val(TaxCode2) / 2, "0.00") & ","
                        Else
                            StrInsert = StrInsert & "" & Format((Val(TaxCode2) / 2) * -1, "0.00") & ","
                        End If

                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'" & UCase(Trim(Recissflag)) & "',"


                        StrColumn = StrColumn & "TaxID,"
                        StrInsert = StrInsert & "'CGST',"

                        StrColumn = StrColumn & "CategoryCode,"
                        StrInsert = StrInsert & "@CategoryCode,"

                        StrColumn = StrColumn & "BillType,"
                        StrInsert = StrInsert & "'" & UCase(Trim(ReceiptBill)) & "',"

                        StrColumn = StrColumn & "TCusCode,"
                        StrInsert = StrInsert & "" & Val(Tcuscode) & ","

                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'INVOICE ENTRY',"

                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & "" & NREFNO & ","

                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & "" & NRECISSNO & ","

                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & YEARCONTROL & "',"

                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "'" & conset.Node_Id & "',"

                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"

                        StrColumn = StrColumn & "CompanyID,"
                        StrInsert = StrInsert & "'" & Trim(RN.Item("CompanyID") & "") & "',"

                        StrColumn = StrColumn & "CompCode,"
                        StrInsert = StrInsert & "'" & UCase(Trim(conset.compcode)) & "',"


                        StrColumn = StrColumn & "branch,"
                        StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"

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

                        StrColumn = StrColumn & "RecIss"
                        StrInsert = StrInsert & "'" & Trim(RN!RecIss & "") & "'"


                        MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()

                        'SGST

                        StrColumn = "CusCode,"
                        ' Takes the category's SGST account. The row otherwise mirrors the CGST
                        ' row and carries the other half of the tax.
                        StrInsert = Val(RN!SGSTCode & "")

                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"


                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "BillNo,"
                        StrInsert = StrInsert & "'" & Trim(RN.Item("Billno") & "") & "',"


                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & "" & Format(Val(Quantity4), "0.0") & ","

                        StrColumn = StrColumn & "Weight,"
                        StrInsert = StrInsert & "" & Format(Val(Quantity1), "0.00") & ","

                        StrColumn = StrColumn & "LessWeight,"
                        StrInsert = StrInsert & "" & Format(Val(LessQuantity1), "0.00") & ","

                        StrColumn = StrColumn & "NetWeight,"
                        StrInsert = StrInsert & "" & Format(Val(NetQuantity1), "0.00") & ","

                        StrColumn = StrColumn & "PureWeight,"
                        StrInsert = StrInsert & "" & Format(Val(PureQuantity1), "0.00") & ","


                        StrColumn = StrColumn & "Amount,"
                        If Val(TaxCode2) > 0 Then
                            StrInsert = StrInsert & "" & Format(Val(TaxCode2) / 2, "0.00") & ","
                        Else
                            StrInsert = StrInsert & "" & Format((Val(TaxCode2) / 2) * -1, "0.00") & ","
                        End If

                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'" & UCase(Trim(Recissflag)) & "',"


                        StrColumn = StrColumn & "TaxID,"
                        StrInsert = StrInsert & "'SGST',"

                        StrColumn = StrColumn & "CategoryCode,"
                        StrInsert = StrInsert & "@CategoryCode,"

                        StrColumn = StrColumn & "BillType,"
                        StrInsert = StrInsert & "'" & UCase(Trim(ReceiptBill)) & "',"

                        StrColumn = StrColumn & "TCusCode,"
                        StrInsert = StrInsert & "" & Val(Tcuscode) & ","

                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'INVOICE ENTRY',"

                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & "" & NREFNO & ","

                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & "" & NRECISSNO & ","

                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & YEARCONTROL & "',"

                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "'" & conset.Node_Id & "',"

                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"

                        StrColumn = StrColumn & "CompanyID,"
                        StrInsert = StrInsert & "'" & Trim(RN.Item("CompanyID") & "") & "',"

                        StrColumn = StrColumn & "CompCode,"
                        StrInsert = StrInsert & "'" & UCase(Trim(conset.compcode)) & "',"


                        StrColumn = StrColumn & "branch,"
                        StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"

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

                        StrColumn = StrColumn & "RecIss"
                        StrInsert = StrInsert & "'" & Trim(RN!RecIss & "") & "'"


                        MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()

                    End If

                Else
                    ' Code is the category's sales account for S rows and its sales return account
                    ' for SR rows.
                    StrColumn = "CusCode,"
                    StrInsert = Taxcode


                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"


                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "'" & Trim(RN.Item("Billno") & "") & "',"


                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "" & Format(Val(Quantity4), "0.0") & ","

                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "" & Format(Val(Quantity1), "0.00") & ","

                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "" & Format(Val(LessQuantity1), "0.00") & ","

                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & "" & Format(Val(NetQuantity1), "0.00") & ","

                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "" & Format(Val(PureQuantity1), "0.00") & ","


                    StrColumn = StrColumn & "Amount,"
                    If Val(TaxCode2) > 0 Then
                        StrInsert = StrInsert & "" & Format(Val(TaxCode2), "0.00") & ","
                    Else
                        StrInsert = StrInsert & "" & Format(Val(TaxCode2) * -1, "0.00") & ","
                    End If

                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'" & UCase(Trim(Recissflag)) & "',"


                    StrColumn = StrColumn & "CategoryCode,"
                    StrInsert = StrInsert & "@CategoryCode,"

                    StrColumn = StrColumn & "BillType,"
                    StrInsert = StrInsert & "'" & UCase(Trim(ReceiptBill)) & "',"

                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & "" & Val(Tcuscode) & ","

                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'INVOICE ENTRY',"

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & NREFNO & ","

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "" & NRECISSNO & ","

                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YEARCONTROL & "',"

                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & conset.Node_Id & "',"

                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"

                    StrColumn = StrColumn & "CompanyID,"
                    StrInsert = StrInsert & "'" & Trim(RN.Item("CompanyID") & "") & "',"

                    StrColumn = StrColumn & "CompCode,"
                    StrInsert = StrInsert & "'" & UCase(Trim(conset.compcode)) & "',"


                    StrColumn = StrColumn & "branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"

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

                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'" & Trim(RN!RecIss & "") & "'"


                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()

                End If

            Loop
            ' The remaining inserts use no parameters, so the leftover @CategoryCode is removed
            ' first.
            MainForm.StrSqlT.Parameters.Clear()
            ' A non-zero discount is posted to the DiscountCode account with flag LS and the party
            ' in TCusCode. A positive discount is posted as RecIss 'I' and a negative one as 'R',
            ' with the amount always stored positive, e.g. -25 gives 25.00 with RecIss 'R'.
            If Val(TxtDiscount.Text) <> 0 Then
                'Discount
                StrColumn = "CusCode,"
                StrInsert = DISCCODE


                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'SA" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "" & Val(NRECISSNO) & "-" & YEARCONTROL & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & "',"


                StrColumn = StrColumn & "Pieces,"
                ' Pieces on the discount, round off, cash and credit rows is the total quantity
                ' from TxtTotQty, not a per-line figure.
                StrInsert = StrInsert & "" & Format(Val(TxtTotQty.Text), "0.000") & ","

                StrColumn = StrColumn & "Amount,"
                If Val(TxtDiscount.Text) < 0 Then
                    StrInsert = StrInsert & "" & Format(Val(TxtDiscount.Text) * -1, "0.00") & ","
                Else
                    StrInsert = StrInsert & "" & Format(Val(TxtDiscount.Text), "0.00") & ","
                End If

                StrColumn = StrColumn & "BillType,"
                If Trim(CboBillType.Text) = "CREDIT" Then
                    StrInsert = StrInsert & "'CR',"
                Else
                    StrInsert = StrInsert & "'C',"
                End If

                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'LS',"

                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) & ","

                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & NREFNO & ","

                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & NRECISSNO & ","

                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YEARCONTROL & "',"

                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & conset.Node_Id & "',"

                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"

                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & "16,"


                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'INVOICE ENTRY',"

                StrColumn = StrColumn & "RecIss"
                If Val(TxtDiscount.Text) < 0 Then
                    StrInsert = StrInsert & "'R'"
                Else
                    StrInsert = StrInsert & "'I'"
                End If


                MainForm.StrSqlT.CommandText = "insert into collection (" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
            End If
            'ROUND OFF
            If Val(TxtRndOff.Text) <> 0 Then


                ' A non-zero round off is posted to the ROUNDOFFCODE account with flag RO. Its
                ' direction runs opposite to the discount: a positive round off is RecIss 'R',
                ' like the sales amount rows, and a negative one is 'I'. For example, 0.40 gives
                ' 0.40 with 'R' and -0.40 gives 0.40 with 'I'.
                StrColumn = "CusCode,"
                StrInsert = ROUNDOFFCODE


                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'SA" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "" & Val(NRECISSNO) & "-" & YEARCONTROL & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & "',"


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
                    StrInsert = StrInsert & "'CR',"
                Else
                    StrInsert = StrInsert & "'C',"
                End If

                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'RO',"

                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) & ","

                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & NREFNO & ","

                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & NRECISSNO & ","

                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YEARCONTROL & "',"

                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & conset.Node_Id & "',"

                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"

                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & "16,"


                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'INVOICE ENTRY',"

                StrColumn = StrColumn & "RecIss"
                If Val(TxtRndOff.Text) < 0 Then
                    StrInsert = StrInsert & "'I'"
                Else
                    StrInsert = StrInsert & "'R'"
                End If


                MainForm.StrSqlT.CommandText = "insert into collection (" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
            End If

            ' Credit bills with a non-zero total post the total to the party's own account (flag
            ' CR) and add an OutStanding row. Any other bill type posts the total to CASHCODE
            ' (flag C). A zero total posts neither.
            If Trim(CboBillType.Text) = "CREDIT" And Val(TxtTotal.Text) <> 0 Then
                StrColumn = "CusCode,"
                ' CusCode is the party code itself, so the party's own account carries the bill
                ' total.
                StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1)))


                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'SA" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "" & Val(NRECISSNO) & "-" & YEARCONTROL & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & "',"


                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "" & Format(Val(TxtTotQty.Text), "0.000") & ","

                StrColumn = StrColumn & "Amount,"
                If Val(TxtTotal.Text) < 0 Then
                    StrInsert = StrInsert & "" & Format(Val(TxtTotal.Text) * -1, "0.00") & ","
                Else
                    StrInsert = StrInsert & "" & Format(Val(TxtTotal.Text), "0.00") & ","
                End If

                StrColumn = StrColumn & "BillType,"
                ' Inside this branch the bill type is CREDIT, so this yields 'CR'.
                If Trim(CboBillType.Text) = "CREDIT" Then
                    StrInsert = StrInsert & "'CR',"
                Else
                    StrInsert = StrInsert & "'C',"
                End If

                StrColumn = StrColumn & "flag,"
                ' Flag CR marks the posting made to the party's account.
                StrInsert = StrInsert & "'CR',"

                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) & ","

                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & NREFNO & ","

                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & NRECISSNO & ","

                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YEARCONTROL & "',"

                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & conset.Node_Id & "',"

                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"

                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & "16,"


                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'INVOICE ENTRY',"

                StrColumn = StrColumn & "RecIss"
                ' RecIss is 'I' for a positive total and 'R' for a negative one; the amount is
                ' stored positive.
                If Val(TxtTotal.Text) < 0 Then
                    StrInsert = StrInsert & "'R'"
                Else
                    StrInsert = StrInsert & "'I'"
                End If


                MainForm.StrSqlT.CommandText = "insert into collection (" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()


                ' Builds the OutStanding row for the party. Here the comma after the party code is
                ' added together with the code, so the RDate piece starts with a quote rather than
                ' a comma.
                StrColumn = "CusCode,"
                StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) & ","


                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "DueDate,"
                ' The due date is fixed at seven days after the invoice date.
                StrInsert = StrInsert & "'" & Format(DateAdd(DateInterval.Day, 7, DtpDcDate.Value), "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'SA" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "" & Val(NRECISSNO) & "-" & YEARCONTROL & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & "',"

                StrColumn = StrColumn & "Amount,"
                ' Math.Abs gives the same positive amount as the negation used on the Collection
                ' rows.
                StrInsert = StrInsert & "" & Format(Math.Abs(Val(TxtTotal.Text)), "0.00") & ","


                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & NREFNO & ","

                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & Val(NRECISSNO) & ","

                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YEARCONTROL & "',"

                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & conset.Node_Id & "',"

                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"

                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & "16,"
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"


                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"


                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'INVOICE ENTRY',"

                StrColumn = StrColumn & "RecIss"
                ' The total is non-zero here, so a positive total gives 'I' and a negative one
                ' 'R'.
                If Val(TxtTotal.Text) > 0 Then
                    StrInsert = StrInsert & "'I'"
                Else
                    StrInsert = StrInsert & "'R'"
                End If

                MainForm.StrSqlT.CommandText = "insert into OutStanding(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()


            Else
                If Val(TxtTotal.Text) <> 0 Then
                    ''CASH
                    StrColumn = "CusCode,"
                    ' Builds the cash bill row. It has the same shape as the credit Collection
                    ' row, but under the CASHCODE account with flag C.
                    StrInsert = CASHCODE


                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "'SA" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "" & Val(NRECISSNO) & "-" & YEARCONTROL & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & "',"


                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "" & Format(Val(TxtTotQty.Text), "0.000") & ","

                    StrColumn = StrColumn & "Amount,"
                    If Val(TxtTotal.Text) < 0 Then
                        StrInsert = StrInsert & "" & Format(Val(TxtTotal.Text) * -1, "0.00") & ","
                    Else
                        StrInsert = StrInsert & "" & Format(Val(TxtTotal.Text), "0.00") & ","
                    End If

                    StrColumn = StrColumn & "BillType,"
                    ' Inside this branch the bill type is not CREDIT, so this yields 'C'.
                    If Trim(CboBillType.Text) = "CREDIT" Then
                        StrInsert = StrInsert & "'CR',"
                    Else
                        StrInsert = StrInsert & "'C',"
                    End If

                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'C',"

                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) & ","

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & NREFNO & ","

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "" & NRECISSNO & ","

                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YEARCONTROL & "',"

                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & conset.Node_Id & "',"

                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"

                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "16,"


                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'INVOICE ENTRY',"

                    StrColumn = StrColumn & "RecIss"
                    If Val(TxtTotal.Text) < 0 Then
                        StrInsert = StrInsert & "'R'"
                    Else
                        StrInsert = StrInsert & "'I'"
                    End If


                    MainForm.StrSqlT.CommandText = "insert into collection (" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()

                End If
            End If
            ' Clears Lok on every BControl row and on this branch's BranchBcontrol row. These
            ' updates are inside TRANS, so other sessions see the cleared flags only once TRANS
            ' commits. On rollback the earlier Lok='Y' updates are undone as well.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()
            MainForm.StrSqlT.CommandText = "Update BranchBcontrol set Lok='N' where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & ""
            MainForm.StrSqlT.ExecuteNonQuery()
ERR1:
            If Trim(Err.Description) <> "" Then

                MsgBox(Err.Description)
                GoTo ERR

            Else
                ' Commits the SQL transaction first, then the ADO one.
                TRANS.Commit()
                conset.ADOMainCon.CommitTrans()
                ' After the commit, errors go to ERR3. ERR3 closes the print file and shows the
                ' message without rolling back, since the data is already saved.
                On Error GoTo ERR3
                MsgBox("Sales No : " & NRECISSNO & "", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")


                ' Writes a small key:value file into SKCurDir. Each key is padded to twelve
                ' characters so the colons line up, e.g. "RefNo" plus 7 spaces and "YearControl"
                ' plus 1 space. BillType is written as J, and file number 1 is closed again at
                ' ERR3 if writing fails.
                FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(NREFNO))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(NRECISSNO))
                PrintLine(1, "BillType" & Space(4) & ":" & "J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YEARCONTROL))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpDcDate.Value, "dd/MMM/yyyy"))

                FileClose(1)
                ' Printing is optional and is offered only after the save has been committed.
                If MsgBox("Do You Want Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = vbYes Then
                    Me.RecPrint()


                End If
                ' Calls the Add button's handler once the save is done.
                CmdAdd_Click(CmdAdd, conset.SKClick)


            End If
            ' Jumps past the ERR3 and ERR blocks, which are reached only by explicit jumps or
            ' error handling.
            GoTo ERR2
ERR3:
            FileClose(1)
            MsgBox(Err.Description)
            GoTo ERR2
' Reached by GoTo from a failed counter lock, an invalid or duplicate typed bill number, or a
' runtime error before the commit. Err.Description is cleared and both transactions are rolled
' back, undoing every row and every Lok flag written in this save.
ERR:
            Err.Description = ""
            TRANS.Rollback()
            conset.ADOMainCon.RollbackTrans()
' ERR2 is the common exit for a successful save, a post-commit error and a rollback.
ERR2:
        Else
            ' Reached when the user answered No or Entmode was neither 1 nor 2.
            MsgBox("No Record Save")
        End If

    End Sub

End Class
