' Handles keyboard and focus events for the form's payment and header fields. Its main job is to
' turn the entered payment split into rows of LstCollection when Enter is pressed in TxtBalance.
' That handler first checks the round-off, then checks that total plus round-off equals the sum of
' all payment fields. For each non-zero cash, discount, round-off, to-be-balance and
' credit-balance amount, it looks up an account code in paramcontrol and adds one row. It then
' stores the to-be and credit codes in TOBECode and CreditCode, reruns the customer-code handler
' and moves focus to CmdSave. The other handlers pair BackColorSk calls, upper-case reference
' fields, block typing in totals and resolve a customer by name or number.
Imports System.Data.SqlClient

Partial Public Class FrmPO
    Inherits System.Windows.Forms.Form

    'CreditBalance Credit To Be Paid
    'TOBE COde TO Be Paid

    Private Sub TxtBalance_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBalance.KeyDown
        ' Enter builds the collection list. F1 to F7 jump to individual payment fields, Escape
        ' does nothing, and any other key is marked handled.
        If e.KeyCode = Keys.Enter Then
            ' Both codes are reset before any check, so an early exit leaves them at 0 rather than
            ' holding codes from a previous Enter.
            CreditCode = 0
            TOBECode = 0

            ' Round-off must lie strictly between -1 and 1, so 1 and -1 themselves are rejected.
            ' Val reads leading numeric text, so a blank box counts as 0.
            If Val(TxtRoundOff.Text) >= 1 Then
                MsgBox("Round Off Error")
                Exit Sub
            ElseIf Val(TxtRoundOff.Text) <= -1 Then
                MsgBox("Round Off Error")
                Exit Sub
            Else
                ' Proceeds only when total plus round-off, minus the eight payment amounts,
                ' rounded to two decimals by Format, is exactly 0. Example: total 1000.40,
                ' round-off -0.40, cash 600, discount 50 and cheque 350 give 1000.00 - 1000.00 =
                ' 0. Any other difference falls through with no message and leaves the list
                ' untouched. Advance, credit card, chit card and cheque count toward the balance
                ' but get no row here.
                If Val(Format(Val(Val(TxtTotal.Text) + Val(TxtRoundOff.Text)) - (Val(TxtAdvance.Text) + Val(TxtCreditCard.Text) + Val(TxtToBeBalance.Text) + Val(TxtChitCard.Text) + Val(TxtCheque.Text) + Val(TxtCreditBalance.Text) + Val(TxtDiscount.Text) + Val(TxtCash.Text)), "0.00")) = 0 Then
                    ' ListView.Clear removes columns as well as items, so the five columns are
                    ' added again on every run.
                    LstCollection.Clear()
                    With LstCollection
                        .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                        .Columns.Add("AccountCode", 35, HorizontalAlignment.Right)
                        .Columns.Add("Amount", 45, HorizontalAlignment.Right)
                        .Columns.Add("Flag", 45, HorizontalAlignment.Right) 'rightalign
                        .Columns.Add("RecIss", 75, HorizontalAlignment.Right) 'rightalign
                    End With

                    Dim StrSqlRead As String = ""


                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    '                    RoundOff  DiscountCode And CashCode
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    Dim RSS As SqlDataReader
                    ' Holds the account code read for the current amount. It is reset to 0 before
                    ' each later lookup, so a code found for one amount is not reused for the
                    ' next.
                    Dim NetBankCode As Double
                    NetBankCode = 0

                    ' Each amount block follows one pattern. It reads the paramcontrol row for its
                    ' code, stops with a message if the row is missing or its paramlong is null or
                    ' 0, and otherwise adds one row.
                    If Val(TxtCash.Text) <> 0 Then
                        StrSqlRead = "select * from paramcontrol where paramcode='CASHCODE'"
                        RSS = SKDATA(StrSqlRead, MainCon)
                        If RSS.Read Then
                            If Not (RSS.Item("paramlong") Is DBNull.Value) Then
                                NetBankCode = RSS.Item("ParamLong")
                            End If
                        End If
                        ' A missing row or a null paramlong leaves the code at 0, which this check
                        ' catches before any row is added for this amount.
                        If Val(NetBankCode) = 0 Then
                            MsgBox("Please Fill ParamControl Set Cash Account Code")
                            TxtBalance.Focus()
                            Exit Sub
                        End If

                        ' The item text is the running serial number, 1 for the first row added.
                        ' The numbers passed to SubItems.Add only become initial text, which is
                        ' overwritten at once. The subitems in order are therefore account code,
                        ' amount, flag, direction letter and three empty strings.
                        LstCollection.Items.Add(LstCollection.Items.Count + 1)
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(0).Text = Val(NetBankCode)
                        ' Amounts are stored as positive numbers, and the sign becomes the
                        ' direction letter. A positive cash amount is marked I, while a negative
                        ' one is negated and marked R, so -200 is stored as 200 with R.
                        If Val(TxtCash.Text) > 0 Then
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCash.Text)
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(2).Text = "C"
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(3).Text = "I"
                        Else
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(1).Text = (Val(TxtCash.Text) * -1.0)
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(2).Text = "C"
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(3).Text = "R"
                        End If
                        ' Only five columns exist, so these three blank subitems sit past the last
                        ' column. Code that reads rows by subitem index sees seven subitems per
                        ' row.
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(4).Text = "" 'Cash.To.Re
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(5).Text = ""
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(6).Text = ""
                    End If

                    If Val(TxtDiscount.Text) <> 0 Then
                        ' Reset so the cash code found above is not taken as the discount code if
                        ' the discount lookup finds nothing.
                        NetBankCode = 0
                        StrSqlRead = "select * from paramcontrol where paramcode='DISCOUNTCODE'"
                        RSS = SKDATA(StrSqlRead, MainCon)
                        If RSS.Read Then
                            If Not (RSS.Item("paramlong") Is DBNull.Value) Then
                                NetBankCode = RSS.Item("ParamLong")
                            End If
                        End If
                        ' An exit here keeps any cash row already added. The list stays partly
                        ' built until Enter is pressed again with the setting in place.
                        If Val(NetBankCode) = 0 Then
                            MsgBox("Please Fill ParamControl Set Discount Account Code")
                            TxtBalance.Focus()
                            Exit Sub
                        End If
                        LstCollection.Items.Add(LstCollection.Items.Count + 1)
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(0).Text = Val(NetBankCode)
                        ' Discount uses the same sign rule as cash, with flag LS.
                        If Val(TxtDiscount.Text) > 0 Then
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(1).Text = Val(TxtDiscount.Text)
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(2).Text = "LS"
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(3).Text = "I"
                        Else
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(1).Text = (Val(TxtDiscount.Text) * -1.0)
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(2).Text = "LS"
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(3).Text = "R"
                        End If
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(4).Text = "" 'Cash.To.Re
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(5).Text = ""
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(6).Text = ""
                    End If

                    If Val(TxtRoundOff.Text) <> 0 Then
                        NetBankCode = 0
                        StrSqlRead = "select * from paramcontrol where paramcode='ROUNDOFFCODE'"
                        RSS = SKDATA(StrSqlRead, MainCon)
                        If RSS.Read Then
                            If Not (RSS.Item("paramlong") Is DBNull.Value) Then
                                NetBankCode = RSS.Item("ParamLong")
                            End If
                        End If
                        If Val(NetBankCode) = 0 Then
                            MsgBox("Please Fill ParamControl Set ROUNDOFFCODE Account Code")
                            TxtBalance.Focus()
                            Exit Sub
                        End If
                        LstCollection.Items.Add(LstCollection.Items.Count + 1)
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(0).Text = Val(NetBankCode)
                        ' Round-off reverses the direction letters. A positive 0.30 is stored as
                        ' 0.30 with R, while -0.30 is negated to 0.30 with I.
                        If Val(TxtRoundOff.Text) > 0 Then
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(1).Text = Val(TxtRoundOff.Text)
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(2).Text = "RO"
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(3).Text = "R"
                        Else
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(1).Text = (Val(TxtRoundOff.Text) * -1.0)
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(2).Text = "RO"
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(3).Text = "I"
                        End If
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(4).Text = "" 'Cash.To.Re
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(5).Text = ""
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(6).Text = ""
                    End If
                    'TOBEACCODE CREDITCODE

                    '''''''''''''''''
                    'TOBEACCOUNTCODE
                    '''''''''''''''''
                    NetBankCode = 0
                    ' Checked whatever the earlier blocks did; NetBankCode was reset to 0 just
                    ' above.
                    If Val(TxtToBeBalance.Text) <> 0 Then
                        StrSqlRead = "select * from paramcontrol where paramcode='TOBEACCODE'"
                        RSS = SKDATA(StrSqlRead, MainCon)
                        If RSS.Read Then
                            If Not (RSS.Item("paramlong") Is DBNull.Value) Then
                                NetBankCode = RSS.Item("ParamLong")
                            End If
                        End If
                        If Val(NetBankCode) = 0 Then
                            ' These two blocks report a missing code through FrmMsgBox instead of
                            ' MsgBox, setting it up through the shared MsgMessage, MsgTitle and
                            ' MsgShow fields.
                            MsgMessage = "Please Fill ParamControl Set TOBE Account Code" : MsgTitle = "J.Smith" : MsgShow = "1"
                            FrmMsgBox.ShowDialog()
                            TxtBalance.Focus()
                            Exit Sub
                        End If
                        LstCollection.Items.Add(LstCollection.Items.Count + 1)
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(0).Text = Val(NetBankCode)
                        ' TOBECode is set only once a valid code is found and the row added;
                        ' otherwise it keeps the 0 set on entry.
                        TOBECode = Val(NetBankCode)
                        If Val(TxtToBeBalance.Text) > 0 Then
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(1).Text = Val(TxtToBeBalance.Text)
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(2).Text = "TB"
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(3).Text = "I"
                        Else
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(1).Text = (Val(TxtToBeBalance.Text) * -1.0)
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(2).Text = "TB"
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(3).Text = "R"
                        End If
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(4).Text = "" 'Cash.To.Re
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(5).Text = ""
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(6).Text = ""
                    End If


                    '''''''''''''''''''''''''
                    'BALANCE TOBE ACTUALLY CREDIT
                    '''''''''''''''''''''''''
                    NetBankCode = 0
                    If Val(TxtCreditBalance.Text) <> 0 Then
                        StrSqlRead = "select * from paramcontrol where paramcode='CREDITCODE'"
                        RSS = SKDATA(StrSqlRead, MainCon)
                        If RSS.Read Then
                            If Not (RSS.Item("paramlong") Is DBNull.Value) Then
                                NetBankCode = RSS.Item("ParamLong")
                            End If
                        End If
                        If Val(NetBankCode) = 0 Then
                            MsgMessage = "Please Fill ParamControl Set CREDIT Account Code" : MsgTitle = "J.Smith" : MsgShow = "1"
                            FrmMsgBox.ShowDialog()
                            TxtBalance.Focus()
                            Exit Sub
                        End If
                        LstCollection.Items.Add(LstCollection.Items.Count + 1)
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(0).Text = Val(NetBankCode)
                        ' CreditCode follows the same rule, so both fields are non-zero only when
                        ' their amounts are non-zero and their codes exist.
                        CreditCode = Val(NetBankCode)
                        ' Credit balance follows the cash sign rule with flag CR, just as the
                        ' to-be balance above uses TB.
                        If Val(TxtCreditBalance.Text) > 0 Then
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(1).Text = Val(TxtCreditBalance.Text)
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(2).Text = "CR"
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(3).Text = "I"
                        Else
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(1).Text = (Val(TxtCreditBalance.Text) * -1.0)
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(2).Text = "CR"
                            LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(3).Text = "R"
                        End If
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(4).Text = "" 'Cash.To.Re
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(5).Text = ""
                        LstCollection.Items(LstCollection.Items.Count - 1).SubItems.Add(6).Text = ""
                    End If
                    NetBankCode = 0

                    ' Runs the customer-code KeyDown handler with the form's E1 arguments before
                    ' focus moves to the save button. Whatever that handler does therefore happens
                    ' after the list is built.
                    Call TxtCusCode_KeyDown(TxtCusCode, E1)
                    CmdSave.Focus()
                End If
            End If
        ElseIf e.KeyCode = Keys.F7 Then
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.F6 Then
            TxtDiscount.Focus()
        ElseIf e.KeyCode = Keys.F5 Then
            TxtToBeBalance.Focus()
        ElseIf e.KeyCode = Keys.F4 Then
            TxtCreditBalance.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            ' Cheque and credit card entry sit in frames that are made visible before their combo
            ' boxes receive focus.
            FrameBank.Visible = True
            CboChequeBank.Focus()
        ElseIf e.KeyCode = Keys.F2 Then
            FrameCreditCard.Visible = True
            CboCreditCard.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            TxtChitCard.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            Exit Sub
        Else
            ' Setting Handled on KeyDown does not stop characters reaching the box;
            ' TxtBalance_KeyPress below blocks those.
            e.Handled = True
        End If
    End Sub

    Private Sub TxtBalance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalance.KeyPress
        ' Every character is rejected, so TxtBalance is never typed into and serves only as the
        ' key trigger for the handler above.
        e.Handled = True
    End Sub

    Private Sub CboType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.Leave
        ' Leave handlers pass 0 to BackColorSk and Enter handlers pass 1. Each field is switched
        ' one way when it gains focus and back when focus leaves.
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBalance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalance.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDCNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDCNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDiscount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLRNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtLRNo.KeyPress
        ' Letters are upper-cased as they are typed. Text pasted into the box does not raise
        ' KeyPress and is kept as pasted.
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtLRNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLRNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPONo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPONo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtPONo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPONo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRoundOff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRoundOff.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        ' TxtTotal and TxtTotTax take focus with the Enter call but reject key input in both
        ' KeyDown and KeyPress, so their values come from code.
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotal.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotal.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotTax_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotTax.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotTax_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotTax.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotTax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotTax.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotTax_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotTax.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTrackNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTrackNo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtTrackNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTrackNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTransPorterNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTransPorterNo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtTransPorterNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTransPorterNo.Leave
        Call BackColorSk(sender, 0)
    End Sub


    ''' <summary>
    ''' Has no Handles clause, so it runs only when attached with AddHandler. In column 8 of Msf
    ''' every typed character is rejected, while other columns accept input.
    ''' </summary>
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If Msf.Col = 8 Then
            e.Handled = True
        Else
            e.Handled = False
        End If
    End Sub

    Private Sub TxtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown
        '''''''''''''''''
        'Enter Customer
        '''''''''''''''''
        If e.KeyCode = Keys.F1 Then
            ' F1 sets EntMode to 1 and clears the code. That is the mode in which an existing name
            ' triggers the confirmation below.
            EntMode = 1
            TxtCusCode.Text = ""
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter hides the cusflx list first, whichever branch follows.
            cusflx.Visible = False
            ' A name that Val reads as positive is treated as a customer code. For example, 125 or
            ' 125abc is copied as code text and passed straight to the code handler with the same
            ' Enter arguments.
            If Val(TxtName.Text) > 0 Then
                TxtCusCode.Text = TxtName.Text
                Call TxtCusCode_KeyDown(TxtCusCode, e)
                Exit Sub
            End If
            If Trim(TxtName.Text) <> "" Then
                With MainForm
                    .rs = New DataTable
                    ' Looks for an exact name match, skipping customers whose de is Y, with the
                    ' name passed as a parameter. The connection is closed if open and then
                    ' reopened before ExecuteReader.
                    .StrSql = New SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode from Customer where isnull(de,'')<>'Y' and cusname =@cusname order by cusname", MainCon)
                    .StrSql.Parameters.AddWithValue("@cusname", Trim(TxtName.Text))
                    If .StrSql.Connection.State <> ConnectionState.Closed Then .StrSql.Connection.Close()
                    .StrSql.Connection.Open()
                    .RSS = .StrSql.ExecuteReader()
                    ' The confirmation appears only when a match exists and EntMode is 1; And
                    ' evaluates both sides, so Read is called either way. MsgReturn is preset to
                    ' No and stays No unless the dialog changes it.
                    If .RSS.Read And EntMode = 1 Then
                        MsgReturn = "No" : MsgMessage = "Party_Name Already Exists Are You Allow ?" : MsgTitle = "J.Smith" : MsgShow = "2" : MsgFocus = "1"
                        FrmMsgBox.ShowDialog()
                        ' No returns focus to the name for correction, while any other answer
                        ' accepts the existing name and moves to the code field.
                        If MsgReturn = "No" Then
                            cusflx.Visible = False
                            TxtName.Focus()
                        Else
                            cusflx.Visible = False
                            TxtCusCode.Focus()
                        End If
                        Exit Sub
                    Else
                        ' With no match, or outside EntMode 1, focus moves straight to the code
                        ' field.
                        cusflx.Visible = False
                        TxtCusCode.Focus()
                        Exit Sub
                    End If
                End With
            Else
                ' A blank name skips the customer lookup and moves focus to the transaction date.
                DtpTranDate.Focus()
            End If

        ElseIf e.KeyCode = Keys.Down Then
            ' Down arrow sets EntMode to 7 and moves focus into the cusflx list.
            EntMode = 7
            cusflx.Focus()
        End If
    End Sub


    Private Sub TxtCusCode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCusCode.Enter
        ' Passes 1 on entry, paired with the 0 passed by the Leave handlers.
        Call BackColorSk(sender, 1)
    End Sub
End Class
