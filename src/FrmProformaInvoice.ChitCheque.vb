' Handles keyboard entry for two payment panels of the proforma invoice form: a savings panel that
' adds rows to LstChit and a bank/cheque panel (FrameBank) that adds rows to LstBank. On Enter,
' TxtSavNo checks the slip number, reads the savings closing account code from paramcontrol,
' rejects a savings number already listed, and appends a row for a matching closed, unpaid
' SavMaster record. In the bank panel, focus moves on Enter from CboChequeBank to CboBank, then
' DtpChqDate, TxtChqNo and TxtBankCharge. TxtChqAmt's Enter then appends a cheque row carrying the
' bank, charge and account codes. Combo texts are read as "Name`Code", split at the backtick, and
' Coll is called after each list change or when a panel is closed with Escape.
#Region "Imports"
Imports System.Data.SqlClient
Imports System.Drawing.Printing
#End Region

Partial Public Class FrmProformaInvoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter validates and adds one savings row; Escape calls Coll, hides FrameChit and re-runs
    ''' TxtChitCard_KeyDown with the shared E1 args.
    ''' </summary>
    Private Sub TxtSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSavNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            With LstChit
                ' Val returns 0 for blank or non-numeric text, so "abc" and "0" are both refused
                ' as slip numbers.
                If Val(Trim(TxtSlipNo.Text)) = 0 Then
                    MsgBox("Invalid Slip No") : Exit Sub
                End If
                If Trim(TxtSavNo.Text) = "" Then
                    MsgBox("Invalid Savings No") : Exit Sub
                End If
                Dim Str As String
                Dim ParmSavClosingCode As Double
                Str = ""
                ParmSavClosingCode = 0
                Str = "select * from paramcontrol where paramcode='SAVINGSCLOSINGCODE'"
                Dim RsParamCon As SqlDataReader
                RsParamCon = SKDATA(Str, MainCon)
                ' If paramcontrol has no row or paramlong is null, the code stays 0 and the check
                ' below stops the entry.
                If RsParamCon.Read Then
                    If Not IsDBNull(RsParamCon!paramlong) Then ParmSavClosingCode = RsParamCon!ParamLong
                End If
                If Val(ParmSavClosingCode) = 0 Then MsgBox("Please Fill ParamControl Set SAVINGS CLOSING Account Code") : TxtSlipNo.Focus() : Exit Sub
                Str = ""
                ' Duplicate check on SubItems(1), the savings number column, since SubItems(0)
                ' holds the row's serial text; trimmed and upper-cased, so " sv12" matches "SV12".
                For I As Integer = 0 To .Items.Count - 1
                    If UCase(Trim(.Items(I).SubItems(1).Text)) = UCase(Trim(TxtSavNo.Text)) Then MsgBox("This Savings No Already Called") : Exit Sub
                Next I
                Dim RsSav As SqlDataReader
                ' Matches only rows not deleted, not cash paid, closed and with no OnRefNo, for
                ' this savings number (quotes doubled), slip (CRecIssNo) and branch; the branch is
                ' the number after the backtick, so "Main`3" gives CBranch=3.
                RsSav = SKDATA("Select (select top 1 schemename from " & MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & TRANDB & ".Dbo.SavMaster D where isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y'  and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0 and SavNo='" & Replace(Trim(TxtSavNo.Text), "'", "''") & "' and CBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CRecIssNo=" & Val(TxtSlipNo.Text), MainCon)
                If RsSav.Read Then
                    ' Row text is the 1-based serial. Add(n) only sets initial text, which is
                    ' overwritten at once, so subitems fall in call order: savings no, total, "I",
                    ' interest, amount, scheme name, scheme code, closing code, slip, "CH",
                    ' difference amount.
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(TxtSavNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Format(Val(RsSav!CTotAmount & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Format(Val(RsSav!CInterestAmt & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(Val(RsSav!CAmount & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(RsSav!schemename & "")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Val(RsSav!schemecode & "")
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(ParmSavClosingCode)
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(Trim(TxtSlipNo.Text))
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = "CH"
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Format(Val(RsSav!DiffAmt & ""), "0.00")
                    Call Coll()
                    ' Slip is cleared so each further savings number needs a fresh slip entry.
                    TxtSlipNo.Text = ""
                    ' The record's customer code is loaded by running TxtCusCode's KeyDown with
                    ' these same Enter args, as if Enter were pressed there.
                    TxtCusCode.Text = Val(RsSav!CusCode & "")
                    Call TxtCusCode_KeyDown(TxtCusCode, e)
                    TxtSlipNo.Focus()
                Else
                    MsgBox("Invalid Savings")
                End If
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            Call Coll()
            FrameChit.Visible = False
            TxtChitCard_KeyDown(TxtChitCard, E1)
        End If
    End Sub
    Private Sub TxtSavNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Leave
        Call BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Shows the bank panel at a fixed size and position and starts entry at the cheque bank combo.
    ''' </summary>
    Private Sub TxtCheque_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCheque.DoubleClick
        With FrameBank
            .Width = 445 : .Height = 210 : .Left = 557
            .Visible = True
        End With
        CboChequeBank.Focus()
    End Sub
    ''' <summary>
    ''' Keys are forwarded to TxtKeyPress_KeyDown with TxtKeyPress as sender; TxtCheque itself takes
    ''' no typed text.
    ''' </summary>
    Private Sub TxtCheque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCheque.KeyDown
        Call TxtKeyPress_KeyDown(TxtKeyPress, e)
    End Sub
    Private Sub TxtCheque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCheque.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtCheque_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCheque.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtCheque_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCheque.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Escape closes the bank panel and returns to cash; Enter loads the bank's charge; F1 refills
    ''' the combo.
    ''' </summary>
    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        If e.KeyCode = Keys.Escape Then
            FrameBank.Visible = False : Call Coll() : TxtCheque_KeyDown(TxtCheque, E1) : TxtCash.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter needs the "Name`Code" form produced by the F1 fill.
            If InStr(Trim(CboBank.Text), "`") = 0 Then MsgBox("Invalid Bank Name") : Exit Sub
            TxtBankCharge.Text = ""
            Dim Rs As SqlDataReader
            ' "City Bank`1205" splits into name "City Bank" and BankAcCode 1205.
            Rs = SKDATA("Select * from BankMaster where BankName='" & Replace(Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) & "", MainCon)
            ' CommPer takes priority and is shown with a "%" suffix (1.5 gives "1.5%"), otherwise
            ' the flat Commission; with several rows the last one read wins, and with none the box
            ' stays empty.
            Do While Rs.Read
                If Val(Rs!Commper & "") <> 0 Then
                    TxtBankCharge.Text = Val(Rs!CommPer & "") & "%"
                ElseIf Val(Rs!Commission & "") <> 0 Then
                    TxtBankCharge.Text = Val(Rs!Commission & "")
                End If
            Loop
            ' Cheque number and amount are cleared only here, when a bank is chosen, not after a
            ' row is added.
            TxtChqNo.Text = ""
            TxtChqAmt.Text = ""
            DtpChqDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Lists only active banks with a nonzero account code and a flag in the given set.
            CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 and isnull(flag,'') in('Q','O','DD','NE','RT','WO') order by BankName", MainCon, "", 1)
        End If
    End Sub
    Private Sub CboBank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub DtpChqDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpChqDate.KeyDown
        If e.KeyCode = Keys.Enter Then TxtChqNo.Focus()
    End Sub
    Private Sub TxtChqNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtChqNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqNo.KeyDown
        If e.KeyCode = Keys.Enter Then TxtBankCharge.Focus()
    End Sub
    Private Sub TxtChqNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtChqAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter adds one cheque row to LstBank; a zero amount adds nothing.
    ''' </summary>
    Private Sub TxtChqAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChqAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            With LstBank
                If InStr(Trim(CboBank.Text), "`") = 0 Then MsgBox("Invalid Bank Name") : Exit Sub
                Dim Str As String
                Dim ParmBankAcCode As Double
                Dim BankCharAcCode As Double
                Dim ParmBankCharAcCode As Double
                Str = ""
                ParmBankAcCode = 0
                BankCharAcCode = 0
                If Val(TxtChqAmt.Text) <> 0 Then
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        ' The bank account code is the number after the backtick in CboBank.
                        ParmBankAcCode = Val(Trim(Mid(CboBank.Text, InStr(Trim(CboBank.Text), "`") + 1)))
                    Else
                        Str = "select * from paramcontrol where paramcode='BANKCODE'"
                        Dim RsParamCon As SqlDataReader
                        RsParamCon = SKDATA(Str, MainCon)
                        If RsParamCon.Read Then
                            If Not IsDBNull(RsParamCon!paramlong) Then ParmBankAcCode = RsParamCon!ParamLong
                        End If
                        If Val(ParmBankAcCode) = 0 Then MsgBox("Please Fill ParamControl Set Bank Account Code") : TxtChqAmt.Focus() : Exit Sub
                    End If
                    If Val(ParmBankAcCode) = 0 Then MsgBox("Bank Account Code Not Valid") : TxtChqAmt.Focus() : Exit Sub
                    Str = ""
                    ' FLAG stays "Q" and BankCharAcCode 0 unless a BankMaster row is found; the
                    ' last matching row supplies CommissionAcCode, Flag and Code.
                    Dim FLAG As String = "Q"

                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        Str = ""
                        Dim RsBnkMas As SqlDataReader
                        RsBnkMas = SKDATA("Select * from BankMaster where BankName='" & Replace(Trim(Mid(Trim(CboBank.Text), 1, InStr(Trim(CboBank.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))) & "", MainCon)
                        Do While RsBnkMas.Read
                            Str = RsBnkMas!CommissionAcCode & ""
                            FLAG = RsBnkMas!Flag & ""
                            BankCharAcCode = Val(RsBnkMas!Code & "")
                        Loop
                    End If

                    ' A bank with no commission account code falls back to BANKCHARGESACCODE; if
                    ' that is also zero, the entry stops before any row is added.
                    If Val(Str) = 0 Then
                        Str = ""
                        Str = SKPARAMCONTROL("BANKCHARGESACCODE", "ParamLong")
                        If Val(Str) = 0 Then MsgBox("Please Set BANKCHARGESACCODE in ParamControl") : Exit Sub
                    End If
                    ParmBankCharAcCode = Val(Str)
                    .Items.Add(.Items.Count + 1)
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(Mid(CboBank.Text, 1, InStr(Trim(CboBank.Text), "`") - 1))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(CboBank.Text)
                    End If
                    ' The sign sets the direction: 500 is stored as 500 with "I", -500 as 500 with
                    ' "R".
                    If Val(TxtChqAmt.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtChqAmt.Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtChqAmt.Text) * -1
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(TxtChqNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(DtpChqDate.Value, "dd/MMM/yyyy")
                    ' Percentage charge: column 6 holds the rate and column 7 the signed amount
                    ' times rate over 100, so 2000 at "1.5%" gives 1.5 and 30.00, and -2000 gives
                    ' -30.00. A flat charge stores rate 0 and the formatted amount.
                    If InStr(Trim(TxtBankCharge.Text), "%") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(Trim(Mid(TxtBankCharge.Text, 1, InStr(Trim(TxtBankCharge.Text), "%") - 1)))
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(Val(TxtChqAmt.Text) * Val(Trim(Mid(TxtBankCharge.Text, 1, InStr(Trim(TxtBankCharge.Text), "%") - 1)))) / 100, "0.00")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtBankCharge.Text), "0.00")
                    End If
                    ' Then the bank account code, charges account code, upper-cased flag, the
                    ' BankMaster Code and the upper-cased cheque bank name.
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(ParmBankAcCode)
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(ParmBankCharAcCode)
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(FLAG))
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = BankCharAcCode
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = UCase(Trim(CboChequeBank.Text))
                    Call Coll()
                    ' Returns to the cheque bank combo for the next cheque.
                    CboChequeBank.Focus()
                End If
            End With
        End If
    End Sub
    Private Sub TxtChqAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChqAmt.KeyPress
        ' Allows digits, backspace (code 8), "." and "-"; the minus sign permits the negative
        ' amounts that become "R" rows.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." And e.KeyChar <> "-" Then e.Handled = True
    End Sub
    Private Sub TxtChqAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtBankTotNos_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankTotNos.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' The totals boxes are display-only; both KeyDown and KeyPress are swallowed for each.
    ''' </summary>
    Private Sub TxtBankTotNos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankTotNos.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtBankTotNos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBankTotNos.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtBankCharges_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankCharges.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBankCharges_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankCharges.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtBankCharges_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBankCharges.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtBankTotAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBankTotAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBankTotAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBankTotAmt.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtBankTotAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBankTotAmt.KeyPress
        e.Handled = True
    End Sub
    Private Sub CboChequeBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboChequeBank.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves to CboBank; F1 lists the distinct Remarks1 values of non-deleted cheque
    ''' collections (Flag 'Q') and sends F4 to open the list; Escape closes the panel.
    ''' </summary>
    Private Sub CboChequeBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboChequeBank.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBank.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboChequeBank = FillComboBoxNormal(CboChequeBank, "Select Distinct Remarks1 Name from Collection with (nolock) where isnull(de,'')<>'Y' and Flag='Q' Order by Name", TranCon, "")
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.Escape Then
            Call Coll()
            FrameBank.Visible = False
            TxtCheque_KeyDown(TxtCheque, E1)
            TxtCash.Focus()
            ' Unlike CboBank's Escape, this also runs TxtCash_KeyDown with E1 after focusing
            ' TxtCash.
            TxtCash_KeyDown(TxtCash, E1)
        End If
    End Sub
    Private Sub CboChequeBank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboChequeBank.Leave
        Call BackColorSk(sender, 0)
    End Sub

End Class
