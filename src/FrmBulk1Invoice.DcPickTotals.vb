' Handles the keyboard for the DC search grid and the totals boxes of the bulk invoice form. Space
' ticks or unticks a search row through its Sele value and yellow highlight. Enter rejects ticked
' rows that already exist in Msf, then appends each ticked row as a new Msf line priced from
' CylinderRateMaster, and calls calc. Discount, round-off and total boxes chain by Enter, each
' calling calc before adjusting TxtTotal, while the quantity, tax, amount and Rno boxes swallow
' keys so they cannot be typed into.
Imports System.Data.SqlClient
Partial Public Class FrmBulk1Invoice
    Inherits System.Windows.Forms.Form

    Private Sub DataSearch_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSearch.KeyDown
        Dim I As Integer, K As Integer, RD As SqlDataReader, mSql As String
        Dim TmpRate As Double
        Dim mColor As Drawing.Color
        ' Escape hides the search grid and selects the whole DC number so the next keystroke
        ' replaces it.
        If e.KeyCode = Keys.Escape Then
            DataSearch.Visible = False
            TxtDcNo.SelectionStart = 0
            TxtDcNo.SelectionLength = Len(TxtDcNo.Text)
            TxtDcNo.Focus()
        ElseIf e.KeyCode = Keys.Space Then
            If Val(DataSearch.CurrentRow.Index) < 0 Then Exit Sub
            ' Sele holds "Y" or anything else; the row colour is kept in step with it, white for
            ' unticked and yellow for ticked.
            If Trim(DataSearch.Item("Sele", DataSearch.CurrentRow.Index).Value & "") = "Y" Then
                DataSearch.Item("Sele", DataSearch.CurrentRow.Index).Value = "N"
                DataSearch.CurrentRow.DefaultCellStyle.BackColor = Color.White
            Else
                DataSearch.CurrentRow.DefaultCellStyle.BackColor = Color.Yellow
                DataSearch.Item("Sele", DataSearch.CurrentRow.Index).Value = "Y"
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            With Msf
                ' Each loop over the search grid stops at Rows.Count - 2, so its last row is never
                ' read; Line1 is reached only when at least one row is ticked.
                For I = 0 To DataSearch.Rows.Count - 2
                    If Trim(DataSearch.Item("Sele", I).Value & "") = "Y" Then GoTo Line1
                Next
                MsgBox("No Record Selected Kindly Select for [SPACE BAR]")
                Exit Sub
