' Keyboard entry for two panels of this form: closed savings accounts go into the LstChit list,
' and cheque or bank lines go into the LstBank list inside FrameBank. Enter moves through the
' cheque fields in turn: double-clicking TxtCheque opens FrameBank at CboChequeBank, then CboBank,
' DtpChqDate and TxtChqNo, and Enter in TxtChqAmt appends a row and returns to CboChequeBank for
' the next cheque. Combo text in the form name`code is split at the backtick for lookups. Code
' that reads LstChit or LstBank depends on the SubItems column order built here. Escape closes a
' panel, calls Coll() and re-runs the owning field's key handler.
Imports System.Data.SqlClient
Partial Public Class FrmPO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter validates the slip and savings numbers, looks up one matching closed savings record
    ''' and appends it as a row of LstChit. Escape leaves the panel.
    ''' </summary>
    Private Sub TxtSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSavNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            With LstChit

                ' Val gives 0 for blank or non-numeric text, so the slip number must start with a
                ' non-zero number.
                If Val(Trim(TxtSlipNo.Text)) = 0 Then MsgBox("Invalid Slip No") : Exit Sub
                If Trim(TxtSavNo.Text) = "" Then MsgBox("Invalid Savings No") : Exit Sub
                Dim STR As String = "" : Dim ACODE As Double = 0
                ' The ParamLong of SAVINGSCLOSINGCODE becomes the account code stored in column 8
                ' of the new row. A missing row or NULL value leaves ACODE at 0 and stops the
                ' entry.
                STR = "select * from paramcontrol where paramcode='SAVINGSCLOSINGCODE'"
                Dim PAR As SqlDataReader = SKDATA(STR, MainCon)
                If PAR.Read Then
                    If Not PAR.Item("paramlong") Is DBNull.Value Then ACODE = PAR.Item("ParamLong")
                End If
                If Val(ACODE) = 0 Then MsgBox("Please Fill ParamControl Set SAVINGS CLOSING Account Code") : TxtSlipNo.Focus() : Exit Sub


                ' Column 1 of each existing row holds the savings number. The comparison trims and
                ' ignores case, so the same number cannot be added twice.
                STR = "" : For K As Integer = 0 To .Items.Count - 1
                    If UCase(Trim(.Items(K).SubItems(1).Text)) = UCase(Trim(TxtSavNo.Text)) Then MsgBox("This Savings No Already Called") : Exit Sub
                Next
                ' Matches only records that are closed, not cash-paid, not marked deleted and not
                ' yet linked (OnRefNo 0), for the entered branch and slip number. The savings
                ' number has its quotes doubled. The branch code is the text after the backtick,
                ' so "North`4" gives InStr 6, Mid from 7 gives "4", and the branch is 4.
                PAR = SKDATA("Select (select top 1 schemename from " & MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & TRANDB & ".Dbo.SavMaster D where " & _
                             "isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y'  and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0 and SavNo='" & Replace(Trim(TxtSavNo.Text), "'", "''") & "' and CBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CRecIssNo=" & Val(TxtSlipNo.Text) & "", MainCon)
                If PAR.Read Then
                    ' Row text is the 1-based row number. Columns follow: savings no, total, "I",
                    ' interest, amount, scheme name, scheme code, closing account code, slip no,
                    ' "CH", difference amount.
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(TxtSavNo.Text)
                    ' Appending "" before Val turns a NULL column into 0, which is written as
                    ' "0.00".
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Format(Val(PAR.Item("CTotAmount") & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Format(Val(PAR.Item("CInterestAmt") & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(Val(PAR.Item("CAmount") & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(PAR.Item("schemename") & "")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Val(PAR.Item("schemecode") & "")
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(ACODE)
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(Trim(TxtSlipNo.Text))
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = "CH"
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Format(Val(PAR.Item("DiffAmt") & ""), "0.00")
                    Coll()
                    ' The slip box is cleared, and the customer code from the savings record is
                    ' loaded by calling TxtCusCode's handler with the same Enter key arguments.
                    ' Focus then returns to the slip box for the next account.
                    TxtSlipNo.Text = "" : TxtCusCode.Text = Val(PAR.Item("CusCode") & "") : TxtCusCode_KeyDown(TxtCusCode, e) : TxtSlipNo.Focus()
                Else
                    MsgBox("Invalid Savings")
                End If
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape hides FrameChit and hands control back through TxtChitCard's key handler.
            Coll() : FrameChit.Visible = False : TxtChitCard_KeyDown(TxtChitCard, E1)
        End If
    End Sub

    Private Sub TxtSavNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCheque_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCheque.DoubleClick
        With FrameBank
            ' FrameBank opens at a fixed size and position each time.
            .Width = 445 : .Height = 210 : .Left = 557 : .Visible = True
        End With
        CboChequeBank.Focus()
    End Sub

    Private Sub TxtCheque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCheque.KeyDown
        ' TxtCheque takes no typed text (its KeyPress discards every character). Its key presses
        ' are routed to TxtKeyPress's handler instead.
        TxtKeyPress_KeyDown(TxtKeyPress, e)
    End Sub

    Private Sub TxtCheque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCheque.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtCheque_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCheque.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCheque_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCheque.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        ' Escape closes FrameBank and re-runs TxtCheque's handler before moving on to cash.
        If e.KeyCode = Keys.Escape Then
            FrameBank.Visible = False : Coll()
            TxtCheque_KeyDown(TxtCheque, E1) : TxtCash.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            ' Without a backtick the name and account code cannot be separated, so the entry is
            ' refused.
            If InStr(Trim(CboBank.Text), "`") = 0 Then MsgBox("Invalid Bank Name") : Exit Sub
            TxtBankCharge.Text = ""
            ' Example: "City Bank`1201" gives name "City Bank" and BankAcCode 1201. Both must
            ' match a BankMaster row.
            Dim PAR As SqlDataReader = SKDATA("Select * from BankMaster where BankName='" & Replace(Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) & "", MainCon)
            Do While PAR.Read
                ' A non-zero CommPer wins and is shown with a "%" suffix, which TxtChqAmt uses to
                ' choose percentage charging. Otherwise a non-zero flat Commission is shown. With
                ' several rows the last one sets the field, and with none the field stays blank.
                If Val(PAR.Item("Commper") & "") <> 0 Then
                    TxtBankCharge.Text = Val(PAR.Item("CommPer") & "") & "%"
                ElseIf Val(PAR.Item("Commission") & "") <> 0 Then
                    TxtBankCharge.Text = Val(PAR.Item("Commission") & "")
                End If
            Loop
            ' Cheque number and amount are cleared here, not after a row is added, so they are
            ' reset only when a bank is chosen again.
            TxtChqNo.Text = "" : TxtChqAmt.Text = "" : DtpChqDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the list with active banks that have a non-zero account code and one of
            ' the listed flags.
            CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 and isnull(flag,'') in('Q','O','DD','NE','RT','WO') order by BankName", MainCon, "", 1)
        End If
    End Sub

    Private Sub CboBank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpChqDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChqDate.KeyDown
        If e.KeyCode = Keys.Enter Then TxtChqNo.Focus()
    End Sub

    Private Sub TxtChqNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChqNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqNo.KeyDown
        If e.KeyCode = Keys.Enter Then TxtBankCharge.Focus()
    End Sub

    Private Sub TxtChqNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtChqAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChqAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqAmt.KeyDown
        ' Enter appends one LstBank row for the cheque using the bank, date, number, amount and
        ' charge entered above. A zero amount adds nothing.
        If e.KeyCode = Keys.Enter Then
            With LstBank
                If InStr(Trim(CboBank.Text), "`") = 0 Then MsgBox("Invalid Bank Name") : Exit Sub
                Dim STR As String = "" : Dim ACODE As Double = 0
                Dim CommAcCode As Double = 0
                Dim Flag As String
                If Val(TxtChqAmt.Text) <> 0 Then
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        ' The bank account code comes straight from the combo text after the
                        ' backtick.
                        ACODE = Val(Trim(Mid(CboBank.Text, InStr(Trim(CboBank.Text), "`") + 1)))
                    Else
                        STR = "select * from paramcontrol where paramcode='BANKCODE'"
                        Dim PAR As SqlDataReader = SKDATA(STR, MainCon)
                        If PAR.Read Then
                            If Not PAR.Item("paramlong") Is DBNull.Value Then ACODE = PAR.Item("ParamLong")
                        End If
                        If Val(ACODE) = 0 Then MsgBox("Please Fill ParamControl Set Bank Account Code") : TxtChqAmt.Focus() : Exit Sub
                    End If
                    If Val(ACODE) = 0 Then MsgBox("Bank Account Code Not Valid") : TxtChqAmt.Focus() : Exit Sub
                    ' Flag defaults to "Q" when BankMaster has no matching row.
                    STR = "" : Flag = "Q"
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        ' The same lookup as CboBank's Enter supplies the commission account, flag
                        ' and the bank's Code. If several rows match, the last row's values are
                        ' kept.
                        STR = "" : Dim PAR As SqlDataReader = SKDATA("Select * from BankMaster where BankName='" & Replace(Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) & "", MainCon)
                        Do While PAR.Read
                            STR = PAR.Item("CommissionAcCode") & ""
                            Flag = PAR.Item("Flag") & ""
                            CommAcCode = Val(PAR.Item("Code") & "")
                        Loop
                    End If
                    ' A missing or zero commission account falls back to BANKCHARGESACCODE. The
                    ' inner If holds the Exit Sub, so the row is skipped only when both are zero.
                    If Val(STR) = 0 Then STR = "" : STR = SKPARAMCONTROL("BANKCHARGESACCODE", "ParamLong") : If Val(STR) = 0 Then MsgBox("Please Set BANKCHARGESACCODE in ParamControl") : Exit Sub
                    Dim BANKAC As Double = Val(STR)
                    .Items.Add(.Items.Count + 1)
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(Mid(CboBank.Text, 1, InStr(Trim(CboBank.Text), "`") - 1))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(CboBank.Text)
                    End If
                    ' The sign sets the type and the stored amount is positive: 2500 gives 2500
                    ' "I", and -2500 gives 2500 "R".
                    If Val(TxtChqAmt.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtChqAmt.Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtChqAmt.Text) * -1
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(TxtChqNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(DtpChqDate.Value, "dd/MMM/yyyy")
                    ' With "1.5%" and amount 10000, column 5 gets 1.5 and column 6 gets 10000 ×
                    ' 1.5 / 100 = "150.00". The signed amount is used, so -10000 gives "-150.00".
                    If InStr(Trim(TxtBankCharge.Text), "%") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(Trim(Mid(TxtBankCharge.Text, 1, InStr(Trim(TxtBankCharge.Text), "%") - 1)))
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format((Val(Val(TxtChqAmt.Text) * Val(Trim(Mid(TxtBankCharge.Text, 1, InStr(Trim(TxtBankCharge.Text), "%") - 1))))) / 100, "0.00")
                    Else
                        ' A flat charge stores 0 as the rate and the typed charge as the amount.
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtBankCharge.Text), "0.00")
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(ACODE)
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(BANKAC)
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(Flag))
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = CommAcCode
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = UCase(Trim(CboChequeBank.Text))
                    ' The entry fields are left filled, and focus goes back to CboChequeBank to
                    ' start the next cheque.
                    Coll() : CboChequeBank.Focus()
                End If
            End With
        End If
    End Sub

    Private Sub TxtChqAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChqAmt.KeyPress
        ' Only digits, backspace, "." and "-" get through, so negative (R) amounts can be typed.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." And Not e.KeyChar = "-" Then e.Handled = True
    End Sub

    Private Sub TxtChqAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' The total boxes below take focus for highlighting, but both key events are marked handled so
    ''' they cannot be typed into.
    ''' </summary>
    Private Sub TxtBankTotNos_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankTotNos.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBankTotNos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankTotNos.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtBankTotNos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBankTotNos.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtBankCharges_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankCharges.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBankCharges_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankCharges.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtBankCharges_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBankCharges.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtBankTotAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankTotAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBankTotAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankTotAmt.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtBankTotAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBankTotAmt.KeyPress
        e.Handled = True
    End Sub

    Private Sub CboChequeBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboChequeBank.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboChequeBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboChequeBank.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBank.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 offers the distinct cheque-bank names already recorded on non-deleted "Q"
            ' collections. Sending F4 then drops the list open.
            CboChequeBank = FillComboBoxNormal(CboChequeBank, "Select Distinct Remarks1 Name from Collection with (nolock) where isnull(de,'')<>'Y' and Flag='Q' Order by Name", TranCon, "")
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape closes FrameBank and re-runs both TxtCheque's and TxtCash's handlers, so the
            ' cash step continues from there.
            Coll() : FrameBank.Visible = False : TxtCheque_KeyDown(TxtCheque, E1) : TxtCash.Focus() : TxtCash_KeyDown(TxtCash, E1)
        End If
    End Sub

    Private Sub CboChequeBank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboChequeBank.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
