' Handles the card, chit and credit-balance side of payment entry on the form, and keeps the
' summary boxes for bank, card and chit totals in step with their list views. Card entry runs from
' CboCreditCard through the card number, charge and amount boxes. Pressing Enter on the amount
' appends a row to LstCreditCard and then calls Coll. Coll rebuilds every total from the list
' rows, reading them by fixed column positions, so the column order written here and the order
' Coll reads must match. The card combo text is expected in the form name`code.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports System.Math
Imports System.Threading.Thread
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Management

Partial Public Class FrmProformaInvoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On Enter, builds one LstCreditCard row from the combo, card number, charge and amount boxes,
    ''' then recalculates totals. A zero or blank amount adds nothing. A missing account code aborts
    ''' with a message and leaves the list unchanged.
    ''' </summary>
    Private Sub TxtCreditCardAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            With LstCreditCard
                ' The backtick separates the card name from its account code, so entries without
                ' it are rejected before any lookup.
                If InStr(Trim(CboCreditCard.Text), "`") = 0 Then
                    MsgBox("Invalid Credit Card Name")
                    Exit Sub
                End If
                Dim D1 = "", CCode As Double = 0, CHCode As Double = 0
                If Val(TxtCreditCardAmt.Text) <> 0 Then
                    If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                        ' The account code is the numeric text after the backtick, so "VISA`1205"
                        ' gives CCode 1205.
                        CCode = Val(Trim(Mid(CboCreditCard.Text, InStr(Trim(CboCreditCard.Text), "`") + 1)))
                    Else
                        D1 = "select * from paramcontrol where paramcode='CREDITCARDCODE'"
                        Dim DR As SqlDataReader = SKDATA(D1, MainCon)
                        If DR.Read Then
                            If DR.Item("paramlong") IsNot DBNull.Value Then
                                CCode = DR.Item("ParamLong")
                            End If
                        End If
                        If Val(CCode) = 0 Then
                            MsgBox("Please Fill ParamControl Set CreditCard Account Code")
                            TxtCreditCardAmt.Focus()
                            Exit Sub
                        End If
                    End If
                    Dim TR As String = "R"
                    D1 = ""
                    If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                        D1 = ""
                        ' Looks up the bank row by name (apostrophes doubled for SQL) and account
                        ' code. When several rows match, the last one read decides the commission
                        ' account and the flag.
                        Dim DR1 As SqlDataReader = SKDATA("Select * from BankMaster where BankName='" & Replace(Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1))), MainCon)
                        Do While DR1.Read
                            D1 = DR1.Item("CommissionAcCode") & ""
                            TR = DR1.Item("Flag") & ""
                        Loop
                    End If
                    ' With no commission account on the bank row, the charges account falls back
                    ' to the CREDITCARDCHARGESACCODE parameter. If that is zero too, the entry is
                    ' refused.
                    If Val(D1) = 0 Then
                        D1 = ""
                        D1 = SKPARAMCONTROL("CREDITCARDCHARGESACCODE", "ParamLong")
                        If Val(D1) = 0 Then
                            MsgBox("Please Set CREDITCARDCHARGESACCODE in ParamControl")
                            Exit Sub
                        End If
                    End If
                    CHCode = Val(D1)
                    If Val(CCode) = 0 Then
                        MsgBox("Credit Card Account Code Not Valid")
                        TxtCreditCardAmt.Focus()
                        Exit Sub
                    End If
                    ' Column layout, which Coll depends on: 0 serial, 1 card name, 2 amount, 3
                    ' I/R, 4 card number, 5 date, 6 percent rate, 7 charge, 8 card account, 9
                    ' charges account, 10 bank flag.
                    .Items.Add(.Items.Count + 1)
                    If InStr(Trim(CboCreditCard.Text), "`") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(Mid(CboCreditCard.Text, 1, InStr(Trim(CboCreditCard.Text), "`") - 1))
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(CboCreditCard.Text)
                    End If
                    ' The amount is stored unsigned. The sign is kept as "I" for positive and "R"
                    ' for negative, and Coll uses it to add or subtract the row.
                    If Val(TxtCreditCardAmt.Text) > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditCardAmt.Text)
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "I"
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditCardAmt.Text) * -1
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(TxtCreditCardNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format(DtpTranDate.Value, "dd/MMM/yyyy")
                    ' A charge ending in "%" is treated as already included in the amount. Amount
                    ' 1020 at "2%" gives a base of 1020/1.02 = 1000.0 and a charge of 20.00.
                    ' Amount 500 gives a base of 490.2, rounded to one decimal, and a charge of
                    ' 9.80.
                    If InStr(Trim(TxtCreditCardCharge.Text), "%") > 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(Trim(Mid(TxtCreditCardCharge.Text, 1, InStr(Trim(TxtCreditCardCharge.Text), "%") - 1)))
                        Dim CR As Double = Val(Trim(Mid(TxtCreditCardCharge.Text, 1, InStr(Trim(TxtCreditCardCharge.Text), "%") - 1)))
                        Dim Cdit As Double = 0
                        Dim Cc As Double = 0
                        Cc = Format((Val(TxtCreditCardAmt.Text) / Val((1 + Val((Val(CR) / 100))))), "0.0")
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtCreditCardAmt.Text) - Val(Cc), "0.00")
                    Else
                        ' Without a percent sign, the rate column is 0 and the charge box value is
                        ' taken as a flat charge.
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtCreditCardCharge.Text), "0.00")
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Val(CCode)
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(CHCode)
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(TR))
                    ' Totals are recomputed after each added row, and focus returns to the card
                    ' combo for the next entry.
                    Coll()
                    CboCreditCard.Focus()
                End If
            End With
        End If
    End Sub
    Private Sub TxtCreditCardAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCreditCardAmt.KeyPress
        ' Only digits, backspace (character code 8) and the decimal point reach the box; every
        ' other typed character is dropped.
        If Not (IsNumeric(e.KeyChar)) And Not (Asc(e.KeyChar) = 8) And Not (e.KeyChar = ".") Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCreditCardAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCreditCardNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardNo.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves on to the charge box.
    ''' </summary>
    Private Sub TxtCreditCardNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCreditCardCharge.Focus()
            If Trim(TxtCreditCardCharge.Text) <> "" Then
                ' When the charge box already holds a value, its KeyDown handler is called
                ' directly with E1. That handler moves focus to the amount box only when the key
                ' is Enter.
                TxtCreditCardCharge_KeyDown(TxtCreditCardCharge, E1)
            End If
        End If
    End Sub

    Private Sub TxtCreditCardNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCreditCardCharge_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardCharge.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtCreditCardCharge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCardCharge.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCreditCardAmt.Focus()
        End If
    End Sub
    Private Sub TxtCreditCardCharge_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardCharge.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCreditBalance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditBalance.Enter
        BackColorSk(TxtCreditBalance, 1)
    End Sub
    ''' <summary>
    ''' Function keys jump between payment fields. F1, F2 and F3 also make the chit, card or bank
    ''' frame visible before focusing its first input.
    ''' </summary>
    Private Sub TxtCreditBalance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditBalance.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.F7 Then
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.F6 Then
            TxtDiscount.Focus()
        ElseIf e.KeyCode = Keys.F5 Then
            TxtToBeBalance.Focus()
        ElseIf e.KeyCode = Keys.F4 Then
            TxtCreditBalance.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            FrameBank.Visible = True
            CboChequeBank.Focus()
        ElseIf e.KeyCode = Keys.F2 Then
            FrameCreditCard.Visible = True
            CboCreditCard.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            FrameChit.Visible = True
            TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            Exit Sub
        Else
            ' Any key not mapped above is marked handled.
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' A negative credit balance is moved verbatim into TxtAdvance, so "-250" becomes an advance of
    ''' "-250" and the balance box is cleared.
    ''' </summary>
    Private Sub TxtCreditBalance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditBalance.Leave
        If Val(TxtCreditBalance.Text) < 0 Then
            TxtAdvance.Text = TxtCreditBalance.Text
            TxtCreditBalance.Text = ""
        End If
        BackColorSk(TxtCreditBalance, 0)
    End Sub

    ''' <summary>
    ''' Rebuilds the bank, card and chit totals from scratch on every call. The count, charge and
    ''' amount boxes are blanked first, so an empty list leaves them blank rather than showing 0.
    ''' </summary>
    Private Sub Coll()
        With LstBank
            Dim J As Integer = 0
            TxtBankTotNos.Text = ""
            TxtBankCharges.Text = ""
            TxtBankTotAmt.Text = ""
            For J = 0 To .Items.Count - 1
                ' The count box ends up holding the last index plus one, which is the row count.
                TxtBankTotNos.Text = J + 1
                If UCase(Trim(.Items(J).SubItems(3).Text)) = "R" Then
                    TxtBankCharges.Text = Val(TxtBankCharges.Text) - Val(.Items(J).SubItems(7).Text)
                    TxtBankTotAmt.Text = Val(TxtBankTotAmt.Text) - Val(.Items(J).SubItems(2).Text)
                Else
                    TxtBankCharges.Text = Val(TxtBankCharges.Text) + Val(.Items(J).SubItems(7).Text)
                    TxtBankTotAmt.Text = Val(TxtBankTotAmt.Text) + Val(.Items(J).SubItems(2).Text)
                End If
            Next
        End With
        ' The cheque figure is the net of amounts less charges, shown with two decimals, or left
        ' blank when the net is exactly zero.
        If Val(Val(TxtBankTotAmt.Text) - Val(TxtBankCharges.Text)) <> 0 Then
            TxtCheque.Text = Format(Val(Val(TxtBankTotAmt.Text) - Val(TxtBankCharges.Text)), "0.00")
        Else
            TxtCheque.Text = ""
        End If
        With LstCreditCard
            Dim J As Integer = 0
            TxtCreditCardTotNos.Text = ""
            TxtCreditCardCharges.Text = ""
            TxtCreditCardTotAmt.Text = ""
            For J = 0 To .Items.Count - 1
                TxtCreditCardTotNos.Text = J + 1
                ' A card row flagged "R" in column 3 subtracts both its amount and its charge.
                If UCase(Trim(.Items(J).SubItems(3).Text)) = "R" Then
                    TxtCreditCardCharges.Text = Val(TxtCreditCardCharges.Text) - Val(.Items(J).SubItems(7).Text)
                    TxtCreditCardTotAmt.Text = Val(TxtCreditCardTotAmt.Text) - Val(.Items(J).SubItems(2).Text)
                Else
                    TxtCreditCardCharges.Text = Val(TxtCreditCardCharges.Text) + Val(.Items(J).SubItems(7).Text)
                    TxtCreditCardTotAmt.Text = Val(TxtCreditCardTotAmt.Text) + Val(.Items(J).SubItems(2).Text)
                End If
            Next
        End With
        ' For example, an "I" row of 1020 with charge 20 and an "R" row of 300 with charge 0 give
        ' a total of 720 and charges of 20, so the card box shows 700.00.
        If Val(Val(TxtCreditCardTotAmt.Text) - Val(TxtCreditCardCharges.Text)) <> 0 Then
            TxtCreditCard.Text = Format(Val(Val(TxtCreditCardTotAmt.Text) - Val(TxtCreditCardCharges.Text)), "0.00")
        Else
            TxtCreditCard.Text = ""
        End If
        With LstChit
            Dim J As Integer = 0
            TxtChitTotNos.Text = ""
            TxtChitTotAmt.Text = ""
            ' Chit rows carry no I/R flag; column 2 is always added.
            For J = 0 To .Items.Count - 1
                TxtChitTotNos.Text = J + 1
                TxtChitTotAmt.Text = Val(TxtChitTotAmt.Text) + Val(.Items(J).SubItems(2).Text)
            Next
        End With
        If Val(TxtChitTotAmt.Text) <> 0 Then
            TxtChitCard.Text = Format(Val(TxtChitTotAmt.Text), "0.00")
        Else
            TxtChitCard.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Escape closes the chit frame after refreshing totals, runs the chit card box's KeyDown
    ''' handler with E1, and sends focus to cash. Enter looks up the slip.
    ''' </summary>
    Private Sub TxtSlipNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSlipNo.KeyDown
        If e.KeyCode = Keys.Escape Then
            Coll() : FrameChit.Visible = False
            TxtChitCard_KeyDown(TxtChitCard, E1)
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            TxtSavNo.Text = ""
            ' Finds a closed savings record for the entered slip number that is not flagged de or
            ' CashPaid and has no OnRefNo. The branch code is the number after the backtick in
            ' CboBranch; with no backtick, Val of the whole combo text is used.
            Dim DR As SqlDataReader = SKDATA("Select (select top 1 schemename from " & MAINDB & ".Dbo.Scheme where schemecode=D.Schemecode) SchemeName,* from " & TRANDB & ".Dbo.SavMaster D where isnull(de,'')<>'Y' and isnull(CashPaid,'')<>'Y'  and isnull(Closed,'')='Y' and isnull(OnRefNo,0)=0  and CBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CRecIssNo=" & Val(TxtSlipNo.Text), MainCon)
            ' Only the first matching row is used. An unmatched slip leaves TxtSavNo empty and
            ' keeps focus on the slip box.
            If DR.Read = True Then
                TxtSavNo.Text = Trim(DR.Item("SavNo") & "")
            Else
                MsgBox("Invalid SlipNo")
                Exit Sub
            End If
            TxtSavNo.Focus()
        End If
    End Sub

    Private Sub TxtSlipNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSlipNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtChitCard_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtChitCard.TextChanged

    End Sub

    Private Sub TxtSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Enter
        BackColorSk(sender, 1)
        ' Selecting the whole text on entry lets a new typed value replace the old one.
        TxtSavNo.SelectionStart = 0
        TxtSavNo.SelectionLength = Len(TxtSavNo.Text)
    End Sub
End Class
