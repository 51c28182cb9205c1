' Handles the credit-card part of this form's payment entry, plus nearby payment fields. Pressing
' Enter in the amount box checks the chosen card entry and looks up its commission account and
' flag. It then works out the card charge and appends a row to LstCreditCard. Coll then re-totals
' the bank, credit-card and chit lists into their count, charge and net boxes. Key handlers move
' focus through card number, charge and amount in turn, and function keys on the credit-balance
' box open the bank, card or chit frames.
Imports System.Data.SqlClient
Partial Public Class FrmPO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only Enter does anything here: it builds one LstCreditCard row from the card combo, amount,
    ''' card number, charge and date boxes, refreshes the totals through Coll and returns focus to
    ''' the card combo for the next entry.
    ''' </summary>
    Private Sub TxtCreditCardAmt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardAmt.KeyDown

        Dim BA As Double = 0
        Dim BC As Double = 0

        If e.KeyCode = Keys.Enter Then
            With Me.LstCreditCard
                ' The combo text must have the form Name`AccountCode, so "ABC`1205" gives the name
                ' "ABC" and account 1205; text without a backtick is rejected here.
                If InStr(Trim(CboCreditCard.Text), "`") = 0 Then
                    MsgBox("Invalid Credit Card Name")
                    Exit Sub
                End If
                Dim QSql As String = ""
                Dim Rs As SqlDataReader
                BA = 0 : BC = 0
                ' A zero or non-numeric amount adds no row.
                If Val(TxtCreditCardAmt.Text) <> 0 Then
                    If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                        BA = Val(Trim(Mid(CboCreditCard.Text, InStr(Trim(CboCreditCard.Text), "`") + 1)))
                    Else
                        QSql = "select * from paramcontrol where paramcode='CREDITCARDCODE'"
                        Rs = SKDATA(QSql, MainCon)
                        If Rs.Read = True Then
                            If Rs.Item("paramlong") IsNot System.DBNull.Value Then
                                BA = Rs.Item("ParamLong")
                            End If

                        End If
                        If Val(BA) = 0 Then
                            MsgBox("Please Fill ParamControl Set CreditCard Account Code")
                            Me.TxtCreditCardAmt.Focus()
                            Exit Sub
                        End If
                    End If
                    Dim Flg As String
                    ' Defaults to "R" when no BankMaster row matches the card name and account.
                    Flg = "R"
                    QSql = ""


                    If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                        ' The name is the text before the backtick with single quotes doubled for
                        ' the SQL literal; the account code is passed through Val, so it always
                        ' enters the query as a number.
                        QSql = "" : Rs = SKDATA("Select * from BankMaster where BankName='" & Replace(Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1))), MainCon)
                        ' If several BankMaster rows match, the last row read supplies the
                        ' commission account and flag.
                        Do While Rs.Read = True
                            QSql = Rs.Item("CommissionAcCode") & ""
                            Flg = Rs.Item("Flag") & ""
                        Loop
                    End If
                    ' A missing or zero commission account falls back to the
                    ' CREDITCARDCHARGESACCODE parameter, and the row is refused if that is also
                    ' unset.
                    If Val(QSql) = 0 Then
                        QSql = ""
                        QSql = SKPARAMCONTROL("CREDITCARDCHARGESACCODE", "ParamLong")
                        If Val(QSql) = 0 Then
                            MsgBox("Please Set CREDITCARDCHARGESACCODE in ParamControl")
                            Exit Sub
                        End If
                    End If
                    BC = Val(QSql)
                    If Val(BA) = 0 Then
                        MsgBox("Credit Card Account Code Not Valid")
                        Me.TxtCreditCardAmt.Focus()
                        Exit Sub
                    End If
                    ' The Add arguments are only placeholder text that is overwritten at once;
                    ' since the item's own text is subitem 0, the columns end up as 0 serial, 1
                    ' card name, 2 amount, 3 I/R, 4 card number, 5 date, 6 percent, 7 charge, 8
                    ' card account, 9 commission account, 10 flag, and Coll reads columns 2 and 7.
                    .Items.Add(.Items.Count + 1)
                    If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(Mid(CboCreditCard.Text, 1, InStr(Trim(CboCreditCard.Text), "`") - 1))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(CboCreditCard.Text)
                    End If

                    ' The amount is stored unsigned, and its sign is kept as "I" for positive or
                    ' "R" for negative.
                    If Val(TxtCreditCardAmt.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditCardAmt.Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditCardAmt.Text) * -1
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(TxtCreditCardNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(DtpTranDate.Value, "dd/MMM/yyyy")
                    ' A charge such as "2%" is treated as already included in the amount: for 1020
                    ' the base is 1020/1.02 = 1000.0 and the charge is 20.00; for 1000 the base
                    ' rounds to 980.4, so the charge is 19.60.
                    If InStr(Trim(TxtCreditCardCharge.Text), "%") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(Trim(Mid(TxtCreditCardCharge.Text, 1, InStr(Trim(TxtCreditCardCharge.Text), "%") - 1)))
                        Dim CC As Double = 0
                        Dim C As Double = 0
                        CC = Val(Trim(Mid(TxtCreditCardCharge.Text, 1, InStr(Trim(TxtCreditCardCharge.Text), "%") - 1)))

                        Dim De As Double = 0
                        C = 0 : De = 0
                        C = Format((Val(TxtCreditCardAmt.Text) / (Val(1 + Val(Val(CC) / 100)))), "0.0")
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtCreditCardAmt.Text) - Val(C), "0.00")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtCreditCardCharge.Text), "0.00")

                    End If
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(BA)
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(BC)
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(Flg))
                    Call Coll()
                    CboCreditCard.Focus()
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Lets only digits, the decimal point and backspace (code 8) reach the amount box.
    ''' </summary>
    Private Sub TxtCreditCardAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCreditCardAmt.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And e.KeyChar <> "." Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCreditCardAmt_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCreditCardNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves on to the charge box; if a charge is already filled in, the charge handler runs
    ''' at once with E1 as its arguments, and it moves focus on to the amount box only when those
    ''' arguments carry the Enter key.
    ''' </summary>
    Private Sub TxtCreditCardNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.TxtCreditCardCharge.Focus()
            If Trim(Me.TxtCreditCardCharge.Text) <> "" Then
                TxtCreditCardCharge_KeyDown(Me.TxtCreditCardCharge, E1)
            End If
        End If
    End Sub

    Private Sub TxtCreditCardNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCreditCardNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCreditCardCharge_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardCharge.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCreditCardCharge_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardCharge.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.TxtCreditCardAmt.Focus()
        End If
    End Sub

    Private Sub TxtCreditCardCharge_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCreditCardCharge.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCreditBalance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditBalance.Enter
        BackColorSk(TxtCreditBalance, 1)

    End Sub

    Private Sub TxtCreditBalance_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditBalance.KeyDown
        ' Enter and F7 both go to cash; F1 to F3 show the chit, bank or card frame and focus its
        ' first field.
        If e.KeyCode = 13 Then
            TxtCash.Focus() : Exit Sub
        ElseIf e.KeyCode = 118 Then           'F7
            TxtCash.Focus() : Exit Sub
        ElseIf e.KeyCode = 117 Then           'F6
            TxtDiscount.Focus() : Exit Sub
        ElseIf e.KeyCode = 116 Then           'F5
            TxtToBeBalance.Focus() : Exit Sub
        ElseIf e.KeyCode = 115 Then           'F4
            TxtCreditBalance.Focus() : Exit Sub
        ElseIf e.KeyCode = 114 Then           'F3
            FrameBank.Visible = True
            CboChequeBank.Focus()
            Exit Sub
        ElseIf e.KeyCode = 113 Then           'F2
            FrameCreditCard.Visible = True
            CboCreditCard.Focus()
            Exit Sub
        ElseIf e.KeyCode = 112 Then           'F1
            FrameChit.Visible = True
            TxtSlipNo.Focus()
        ElseIf e.KeyCode = 27 Then
            Exit Sub
        Else
            ' Any other key is marked handled; Escape leaves the event untouched.
            e.Handled = True
            Exit Sub
        End If
    End Sub

    Private Sub TxtCreditBalance_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCreditBalance.Leave
        ' A negative credit balance is moved to the advance box with its minus sign, so -250
        ' becomes an advance of "-250" and the balance box is cleared.
        If Val(TxtCreditBalance.Text) < 0 Then
            TxtAdvance.Text = TxtCreditBalance.Text
            TxtCreditBalance.Text = ""
        End If
        BackColorSk(TxtCreditBalance, 0)
    End Sub

    ''' <summary>
    ''' Recomputes the summary boxes from the three payment lists; each count box ends as the number
    ''' of rows, or empty when the list has none, because it is overwritten with Z+1 on every pass.
    ''' </summary>
    Private Sub Coll()
        Dim Z As Integer
        With LstBank
            TxtBankTotNos.Text = ""
            TxtBankCharges.Text = ""
            TxtBankTotAmt.Text = ""
            For Z = 0 To .Items.Count - 1
                TxtBankTotNos.Text = Z + 1
                ' Bank rows flagged "R" in column 3 are subtracted: an "I" row of 1000 with charge
                ' 10 and an "R" row of 200 give a total of 800, charges of 10 and a cheque of
                ' 790.00.
                If UCase(Trim(.Items(Z).SubItems(3).Text)) = "R" Then
                    TxtBankCharges.Text = Val(TxtBankCharges.Text) - Val(.Items(Z).SubItems(7).Text)
                    TxtBankTotAmt.Text = Val(TxtBankTotAmt.Text) - Val(.Items(Z).SubItems(2).Text)
                Else
                    TxtBankCharges.Text = Val(TxtBankCharges.Text) + Val(.Items(Z).SubItems(7).Text)
                    TxtBankTotAmt.Text = Val(TxtBankTotAmt.Text) + Val(.Items(Z).SubItems(2).Text)
                End If
            Next Z
        End With
        ' A net of zero leaves the cheque box empty instead of showing 0.00, and the card and chit
        ' boxes below follow the same rule.
        If Val(Val(TxtBankTotAmt.Text) - Val(TxtBankCharges.Text)) <> 0 Then
            Me.TxtCheque.Text = Format(Val(Val(TxtBankTotAmt.Text) - Val(TxtBankCharges.Text)), "0.00")
        Else
            Me.TxtCheque.Text = ""
        End If
        With LstCreditCard
            TxtCreditCardTotNos.Text = ""
            TxtCreditCardCharges.Text = ""
            TxtCreditCardTotAmt.Text = ""
            ' Card rows are always added, whatever their I/R column holds; the net card figure is
            ' total amount minus total charges.
            For Z = 0 To .Items.Count - 1
                TxtCreditCardTotNos.Text = Z + 1
                TxtCreditCardCharges.Text = Val(TxtCreditCardCharges.Text) + Val(.Items(Z).SubItems(7).Text)
                TxtCreditCardTotAmt.Text = Val(TxtCreditCardTotAmt.Text) + Val(.Items(Z).SubItems(2).Text)
            Next Z
        End With
        If Val(Val(TxtCreditCardTotAmt.Text) - Val(TxtCreditCardCharges.Text)) <> 0 Then
            Me.TxtCreditCard.Text = Format(Val(Val(TxtCreditCardTotAmt.Text) - Val(TxtCreditCardCharges.Text)), "0.00")
        Else
            Me.TxtCreditCard.Text = ""
        End If
        With LstChit
            TxtChitTotNos.Text = ""
            TxtChitTotAmt.Text = ""
            For Z = 0 To .Items.Count - 1
                TxtChitTotNos.Text = Z + 1
                TxtChitTotAmt.Text = Val(TxtChitTotAmt.Text) + Val(.Items(Z).SubItems(2).Text)
            Next Z
        End With
        If Val(TxtChitTotAmt.Text) <> 0 Then
            Me.TxtChitCard.Text = Format(Val(TxtChitTotAmt.Text), "0.00")
        Else
            Me.TxtChitCard.Text = ""
        End If
    End Sub

    Private Sub TxtSlipNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSlipNo.KeyDown
        Dim Rs As SqlDataReader
        ' Escape re-totals, hides the chit frame, runs the chit-card key handler with E1 and sends
        ' focus to cash.
        If e.KeyCode = 27 Then
            Call Coll()
            FrameChit.Visible = False
            TxtChitCard_KeyDown(TxtChitCard, E1)
            TxtCash.Focus()
            Exit Sub
        End If
        If e.KeyCode = 13 Then
            TxtSavNo.Text = ""
            ' Finds a closed savings entry that has no cash paid, no de mark and no OnRefNo, for
            ' the branch code after the backtick in the branch combo and the receipt number typed
            ' as the slip.
            Rs = SKDATA("Select (select top 1 schemename from " & MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & TRANDB & ".Dbo.SavMaster D where isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y'  and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0  and CBranch=" & Val(Trim(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1))) & " and CRecIssNo=" & Val(Me.TxtSlipNo.Text), MainCon)
            ' Only the first matching row is used; when none matches, the savings box stays empty
            ' and focus stays on the slip number.
            If Rs.Read = True Then
                TxtSavNo.Text = Trim(Rs.Item("SavNo") & "")
            Else
                MsgBox("Invalid SlipNo")
                Exit Sub
            End If
            Me.TxtSavNo.Focus()
        End If
    End Sub

    Private Sub TxtSlipNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSlipNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtChitCard_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtChitCard.TextChanged

    End Sub

    Private Sub TxtSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Enter
        BackColorSk(sender, 1)
        ' Selects the whole savings number, so typing replaces the looked-up value instead of
        ' adding to it.
        TxtSavNo.SelectionStart = 0
        TxtSavNo.SelectionLength = Len(TxtSavNo.Text)
    End Sub

End Class
