' Handles keyboard entry in a purchase-order item grid and the chain of total, discount and
' round-off boxes that follows it. Keys in the grid add, remove or renumber rows and then call
' Calc. Calc sums quantity (column 2), tax (column 7) and amount (column 8) into the total boxes.
' Enter then moves through discount percent, discount amount and round-off, and each step derives
' its box from TxtTotal. The last step hands over to CashFill and the cash box, so Calc must have
' run before discounts are entered.
Partial Public Class FrmPO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Escape ends item entry: it drops rows whose column 8 amount is zero, rebuilds the serial
    ''' numbers in column 0, recomputes totals, and sends focus to the discount percent with both
    ''' discount boxes cleared.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim I As Integer
        If e.KeyCode = Keys.Escape Then
            With Msf
l1:
                For I = 1 To .Rows.Count - 1
                    ' After each removal the loop restarts from row 1 through the label, because
                    ' indexes shift and the For bound was fixed on entry. It stops only when no
                    ' zero-amount row remains.
                    If Val(.Item(I, 8)) = 0 Then .RemoveItem(I) : GoTo l1
                Next
                For I = 1 To .Rows.Count - 1
                    .Item(I, 0) = I
                Next
            End With
            Calc()
            TxtDiscount.Text = ""
            TxtDiscPer.Text = ""
            TxtDiscPer.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter on the amount column recalculates first. A zero amount stops here so no blank
            ' row is appended; otherwise focus goes to the next row, or a new numbered row is
            ' added and starts at column 1.
            If Msf.Col = 8 Then
                Calc()
                e.Handled = True
                If Val(Msf.Item(Msf.Row, 8)) = 0 Then Exit Sub
                If Msf.Rows.Count - 1 > Msf.Row Then
                    Msf.Row = Msf.Row + 1
                    Msf.Focus()
                Else
                    With Msf
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = .Row
                        .Col = 1

                        .Focus()
                    End With
                    e.Handled = True
                End If
            Else
                If Msf.Cols.Count > Msf.Col + 1 Then
                    Msf.Col = Msf.Col + 1
                End If
                ' Reaching column 6 jumps straight to 8, so Enter after column 5 skips columns 6
                ' and 7.
                If Msf.Col = 6 Then Msf.Col = 8
                e.Handled = True
            End If


        ElseIf e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Down Then
            e.Handled = False
        ElseIf e.KeyCode = Keys.Delete Then
            ' If only the header row is left after the removal, a fresh numbered row is added so
            ' there is always an input row. Otherwise the serial column is renumbered.
            Msf.RemoveItem(Msf.Row)
            If Msf.Rows.Count <= 1 Then
                With Msf
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = .Row
                    .Col = 1

                    .Focus()
                End With
            Else
                With Msf
                    For I = 1 To .Rows.Count - 1
                        .Item(I, 0) = I
                    Next
                End With
            End If
            Calc()
        Else
            ' On the amount column any other key also triggers a recalculation and is marked
            ' handled.
            If Msf.Col = 8 Then
                Calc()
                e.Handled = True
            Else

                e.Handled = False
            End If

        End If
    End Sub
#Region " Calculation "
    ''' <summary>
    ''' Totals accumulate through the text boxes themselves using Val, so empty cells count as zero.
    ''' TxtBalance is cleared here but not refilled.
    ''' </summary>
    Private Sub Calc()

        Dim I As Integer = 0
        TxtTotal.Text = ""
        TxtTotQty.Text = ""
        TxtTotTax.Text = ""
        TxtBalance.Text = ""

        With Msf
            For I = 1 To .Rows.Count - 1
                TxtTotQty.Text = Val(TxtTotQty.Text) + Val(.Item(I, 2))
                TxtTotTax.Text = Val(TxtTotTax.Text) + Val(.Item(I, 7))
                TxtTotal.Text = Val(TxtTotal.Text) + Val(.Item(I, 8))
                ' Formatting inside the loop is harmless because Val reads the formatted text
                ' back; 10 + 2.5 gives 12.50. Quantity stays unformatted.
                TxtTotTax.Text = Format((Val(TxtTotTax.Text)), "0.00")
                TxtTotal.Text = Format(Val(TxtTotal.Text), "0.00")
            Next
        End With
    End Sub
#End Region

    Private Sub TxtTotQty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotQty.Enter
        ' Each box here calls BackColorSk with 1 on Enter and 0 on Leave.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotQty.KeyDown
        ' Key events are swallowed so the quantity total cannot be typed into.
        e.Handled = True
    End Sub

    Private Sub TxtTotQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotQty.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotQty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotQty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotQty.TextChanged

    End Sub

    Private Sub TxtDiscPer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscPer.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDiscPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscPer.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero total shows a message and leaves focus unchanged.
            If Val(TxtTotal.Text) = 0 Then MsgBox("Ivalid Total") : Exit Sub
            If Val(TxtDiscPer.Text) <> 0 Then
                ' Discount is total × percent / 100, so 1200 at 5 gives 60.00. The discount
                ' handler is then invoked directly with the same Enter args to continue to the
                ' balance.
                TxtDiscount.Text = Format(Val(Val(TxtTotal.Text) * Val(TxtDiscPer.Text)) / 100, "0.00")
                TxtDiscount_KeyDown(TxtDiscount, e)
            Else
                TxtDiscount.Focus()
            End If
        End If
    End Sub

    Private Sub TxtDiscPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscPer.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDiscPer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscPer.TextChanged

    End Sub

    Private Sub TxtDiscount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscount.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDiscount.Text = Format(Val(TxtDiscount.Text), "0.00")
            ' The "0" format rounds the net amount to a whole number: 999.40 with no discount
            ' gives 999.
            TxtBalance.Text = Format(Val(TxtTotal.Text) - Val(TxtDiscount.Text), "0")

            ' The round-off is what the rounding added, as CashFill works it out. In that example,
            ' (1185 + 50.00) − 1234.56 = 0.44, so it is positive when the balance rounds up.
            TxtRoundOff.Text = Format(Val(Val(TxtBalance.Text) + Val(TxtDiscount.Text)) - Val(TxtTotal.Text), "0.00")
            TxtRoundOff.Focus()
        End If
    End Sub

    Private Sub TxtRoundOff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRoundOff.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' TxtCash_KeyDown is called with the same Enter args, so the cash step runs without a further
    ''' key press.
    ''' </summary>
    Private Sub TxtRoundOff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRoundOff.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCash.Focus()
            CashFill()
            TxtCash_KeyDown(TxtCash, e)
        End If
    End Sub

    Private Sub TxtBalance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalance.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
