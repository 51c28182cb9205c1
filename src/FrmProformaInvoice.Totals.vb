' Works out the item grid totals and the settlement that balances them, and sets the keyboard
' behaviour of the totals and payment fields. Calc sums the Msf grid and adds the extra charges.
' The discount, round off and balance fields then chain through Enter handlers, each calling the
' next handler directly, so a percentage typed in TxtDiscPer flows on to a discount, a
' whole-number balance, a round off and the cash step. TxtBalance_KeyDown checks that all payment
' fields settle the total, then builds one LstCollection row per non-zero component, taking its
' account code from the paramcontrol table.
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class FrmProformaInvoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes quantity, tax and grand total from the Msf grid, starting at row 1 so row 0 is
    ''' left out. Column 2 is read as quantity, 7 as tax and 8 as line amount. The fields are
    ''' cleared first because Val of an empty text is 0, so each running sum starts from zero. The
    ''' running sums are kept in the text boxes themselves and read back with Val on each row.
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
                ' Tax and total are reformatted to two decimals on every row. The "0.00" pattern
                ' writes no group separators, so Val can read the whole text back on the next
                ' pass.
                TxtTotTax.Text = Format(Val(TxtTotTax.Text), "0.00")
                TxtTotal.Text = Format(Val(TxtTotal.Text), "0.00")
            Next
        End With
        ' Adds the shipment, inspection and other charges to the item total and subtracts the
        ' advance already paid. For example, items 900.00, shipment 50, inspection 20, others 0
        ' and advance 100 give 870.00.
        TxtTotal.Text = Val(Val(TxtTotal.Text) + Val(TxtShipmentAmt.Text) + Val(TxtInspectionAmt.Text) + Val(TxtOthersAmt.Text)) - Val(TxtAdvancePaidAmt.Text)
        TxtTotal.Text = Format(Val(TxtTotal.Text), "0.00")
    End Sub
    Private Sub TxtTotQty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotQty.Enter
        ' Enter handlers call BackColorSk with 1 and Leave handlers call it with 0, so each
        ' field's focus state is switched on and off in pairs.
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' TxtTotQty only receives values from Calc. KeyDown marks each key handled and KeyPress drops
    ''' each typed character, so the user cannot edit it by typing.
    ''' </summary>
    Private Sub TxtTotQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotQty.KeyDown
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
    ''' <summary>
    ''' On Enter, turns a percentage into a discount amount on the current total. A zero total stops
    ''' with a message, because there is nothing to discount.
    ''' </summary>
    Private Sub TxtDiscPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscPer.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtTotal.Text) = 0 Then
                MsgBox("Ivalid Total")
                Exit Sub
            End If
            If Val(TxtDiscPer.Text) <> 0 Then
                ' For example, a total of 970.00 at 5 percent gives 48.50. The discount handler is
                ' then called directly with the same Enter key args, so the balance and round off
                ' are worked out at once and focus lands on TxtRoundOff.
                TxtDiscount.Text = Format(Val(Val(TxtTotal.Text) * Val(TxtDiscPer.Text)) / 100, "0.00")
                TxtDiscount_KeyDown(TxtDiscount, e)
            Else
                ' With no percentage the user types a discount amount instead, and pressing Enter
                ' there runs the same balance step.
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
            ' Normalises the typed discount to two decimals before it enters the balance and round
            ' off sums.
            TxtDiscount.Text = Format(Val(TxtDiscount.Text), "0.00")
            ' The "0" pattern rounds the balance to a whole amount, and the round off below
            ' records the difference.
            TxtBalance.Text = Format(Val(TxtTotal.Text) - Val(TxtDiscount.Text), "0")
            ' Round off is what rounding added to the balance, as CashFill works it out. For
            ' example, total 970.00 and discount 48.55 give 921.45, so the balance is 921 and the
            ' round off is -0.45.
            TxtRoundOff.Text = Format(Val(Val(TxtBalance.Text) + Val(TxtDiscount.Text)) - Val(TxtTotal.Text), "0.00")
            TxtRoundOff.Focus()
        End If
    End Sub
    Private Sub TxtRoundOff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRoundOff.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Focus moves to TxtCash, and CashFill runs before TxtCash_KeyDown is called with the same
    ''' Enter args. This way the cash field's handler sees whatever CashFill leaves on the form.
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
    ''' <summary>
    ''' On Enter, validates and posts the settlement. Any other key is a shortcut that moves focus
    ''' to one payment field.
    ''' </summary>
    Private Sub TxtBalance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBalance.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Both codes are cleared first, so a run that stops early or skips those components
            ' never keeps codes from an earlier Enter.
            CreditCode = 0
            TOBECode = 0
            ' Round off must lie strictly between -1 and 1. Values of 0.45 or -0.99 pass, while
            ' 1.00 or -1.00 stop with a message.
            If Val(TxtRoundOff.Text) >= 1 Then
                MsgBox("Round Off Error")
                Exit Sub
            End If
            If Val(TxtRoundOff.Text) <= -1 Then
                MsgBox("Round Off Error")
                Exit Sub
            End If
            ' Total plus round off must equal the sum of advance, credit card, to-be balance, chit
            ' card, cheque, credit balance, discount and cash. Formatting the difference to two
            ' decimals before testing it for zero absorbs floating point residue. With 970.00 -
            ' 0.45 = 969.55, discount 48.55 plus cash 921 also gives 969.55, so the difference is
            ' 0. If it is not zero, nothing is posted and no message is shown.
            If Val(Format(Val(Val(TxtTotal.Text) + Val(TxtRoundOff.Text)) - (Val(TxtAdvance.Text) + Val(TxtCreditCard.Text) + Val(TxtToBeBalance.Text) + Val(TxtChitCard.Text) + Val(TxtCheque.Text) + Val(TxtCreditBalance.Text) + Val(TxtDiscount.Text) + Val(TxtCash.Text)), "0.00")) = 0 Then
                ' Clear on a ListView removes columns as well as items, so the five columns are
                ' added again on every run.
                With LstCollection
                    .Clear()
                    .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                    .Columns.Add("AccountCode", 35, HorizontalAlignment.Right)
                    .Columns.Add("Amount", 45, HorizontalAlignment.Right)
                    .Columns.Add("Flag", 45, HorizontalAlignment.Right)
                    .Columns.Add("RecIss", 75, HorizontalAlignment.Right)
                    Dim Strsql As String = ""
                    Dim NeedCash As Double = 0
                    If Val(TxtCash.Text) <> 0 Then
                        ' Each component's account code is the ParamLong value of its paramcontrol
                        ' row. A missing row or a null value leaves the code at 0, which stops
                        ' with a message and returns focus to the balance field.
                        Strsql = "select * from paramcontrol where paramcode='CASHCODE'"
                        Dim sdr1 As SqlDataReader = SKDATA(Strsql, mainCon)
                        If sdr1.Read Then
                            If sdr1("paramlong") IsNot DBNull.Value Then
                                NeedCash = sdr1("ParamLong")
                            End If
                        End If
                        If Val(NeedCash) = 0 Then
                            MsgBox("Please Fill ParamControl Set Cash Account Code")
                            Me.TxtBalance.Focus()
                            Exit Sub
                        End If
                        .Items.Add(.Items.Count + 1)
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(NeedCash)
                        ' The sign picks the direction: positive cash is posted as I, and negative
                        ' cash as R with its amount negated, so -50 becomes 50 with R.
                        If Val(TxtCash.Text) > 0 Then
                            .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCash.Text)
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "C"
                            .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCash.Text) * -1
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "C"
                            .Items(.Items.Count - 1).SubItems.Add(3).Text = "R"
                        End If
                        .Items(.Items.Count - 1).SubItems.Add(4).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                    End If
                    If Val(TxtDiscount.Text) <> 0 Then
                        Strsql = "select * from paramcontrol where paramcode='DISCOUNTCODE'"
                        ' NeedCash is reset before each lookup, so a code found for an earlier
                        ' component cannot be reused when this lookup finds no value.
                        NeedCash = 0
                        Dim sdr1 As SqlDataReader = SKDATA(Strsql, mainCon)
                        If sdr1.Read Then
                            If sdr1("paramlong") IsNot DBNull.Value Then
                                NeedCash = sdr1("ParamLong")
                            End If
                        End If
                        If Val(NeedCash) = 0 Then
                            MsgBox("Please Fill ParamControl Set Discount Account Code")
                            Me.TxtBalance.Focus()
                            Exit Sub
                        End If
                        .Items.Add(.Items.Count + 1)
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(NeedCash)
                        If Val(TxtDiscount.Text) > 0 Then
                            .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtDiscount.Text)
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "LS"
                            .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtDiscount.Text) * -1
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "LS"
                            .Items(.Items.Count - 1).SubItems.Add(3).Text = "R"
                        End If
                        .Items(.Items.Count - 1).SubItems.Add(4).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                    End If
                    If Val(TxtRoundOff.Text) <> 0 Then
                        Strsql = "select * from paramcontrol where paramcode='ROUNDOFFCODE'"
                        NeedCash = 0
                        Dim sdr1 As SqlDataReader = SKDATA(Strsql, mainCon)
                        If sdr1.Read Then
                            If sdr1("paramlong") IsNot DBNull.Value Then
                                NeedCash = sdr1("ParamLong")
                            End If
                        End If
                        If Val(NeedCash) = 0 Then
                            MsgBox("Please Fill ParamControl Set ROUNDOFFCODE Account Code")
                            Me.TxtBalance.Focus()
                            Exit Sub
                        End If
                        .Items.Add(.Items.Count + 1)
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(NeedCash)
                        ' Round off uses the opposite mapping to the other components: a positive
                        ' round off is posted as R and a negative one as I, so -0.45 becomes 0.45
                        ' with I.
                        If Val(TxtRoundOff.Text) > 0 Then
                            .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtRoundOff.Text)
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "RO"
                            .Items(.Items.Count - 1).SubItems.Add(3).Text = "R"
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtRoundOff.Text) * -1
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "RO"
                            .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                        End If
                        .Items(.Items.Count - 1).SubItems.Add(4).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                    End If
                    NeedCash = 0
                    If Val(TxtToBeBalance.Text) <> 0 Then
                        Strsql = "select * from paramcontrol where paramcode='TOBEACCODE'"
                        Dim sdr1 As SqlDataReader = SKDATA(Strsql, mainCon)
                        If sdr1.Read Then
                            If sdr1("paramlong") IsNot DBNull.Value Then
                                NeedCash = sdr1("ParamLong")
                            End If
                        End If
                        If Val(NeedCash) = 0 Then
                            ' This lookup and the credit lookup report a missing code through the
                            ' shared MsgMessage, MsgTitle and MsgShow fields read by FrmMsgBox,
                            ' which is shown modally instead of MsgBox.
                            MsgMessage = "Please Fill ParamControl Set TOBE Account Code"
                            MsgTitle = "R.Menon"
                            MsgShow = "1"
                            FrmMsgBox.ShowDialog()
                            Me.TxtBalance.Focus()
                            Exit Sub
                        End If
                        .Items.Add(.Items.Count + 1)
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(NeedCash)
                        ' The to-be account code is kept in TOBECode for use outside this handler,
                        ' and CreditCode below does the same for credit.
                        TOBECode = Val(NeedCash)
                        If Val(TxtToBeBalance.Text) > 0 Then
                            .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtToBeBalance.Text)
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "TB"
                            .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtToBeBalance.Text) * -1
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "TB"
                            .Items(.Items.Count - 1).SubItems.Add(3).Text = "R"
                        End If
                        .Items(.Items.Count - 1).SubItems.Add(4).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                    End If
                    NeedCash = 0
                    If Val(TxtCreditBalance.Text) <> 0 Then
                        Strsql = "select * from paramcontrol where paramcode='CREDITCODE'"
                        Dim sdr1 As SqlDataReader = SKDATA(Strsql, mainCon)
                        If sdr1.Read Then
                            If sdr1("paramlong") IsNot DBNull.Value Then
                                NeedCash = sdr1("ParamLong")
                            End If
                        End If
                        If Val(NeedCash) = 0 Then
                            MsgMessage = "Please Fill ParamControl Set CREDIT Account Code"
                            MsgTitle = "R.Menon"
                            MsgShow = "1"
                            FrmMsgBox.ShowDialog()
                            Me.TxtBalance.Focus()
                            Exit Sub
                        End If
                        .Items.Add(.Items.Count + 1)
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(NeedCash)
                        CreditCode = Val(NeedCash)
                        If Val(TxtCreditBalance.Text) > 0 Then
                            .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditBalance.Text)
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "CR"
                            .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditBalance.Text) * -1
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = "CR"
                            .Items(.Items.Count - 1).SubItems.Add(3).Text = "R"
                        End If
                        .Items(.Items.Count - 1).SubItems.Add(4).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                    End If
                    NeedCash = 0
                End With
                ' Only after every row is added does the handler run the customer code field's key
                ' handler with the form's E1 args and move focus to CmdSave.
                TxtCusCode_KeyDown(TxtCusCode, E1)
                CmdSave.Focus()
            End If
        Else
            ' Shortcuts are F7 cash, F6 discount, F5 to-be balance, F4 credit balance and F1 chit
            ' card. F3 and F2 first show the bank or credit card frame so its combo box can take
            ' focus.
            If e.KeyCode = Keys.F7 Then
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
                TxtChitCard.Focus()
            ElseIf e.KeyCode = Keys.Escape Then
                ' Escape leaves the key unhandled, and every other key is marked handled. Together
                ' with the KeyPress handler below, this means the balance cannot be typed into.
                Exit Sub
            Else
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub TxtBalance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalance.KeyPress
        e.Handled = True
    End Sub
    Private Sub CboType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBalance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalance.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtDCNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDCNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDiscount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Replacing KeyChar with its upper-case form stores typed letters in capitals. Pasted text
    ''' does not pass through KeyPress and keeps its case.
    ''' </summary>
    Private Sub TxtLRNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLRNo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtLRNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLRNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtPONo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPONo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtPONo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPONo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRoundOff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRoundOff.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Like the quantity total, TxtTotal and TxtTotTax swallow keys, so they change only through
    ''' Calc and the handlers that write them.
    ''' </summary>
    Private Sub TxtTotal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotal.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotal.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtTotal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotTax_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotTax.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotTax_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotTax.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtTotTax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotTax.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtTotTax_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotTax.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTrackNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTrackNo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtTrackNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTrackNo.Leave
        BackColorSk(sender, 0)
    End Sub


End Class
