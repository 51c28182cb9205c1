' Saves the purchase order on this form as PurchaseOrder rows, one per grid line whose product
' resolves to a sub-code. Save checks the tax type, party, date and grid, and asks the user to
' confirm. It then waits for BControl to be unlocked and opens a SqlClient transaction on TranCon
' together with an ADO transaction on ADOMainCon. Inside them it takes the next reference and PO
' numbers, marks the control rows locked, inserts the lines and releases the locks. K records
' progress for the label-based error flow: 0 before the transactions open, 1 while they are open,
' 2 after commit.
Imports System.Data.SqlClient
Imports ADODB

Partial Public Class FrmPurchaseOrder
    Inherits Form

#Region " Save"
    ''' <summary>
    ''' Validation and prompts return early without touching the database. Only the path after a Yes
    ''' answer starts transactions, and every exit from that path passes through ErrHand or
    ''' ErrHand1.
    ''' </summary>
    Private Sub Save()

        Dim Rs As New ADODB.Recordset
        Dim I, K As Integer
        Dim Chk As Boolean
        Dim K1 As Integer
        Dim BillNo As Long
        Dim Refno As Double
        Dim SRs, SrsT As SqlDataReader
        Dim Sno As String
        Dim StrSql As SqlCommand
        Dim SubYear As String
        Dim ParStr As String

        If Trim(CboTaxType.Text) = "" Then
            MsgBox("Invalid Type")
            CboTaxType.Focus()
            Exit Sub
        End If

        ' The party code is the number after the first backtick in CmbParty, so "Name`105" gives
        ' 105. With no backtick, InStr returns 0 and Mid starts at 1, so Val reads the whole text
        ' and gives 0 for a name that begins with a letter.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Party Name")
            Exit Sub
        End If

        ' A future PO date only warns. Answering Yes continues with the date unchanged.
        If DtpPODate.Value > MainForm.DtpServerDate.Value Then
            If MsgBox("PO Date is Greater than Server Date. Are You Allow", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Chk = False

        ' Row 0 is the header, so the loop starts at 1. Column 1 holds the product name, and the
        ' matching SubProduct row, skipping active = 'N', fills ProCode into column 11 and SubCode
        ' into column 12. Blank rows have both cleared so stale codes from an earlier edit are not
        ' saved.
        With Msf  'Cheking Procode & SubCode Availabe or Not
            For I = 1 To .Rows.Count - 1
                If Trim(.Item(I, 1) & "") <> "" Then
                    ' Single quotes in the name are doubled so the literal stays closed.
                    SRs = conset.SKDATA("Select * from SubProduct where SubProName='" & Replace(Trim(.Item(I, 1) & ""), "'", "''") & "' and isnull(active,'')<>'N' ", conset.MainCon)
                    If SRs.Read Then
                        .Item(I, 11) = Val(SRs.Item("Procode") & "")
                        .Item(I, 12) = Val(SRs.Item("Subcode") & "")
                    Else
                        MsgBox("Invalid Product " & Trim(.Item(I, 1) & "") & " At Line " & I)
                        Exit Sub
                    End If
                Else
                    .Item(I, 11) = ""
                    .Item(I, 12) = ""
                End If

            Next
        End With

        ' At least one row needs a non-zero SubCode. Later steps use the same column-12 test to
        ' decide which rows are inserted.
        With Msf
            For I = 1 To .Rows.Count - 1
                If Val(Trim(.Item(I, 12) & "")) <> 0.0 Then Chk = True
            Next
        End With

        If Not Chk Then
            MsgBox("Invalid Items")
            Exit Sub
        End If

        Sno = ""

        ' Sno stays empty when Entmode is neither 1 (add) nor 2 (edit). In that case the save
        ' falls through to "No Record Save".
        If Entmode = 1 Then
            Sno = MsgBox("Do You Want Save", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "S.SOLSATRO")
        End If

        If Entmode = 2 Then
            Sno = MsgBox("Do You Want Edit", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "S.SOLSATRO")
        End If

        If Sno <> "" AndAlso Sno = vbYes Then
            ' From here any run-time error jumps to ErrHand. There a non-empty Err.Description
            ' selects the rollback branch instead of the commit branch.
            On Error GoTo ErrHand

            ' StrSql is created early so its Connection can be checked and closed before each
            ' reopen below.
            StrSql = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", conset.MainCon)
            K = 0
            K1 = 0

' Polls BControl until its Lok flag is not 'Y'. The first pass retries up to 1000 times without
' pausing. After that, K1 stays at 1000 or more, so each Yes answer tries only once more before
' asking again. RefNo and YearControl read here are replaced after the transaction starts.
StartNo:

            SrsT = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
            If SrsT.Read Then
                If SrsT.Item("RefNo") IsNot DBNull.Value Then Refno = SrsT.Item("RefNo")
                SubYear = IIf((SrsT.Item("YearControl") & "") = "", "", SrsT.Item("YearControl"))
                If Not SrsT.IsClosed Then SrsT.Close()
            Else
                If Not SrsT.IsClosed Then SrsT.Close()
                K1 = K1 + 1

                If K1 < 1000 Then GoTo StartNo

                ParStr = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
                If ParStr = vbYes Then GoTo StartNo

                MsgBox("Sorry this Record Not Save")
                Exit Sub
            End If

            ' K = 1 from this point tells ErrHand1 to roll back both transactions.
            TRANS = TranCon.BeginTransaction
            ADOMainCon.BeginTrans()
            K = 1

            If StrSql.Connection.State <> ConnectionState.Closed Then StrSql.Connection.Close()
            StrSql = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", conset.MainCon)
            StrSql.Connection.Open()

            StrSql.ExecuteNonQuery()
            ' The UPDLOCK read runs inside TRANS, so SQL Server holds the BControl row lock until
            ' commit or rollback. Another save therefore cannot read the same counters meanwhile.
            MainForm.RSS = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (updlock)", TranCon, TRANS).ExecuteReader()

            ' Defaults apply when BControl has no row. With a row, each counter is the stored
            ' value plus one, so a stored RefNo of 41 gives 42.
            BillNo = 1 : Refno = 0 : SubYear = ""

            If MainForm.RSS.Read Then
                If MainForm.RSS.Item("PurOrderNo") IsNot DBNull.Value Then BillNo = MainForm.RSS.Item("PurOrderNo") + 1
                If MainForm.RSS.Item("RefNo") IsNot DBNull.Value Then Refno = MainForm.RSS.Item("RefNo") + 1
                SubYear = IIf((MainForm.RSS.Item("YearControl") & "") = "", "", MainForm.RSS.Item("YearControl"))
            End If
            If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()

            MainForm.StrSqlT = New SqlCommand("select * from BControl", TranCon)
            MainForm.StrSqlT.Transaction = TRANS

            ' Edit mode skips this first lock update. Both modes still set Lok='Y' and the new
            ' RefNo below.
            If Entmode = 2 Then GoTo Update_Control_File

            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & Refno & ""
            MainForm.StrSqlT.ExecuteNonQuery()

Update_Control_File:
            ' Manual mode takes the number from an InputBox, where blank or non-numeric input
            ' becomes 0 and is rejected. Auto mode uses the branch's stored PurOrderNo plus one,
            ' for example 57 gives 58, and gives 1 when the branch has no control row.
            If ChkAutoBill.Checked = False Then
                BillNo = Val(InputBox("Enter the BillNo"))
                If Val(BillNo) <= 0 Then
                    MsgBox("Invalid PO No")
                    ' Jumping to ErrHand1 skips the error message. It still rolls back both
                    ' transactions because K is 1, and Save then ends.
                    GoTo ErrHand1
                End If
            Else
                If StrSql.Connection.State <> ConnectionState.Closed Then StrSql.Connection.Close()
                StrSql = New SqlCommand("Select * from " & TRANDB & ".Dbo.BranchBControl where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", conset.MainCon)
                StrSql.Connection.Open()

                StrSql.ExecuteNonQuery()
                MainForm.RSS = StrSql.ExecuteReader()
                BillNo = 1
                If MainForm.RSS.Read Then
                    If MainForm.RSS.Item("PurOrderNo") IsNot DBNull.Value Then BillNo = MainForm.RSS.Item("PurOrderNo") + 1
                End If
                If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
            End If

' Looks for a live order (de not 'Y') with the same number, branch and YearControl. A manual
' number that is already used aborts the save. An auto number is bumped and checked again, so 58
' taken leads to checking 59. This read goes through conset.MainCon with NOLOCK, outside TRANS.
BillNoExist:

            SrsT = SKDATA("Select * from " & TRANDB & ".Dbo.PurchaseOrder with (nolock) where isnull(de,'')<>'Y' and RecIssno=" & BillNo & _
                          " and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and YearControl='" & SubYear & "'", conset.MainCon)
            If SrsT.Read Then
                If ChkAutoBill.Checked = False Then
                    MsgBox("This BillNo Already Exist")
                    GoTo ErrHand1
                Else
                    If Not SrsT.IsClosed Then SrsT.Close()
                    BillNo = BillNo + 1
                    GoTo BillNoExist
                End If
            End If
            If Not SrsT.IsClosed Then SrsT.Close()

            If ChkAutoBill.Checked = False Then
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & Refno & ""
                MainForm.StrSqlT.ExecuteNonQuery()
            Else
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & Refno & ""
                MainForm.StrSqlT.ExecuteNonQuery()

                ' The branch counter is set to the number actually used, so the next auto save
                ' starts one above it.
                MainForm.StrSqlT.CommandText = "Update BranchBcontrol set Lok='Y',PurOrderNo=" & BillNo & " where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                MainForm.StrSqlT.ExecuteNonQuery()
            End If

            ' Each qualifying grid row becomes its own PurchaseOrder row. Header values such as
            ' party, date, terms, GrandTotal and RoundOff are repeated on every row, and
            ' IntLineSet keeps the grid row index, so blank rows leave gaps.
            With Msf

                For I = 1 To .Rows.Count - 1

                    If Val(Trim(.Item(I, 12) & "")) <> 0.0 Then

                        StrColumn = "CusCode,"
                        ' StrColumn and StrInsert are built in step. Each column name is followed
                        ' by exactly one value in the same position, and only the final RecIss
                        ' pair has no trailing comma.
                        StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ""

                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & ",'" & Format(DtpPODate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "SubCode,"
                        StrInsert = StrInsert & "" & Val(Trim(.Item(I, 12) & "")) & ","

                        StrColumn = StrColumn & "ProCode,"
                        StrInsert = StrInsert & "" & Val(Trim(.Item(I, 11) & "")) & ","

                        StrColumn = StrColumn & "Remarks,"
                        StrInsert = StrInsert & "'" & Replace(Trim(.Item(I, 2) & ""), "'", "''") & "',"

                        StrColumn = StrColumn & "Pieces,"
                        ' Val turns a non-numeric cell into 0. Pieces is written with three
                        ' decimals and money fields with two.
                        StrInsert = StrInsert & "" & Format(Val(Trim(.Item(I, 3) & "")), "0.000") & ","

                        StrColumn = StrColumn & "Rate,"
                        StrInsert = StrInsert & "" & Format(Val(Trim(.Item(I, 4) & "")), "0.00") & ","

                        StrColumn = StrColumn & "Unit,"
                        StrInsert = StrInsert & "'" & Replace(Trim(.Item(I, 5) & ""), "'", "''") & "',"

                        StrColumn = StrColumn & "DiscPer,"
                        StrInsert = StrInsert & "" & Format(Val(Trim(.Item(I, 6) & "")), "0.00") & ","

                        StrColumn = StrColumn & "Discount,"
                        StrInsert = StrInsert & "" & Format(Val(Trim(.Item(I, 7) & "")), "0.00") & ","

                        StrColumn = StrColumn & "Amount,"
                        StrInsert = StrInsert & "" & Format(Val(Trim(.Item(I, 8) & "")), "0.00") & ","

                        StrColumn = StrColumn & "TaxPer,"
                        StrInsert = StrInsert & "" & Format(Val(Trim(.Item(I, 9) & "")), "0.00") & ","

                        StrColumn = StrColumn & "Tax,"
                        ' Tax is read from grid column 13, while Total comes from column 10, so
                        ' grid columns do not follow the insert order.
                        StrInsert = StrInsert & "" & Format(Val(Trim(.Item(I, 13) & "")), "0.00") & ","

                        StrColumn = StrColumn & "Total,"
                        StrInsert = StrInsert & "" & Format(Val(Trim(.Item(I, 10) & "")), "0.00") & ","

                        StrColumn = StrColumn & "GrandTotal,"
                        StrInsert = StrInsert & "" & Format(Val(TxtPOTotal.Text), "0.00") & ","

                        StrColumn = StrColumn & "TermsOfPayment,"
                        StrInsert = StrInsert & "'" & Replace(Trim(CboTermsOfPayment.Text), "'", "''") & "',"

                        StrColumn = StrColumn & "SupplierRefNo,"
                        StrInsert = StrInsert & "'" & Replace(Trim(CboSupplierRefNo.Text), "'", "''") & "',"

                        StrColumn = StrColumn & "Despatch,"
                        StrInsert = StrInsert & "'" & Replace(Trim(CboDespatch.Text), "'", "''") & "',"

                        StrColumn = StrColumn & "VehicleNo,"
                        StrInsert = StrInsert & "'" & Replace(Trim(CboVehicle.Text), "'", "''") & "',"

                        StrColumn = StrColumn & "TermsOfDelivery,"
                        StrInsert = StrInsert & "'" & Replace(Trim(CboTermsOfDelivery.Text), "'", "''") & "',"

                        StrColumn = StrColumn & "Frieght,"
                        StrInsert = StrInsert & "'" & Replace(Trim(CboFrieght.Text), "'", "''") & "',"

                        StrColumn = StrColumn & "Insurance,"
                        StrInsert = StrInsert & "'" & Replace(Trim(CboInsurance.Text), "'", "''") & "',"

                        StrColumn = StrColumn & "PartQty,"
                        StrInsert = StrInsert & "'" & Replace(Trim(CboPartQty.Text), "'", "''") & "',"

                        StrColumn = StrColumn & "PFCharges,"
                        StrInsert = StrInsert & "'" & Replace(Trim(CboPFCharges.Text), "'", "''") & "',"

                        StrColumn = StrColumn & "Inspection,"
                        StrInsert = StrInsert & "'" & Replace(Trim(CboInspection.Text), "'", "''") & "',"

                        StrColumn = StrColumn & "PONo,"
                        ' PONo is "PO", then the cash counter code after its backtick, the bill
                        ' number, "-", YearControl and the branch code. Counter "C`3", bill 58,
                        ' year "Y1" and branch 2 give "PO358-Y12".
                        StrInsert = StrInsert & "'PO" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "" & _
                                    Val(BillNo) & "-" & SubYear & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & "" & Refno & ","

                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & "" & BillNo & ","

                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & SubYear & "',"

                        StrColumn = StrColumn & "RoundOff,"
                        StrInsert = StrInsert & "" & Format(Val(TxtRndOff.Text), "0.00") & ","

                        StrColumn = StrColumn & "IntLineSet,"
                        StrInsert = StrInsert & "" & I & ","

                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "'" & Node_Id & "',"

                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

                        StrColumn = StrColumn & "Branch,"
                        StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "updated,"
                        ' These audit stamps use the local clock, not the server date. uptime is
                        ' unpadded, so 9:05:07 is stored as "9:5:7".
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
                        ' ProjectCode is always written as the constant 16 for rows saved here.
                        StrInsert = StrInsert & "16,"

                        StrColumn = StrColumn & "BillRemarks,"
                        StrInsert = StrInsert & "'" & Replace(Trim(CboRemarks.Text), "'", "''") & "',"

                        StrColumn = StrColumn & "TaxType,"
                        StrInsert = StrInsert & "'" & Replace(Trim(CboTaxType.Text), "'", "''") & "',"

                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'PURCHASE ORDER',"

                        StrColumn = StrColumn & "RecIss"
                        StrInsert = StrInsert & "'I'"

                        MainForm.StrSqlT.CommandText = "insert into PurchaseOrder(" & StrColumn & ")" & " values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If

                Next
            End With

            ' Locks are released inside the transaction, so the release takes effect only on
            ' commit. A rollback also undoes the earlier 'Y' writes.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()

            MainForm.StrSqlT.CommandText = "Update BranchBcontrol set Lok='N' where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
            MainForm.StrSqlT.ExecuteNonQuery()

ErrHand:

            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
ErrHand1:
                ' Err.Description is cleared so the message is not reused. The rollback below then
                ' depends only on K.
                Err.Description = ""
                If K = 1 Then
                    TRANS.Rollback()
                    ADOMainCon.RollbackTrans()
                End If
                ' K is 2 only after commit. An error while writing the file or printing lands
                ' here, closes file 1 and leaves the committed data in place.
                If K = 2 Then FileClose(1)
            Else
                GoTo ErrHand2
ErrHand2:

                ' Commits the SqlClient transaction first and then the ADO one.
                TRANS.Commit()
                ADOMainCon.CommitTrans()
                K = 2

                MsgBox("PO No : " & BillNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                ' Overwrites SupSalPrint.txt with the saved numbers, the date and the fixed type
                ' J. Labels are padded to twelve characters before the colon ("RefNo" + 7,
                ' "RecIssNo" + 4, "YearControl" + 1), so the values line up.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(Refno))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(BillNo))
                PrintLine(1, "BillType" & Space(4) & ":J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(SubYear))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpPODate.Value, "dd/MMM/yyyy"))
                FileClose(1)

                If MsgBox("Do You Want Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                    Call RecPrint()
                End If

                ' Runs the Add handler to reset the form for the next entry after a successful
                ' save.
                Call CmdAdd_Click(CmdAdd, SKClick)

            End If

        Else
            ' Shown when the user answers No or Entmode is neither 1 nor 2. Nothing has been
            ' written at this point.
            MsgBox("No Record Save")
        End If

    End Sub
#End Region

End Class
