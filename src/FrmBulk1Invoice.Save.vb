Imports System.Data.SqlClient

Partial Public Class FrmBulk1Invoice
    Inherits System.Windows.Forms.Form

    Private Sub Save()
        Dim ADORec As New ADODB.Recordset
        Dim SalesCode As Double, SalTaxCode As Double, DISCODE As Double, RoundOffCode As Double, CASHCODE As Double, I As Integer, TotAmt As Double
        Dim Cnt As Integer
        Dim Rs As SqlDataReader
        Dim ADORs As SqlDataReader
        ' BNO holds the bill number, RefNo the document reference taken from BControl, and Str the
        ' year-control text. All three go into the bill number string and into the keys of every
        ' row written below.
        Dim BNO As Long, Ret As String, RefNo As Double, Str As String
        Dim Scate As String
        Dim Wt As Double, LessWt As Double, Amt As Double, TaxFlag As String, BillType As String
        Dim CusCode As Double, NetWt As Double, PureWt As Double, Pcs As Integer
        Dim TCusCode As Double
        ' A tax type must be chosen because it later decides between one IGST posting and a
        ' CGST/SGST split, through a comparison with "OTHERSTATE".
        If Trim(CboTaxType.Text) = "" Then
            MsgBox("Invalid Type")
            CboTaxType.Focus()
            Exit Sub
        End If
        Dim Str2 As String
        ' Each ParamControl value is read through Val, so a missing setting, blank text or
        ' non-numeric text all give 0 and stop the save before any database write. The three codes
        ' fetched here become the accounts for the discount, round-off and cash postings at the
        ' end.
        Str2 = conset.SKPARAMCONTROL("ROUNDOFFCODE", "ParamLong")
        If Val(Str2) = 0 Then
            MsgBox("Please Set ROUNDOFFCODE in ParamControl")
            Exit Sub
        End If
        RoundOffCode = Val(Str2)
        Str2 = conset.SKPARAMCONTROL("DiscountCode", "ParamLong")
        If Val(Str2) = 0 Then
            MsgBox("Please Set DISCOUNTCODE in ParamControl")
            Exit Sub
        End If
        DISCODE = Val(Str2)
        Str2 = conset.SKPARAMCONTROL("CASHCODE", "ParamLong")
        If Val(Str2) = 0 Then
            MsgBox("Please Set CASHCODE in ParamControl")
            Exit Sub
        End If
        CASHCODE = Val(Str2)
        ' The 'GASES' category row must exist and carry both account codes. The two codes are only
        ' checked here; the postings below take their accounts per line category from the
        ' aggregation query instead.
        Rs = conset.SKDATA("select * from category where categorycode='GASES'", conset.MainCon)
        If Rs.Read Then
            ' Appending "" before Val turns a NULL column into an empty string and then into 0, so
            ' a missing code fails the check that follows.
            SalesCode = Val(Rs("SalesCode") & "")
            SalTaxCode = Val(Rs("SalTaxCode") & "")
        Else
            MsgBox("Category Invalid")
            Exit Sub
        End If
        If Val(SalesCode) = 0 Or Val(SalTaxCode) = 0 Then
            MsgBox("Sales A/c or Sales Tax A/C no Exist")
            Exit Sub
        End If
        'Party
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Invalid Party Name") : Exit Sub
        'BILL DATE
        If DtpDcDate.Value > MainForm.DtpServerDate.Value Then MsgBox("Not Accept Future Date ") : Exit Sub
        'LINE POPULATE
        If Msf.Rows.Count <= 1 Then MsgBox("Invalid Items") : Exit Sub
        ' Ret stays empty unless Entmode is 1 (asks Save) or 2 (asks Edit). MsgBox returns 6 for
        ' Yes, so any other answer leads to "No Record Save".
        Ret = ""
        If Entmode = 1 Then
            Ret = MsgBox("Do You Want Save", vbQuestion + vbYesNo, "S.SOLSATRO")
        End If
        If Entmode = 2 Then
            Ret = MsgBox("Do You Want Edit", vbCritical + vbQuestion + vbYesNo, "S.SOLSATRO")
        End If
        If Ret = 6 Then
            ' From here any runtime error jumps to ErrSave. The labels at the end tell a normal
            ' finish from an error by whether Err.Description is empty.
            On Error GoTo ErrSave
            Dim RefCom As New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl", conset.MainCon)
            ' Cnt marks progress: 0 before the transactions exist, 1 once both are open, 2 after
            ' the line inserts. RollSave rolls back only when it is at least 1.
            Cnt = 0
            Dim Cnt2 As Integer = 0
            ' Polls BControl until it has a row whose Lok is anything but 'Y', meaning no other
            ' save holds the numbering flag. Each miss adds one to Cnt2, and after 1000 misses the
            ' user chooses to keep trying or give up. Cnt2 is never reset, so once past 1000 the
            ' question comes after every further miss.
            Do
                Rs = conset.SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", conset.TranCon)
                If Rs.Read Then
                    ' RefNo and Str read here are provisional; both are read again under an update
                    ' lock once the transaction has started.
                    If Rs("RefNo") Is DBNull.Value = False Then RefNo = Rs("RefNo")
                    Str = IIf(Rs("YearControl") & "" = "", "", Rs("YearControl"))
                    If Rs.IsClosed = False Then Rs.Close()
                    Exit Do
                End If
                If Rs.IsClosed = False Then Rs.Close()
                Cnt2 = Cnt2 + 1
                If Cnt2 >= 1000 Then
                    Dim Str1 As String
                    Str1 = MsgBox("Another Processing Going Do You Want Retry", vbQuestion + vbYesNo, "Lantalor Question?")
                    ' Str1 receives the MsgBox result, and 6 is the value returned for Yes.
                    If Str1 = 6 Then
                        Continue Do
                    Else
                        MsgBox("Sorry this Record Not Save")
                        Exit Sub
                    End If
                End If
            Loop
            ' Two transactions run side by side: TRANS on TranCon for every SqlClient write, and
            ' an ADO transaction on ADOMainCon. Both are committed together at Err1 or rolled back
            ' together at RollSave.
            TRANS = conset.TranCon.BeginTransaction
            conset.ADOMainCon.BeginTrans()
            Cnt = 1
            ' Connection.State is a ConnectionState value. Any non-zero state (Open is 1) counts
            ' as true here, so MainCon is closed and then opened fresh.
            If RefCom.Connection.State Then RefCom.Connection.Close()
            RefCom = New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl", conset.MainCon)
            RefCom.Connection.Open()
            RefCom.ExecuteNonQuery()
            ' The updlock hint makes SQL Server hold an update lock on the BControl row until
            ' TRANS ends, so a second save reading with the same hint waits here instead of taking
            ' the same numbers. MainForm.RSS is a reader shared through MainForm and is closed
            ' straight after use, because a SqlClient connection allows one open reader by
            ' default.
            MainForm.RSS = New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl with (updlock)", conset.TranCon, TRANS).ExecuteReader
            ' Defaults cover an empty BControl: bill number 1, RefNo 0 and a blank year control.
            ' Otherwise each counter is the stored value plus one, so SalesNo 57 gives BNO 58.
            BNO = 1
            RefNo = 0
            Str = ""
            If MainForm.RSS.Read Then
                If MainForm.RSS("SalesNo") Is DBNull.Value = False Then BNO = MainForm.RSS("SalesNo") + 1
                If MainForm.RSS("RefNo") Is DBNull.Value = False Then RefNo = MainForm.RSS("RefNo") + 1
                Str = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
            End If
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            ' StrSqlT is a MainForm-level command bound to TranCon and TRANS. Every write below
            ' reuses it by swapping CommandText, which keeps all of them in the same transaction.
            MainForm.StrSqlT = New SqlCommand("select * from BControl", conset.TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            ' Entmode 2 writes nothing here. Both modes write Lok and RefNo again once the bill
            ' number is settled.
            If Entmode = 2 Then
            Else
                ' The update has no WHERE clause, so it sets Lok='Y' and the new RefNo on every
                ' row of BControl.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & RefNo & ""
                MainForm.StrSqlT.ExecuteNonQuery()
            End If
            'this for auto sales bill
            If ChkAutoBill.Checked = False Then
                ' Manual numbering: the typed text goes through Val, so a blank entry, text or a
                ' cancelled prompt (which returns an empty string) gives 0. That jumps to
                ' RollSave, which undoes the Lok update above.
                BNO = Val(InputBox("Enter the BillNo"))
                If Val(BNO) <= 0 Then MsgBox("Invalid BillNo") : GoTo RollSave
            Else
                If RefCom.Connection.State Then RefCom.Connection.Close()
                ' Auto numbering takes the next number per branch from BranchBControl.SalesNos.
                ' The branch code is the number after the backtick in CboBranch's text. SalesNos
                ' 40 gives BNO 41, and the number is 1 when the branch has no row or a NULL
                ' counter.
                RefCom = New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BranchBControl where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), conset.MainCon)
                RefCom.Connection.Open()
                RefCom.ExecuteNonQuery()
                MainForm.RSS = RefCom.ExecuteReader
                BNO = 1
                If MainForm.RSS.Read Then
                    If MainForm.RSS("SalesNos") Is DBNull.Value = False Then BNO = MainForm.RSS("SalesNos") + 1
                End If
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            End If
Again:
            ' Looks for a live (not deleted) bill from either invoice entry point with the same
            ' number, branch and year control. For a manual number this ends the save. For an auto
            ' number it raises BNO and checks again, so with 41 and 42 already taken the loop
            ' stops at 43.
            Rs = conset.SKDATA("Select * from " & conset.TRANDB & ".Dbo.GASSALES with (nolock) where isnull(Entrypoint,'') in('INVOICE ENTRY','BULK1 INVOICE ENTRY') and isnull(de,'')<>'Y' and RecIssno=" & BNO & " and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and YearControl='" & Str & "'", conset.MainCon)
            If Rs.Read Then
                If ChkAutoBill.Checked = False Then
                    MsgBox("This BillNo Already Exist")
                    GoTo RollSave
                Else
                    BNO = BNO + 1
                    GoTo Again
                End If
            End If
            ' Both branches store RefNo and keep Lok='Y'. Only the auto branch writes the final
            ' BNO back to BranchBcontrol.SalesNos, so the next auto bill starts one past the
            ' number actually used after skipping. Manual numbers leave the branch counter as it
            ' was.
            If ChkAutoBill.Checked = False Then
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & RefNo & ""
                MainForm.StrSqlT.ExecuteNonQuery()
            Else
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & RefNo & ""
                MainForm.StrSqlT.ExecuteNonQuery()
                MainForm.StrSqlT.CommandText = "Update BranchBcontrol set Lok='Y',SalesNos=" & BNO & " where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                MainForm.StrSqlT.ExecuteNonQuery()
            End If
            'AddLines
            With Msf
                ' Row 0 of Msf is never saved, which matches the earlier check that fewer than two
                ' rows means no items. Each grid row becomes one GASSALES row with RecIss 'I'.
                For I = 1 To .Rows.Count - 1
                    ' StrColumn and StrInsert are built in step: each column name appended needs
                    ' exactly one value at the same position, and only the final "RecIss" pair has
                    ' no trailing comma. The party code is the number after the backtick in
                    ' CmbParty's text, so "Party`125" gives 125. Text with no backtick makes InStr
                    ' return 0, Mid then starts at position 1, and Val reads the whole name, which
                    ' is 0 unless it begins with digits.
                    StrColumn = "CusCode," : StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))
                    ' Dates are written as dd/MMM/yyyy text. The aggregation query matches RDate
                    ' using the same format, so the two must stay identical.
                    StrColumn = StrColumn & "RDate," : StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                    ' Grid columns map by fixed index: 1 DC number, 3 gas name, 4 type name, 5
                    ' product code, 6 tag type, 7 pieces, 8 rate, 9 amount, 10 tax percent, 11
                    ' tax, 12 total. Columns 13 to 16 and 18 hold the challan's RefNo, branch,
                    ' RecIssNo, year control and bill number, 17 the challan date, 20 the HSN code
                    ' and 21 the category code. Moving a grid column shifts these values without
                    ' any error.
                    StrColumn = StrColumn & "DCNo," : StrInsert = StrInsert & "'" & Replace(Trim(.Item(I, 1) & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "DcDate," : StrInsert = StrInsert & "'" & Replace(Format(.Item(I, 17), "dd/MMM/yyyy"), "'", "''") & "',"
                    StrColumn = StrColumn & "GasName," : StrInsert = StrInsert & "'" & Replace(Trim(.Item(I, 3) & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "HSNCode," : StrInsert = StrInsert & "'" & Replace(Trim(.Item(I, 20) & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "CategoryCode," : StrInsert = StrInsert & "'" & Replace(Trim(.Item(I, 21) & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "TypeName," : StrInsert = StrInsert & "'" & Replace(Trim(.Item(I, 4) & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "ProCode," : StrInsert = StrInsert & "" & Val(Trim(.Item(I, 5) & "")) & ","
                    StrColumn = StrColumn & "TagType," : StrInsert = StrInsert & "" & Val(Trim(.Item(I, 6) & "")) & ","
                    ' Numeric cells go through Val, so an empty or non-numeric cell saves as 0.
                    ' Format then fixes the decimals: pieces "2" becomes 2.000 and rate "12.5"
                    ' becomes 12.50.
                    StrColumn = StrColumn & "Pieces," : StrInsert = StrInsert & "" & Format(Val(Trim(.Item(I, 7) & "")), "0.000") & ","
                    StrColumn = StrColumn & "Rate," : StrInsert = StrInsert & "" & Format(Val(Trim(.Item(I, 8) & "")), "0.00") & ","
                    StrColumn = StrColumn & "Amount," : StrInsert = StrInsert & "" & Format(Val(Trim(.Item(I, 9) & "")), "0.00") & ","
                    StrColumn = StrColumn & "TaxPer," : StrInsert = StrInsert & "" & Format(Val(Trim(.Item(I, 10) & "")), "0.00") & ","
                    StrColumn = StrColumn & "Tax," : StrInsert = StrInsert & "" & Format(Val(Trim(.Item(I, 11) & "")), "0.00") & ","
                    StrColumn = StrColumn & "Total," : StrInsert = StrInsert & "" & Format(Val(Trim(.Item(I, 12) & "")), "0.00") & ","
                    StrColumn = StrColumn & "DCRefNo," : StrInsert = StrInsert & "" & Val(Trim(.Item(I, 13) & "")) & ","
                    StrColumn = StrColumn & "DCBranch," : StrInsert = StrInsert & "" & Val(Trim(.Item(I, 14) & "")) & ","
                    StrColumn = StrColumn & "DcRecIssNo," : StrInsert = StrInsert & "" & Val(Trim(.Item(I, 15) & "")) & ","
                    StrColumn = StrColumn & "DCYearControl," : StrInsert = StrInsert & "'" & Replace(Trim(.Item(I, 16) & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "DCBillNo," : StrInsert = StrInsert & "'" & Replace(Trim(.Item(I, 18) & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "DCTYPE," : StrInsert = StrInsert & "'" & Replace(Trim(CboDcType.Text), "'", "''") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    ' The bill number text is "S1", then the cash counter code, the numeric bill
                    ' number, a hyphen, the year control and the branch code, with no other
                    ' separators. Counter C2, bill 42, year control Y1 and branch 3 give
                    ' "S1C242-Y13". The same expression is rebuilt for the GASDC, discount,
                    ' round-off, credit, outstanding and cash rows and must match in each.
                    StrInsert = StrInsert & "'S1" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(BNO) & "-" & Str & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                    StrColumn = StrColumn & "BType,"
                    StrInsert = StrInsert & "'SA',"
                    ' Bill type is 'CR' only when the trimmed combo text is exactly "CREDIT".
                    ' Every other value, including blank, saves as cash 'C'.
                    StrColumn = StrColumn & "BillType," : If Trim(CboBillType.Text) = "CREDIT" Then StrInsert = StrInsert & "'CR'," Else StrInsert = StrInsert & "'C',"
                    StrColumn = StrColumn & "flag," : StrInsert = StrInsert & "'SA',"
                    StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & "" & RefNo & ","
                    StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & "" & BNO & ","
                    StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "'" & Str & "',"
                    ' The form's discount and round-off are copied onto every line row as they
                    ' are, not split across the lines.
                    StrColumn = StrColumn & "Discount," : StrInsert = StrInsert & "" & Format(Val(TxtDiscount.Text), "0.00") & ","
                    StrColumn = StrColumn & "RoundOff," : StrInsert = StrInsert & "" & Format(Val(TxtRndOff.Text), "0.00") & ","
                    ' IntLineSet stores the grid row index, starting at 1, so the lines keep their
                    ' entry order.
                    StrColumn = StrColumn & "IntLineSet," : StrInsert = StrInsert & "" & I & ","
                    StrColumn = StrColumn & "Node_Id," : StrInsert = StrInsert & "'" & conset.Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode," : StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                    StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    ' Update date and time come from the local clock, not the server date used to
                    ' check the bill date. The time is not zero-padded, so 9:05:07 is written as
                    ' "9:5:7".
                    StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    ' upstaff is the numeric user code shown in frmSKSUNMAIN.lblusercode; a blank
                    ' label saves as 0 through Val.
                    StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "ProjectCode," : StrInsert = StrInsert & "16,"
                    StrColumn = StrColumn & "DespatchDate," : StrInsert = StrInsert & "'" & Replace(Trim(TxtDespatchDate.Text), "'", "''") & "',"
                    StrColumn = StrColumn & "TransportDetails," : StrInsert = StrInsert & "'" & Replace(Trim(TxtTransport.Text), "'", "''") & "',"
                    StrColumn = StrColumn & "Vehicle," : StrInsert = StrInsert & "'" & Replace(Trim(TxtVehicle.Text), "'", "''") & "',"
                    StrColumn = StrColumn & "TaxType," : StrInsert = StrInsert & "'" & Replace(Trim(CboTaxType.Text), "'", "''") & "',"
                    ' The duplicate check at Again searches for this entry point together with
                    ' 'INVOICE ENTRY'. Bills from both screens therefore share one number range
                    ' per branch and year control.
                    StrColumn = StrColumn & "EntryPoint," : StrInsert = StrInsert & "'BULK1 INVOICE ENTRY',"
                    StrColumn = StrColumn & "RecIss" : StrInsert = StrInsert & "'I'"
                    MainForm.StrSqlT.CommandText = "insert into GASSALES(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' Str2 is reused here as a WHERE fragment that pins the exact challan line
                    ' behind the grid row, using the challan values in columns 1, 3 to 6 and 13 to
                    ' 18. Column 17 is matched against GASDC.RDate, the same value saved above as
                    ' DcDate.
                    Str2 = " and DCNo='" & Replace(Trim(.Item(I, 1) & ""), "'", "''") & "' and RDate='" & Replace(Format(.Item(I, 17), "dd/MMM/yyyy"), "'", "''") & "' and GasName='" & Replace(Trim(.Item(I, 3) & ""), "'", "''") & "' and TypeName='" & Replace(Trim(.Item(I, 4) & ""), "'", "''") & "' and ProCode=" & Val(Trim(.Item(I, 5) & "")) & ""
                    Str2 = Str2 & " and TagType=" & Val(Trim(.Item(I, 6) & "")) & " and RefNo=" & Val(Trim(.Item(I, 13) & "")) & " and Branch=" & Val(Trim(.Item(I, 14) & "")) & " and RecIssNo=" & Val(Trim(.Item(I, 15) & "")) & " and YearControl='" & Replace(Trim(.Item(I, 16) & ""), "'", "''") & "' and BillNo='" & Replace(Trim(.Item(I, 18) & ""), "'", "''") & "' "
                    ' Marks the matching challan row as adjusted to this bill, storing the bill
                    ' number, branch, RefNo, date and RecIssNo. Because of the Adjt<>'Y' guard, a
                    ' challan already adjusted elsewhere is left unchanged; the statement then
                    ' affects no rows and raises no error.
                    MainForm.StrSqlT.CommandText = "UpDate GASDC Set Transfered='',Adjt='Y',AdjtBillNo ='S1" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(BNO) & "-" & Str & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',AdjtBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ",AdjtRefNo = " & RefNo & ",AdjtDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',AdjtUpDated='" & Now.ToString("dd/MMM/yyyy") & "',AdjtUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',AdjtRecIssNo=" & BNO & ",AdjtYearControl='" & Str & "' where isnull(Adjt,'')<>'Y' and isnull(de,'')<>'Y' " & Str2
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' This runs after the GASDC update. Its subquery filters on the same Str2 but
                    ' not on Adjt, so it still finds the challan rows just adjusted and stamps
                    ' LBillDate on their SubProduct records in the conset.MAINDB database.
                    MainForm.StrSqlT.CommandText = "UpDate " & conset.MAINDB & ".Dbo.SubProduct Set LBillDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',Transfered='' where SubCode in(select subcode from GasDC where isnull(de,'')<>'Y' " & Str2 & ") "
                    MainForm.StrSqlT.ExecuteNonQuery()
                Next I
            End With
            'salesentry
            Cnt = 2
            Dim Scate1 As String
            ' Scate and Scate1 supply the flag for the sales part ('S') and the sales-return part
            ' ('SR') of the query below. The tax parts use the literal 'T'.
            Scate = "S"
            Scate1 = "SR"
            'Sales
            Str2 = "select (Select top 1 SalTaxCGSTCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) CGSTCODE,"
            Str2 = Str2 & "(Select top 1 SalTaxSGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) SGSTCODE,"
            Str2 = Str2 & "(Select top 1 SalTaxIGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) IGSTCODE,"
            ' Columns the loop reads but GASSALES does not supply are filled with constants: an
            ' empty companyid and zero lesswt, netwt and purewt. This keeps every part's column
            ' list in the same order, which UNION ALL requires.
            Str2 = Str2 & "Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'R' RecIss,'" & Trim(Scate) & "' flag,BillType,"
            Str2 = Str2 & "isnull(sum(isnull(pieces,0)),0) Pcs,ISNULL(CusCode,0) TCusCode,"
            Str2 = Str2 & "(Select top 1 SalesCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,"
            Str2 = Str2 & "isnull(sum(isnull(amount,0)),0) Amount,"
            Str2 = Str2 & "ISNULL(sum(ISNULL(weight,0)),0) Wt,0 LessWt,0 NetWt,0 PureWt "
            ' The filter ties the totals to this bill alone: date, RefNo, bill number, year
            ' control, branch and cash counter must all equal the values just written. Any change
            ' to how these are formatted in the line insert has to be repeated here.
            Str2 = Str2 & "from " & conset.TRANDB & ".Dbo.Gassales D with (nolock) where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and refno=" & RefNo & " and recissno=" & BNO & "  and RecIss='I' and yearcontrol='" & Str & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "' group by CusCode,BillType,RecIssNo,Branch,RecIssno,BillNo,CategoryCode"
            Str2 = Str2 & " union all "
            Str2 = Str2 & "select (Select top 1 SalTaxCGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) CGSTCODE,"
            Str2 = Str2 & "(Select top 1 SalTaxSGSTCODE from " & conset.MAINDB & ".Dbo.Category with (nolock)  where categorycode=D.CategoryCode) SGSTCODE,"
            Str2 = Str2 & "(Select top 1 SalTaxIGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) IGSTCODE,"
            Str2 = Str2 & "Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'R' RecIss,'T' flag,BillType,0 Pcs,ISNULL(CusCode,0) TCusCode,"
            ' Tax parts return 0 pieces and 0 weight, so quantities are counted once on the sales
            ' rows, while Amount holds the summed Tax column.
            Str2 = Str2 & "(Select top 1 SalTaxCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,isnull(sum(isnull(Tax,0)),0) Amount,0 Wt,0 LessWt,0 NetWt,0 PureWt from " & conset.TRANDB & ".Dbo.Gassales D with (nolock)  where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "'"
            Str2 = Str2 & " and refno=" & RefNo & "  and recissno=" & BNO & " and RecIss='I' and yearcontrol='" & Str & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "' group by CusCode,BillType,RecIssno,Branch,BillNo,CategoryCode"
            Str2 = Str2 & " union all "
            'salesreturn
            Str2 = Str2 & " select (Select top 1 SalRetTaxCGSTCODE from " & conset.MAINDB & ".Dbo.Category with (nolock)  where categorycode=D.CategoryCode) CGSTCODE,"
            Str2 = Str2 & "(Select top 1 SalRetTaxSGSTCODE from " & conset.MAINDB & ".Dbo.Category with (nolock)  where categorycode=D.CategoryCode) SGSTCODE,"
            Str2 = Str2 & "(Select top 1 SalRetTaxIGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) IGSTCODE,"
            ' The line inserts in this method always write RecIss 'I', so these return parts match
            ' only GASSALES rows that carry 'R' under the same keys.
            Str2 = Str2 & "Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'I' RecIss,'" & Trim(Scate1) & "' flag,BillType,isnull(sum(isnull(pieces,0)),0) Pcs,ISNULL(CusCode,0) TCusCode,(Select top 1 SalReturnCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,isnull(sum(isnull(amount,0)),0) Amount,ISNULL(sum(ISNULL(weight,0)),0) Wt,0 LessWt,0 NetWt,0 PureWt from " & conset.TRANDB & ".Dbo.Gassales D with (nolock) where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and refno=" & RefNo & "  and recissno=" & BNO & " and RecIss='R' and yearcontrol='" & Str & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "' group by CusCode,BillType,RecIssno,Branch,BillNo,CategoryCode"
            Str2 = Str2 & " union all "
            Str2 = Str2 & "select (Select top 1 SalRetTaxCGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) CGSTCODE,"
            Str2 = Str2 & "(Select top 1 SalRetTaxSGSTCODE from " & conset.MAINDB & ".Dbo.Category with (nolock)  where categorycode=D.CategoryCode) SGSTCODE,"
            Str2 = Str2 & "(Select top 1 SalRetTaxIGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) IGSTCODE,"
            Str2 = Str2 & "Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'I' RecIss,'T' flag,BillType,0 Pcs,ISNULL(CusCode,0) TCusCode,(Select top 1 SalRetTaxCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,isnull(sum(isnull(Tax,0)),0) Amount,0 Wt,0 LessWt,0 NetWt,0 PureWt from " & conset.TRANDB & ".Dbo.Gassales D with (nolock)  where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and refno=" & RefNo & "  and recissno=" & BNO & " and RecIss='R' and yearcontrol='" & Str & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "'  and isnull(Billtype,'') in ('SR') group by CusCode,BillType,RecIssno,Branch,BillNo,CategoryCode"
            Str2 = Str2 & " union all "
            Str2 = Str2 & "select (Select top 1 SalTaxCGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) CGSTCODE,"
            Str2 = Str2 & "(Select top 1 SalTaxSGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) SGSTCODE,"
            Str2 = Str2 & "(Select top 1 SalTaxIGSTCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) IGSTCODE,"
            Str2 = Str2 & "Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'R' RecIss,'T' flag,BillType,0 Pcs,ISNULL(CusCode,0) TCusCode,(Select top 1 SalTaxCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,isnull(sum(isnull(Tax,0)),0) Amount,0 Wt,0 LessWt,0 NetWt,0 PureWt from " & conset.TRANDB & ".Dbo.Gassales D with (nolock)  where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and refno=" & RefNo & "  and recissno=" & BNO & " and RecIss='R' and yearcontrol='" & Str & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "' and isnull(Billtype,'') not in ('SR') group by CusCode,BillType,RecIssno,Branch,BillNo,CategoryCode"
            ' The query runs on BackCon, a separate connection, while the new GASSALES rows are
            ' still uncommitted inside TRANS. The nolock hints let it read those rows instead of
            ' waiting on the transaction's locks. Without them the read would wait on this
            ' method's own open transaction until it timed out.
            ADORs = conset.SKDATA(Str2, conset.BackCon)
            R = 0
            TotAmt = 0
            ' Each aggregated row becomes one Collection posting, or two for a tax row that is not
            ' OTHERSTATE. All of them go through StrSqlT inside TRANS.
            Do While ADORs.Read
                If UCase(Trim(ADORs("RecIss") & "")) = "R" Then
                    TotAmt = TotAmt + (Val(ADORs("Amount") & ""))
                Else
                    TotAmt = TotAmt - Val(ADORs("Amount") & "")
                End If
                ' The query is filtered on recissno = BNO, so this assignment gives back the same
                ' bill number.
                BNO = Val(ADORs("RecIssNo") & "")
                ' Every field is reset before the row is read, so a NULL column gives 0 or blank
                ' instead of the previous row's value.
                TCusCode = 0
                CusCode = 0
                Amt = 0
                Wt = 0
                LessWt = 0
                NetWt = 0
                PureWt = 0
                Pcs = 0
                TaxFlag = ""
                BillType = ""
                If ADORs("tcuscode") Is DBNull.Value = False Then TCusCode = ADORs("tcuscode")
                ' Tax rows do not use this Code value; their account comes from the IGST, CGST or
                ' SGST code instead.
                If ADORs("code") Is DBNull.Value = False Then CusCode = ADORs("code")  'Categorysales code
                If ADORs("amount") Is DBNull.Value = False Then Amt = ADORs("amount") 'Category Sales Amount
                If ADORs("wt") Is DBNull.Value = False Then Wt = ADORs("wt")
                If ADORs("lesswt") Is DBNull.Value = False Then LessWt = ADORs("lesswt")
                If ADORs("netwt") Is DBNull.Value = False Then NetWt = ADORs("netwt")
                If ADORs("purewt") Is DBNull.Value = False Then PureWt = ADORs("purewt")
                If ADORs("pcs") Is DBNull.Value = False Then Pcs = ADORs("pcs")
                If ADORs("flag") Is DBNull.Value = False Then TaxFlag = ADORs("flag")
                If ADORs("BillType") Is DBNull.Value = False Then BillType = ADORs("BillType")
                'Sales Tax
                If UCase(Trim(TaxFlag)) = "T" Then
                    ' For "OTHERSTATE" (compared case-insensitively) the tax goes as one IGST row
                    ' for the full amount. Any other tax type splits it into a CGST row and an
                    ' SGST row of half each, so tax of 18.50 posts 9.25 twice.
                    If UCase(Trim(CboTaxType.Text)) = "OTHERSTATE" Then
                        StrColumn = "CusCode," : StrInsert = Val(ADORs("IGSTCode") & "")
                        StrColumn = StrColumn & "RDate," : StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "BillNo," : StrInsert = StrInsert & "'" & Replace(Trim(ADORs("Billno") & ""), "'", "''") & "',"
                        StrColumn = StrColumn & "Pieces," : StrInsert = StrInsert & "" & Format(Val(Pcs), "0.0") & ","
                        StrColumn = StrColumn & "Weight," : StrInsert = StrInsert & "" & Format(Val(Wt), "0.00") & ","
                        StrColumn = StrColumn & "LessWeight," : StrInsert = StrInsert & "" & Format(Val(LessWt), "0.00") & ","
                        StrColumn = StrColumn & "NetWeight," : StrInsert = StrInsert & "" & Format(Val(NetWt), "0.00") & ","
                        StrColumn = StrColumn & "PureWeight," : StrInsert = StrInsert & "" & Format(Val(PureWt), "0.00") & ","
                        StrColumn = StrColumn & "Amount,"
                        ' A negative total is negated before formatting, so -50 is written as
                        ' 50.00. The direction of the posting is carried by RecIss, not by the
                        ' sign.
                        If Val(Amt) > 0 Then
                            StrInsert = StrInsert & "" & Format(Val(Amt), "0.00") & ","
                        Else
                            StrInsert = StrInsert & "" & Format(Val(Amt) * -1, "0.00") & ","
                        End If
                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'" & UCase(Trim(TaxFlag)) & "',"
                        StrColumn = StrColumn & "TaxID,"
                        StrInsert = StrInsert & "'IGST',"
                        StrColumn = StrColumn & "CategoryCode,"
                        StrInsert = StrInsert & "'" & Replace(Trim(ADORs("CategoryCode") & ""), "'", "''") & "',"
                        StrColumn = StrColumn & "BillType,"
                        StrInsert = StrInsert & "'" & UCase(Trim(BillType)) & "',"
                        StrColumn = StrColumn & "TCusCode," : StrInsert = StrInsert & "" & Val(TCusCode) & ","
                        StrColumn = StrColumn & "EntryPoint," : StrInsert = StrInsert & "'BULK1 INVOICE ENTRY',"
                        StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & "" & RefNo & ","
                        StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & "" & BNO & ","
                        StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "'" & Str & "',"
                        StrColumn = StrColumn & "Node_Id," : StrInsert = StrInsert & "'" & conset.Node_Id & "',"
                        StrColumn = StrColumn & "CashCounterCode," : StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                        ' Every part of the query returns companyid as an empty string, so this
                        ' column is written as ''.
                        StrColumn = StrColumn & "CompanyID," : StrInsert = StrInsert & "'" & Trim(ADORs("CompanyID") & "") & "',"
                        StrColumn = StrColumn & "CompCode," : StrInsert = StrInsert & "'" & UCase(Trim(conset.compcode)) & "',"
                        StrColumn = StrColumn & "branch," : StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                        StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                        StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "ProjectCode," : StrInsert = StrInsert & "16,"
                        ' RecIss comes from the query row, not the form: 'R' for the sums of issue
                        ' rows and 'I' for the return-side sums.
                        StrColumn = StrColumn & "RecIss" : StrInsert = StrInsert & "'" & Trim(ADORs("RecIss") & "") & "'"
                        MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()
                    Else
                        ' The CGST row and the SGST row below are the same apart from the account
                        ' code and TaxID. A column added to one has to be added to the other.
                        StrColumn = "CusCode," : StrInsert = Val(ADORs("CGSTCode") & "")
                        StrColumn = StrColumn & "RDate," : StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "BillNo," : StrInsert = StrInsert & "'" & Replace(Trim(ADORs("Billno") & ""), "'", "''") & "',"
                        StrColumn = StrColumn & "Pieces," : StrInsert = StrInsert & "" & Format(Val(Pcs), "0.0") & ","
                        StrColumn = StrColumn & "Weight," : StrInsert = StrInsert & "" & Format(Val(Wt), "0.00") & ","
                        StrColumn = StrColumn & "LessWeight," : StrInsert = StrInsert & "" & Format(Val(LessWt), "0.00") & ","
                        StrColumn = StrColumn & "NetWeight," : StrInsert = StrInsert & "" & Format(Val(NetWt), "0.00") & ","
                        StrColumn = StrColumn & "PureWeight," : StrInsert = StrInsert & "" & Format(Val(PureWt), "0.00") & ","
                        StrColumn = StrColumn & "Amount,"
                        If Val(Amt) > 0 Then
                            StrInsert = StrInsert & "" & Format(Val(Amt) / 2, "0.00") & ","
                        Else
                            StrInsert = StrInsert & "" & Format((Val(Amt) / 2) * -1, "0.00") & ","
                        End If
                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'" & UCase(Trim(TaxFlag)) & "',"
                        StrColumn = StrColumn & "TaxID,"
                        StrInsert = StrInsert & "'CGST',"
                        StrColumn = StrColumn & "CategoryCode,"
                        StrInsert = StrInsert & "'" & Replace(Trim(ADORs("CategoryCode") & ""), "'", "''") & "',"
                        StrColumn = StrColumn & "BillType,"
                        StrInsert = StrInsert & "'" & UCase(Trim(BillType)) & "',"
                        StrColumn = StrColumn & "TCusCode," : StrInsert = StrInsert & "" & Val(TCusCode) & ","
                        StrColumn = StrColumn & "EntryPoint," : StrInsert = StrInsert & "'BULK1 INVOICE ENTRY',"
                        StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & "" & RefNo & ","
                        StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & "" & BNO & ","
                        StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "'" & Str & "',"
                        StrColumn = StrColumn & "Node_Id," : StrInsert = StrInsert & "'" & conset.Node_Id & "',"
                        StrColumn = StrColumn & "CashCounterCode," : StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                        StrColumn = StrColumn & "CompanyID," : StrInsert = StrInsert & "'" & Trim(ADORs("CompanyID") & "") & "',"
                        StrColumn = StrColumn & "CompCode," : StrInsert = StrInsert & "'" & UCase(Trim(conset.compcode)) & "',"
                        StrColumn = StrColumn & "branch," : StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                        StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                        StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "ProjectCode," : StrInsert = StrInsert & "16,"
                        StrColumn = StrColumn & "RecIss" : StrInsert = StrInsert & "'" & Trim(ADORs("RecIss") & "") & "'"
                        MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()
                        StrColumn = "CusCode," : StrInsert = Val(ADORs("SGSTCode") & "")
                        StrColumn = StrColumn & "RDate," : StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "BillNo," : StrInsert = StrInsert & "'" & Replace(Trim(ADORs("Billno") & ""), "'", "''") & "',"
                        StrColumn = StrColumn & "Pieces," : StrInsert = StrInsert & "" & Format(Val(Pcs), "0.0") & ","
                        StrColumn = StrColumn & "Weight," : StrInsert = StrInsert & "" & Format(Val(Wt), "0.00") & ","
                        StrColumn = StrColumn & "LessWeight," : StrInsert = StrInsert & "" & Format(Val(LessWt), "0.00") & ","
                        StrColumn = StrColumn & "NetWeight," : StrInsert = StrInsert & "" & Format(Val(NetWt), "0.00") & ","
                        StrColumn = StrColumn & "PureWeight," : StrInsert = StrInsert & "" & Format(Val(PureWt), "0.00") & ","
                        StrColumn = StrColumn & "Amount,"
                        If Val(Amt) > 0 Then
                            StrInsert = StrInsert & "" & Format(Val(Amt) / 2, "0.00") & ","
                        Else
                            StrInsert = StrInsert & "" & Format((Val(Amt) / 2) * -1, "0.00") & ","
                        End If
                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'" & UCase(Trim(TaxFlag)) & "',"
                        StrColumn = StrColumn & "TaxID,"
                        StrInsert = StrInsert & "'SGST',"
                        StrColumn = StrColumn & "CategoryCode,"
                        StrInsert = StrInsert & "'" & Replace(Trim(ADORs("CategoryCode") & ""), "'", "''") & "',"
                        StrColumn = StrColumn & "BillType,"
                        StrInsert = StrInsert & "'" & UCase(Trim(BillType)) & "',"
                        StrColumn = StrColumn & "TCusCode," : StrInsert = StrInsert & "" & Val(TCusCode) & ","
                        StrColumn = StrColumn & "EntryPoint," : StrInsert = StrInsert & "'BULK1 INVOICE ENTRY',"
                        StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & "" & RefNo & ","
                        StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & "" & BNO & ","
                        StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "'" & Str & "',"
                        StrColumn = StrColumn & "Node_Id," : StrInsert = StrInsert & "'" & conset.Node_Id & "',"
                        StrColumn = StrColumn & "CashCounterCode," : StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                        StrColumn = StrColumn & "CompanyID," : StrInsert = StrInsert & "'" & Trim(ADORs("CompanyID") & "") & "',"
                        StrColumn = StrColumn & "CompCode," : StrInsert = StrInsert & "'" & UCase(Trim(conset.compcode)) & "',"
                        StrColumn = StrColumn & "branch," : StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                        StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                        StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "ProjectCode," : StrInsert = StrInsert & "16,"
                        StrColumn = StrColumn & "RecIss" : StrInsert = StrInsert & "'" & Trim(ADORs("RecIss") & "") & "'"
                        MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If
                Else
                    ' Non-tax rows post the sales or sales-return amount to the category account
                    ' held in CusCode. Unlike tax rows, they have no TaxID column.
                    StrColumn = "CusCode," : StrInsert = CusCode
                    StrColumn = StrColumn & "RDate," : StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo," : StrInsert = StrInsert & "'" & Replace(Trim(ADORs("Billno") & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "Pieces," : StrInsert = StrInsert & "" & Format(Val(Pcs), "0.0") & ","
                    StrColumn = StrColumn & "Weight," : StrInsert = StrInsert & "" & Format(Val(Wt), "0.00") & ","
                    StrColumn = StrColumn & "LessWeight," : StrInsert = StrInsert & "" & Format(Val(LessWt), "0.00") & ","
                    StrColumn = StrColumn & "NetWeight," : StrInsert = StrInsert & "" & Format(Val(NetWt), "0.00") & ","
                    StrColumn = StrColumn & "PureWeight," : StrInsert = StrInsert & "" & Format(Val(PureWt), "0.00") & ","
                    StrColumn = StrColumn & "Amount,"
                    If Val(Amt) > 0 Then
                        StrInsert = StrInsert & "" & Format(Val(Amt), "0.00") & ","
                    Else
                        StrInsert = StrInsert & "" & Format(Val(Amt) * -1, "0.00") & ","
                    End If
                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'" & UCase(Trim(TaxFlag)) & "',"
                    StrColumn = StrColumn & "CategoryCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(ADORs("CategoryCode") & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "BillType,"
                    StrInsert = StrInsert & "'" & UCase(Trim(BillType)) & "',"
                    StrColumn = StrColumn & "TCusCode," : StrInsert = StrInsert & "" & Val(TCusCode) & ","
                    StrColumn = StrColumn & "EntryPoint," : StrInsert = StrInsert & "'BULK1 INVOICE ENTRY',"
                    StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & "" & RefNo & ","
                    StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & "" & BNO & ","
                    StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "'" & Str & "',"
                    StrColumn = StrColumn & "Node_Id," : StrInsert = StrInsert & "'" & conset.Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode," : StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                    StrColumn = StrColumn & "CompanyID," : StrInsert = StrInsert & "'" & Trim(ADORs("CompanyID") & "") & "',"
                    StrColumn = StrColumn & "CompCode," : StrInsert = StrInsert & "'" & UCase(Trim(conset.compcode)) & "',"
                    StrColumn = StrColumn & "branch," : StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "ProjectCode," : StrInsert = StrInsert & "16,"
                    StrColumn = StrColumn & "RecIss" : StrInsert = StrInsert & "'" & Trim(ADORs("RecIss") & "") & "'"
                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
            Loop
            ' The discount posts to the DiscountCode account with flag 'LS' and the form's total
            ' quantity as pieces. A positive discount is written with RecIss 'I' and a negative
            ' one with 'R', and the amount is always positive, so -25 gives 25.00 with 'R'.
            If Val(TxtDiscount.Text) <> 0 Then
                StrColumn = "CusCode," : StrInsert = DISCODE
                StrColumn = StrColumn & "RDate," : StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'S1" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(BNO) & "-" & Str & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                StrColumn = StrColumn & "Pieces," : StrInsert = StrInsert & "" & Format(Val(TxtTotQty.Text), "0.000") & ","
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
                StrColumn = StrColumn & "TCusCode," : StrInsert = StrInsert & "" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & "" & RefNo & ","
                StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & "" & BNO & ","
                StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "'" & Str & "',"
                StrColumn = StrColumn & "Node_Id," : StrInsert = StrInsert & "'" & conset.Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode," : StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "ProjectCode," : StrInsert = StrInsert & "16,"
                StrColumn = StrColumn & "EntryPoint," : StrInsert = StrInsert & "'BULK1 INVOICE ENTRY',"
                StrColumn = StrColumn & "RecIss"
                If Val(TxtDiscount.Text) < 0 Then
                    StrInsert = StrInsert & "'R'"
                Else
                    StrInsert = StrInsert & "'I'"
                End If
                MainForm.StrSqlT.CommandText = "insert into collection (" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
            End If
            ' Round-off goes the opposite way to the discount: a positive round-off is RecIss 'R'
            ' and a negative one is 'I'. So 0.40 posts 0.40 as 'R', and -0.40 posts 0.40 as 'I'.
            ' Its flag is 'RO'.
            If Val(TxtRndOff.Text) <> 0 Then
                StrColumn = "CusCode," : StrInsert = RoundOffCode
                StrColumn = StrColumn & "RDate," : StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'S1" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(BNO) & "-" & Str & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                StrColumn = StrColumn & "Pieces," : StrInsert = StrInsert & "" & Format(Val(TxtTotQty.Text), "0.000") & ","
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
                StrColumn = StrColumn & "TCusCode," : StrInsert = StrInsert & "" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & "" & RefNo & ","
                StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & "" & BNO & ","
                StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "'" & Str & "',"
                StrColumn = StrColumn & "Node_Id," : StrInsert = StrInsert & "'" & conset.Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode," : StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "ProjectCode," : StrInsert = StrInsert & "16,"
                StrColumn = StrColumn & "EntryPoint," : StrInsert = StrInsert & "'BULK1 INVOICE ENTRY',"
                StrColumn = StrColumn & "RecIss"
                If Val(TxtRndOff.Text) < 0 Then
                    StrInsert = StrInsert & "'I'"
                Else
                    StrInsert = StrInsert & "'R'"
                End If
                MainForm.StrSqlT.CommandText = "insert into collection (" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
            End If
            ' Credit bills post the total to the party's own account with flag 'CR' and also open
            ' an OutStanding entry. Other bills post the total to the cash account instead. A
            ' total of 0 writes neither.
            If Trim(CboBillType.Text) = "CREDIT" And Val(TxtTotal.Text) <> 0 Then
                StrColumn = "CusCode," : StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))
                StrColumn = StrColumn & "RDate," : StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'S1" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(BNO) & "-" & Str & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                StrColumn = StrColumn & "Pieces," : StrInsert = StrInsert & "" & Format(Val(TxtTotQty.Text), "0.000") & ","
                StrColumn = StrColumn & "Amount,"
                If Val(TxtTotal.Text) < 0 Then
                    StrInsert = StrInsert & "" & Format(Val(TxtTotal.Text) * -1, "0.00") & ","
                Else
                    StrInsert = StrInsert & "" & Format(Val(TxtTotal.Text), "0.00") & ","
                End If
                StrColumn = StrColumn & "BillType,"
                ' Inside this branch CboBillType is already known to be "CREDIT", so this always
                ' writes 'CR'.
                If Trim(CboBillType.Text) = "CREDIT" Then
                    StrInsert = StrInsert & "'CR',"
                Else
                    StrInsert = StrInsert & "'C',"
                End If
                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'CR',"
                StrColumn = StrColumn & "TCusCode," : StrInsert = StrInsert & "" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & "" & RefNo & ","
                StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & "" & BNO & ","
                StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "'" & Str & "',"
                StrColumn = StrColumn & "Node_Id," : StrInsert = StrInsert & "'" & conset.Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode," : StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "ProjectCode," : StrInsert = StrInsert & "16,"
                StrColumn = StrColumn & "EntryPoint," : StrInsert = StrInsert & "'BULK1 INVOICE ENTRY',"
                StrColumn = StrColumn & "RecIss"
                If Val(TxtTotal.Text) < 0 Then
                    StrInsert = StrInsert & "'R'"
                Else
                    StrInsert = StrInsert & "'I'"
                End If
                MainForm.StrSqlT.CommandText = "insert into collection (" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
                'outstanding
                StrColumn = "CusCode," : StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "RDate," : StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                ' The due date is seven days after the bill date; DateAdd rolls over month and
                ' year ends.
                StrColumn = StrColumn & "DueDate," : StrInsert = StrInsert & "'" & Format(DateAdd(DateInterval.Day, 7, DtpDcDate.Value), "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "'S1" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(BNO) & "-" & Str & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                StrColumn = StrColumn & "Amount," : StrInsert = StrInsert & "" & Format(Math.Abs(Val(TxtTotal.Text)), "0.00") & ","
                StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & "" & RefNo & ","
                StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & "" & Val(BNO) & ","
                StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "'" & Str & "',"
                StrColumn = StrColumn & "Node_Id," : StrInsert = StrInsert & "'" & conset.Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode," : StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "ProjectCode," : StrInsert = StrInsert & "16,"
                StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "EntryPoint," : StrInsert = StrInsert & "'BULK1 INVOICE ENTRY',"
                StrColumn = StrColumn & "RecIss"
                ' A positive total is an issue 'I' and a negative one 'R'. A zero total cannot
                ' reach this point because of the branch condition.
                If Val(TxtTotal.Text) > 0 Then
                    StrInsert = StrInsert & "'I'"
                Else
                    StrInsert = StrInsert & "'R'"
                End If
                MainForm.StrSqlT.CommandText = "insert into OutStanding(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()
            Else
                'Insert Cashcounter
                If Val(TxtTotal.Text) <> 0 Then
                    ' Cash bills post the total to CASHCODE with flag 'C': a positive total as 'I'
                    ' and a negative one as 'R'.
                    StrColumn = "CusCode," : StrInsert = CASHCODE
                    StrColumn = StrColumn & "RDate," : StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "'S1" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & Val(BNO) & "-" & Str & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                    StrColumn = StrColumn & "Pieces," : StrInsert = StrInsert & "" & Format(Val(TxtTotQty.Text), "0.000") & ","
                    StrColumn = StrColumn & "Amount,"
                    If Val(TxtTotal.Text) < 0 Then
                        StrInsert = StrInsert & "" & Format(Val(TxtTotal.Text) * -1, "0.00") & ","
                    Else
                        StrInsert = StrInsert & "" & Format(Val(TxtTotal.Text), "0.00") & ","
                    End If
                    StrColumn = StrColumn & "BillType,"
                    ' A non-zero total reaches here only when the bill type is not "CREDIT", so
                    ' this always writes 'C'.
                    If Trim(CboBillType.Text) = "CREDIT" Then
                        StrInsert = StrInsert & "'CR',"
                    Else
                        StrInsert = StrInsert & "'C',"
                    End If
                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'C',"
                    StrColumn = StrColumn & "TCusCode," : StrInsert = StrInsert & "" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & "" & RefNo & ","
                    StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & "" & BNO & ","
                    StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "'" & Str & "',"
                    StrColumn = StrColumn & "Node_Id," : StrInsert = StrInsert & "'" & conset.Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode," : StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"
                    StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "ProjectCode," : StrInsert = StrInsert & "16,"
                    StrColumn = StrColumn & "EntryPoint," : StrInsert = StrInsert & "'BULK1 INVOICE ENTRY',"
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
            ' Releasing Lok runs inside TRANS, so it takes effect only on commit. On rollback, the
            ' earlier Lok='Y' write is undone too, so either way BControl's Lok ends as the
            ' polling loop found it.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()
            MainForm.StrSqlT.CommandText = "Update BranchBcontrol set Lok='N' where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            MainForm.StrSqlT.ExecuteNonQuery()
' A successful run falls through into this label with an empty Err.Description and jumps to Err1.
' An error arriving through On Error has a description, which is shown before control falls into
' RollSave.
ErrSave:
            If Trim(Err.Description) = "" Then GoTo Err1
            MsgBox(Err.Description)
' An invalid or duplicate manual number arrives here directly by GoTo, without passing through
' ErrSave's message.
RollSave:
            Err.Description = ""
            ' A SqlTransaction's Connection becomes Nothing once it has been committed or rolled
            ' back, so this test skips a second rollback. Cnt>=1 skips the rollback when the
            ' transactions were never opened.
            If Cnt >= 1 AndAlso TRANS.Connection IsNot Nothing Then
                TRANS.Rollback()
                conset.ADOMainCon.RollbackTrans()
            End If
            ' After a rollback, control skips the commit, the print file and the form reset, and
            ' leaves through EndSave.
            GoTo EndSave
Err1:
            ' The SqlClient transaction commits first and the ADO transaction second.
            TRANS.Commit()
            conset.ADOMainCon.CommitTrans()
            MsgBox("Sales No : " & BNO, vbOKOnly Or vbInformation Or vbMsgBoxSetForeground, "S.Solsatro")
            ' Writes SupSalPrint.txt in conset.SKCurDir as file number 1, replacing any earlier
            ' copy. Each label is padded with spaces to 12 characters, so every colon falls in
            ' column 13; "RefNo" has 5 letters plus 7 spaces. BillType is written as the fixed
            ' "J", not the form's bill type.
            FileOpen(1, conset.SKCurDir & "\" & "SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNo))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(BNO))
            PrintLine(1, "BillType" & Space(4) & ":" & "J")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(Str))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpDcDate.Value, "dd/MMM/yyyy"))
            FileClose(1)
            ' RecPrint runs only on Yes, after both transactions have committed.
            If MsgBox("Do You Want Print", vbQuestion + vbYesNo) = vbYes Then Call RecPrint()
            ' CmdAdd_Click is called directly with conset.SKClick as its event arguments, and only
            ' after a successful save.
            CmdAdd_Click(CmdAdd, conset.SKClick)
EndSave:
        Else
            ' Reached only when the confirmation was not answered Yes, before any database write.
            MsgBox("No Record Save")
        End If
    End Sub
End Class