Line1:
                For I = 0 To DataSearch.Rows.Count - 2
                    For K = 1 To .Rows.Count - 1
                        If Trim(DataSearch.Item("Sele", I).Value & "") = "Y" Then
                            If Trim(.Item(K, 1)) = Trim(DataSearch.Item("DCNo", I).Value & "") And Trim(.Item(K, 2)) = Trim(DataSearch.Item("DcDate", I).Value & "") And Trim(.Item(K, 5)) = Trim(DataSearch.Item("ProCode", I).Value & "") And Trim(.Item(K, 6)) = Trim(DataSearch.Item("TagType", I).Value & "") And Trim(.Item(K, 13)) = Trim(DataSearch.Item("RefNo", I).Value & "") And Trim(.Item(K, 14)) = Trim(DataSearch.Item("Branch", I).Value & "") And Trim(.Item(K, 15)) = Trim(DataSearch.Item("RecIssNo", I).Value & "") And Trim(.Item(K, 16)) = Trim(DataSearch.Item("YearControl", I).Value & "") And Trim(.Item(K, 18)) = Trim(DataSearch.Item("BillNo", I).Value & "") Then
                                MsgBox("This Entry [Line " & I & " at " & K & "] Already Exist")
                                Exit Sub
                            End If
                        End If
                    Next
                Next
                DataSearch.Visible = False
                ' Mono moves the cell down after this handler, from the last line into a row it adds
                ' to the list that the next search loses. With no current cell it stays.
                DataSearch.CurrentCell = Nothing
                For I = 0 To DataSearch.Rows.Count - 2
                    If Trim(DataSearch.Item("Sele", I).Value & "") = "Y" Then
                        ' Grows Msf by one row and makes it current, so every .Item(.Row, n) below
                        ' writes the new line; column 0 receives the row index as its serial.
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1

                        .Item(.Row, 0) = .Row
                        .Item(.Row, 1) = Trim(DataSearch.Item("DCNo", I).Value & "")
                        .Item(.Row, 2) = Trim(DataSearch.Item("DcDate", I).Value & "")
                        .Item(.Row, 3) = Trim(DataSearch.Item("GasName", I).Value & "")
                        .Item(.Row, 4) = Trim(DataSearch.Item("TypeName", I).Value & "")
                        .Item(.Row, 5) = Trim(DataSearch.Item("ProCode", I).Value & "")
                        .Item(.Row, 6) = Trim(DataSearch.Item("TagType", I).Value & "")
                        .Item(.Row, 7) = Trim(DataSearch.Item("Qty", I).Value & "")

                        TmpRate = 0
                        mSql = ""
                        mSql = "Select * from CylinderRateMaster s  where isnull(S.de,'')<>'Y' and isnull(Active,'')<>'N' "
                        ' The party code is the text after the backtick in CmbParty, so "Name`12"
                        ' gives 12. Without a backtick InStr returns 0, Mid starts at 1, and Val
                        ' reads only leading digits, giving 0 for a name.
                        mSql = mSql & " and CusCode=" & Val(Trim(Mid(CmbParty.Text, (InStr(Trim(CmbParty.Text), "`")) + 1)))
                        mSql = mSql & " and TagType=" & Val(Trim(DataSearch.Item("TagType", I).Value & ""))
                        mSql = mSql & " and ProCode=" & Val(Trim(DataSearch.Item("ProCode", I).Value & ""))
                        ' Only rates starting on or before the row's RDate qualify, and the
                        ' descending sort puts the latest FrDate, then highest Rno, first, so the
                        ' single Read below takes that rate.
                        mSql = mSql & " and FrDate<='" & Format(DataSearch.Item("RDate", I).Value, "dd/MMM/yyyy") & "' "
                        mSql = mSql & " order by FrDate Desc, Rno Desc"
                        RD = SKDATA(mSql, MainCon)
                        ' With no matching rate row TmpRate stays 0, which sends the line to the
                        ' blank-price branch.
                        If RD.Read = True Then
                            TmpRate = Val(RD.Item("Rate") & "")
                        End If
                        RD.Close()

                        ' Rate 50 and Qty 4 give amount 200.00; TaxPer 18 gives tax 200 * 0.18 =
                        ' 36.0 (one decimal) and line total 236.00. A zero TaxPer leaves the tax
                        ' cell empty, which Val reads as 0 in the total.
                        If Val(TmpRate) <> 0 Then
                            .Item(.Row, 8) = TmpRate
                            .Item(.Row, 9) = Format(TmpRate * Val(Trim(DataSearch.Item("Qty", I).Value & "")), "0.00")
                            .Item(.Row, 10) = Format(Val(Trim(DataSearch.Item("TaxPer", I).Value & "")), "0.00")
                            If Val(.Item(.Row, 10)) <> 0 Then
                                .Item(.Row, 11) = Format((Val(.Item(.Row, 9)) * (Val(.Item(.Row, 10)) / 100)), "0.0")
                            Else
                                .Item(.Row, 11) = ""
                            End If
                            .Item(.Row, 12) = Format((Val(.Item(.Row, 11) & "") + Val(.Item(.Row, 9) & "")), "0.00")
                        Else
                            ' Without a rate the price, amount, tax and total cells are blank, but
                            ' the tax percent is still filled so a rate entered later has it.
                            .Item(.Row, 8) = ""
                            .Item(.Row, 9) = ""
                            .Item(.Row, 10) = Format(Val(Trim(DataSearch.Item("TaxPer", I).Value & "")), "0.00")
                            .Item(.Row, 11) = ""
                            .Item(.Row, 12) = ""
                        End If

                        .Item(.Row, 13) = Trim(DataSearch.Item("RefNo", I).Value & "")
                        .Item(.Row, 14) = Trim(DataSearch.Item("Branch", I).Value & "")
                        .Item(.Row, 15) = Trim(DataSearch.Item("RecIssNo", I).Value & "")
                        .Item(.Row, 16) = Trim(DataSearch.Item("YearControl", I).Value & "")
                        ' RDate is stored as the raw cell value, not trimmed text; column 19
                        ' starts every new line at "N".
                        .Item(.Row, 17) = DataSearch.Item("RDate", I).Value
                        .Item(.Row, 18) = Trim(DataSearch.Item("BillNo", I).Value & "")
                        .Item(.Row, 19) = "N"
                        .Item(.Row, 20) = Trim(DataSearch.Item("HsnCode", I).Value & "")
                        .Item(.Row, 21) = Trim(DataSearch.Item("Category", I).Value & "")
                    End If
                Next
            End With
            ' calc runs once after all ticked rows are appended, and only when none was a
            ' duplicate.
            calc()
            TxtDcNo.Focus()
        End If
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

    Private Sub TxtDiscount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscount.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRndOff.Text = ""
            calc()
            ' Round-off is the net after discount rounded to a whole number minus the net at two
            ' decimals: total 1234.56 less discount 10 gives 1224.56, rounded to 1225, so
            ' TxtRndOff becomes 0.44. It is cleared first so calc does not see the previous value.
            TxtRndOff.Text = Format((Val(Format(Val(Format(Val(Format((Val(TxtTotal.Text) - Val(TxtDiscount.Text)), "0")), "0.00")), "0")) - Val(Format((Val(TxtTotal.Text) - Val(TxtDiscount.Text)), "0.00"))), "0.00")
            TxtRndOff.Focus()
        End If
    End Sub

    Private Sub TxtDiscount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDiscount.KeyPress

    End Sub

    Private Sub TxtDiscount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRndOff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRndOff.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub TxtRndOff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRndOff.KeyDown
        If e.KeyCode = Keys.Enter Then
            calc()
            ' After calc, TxtTotal becomes total plus round-off minus discount: 1234.56 + 0.44 -
            ' 10 = 1225.00. Focusing TxtTotal then fires its Enter handler, which recalculates the
            ' same way.
            TxtTotal.Text = Format((Val(Val(TxtTotal.Text) + Val(TxtRndOff.Text)) - Val(TxtDiscount.Text)), "0.00")
            TxtTotal.Focus()
        End If
    End Sub

    Private Sub TxtRndOff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRndOff.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Marking both KeyDown and KeyPress handled keeps these summary boxes from taking typed input,
    ''' so they only show values written by code.
    ''' </summary>
    Private Sub TxtTotQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotQty.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotQty.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotTax_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotTax.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotTax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotTax.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotAmount.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotAmount.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtRno_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRno.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtRno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRno.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        BackColorSk(sender, 1)
        ' Recomputes on every entry so TxtTotal shows the net after round-off and discount even
        ' when reached without pressing Enter in the boxes before it.
        calc()

        TxtTotal.Text = Format((Val(Val(TxtTotal.Text) + Val(TxtRndOff.Text)) - Val(TxtDiscount.Text)), "0.00")
    End Sub

    Private Sub TxtTotal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotal.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves on to TxtTransport only for a positive total; every other key is
            ' swallowed, keeping the box read-only.
            If Val(TxtTotal.Text) <= 0 Then
                MsgBox("Invalid Amount")
                Exit Sub
            End If
            TxtTransport.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotal.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
