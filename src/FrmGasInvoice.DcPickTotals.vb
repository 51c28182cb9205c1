' Lets the user pick DC lines from the DataSearch grid and append them to the invoice grid Msf,
' then works out the discount, round-off and grand total. In DataSearch the space bar marks rows
' with "Y" in the Sele column. Enter checks the marked rows against Msf for duplicates and then
' copies them, pricing each one through a CylinderRateMaster lookup. Once rows are added, calc()
' runs. After that, Enter in the discount box fills the round-off box, Enter in the round-off box
' moves to the total, and Enter in the total calls Save(). The summary boxes and TxtRno swallow
' keystrokes so typing does not edit them.
Imports System.Data.SqlClient
Partial Public Class FrmGasInvoice
    Inherits System.Windows.Forms.Form

    Private Sub DataSearch_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DataSearch.KeyDown
        Dim J, Row As Integer
        Dim Rate As Double
        ' Escape abandons the search without adding rows and returns the caret to TxtDcNo with its
        ' text selected, so a new number can be typed over it.
        If e.KeyCode = Keys.Escape Then
            DataSearch.Visible = False
            TxtDcNo.SelectionStart = 0
            TxtDcNo.SelectionLength = Len(TxtDcNo.Text)
            TxtDcNo.Focus()
            Exit Sub
        ElseIf e.KeyCode = Keys.Space Then
            ' The Sele cell is a Y/N toggle, and the yellow back colour mirrors it so marked rows
            ' are visible; Enter reads only the Sele value, not the colour.
            If Val(DataSearch.CurrentRow.Index) < 0 Then Exit Sub
            If Trim(DataSearch.Item("Sele", DataSearch.CurrentRow.Index).Value & "") = "Y" Then
                DataSearch.Item("Sele", DataSearch.CurrentRow.Index).Value = "N"
                DataSearch.CurrentRow.DefaultCellStyle.BackColor = Color.White
            Else
                DataSearch.CurrentRow.DefaultCellStyle.BackColor = Color.Yellow
                DataSearch.Item("Sele", DataSearch.CurrentRow.Index).Value = "Y"
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            With Msf
                ' Rows.Count - 2 skips the grid's last row, as every loop over DataSearch here
                ' does; if nothing is marked, the message shows and Msf is unchanged.
                For J = 0 To DataSearch.Rows.Count - 2
                    If Trim(DataSearch.Item("Sele", J).Value & "") = "Y" Then GoTo NxtStp
                Next
                MsgBox("No Record Selected Kindly Select for [SPACE BAR]")
                Exit Sub
