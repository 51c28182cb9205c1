' Handles keyboard entry for the item grid Msf and for the payment boxes (cash, chit, credit card)
' of the form. Grid edits keep column 0 numbered 1..n after every row removal and call Calc to
' refresh totals. The payment boxes share one function-key map: F7 cash, F6 discount, F5
' to-be-balance, F4 credit balance, F3 cheque bank frame, F2 credit card frame, F1 chit frame.
' Credit card selection splits the combo text at a backtick and reads a commission from
' BankMaster. Enter handlers call BackColorSk with 1, Leave handlers with 0.
Imports System.Data.SqlClient
Partial Public Class FrmPO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Escape drops every row whose column 8 is zero, then renumbers and recalculates. Return in
    ''' column 8 commits the row. Return in any other column moves right, and column 6 jumps to 8,
    ''' so from column 5 the next stop is 8.
    ''' </summary>
    Private Sub MsfSA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Escape Then
            Dim Count As Integer
            With Msf
' RemoveItem shifts later rows up, and a For loop evaluates its upper bound only once. The GoTo
' therefore restarts the scan from row 1 after each removal, which keeps it from skipping the
' shifted row or passing the new end.
SamePage:
                For Count = 1 To .Rows.Count - 1
                    If Val(.Item(Count, 8)) = 0 Then
                        .RemoveItem(Count)
                        GoTo SamePage
                    End If
                Next
                For Count = 1 To .Rows.Count - 1
                    .Item(Count, 0) = Count
                Next
            End With
            ' Totals are refreshed before the discount boxes are cleared, and focus goes to the
            ' discount percent so it can be re-entered against the new total.
            Calc()
            TxtDiscount.Text = ""
            TxtDiscPer.Text = ""
            TxtDiscPer.Focus()
        ElseIf e.KeyCode = Keys.Return Then
            If Msf.Col = 8 Then
                Call Calc()
                e.Handled = True
                ' A zero in column 8 stops the cursor here, so no new row is appended below an
                ' unfinished line.
                If Val(Msf.Item(Msf.Row, 8)) = 0 Then Exit Sub
                With Msf
                    ' If a row exists below, the cursor moves to it. Otherwise one row is added,
                    ' numbered with its index and started at column 1.
                    If .Rows.Count - 1 > .Row Then
                        .Row = .Row + 1
                        .Focus()
                    Else
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = .Row
                        .Col = 1
                        .Focus()
                    End If
                    e.Handled = True
                End With
            Else
                ' This guard stops the column from moving past the last column.
                If Msf.Cols.Count > Msf.Col + 1 Then
                    Msf.Col = Msf.Col + 1
                End If
                If Msf.Col = 6 Then
                    Msf.Col = 8
                End If

                e.Handled = True
            End If
        ElseIf e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Down Then
            e.Handled = False
        ElseIf e.KeyCode = Keys.Delete Then
            Dim Counts As Integer
            With Msf
                .RemoveItem(.Row)

                ' If only the header row is left (Rows.Count <= 1), a fresh row numbered 1 is
                ' added so the grid always has an editable line.
                If .Rows.Count <= 1 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = .Row
                    .Col = 1
                    .Focus()
                Else
                    For Counts = 1 To .Rows.Count - 1
                        .Item(Counts, 0) = Counts
                    Next
                End If
                Call Calc()
            End With
        ElseIf Msf.Col = 8 Then
            Call Calc()
            e.Handled = True
        Else
            e.Handled = False
            Exit Sub
        End If
    End Sub
    Private Sub MsfSA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Typed characters are suppressed in column 8 and pass through in every other column.
        If Msf.Col = 8 Then
            e.Handled = True
        Else
            e.Handled = False
        End If
    End Sub
    Private Sub TxtCash_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCash.Enter
        ' CashFill runs each time the cash box gains focus, before the highlight call.
        CashFill()
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCash_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCash.KeyDown
        If e.KeyCode = Keys.Return Then
            TxtBalance.Focus()
            ' After moving focus, the same Return event is forwarded to the balance handler so its
            ' Return logic runs at once.
            TxtBalance_KeyDown(TxtBalance, e)
        ElseIf e.KeyCode = Keys.Escape Then
        ElseIf e.KeyCode = Keys.F12 Then
            ' F12 asks for an amount, and cash minus that amount becomes the discount. For
            ' example, cash 500 and amount 480 give a discount of 20.
            Dim Tt As Double
            Tt = Val(InputBox("Enter the Amount"))

            ' A zero amount goes ahead only when the user answers Yes.
            If Val(Tt) = 0 Then
                If MsgBox("Are You Confirm 0 Amount", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical, "S.Solsatro") = MsgBoxResult.Yes Then
                Else
                    Exit Sub
                End If
            End If
            ' Only an amount more than 1 above cash needs confirmation and a password. With cash
            ' 500, an amount of 501 passes silently and gives a discount of -1, while 502 prompts.
            If (Val(TxtCash.Text) + 1) < Val(Tt) Then
                If MsgBox("Cash Value(" & Val(TxtCash.Text) & ") Greater then Amount(" & Val(Tt) & ") Diff Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                    If InputBox("Enter the Password") = "PASSWORD_PLACEHOLDER" Then
                    Else
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
            TxtDiscount.Focus()
            TxtDiscount.Text = Val(TxtCash.Text) - Val(Tt)
            ' Runs the discount handler with conset.E1 as its key arguments, then returns focus to
            ' cash.
            TxtDiscount_KeyDown(TxtDiscount, conset.E1)
            TxtCash.Focus()
        Else
            ' All other keys go to the shared function-key map.
            TxtKeyPress_KeyDown(TxtKeyPress, e)
        End If
    End Sub
    Private Sub TxtCash_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCash.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Shared function-key map. Escape leaves the event unhandled, and any other unmapped key is
    ''' marked handled.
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
            ' Only this F3 branch sizes and positions the bank frame before showing it; the other
            ' handlers just make it visible.
            With FrameBank
                .Width = 445
                .Height = 210
                .Left = 557
                .Visible = True
            End With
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
            e.Handled = True
        End If
    End Sub
    Private Sub TxtChitCard_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChitCard.DoubleClick
        With FrameChit
            .Width = 445
            .Height = 210
            .Left = 557
            .Visible = True
        End With
        TxtChitCard.Focus()
        ' Focus is on TxtChitCard when F1 is sent, so its KeyDown F1 branch shows the frame and
        ' focuses the slip number.
        SendKeys.Send("{F1}")
    End Sub
    Private Sub TxtChitCard_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChitCard.KeyPress
        ' Swallowing every character makes the box unchangeable by typing; it is reached and left
        ' through its key handlers.
        e.Handled = True
    End Sub
    Private Sub TxtChitCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChitCard.KeyDown
        If e.KeyCode = Keys.Return Then
            ' Return moves from chit to credit card, and the credit card's Return moves on to
            ' cash.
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
        With FrameCreditCard
            .Width = 445
            .Height = 210
            .Left = 557
            .Visible = True
        End With
        CboCreditCard.Focus()
        ' F2 is sent while CboCreditCard holds focus, so the combo's KeyDown receives it.
        SendKeys.Send("{F2}")
    End Sub
    Private Sub TxtCreditCard_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboCreditCard_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCreditCard.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCreditCard.KeyDown
        Dim RS As SqlDataReader
        ' Escape calls Coll, hides the frame and runs the credit card box handler with conset.E1
        ' as its key arguments.
        If e.KeyCode = Keys.Escape Then
            Coll()
            FrameCreditCard.Visible = False
            TxtCreditCard_KeyDown(TxtCreditCard, conset.E1)
        ElseIf e.KeyCode = Keys.Return Then
            ' The Return branch expects text of the form name`code and rejects any text without a
            ' backtick.
            If InStr(Trim(CboCreditCard.Text), "`") = 0 Then
                MsgBox("Invalid Credit Card Name")
                Exit Sub
            End If
            TxtCreditCardCharge.Text = ""
            ' The name is the part before the backtick, with single quotes doubled; the code is
            ' Val of the part after it. For example, "ABC`12" queries BankName='ABC' and
            ' BankAcCode=12.
            RS = SKDATA("Select * from BankMaster where BankName='" & Replace(Trim(Mid(Trim(CboCreditCard.Text), 1, InStr(Trim(CboCreditCard.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboCreditCard.Text), InStr(Trim(CboCreditCard.Text), "`") + 1))) & "", MainCon)
            ' A nonzero CommPer is shown with a % sign; otherwise a nonzero Commission is shown as
            ' a plain number. Later matching rows overwrite earlier ones, and if neither is set
            ' the charge stays blank.
            Do While RS.Read = True
                If Val(RS.Item("Commper") & "") <> 0 Then
                    TxtCreditCardCharge.Text = Val(RS.Item("CommPer") & "") & "%"
                ElseIf Val(RS.Item("Commission") & "") <> 0 Then
                    TxtCreditCardCharge.Text = Val(RS.Item("Commission") & "")
                End If
            Loop
            RS.Close()
            ' Card number and amount are cleared for each new card selection.
            TxtCreditCardNo.Text = ""
            TxtCreditCardAmt.Text = ""
            TxtCreditCardNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the combo with active banks that have a nonzero account code and a flag
            ' of R or CH, sorted by name.
            CboCreditCard = FillComboBox1(CboCreditCard, "Select BankName Name,BankAcCode code from BankMaster where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 and isnull(flag,'') in('R','CH') order by BankName", MainCon, "", 1)
        End If
    End Sub
    Private Sub TxtCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditCard.KeyDown
        ' Return and F7 both lead to cash; the other keys follow the shared function-key map.
        If e.KeyCode = Keys.Return Then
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
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCreditCard_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCreditCard.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtCreditCard_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCreditCardAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCardAmt.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
