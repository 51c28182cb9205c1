' Handles keyboard entry for the proforma invoice's item grid and its payment section. The grid
' handler keeps column 0 as a running row number, moves the cursor through the editable columns
' toward column 8, appends rows on demand and calls Calc after changes to the lines. The payment
' boxes share one function-key map: F1 chit, F2 credit card, F3 bank, and F4 to F7 for the
' balance, discount and cash fields. Enter chains chit card to credit card to cash to balance. The
' chit and credit card boxes discard typed characters, and the credit card combo looks up its
' commission in BankMaster.
Imports RENRIVIK.conset
Imports System.Data.SqlClient


Partial Public Class FrmProformaInvoice
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Escape prunes lines, Enter moves the cursor on, and Delete removes the current line. Arrow
    ''' keys keep the grid's default handling.
    ''' </summary>
    Private Sub MsfSA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim j As Integer, R1 As Integer

        If e.KeyCode = Keys.Escape Then
            With Msf
' A2 restarts the scan from row 1 after each removal, because RemoveItem shifts later rows up and
' the For bound was fixed when the loop began. Rows whose column 8 is zero or non-numeric are
' dropped.
A2:
                For j = 1 To .Rows.Count - 1
                    If Val(.Item(j, 8)) = 0 Then .RemoveItem(j) : GoTo A2
                Next
            End With
            ' Totals are recomputed after pruning, and both discount fields are cleared so a
            ' discount is entered again against the new total.
            Calc()
            TxtDiscount.Text = "" : TxtDiscPer.Text = "" : TxtDiscPer.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            If Msf.Col = 8 Then
                Calc() : e.Handled = True
                ' A zero in column 8 keeps the cursor on the current row, so no new row is
                ' appended after an unfinished line.
                If Val(Msf.Item(Msf.Row, 8)) = 0 Then Exit Sub
                ' If a row already exists below, the cursor moves into it instead of appending a
                ' new one.
                If Msf.Rows.Count - 1 > Msf.Row Then
                    Msf.Row = Msf.Row + 1 : Msf.Focus()
                    Exit Sub
                End If
                With Msf
                    ' Appends a row and numbers it in column 0 with its own index, so the fourth
                    ' data row gets 4. The cursor then starts at column 1.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = .Row : .Col = 1 : .Focus()
                End With
                e.Handled = True
            Else
                ' Moves one column right unless already at the last column. Landing on column 6
                ' jumps to 8, so Enter never stops on columns 6 or 7.
                If Msf.Cols.Count > Msf.Col + 1 Then Msf.Col += 1
                If Msf.Col = 6 Then Msf.Col = 8
                e.Handled = True
            End If
        ElseIf e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Down Then
            e.Handled = False
        ElseIf e.KeyCode = Keys.Delete Then
            ' After the delete, a grid left with only the header row gets a fresh row 1. Otherwise
            ' column 0 is renumbered 1..n so the numbering has no gaps.
            Msf.RemoveItem(Msf.Row)
            If Msf.Rows.Count <= 1 Then
                With Msf
                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = .Row : .Col = 1 : .Focus()
                End With
            Else
                With Msf
                    For R1 = 1 To .Rows.Count - 1
                        .Item(R1, 0) = R1
                    Next
                End With
            End If
            Calc()
        Else
            ' Any other key on column 8 triggers a recalculation and is consumed.
            If Msf.Col = 8 Then
                Calc() : e.Handled = True
            Else
                e.Handled = False
            End If
        End If
    End Sub

    Private Sub MsfSA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Typed characters are discarded while on column 8, so that cell cannot be typed into from
        ' the keyboard.
        If Msf.Col = 8 Then
            e.Handled = True
        Else : e.Handled = False
        End If
    End Sub


    Private Sub TxtCash_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCash.Enter
        ' CashFill runs every time the cash box gains focus, before BackColorSk is called with 1.
        ' The Leave handler calls it with 0.
        CashFill() : BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCash_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCash.KeyDown
        Dim OrgPrc As Double
        If e.KeyCode = Keys.Enter Then
            TxtBalance.Focus()
            ' The same key arguments are forwarded so that TxtBalance processes the Enter as if it
            ' had been pressed there.
            TxtBalance_KeyDown(TxtBalance, e)
        ElseIf e.KeyCode = Keys.Escape Then
            Exit Sub
        ElseIf e.KeyCode = Keys.F12 Then
            ' Val turns an empty or non-numeric reply into 0, and a zero amount then needs an
            ' explicit Yes to continue.
            OrgPrc = Val(InputBox("Enter the Amount"))
            If Val(OrgPrc) = 0 Then
                If MsgBox("Are You Confirm 0 Amount", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "T.Rajan") = MsgBoxResult.Yes Then

                Else
                    Exit Sub
                End If
            End If
            ' An amount more than 1 above the cash value needs a confirmation and a password. For
            ' example, cash 1000 with amount 1001 passes without a prompt, while 1002 prompts.
            If Val(TxtCash.Text) + 1 < Val(OrgPrc) Then
                If MsgBox("Cash Value(" & Val(TxtCash.Text) & ") Greater then Amount(" & Val(OrgPrc) & ") Diff Are You Allow", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                    If InputBox("Enter the Password") = "<PASSWORD>" Then
                    Else
                        MsgBox("Invalid Password") : Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
            TxtDiscount.Focus()
            ' The discount becomes cash minus the entered amount, so 1000 - 950 gives 50, and an
            ' amount above the cash gives a negative discount. TxtDiscount_KeyDown processes the
            ' value, then focus returns to cash.
            TxtDiscount.Text = Val(TxtCash.Text) - Val(OrgPrc) : TxtDiscount_KeyDown(TxtDiscount, E1) : TxtCash.Focus()
        Else
            ' All other keys go through the shared function-key map.
            TxtKeyPress_KeyDown(TxtKeyPress, e)
        End If
    End Sub

    Private Sub TxtCash_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCash.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' F3 also sizes and places the bank frame before showing it. Keys outside F1 to F7 and Escape
    ''' are marked handled.
    ''' </summary>
    Private Sub TxtKeyPress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtKeyPress.KeyDown
        If e.KeyCode = Keys.F7 Then
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.F6 Then
            TxtDiscount.Focus()
        ElseIf e.KeyCode = Keys.F5 Then
            TxtToBeBalance.Focus()
        ElseIf e.KeyCode = Keys.F4 Then
            TxtCreditBalance.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            With FrameBank : .Width = 445 : .Height = 210 : .Left = 557 : .Visible = True : End With : CboChequeBank.Focus()
        ElseIf e.KeyCode = Keys.F2 Then
            FrameCreditCard.Visible = True : CboCreditCard.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            FrameChit.Visible = True : TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            Exit Sub
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtChitCard_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChitCard.DoubleClick
        ' Shows the chit frame at a fixed size and position, then queues an F1 keystroke.
        ' TxtChitCard_KeyDown turns that F1 into showing the frame and focusing the slip number.
        With FrameChit : .Width = 445 : .Height = 210 : .Left = 557 : .Visible = True : End With : TxtChitCard.Focus() : SendKeys.Send("{F1}")
    End Sub

    Private Sub TxtChitCard_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChitCard.KeyPress
        ' Every typed character is discarded, so this box cannot be typed into.
        e.Handled = True
    End Sub

    Private Sub TxtChitCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChitCard.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves from the chit card to the credit card.
            TxtCreditCard.Focus()
        ElseIf e.KeyCode = Keys.F7 Then
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.F6 Then
            TxtDiscount.Focus()
        ElseIf e.KeyCode = Keys.F5 Then
            TxtToBeBalance.Focus()
        ElseIf e.KeyCode = Keys.F4 Then
            TxtCreditBalance.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            FrameBank.Visible = True : CboChequeBank.Focus()
        ElseIf e.KeyCode = Keys.F2 Then
            FrameCreditCard.Visible = True : CboCreditCard.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            FrameChit.Visible = True : TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            Exit Sub
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtSlipNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSlipNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChitCard_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChitCard.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChitCard_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChitCard.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCreditCard_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.DoubleClick
        ' Works like the chit double-click, but focuses the credit card combo and queues F2
        ' instead.
        With FrameCreditCard : .Width = 445 : .Height = 210 : .Left = 557 : .Visible = True : End With : CboCreditCard.Focus() : SendKeys.Send("{F2}")
    End Sub

    Private Sub TxtCreditCard_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCreditCard_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCreditCard.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCreditCard.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape calls Coll, hides the frame and hands control to TxtCreditCard_KeyDown.
            Coll() : FrameCreditCard.Visible = False : TxtCreditCard_KeyDown(TxtCreditCard, E1)
        ElseIf e.KeyCode = Keys.Enter Then
            ' The combo text must hold a name and a code separated by a backtick.
            If InStr(Trim(CboCreditCard.Text), "`") = 0 Then MsgBox("Invalid Credit Card Name") : Exit Sub
            TxtCreditCardCharge.Text = ""
            Dim RS As SqlDataReader
            ' The text before the backtick, with apostrophes doubled, matches BankName, and the
            ' number after it matches BankAcCode. For example, "City Bank`1203" looks up BankName
            ' 'City Bank' with BankAcCode 1203.
            RS = SKDATA("Select * from BankMaster where BankName='" & Replace(Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1))) & "", MainCon)
            ' A nonzero percentage wins over a flat commission and is shown with a trailing %. If
            ' several rows match, the last one sets the text, and if both values are zero the
            ' charge stays empty.
            While RS.Read
                If Val(RS(("Commper")) & "") <> 0 Then
                    TxtCreditCardCharge.Text = Val(RS(("CommPer")) & "") & "%"
                ElseIf Val(RS(("Commission")) & "") <> 0 Then
                    TxtCreditCardCharge.Text = Val(RS(("Commission")) & "")
                End If
            End While
            TxtCreditCardNo.Text = "" : TxtCreditCardAmt.Text = ""
            TxtCreditCardNo.Focus()

        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the combo with bank accounts that are not marked inactive, have a nonzero
            ' account code and carry flag R or CH, sorted by name.
            CboCreditCard = FillComboBox1(CboCreditCard, "Select BankName Name,BankAcCode code from BankMaster where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 and isnull(flag,'') in('R','CH') order by BankName", MainCon, "", 1)
        End If


    End Sub

    Private Sub TxtCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCard.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves from the credit card on to cash, which continues the payment chain.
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
            FrameBank.Visible = True : CboChequeBank.Focus()
        ElseIf e.KeyCode = Keys.F2 Then
            FrameCreditCard.Visible = True : CboCreditCard.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            FrameChit.Visible = True : TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            Exit Sub
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCreditCard_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCreditCard.KeyPress
        ' Every typed character is discarded, so this box cannot be typed into.
        e.Handled = True
    End Sub

    Private Sub TxtCreditCard_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCreditCardAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