NxtStp:
                ' A marked line counts as a duplicate when DCNo, DcDate, ProCode, TagType, RefNo,
                ' Branch, RecIssNo, YearControl and BillNo all match an Msf row, checked from row
                ' 1 down. One duplicate rejects the whole batch before any row is added, and the
                ' message shows the search index and the Msf row.
                For J = 0 To DataSearch.Rows.Count - 2
                    For Row = 1 To .Rows.Count - 1
                        If Trim(DataSearch.Item("Sele", J).Value & "") = "Y" Then
                            If (Trim(.Item(Row, 1)) = Trim(DataSearch.Item("DCNo", J).Value & "") And Trim(.Item(Row, 2)) = Trim(DataSearch.Item("DcDate", J).Value & "") And Trim(.Item(Row, 5)) = Trim(DataSearch.Item("ProCode", J).Value & "") And Trim(.Item(Row, 6)) = Trim(DataSearch.Item("TagType", J).Value & "") And Trim(.Item(Row, 13)) = Trim(DataSearch.Item("RefNo", J).Value & "") And Trim(.Item(Row, 14)) = Trim(DataSearch.Item("Branch", J).Value & "") And Trim(.Item(Row, 15)) = Trim(DataSearch.Item("RecIssNo", J).Value & "") And Trim(.Item(Row, 16)) = Trim(DataSearch.Item("YearControl", J).Value & "") And Trim(.Item(Row, 18)) = Trim(DataSearch.Item("BillNo", J).Value & "")) = True Then MsgBox("This Entry [Line " & J & " at " & Row & "] Already Exist") : Exit Sub
                        End If
                    Next
                Next
                DataSearch.Visible = False
                ' Mono moves the cell down after this handler, from the last line into a row it adds
                ' to the list that the next search loses. With no current cell it stays.
                DataSearch.CurrentCell = Nothing
                For J = 0 To DataSearch.Rows.Count - 2
                    If Trim(DataSearch.Item("Sele", J).Value & "") = "Y" Then
                        ' Each marked line becomes a new last row of Msf. Column 0 holds its row
                        ' index, and the columns keep the positions that the duplicate check above
                        ' compares (1, 2, 5, 6, 13 to 16, 18).
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = .Row
                        .Item(.Row, 1) = Trim(DataSearch.Item("DCNo", J).Value & "")
                        .Item(.Row, 2) = Trim(DataSearch.Item("DcDate", J).Value & "")
                        .Item(.Row, 3) = Trim(DataSearch.Item("GasName", J).Value & "")
                        .Item(.Row, 4) = Trim(DataSearch.Item("TypeName", J).Value & "")
                        .Item(.Row, 5) = Trim(DataSearch.Item("ProCode", J).Value & "")
                        .Item(.Row, 6) = Trim(DataSearch.Item("TagType", J).Value & "")
                        .Item(.Row, 7) = Trim(DataSearch.Item("Qty", J).Value & "")
                        Rate = 0
                        Dim Sql As String = ""
                        ' Lines whose Re value is "R" in any case skip the lookup and stay
                        ' unpriced. Other lines take the newest rate for the party, tag type and
                        ' product that starts on or before the line's RDate; rows are ordered by
                        ' FrDate then Rno descending, and only the first is read. The party code
                        ' is the number after the backtick in CmbParty.Text; without a backtick,
                        ' InStr gives 0 and Val parses the leading digits of the whole text.
                        If UCase(Trim(DataSearch.Item("Re", J).Value & "")) <> "R" Then
                            Sql = "Select * from CylinderRateMaster s  where isnull(S.de,'')<>'Y' and isnull(Active,'')<>'N' "
                            Sql = Sql & " and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) & ""
                            Sql = Sql & " and TagType=" & Val(Trim(DataSearch.Item("TagType", J).Value & "")) & ""
                            Sql = Sql & " and ProCode=" & Val(Trim(DataSearch.Item("ProCode", J).Value & "")) & ""
                            Sql = Sql & " and FrDate<='" & Format(DataSearch.Item("RDate", J).Value, "dd/MMM/yyyy") & "' "
                            Sql = Sql & " order by FrDate Desc, Rno Desc"
                            Dim RdRate1 As SqlDataReader = SKDATA(Sql, MainCon)
                            If RdRate1.Read Then Rate = Val(RdRate1("Rate") & "")
                            RdRate1.Close()
                        End If
                        ' A zero rate (no match, an "R" line, or a stored zero) leaves price,
                        ' amount, tax and line total blank but still shows the tax percent.
                        ' Example: rate 250, qty 4 and tax 18 give amount 1000.00, tax 180.0 (one
                        ' decimal) and line total 1180.00.
                        If Val(Rate) <> 0 Then
                            .Item(.Row, 8) = Rate
                            .Item(.Row, 9) = Format(Rate * Val(Trim(DataSearch.Item("Qty", J).Value & "")), "0.00")
                            .Item(.Row, 10) = Format(Val(Trim(DataSearch.Item("TaxPer", J).Value & "")), "0.00")
                            ' When the percent is zero there is no tax amount, so column 12 equals
                            ' the amount because Val("") is 0.
                            If Val(.Item(.Row, 10)) <> 0 Then .Item(.Row, 11) = Format(Val(.Item(.Row, 9)) * (Val(.Item(.Row, 10)) / 100), "0.0") Else .Item(.Row, 11) = ""
                            .Item(.Row, 12) = Format(Val(.Item(.Row, 11) & "") + Val(.Item(.Row, 9) & ""), "0.00")
                        Else
                            .Item(.Row, 8) = ""
                            .Item(.Row, 9) = ""
                            .Item(.Row, 10) = Format(Val(Trim(DataSearch.Item("TaxPer", J).Value & "")), "0.00")
                            .Item(.Row, 11) = ""
                            .Item(.Row, 12) = ""
                        End If
                        .Item(.Row, 13) = Trim(DataSearch.Item("RefNo", J).Value & "")
                        .Item(.Row, 14) = Trim(DataSearch.Item("Branch", J).Value & "")
                        .Item(.Row, 15) = Trim(DataSearch.Item("RecIssNo", J).Value & "")
                        .Item(.Row, 16) = Trim(DataSearch.Item("YearControl", J).Value & "")
                        ' RDate is stored as the raw cell value, unlike the trimmed strings around
                        ' it.
                        .Item(.Row, 17) = DataSearch.Item("RDate", J).Value
                        .Item(.Row, 18) = Trim(DataSearch.Item("BillNo", J).Value & "")
                        .Item(.Row, 19) = Trim(DataSearch.Item("Re", J).Value & "")
                        .Item(.Row, 20) = Trim(DataSearch.Item("HsnCode", J).Value & "")
                        .Item(.Row, 21) = Trim(DataSearch.Item("Category", J).Value & "")
                    End If
                Next
                '************** Finished Here
            End With
            ' calc() runs only after a successful add; every earlier Exit Sub leaves Msf and the
            ' totals untouched.
            calc()
            TxtDcNo.Focus()
        End If
    End Sub
    Private Sub Msf_Click(sender As Object, e As System.EventArgs) Handles Msf.Click

    End Sub

    ''' <summary>
    ''' BackColorSk gets 1 when a box is entered and 0 when it is left, and the other editable boxes
    ''' below follow the same pattern.
    ''' </summary>
    Private Sub TxtDiscount_Enter(sender As Object, e As System.EventArgs) Handles TxtDiscount.Enter
        BackColorSk((sender), 1)
    End Sub
    ''' <summary>
    ''' The round-off is total minus discount rounded to a whole number, less its two-decimal value.
    ''' Total 1180.40 and discount 10 give 1170.40, which rounds to 1170, so the round-off is -0.40;
    ''' 1170.60 would give 0.40.
    ''' </summary>
    Private Sub TxtDiscount_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscount.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRndOff.Text = ""
            TxtRndOff.Text = Format((Val(Format(Val(Format(Val(Format(Val(TxtTotal.Text) - Val(TxtDiscount.Text), "0")), "0.00")), "0")) - Val(Format(Val(TxtTotal.Text) - Val(TxtDiscount.Text), "0.00"))), "0.00")
            TxtRndOff.Focus()
        End If
    End Sub
    Private Sub TxtDiscount_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDiscount.KeyPress

    End Sub
    Private Sub TxtDiscount_Leave(sender As Object, e As System.EventArgs) Handles TxtDiscount.Leave
        BackColorSk((sender), 0)
    End Sub
    Private Sub TxtRndOff_Enter(sender As Object, e As System.EventArgs) Handles TxtRndOff.Enter
        BackColorSk((sender), 1)
    End Sub
    ''' <summary>
    ''' The total becomes whatever calc() leaves in TxtTotal, plus the round-off, minus the
    ''' discount: 1180.40 + (-0.40) - 10 = 1170.00. Moving focus to TxtTotal raises its Enter
    ''' handler, which runs calc() and this same adjustment again.
    ''' </summary>
    Private Sub TxtRndOff_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtRndOff.KeyDown
        If e.KeyCode = Keys.Enter Then
            calc()
            TxtTotal.Text = Format(Val(Val(TxtTotal.Text) + Val(TxtRndOff.Text)) - Val(TxtDiscount.Text), "0.00")
            TxtTotal.Focus()
        End If
    End Sub
    Private Sub TxtRndOff_Leave(sender As Object, e As System.EventArgs) Handles TxtRndOff.Leave
        BackColorSk((sender), 0)
    End Sub
    ''' <summary>
    ''' Setting Handled in both KeyDown and KeyPress discards typed keys, so these computed boxes
    ''' and TxtRno are not changed from the keyboard.
    ''' </summary>
    Private Sub TxtTotQty_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtTotQty.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtTotQty_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotQty.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtTotTax_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtTotTax.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtTotTax_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotTax.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtTotAmount_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtTotAmount.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtTotAmount_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotAmount.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtRno_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtRno.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtRno_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRno.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Entering the total box, whether by focus from TxtRndOff or by mouse, recomputes it the same
    ''' way as the round-off Enter key does, so it reflects the current discount and round-off.
    ''' </summary>
    Private Sub TxtTotal_Enter(sender As Object, e As System.EventArgs) Handles TxtTotal.Enter
        BackColorSk((sender), 1)
        calc()
        TxtTotal.Text = Format(Val(Val(TxtTotal.Text) + Val(TxtRndOff.Text)) - Val(TxtDiscount.Text), "0.00")
    End Sub
    ''' <summary>
    ''' Only Enter (key code 13) saves; every other key is swallowed here, and the KeyPress handler
    ''' below also blocks typed characters.
    ''' </summary>
    Private Sub TxtTotal_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtTotal.KeyDown
        If e.KeyCode = 13 Then
            Call Save()
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub TxtTotal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotal.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtTotal_Leave(sender As Object, e As System.EventArgs) Handles TxtTotal.Leave
        BackColorSk((sender), 0)
    End Sub

End Class
