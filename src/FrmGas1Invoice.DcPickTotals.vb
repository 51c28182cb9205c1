' Lets the user pick rows from the DataSearch grid into the invoice grid Msf, and keeps the
' discount, round-off and total boxes in step. Space marks or unmarks a DataSearch row through its
' Sele cell. Enter checks the marked rows against Msf for duplicates, then appends each one. For
' each appended row it looks up a rate in CylinderRateMaster and works out amount, tax and net,
' then calls calc once. At the bottom of the form, discount derives the round-off, and round-off
' and total both rerun calc before applying the discount and round-off. Enter on the total calls
' Save.
Imports System.Data.SqlClient
Partial Public Class FrmGas1Invoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Escape closes the picker and returns to TxtDcNo with its whole text selected. Space toggles
    ''' the current row's mark. Enter moves the marked rows into Msf.
    ''' </summary>
    Private Sub DataSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles DataSearch.KeyDown
        If e.KeyCode = Keys.Escape Then
            DataSearch.Visible = False
            TxtDcNo.SelectionStart = 0
            TxtDcNo.SelectionLength = Len(TxtDcNo.Text)
            TxtDcNo.Focus()
            Exit Sub
        ElseIf e.KeyCode = Keys.Space Then
            If Val(DataSearch.CurrentRow.Index) < 0 Then
                Exit Sub
            End If
            ' Appending "" turns Nothing or DBNull into text, so any value other than "Y" counts
            ' as unmarked and is set to "Y" with a yellow row.
            If Trim(DataSearch.Item("Sele", DataSearch.CurrentRow.Index).Value & "") = "Y" Then
                DataSearch.Item("Sele", DataSearch.CurrentRow.Index).Value = "N"
                DataSearch.CurrentRow.DefaultCellStyle.BackColor = Color.White
            Else
                DataSearch.CurrentRow.DefaultCellStyle.BackColor = Color.Yellow
                DataSearch.Item("Sele", DataSearch.CurrentRow.Index).Value = "Y"

            End If
            Exit Sub
        ElseIf e.KeyCode = Keys.Enter Then
            Dim Msf1 As C1.Win.C1FlexGrid.C1FlexGrid
            Msf1 = Msf
            Dim T As Integer
            ' Both this loop and the later ones stop one row short of the end, so the grid's last
            ' row is never read or copied.
            For T = 0 To DataSearch.Rows.Count - 2
                If Trim(DataSearch.Item("Sele", T).Value & "") = "Y" Then Exit For
            Next T
            ' If no row is marked the loop runs to completion and T ends one past its limit. For
            ' example, with 5 rows the loop covers 0 to 3 and leaves T = 4, which is greater than
            ' 3. With only one row the loop does not run, T stays 0 and is greater than -1, so the
            ' message also shows.
            If T > DataSearch.Rows.Count - 2 Then
                MsgBox("No Record Selected Kindly Select for [SPACE BAR]")
                Exit Sub
            End If
            '----------DUPLICATION
            Dim I As Integer
            ' Msf rows are compared from 1 because row 0 is skipped. A marked row is a duplicate
            ' when all nine key columns match (1, 2, 5, 6, 13 to 16 and 18). One match aborts the
            ' whole pick before any row is added, and the message shows the two indexes.
            For T = 0 To DataSearch.Rows.Count - 2
                For I = 1 To Msf1.Rows.Count - 1
                    If Trim(DataSearch.Item("Sele", T).Value & "") = "Y" Then
                        If Trim(Msf1(I, 1)) = Trim(DataSearch.Item("DCNo", T).Value & "") And
                        Trim(Msf1(I, 2)) = Trim(DataSearch.Item("DcDate", T).Value & "") And
                        Trim(Msf1(I, 5)) = Trim(DataSearch.Item("ProCode", T).Value & "") And
                        Trim(Msf1(I, 6)) = Trim(DataSearch.Item("TagType", T).Value & "") And
                        Trim(Msf1(I, 13)) = Trim(DataSearch.Item("RefNo", T).Value & "") And
                        Trim(Msf1(I, 14)) = Trim(DataSearch.Item("Branch", T).Value & "") And
                        Trim(Msf1(I, 15)) = Trim(DataSearch.Item("RecIssNo", T).Value & "") And
                        Trim(Msf1(I, 16)) = Trim(DataSearch.Item("YearControl", T).Value & "") And
                        Trim(Msf1(I, 18)) = Trim(DataSearch.Item("BillNo", T).Value & "") Then
                            MsgBox("This Entry [Line " & T & " at " & I & "] Already Exist")
                            Exit Sub
                        End If
                    End If
                Next I
            Next T

            DataSearch.Visible = False
            ' Mono moves the cell down after this handler, from the last line into a row it adds
            ' to the list that the next search loses. With no current cell it stays.
            DataSearch.CurrentCell = Nothing
            For T = 0 To DataSearch.Rows.Count - 2
                If Trim(DataSearch.Item("Sele", T).Value & "") = "Y" Then

                    ' Each marked row grows Msf by one, and column 0 gets the new row's index as
                    ' its serial number.
                    Msf1.Rows.Count = Msf1.Rows.Count + 1
                    Msf1.Row = Msf1.Rows.Count - 1
                    Msf1(Msf1.Row, 0) = Msf1.Row
                    Msf1(Msf1.Row, 1) = Trim(DataSearch.Item("DCNo", T).Value & "")
                    Msf1(Msf1.Row, 2) = Trim(DataSearch.Item("DcDate", T).Value & "")
                    Msf1(Msf1.Row, 3) = Trim(DataSearch.Item("GasName", T).Value & "")
                    Msf1(Msf1.Row, 4) = Trim(DataSearch.Item("TypeName", T).Value & "")
                    Msf1(Msf1.Row, 5) = Trim(DataSearch.Item("ProCode", T).Value & "")
                    Msf1(Msf1.Row, 6) = Trim(DataSearch.Item("TagType", T).Value & "")
                    Msf1(Msf1.Row, 7) = Trim(DataSearch.Item("Qty", T).Value & "")

                    Dim RR As Double = 0
                    Dim SS As String = ""
                    ' Rows whose Re value is "R", in any case, skip the rate lookup. RR stays 0,
                    ' so they take the no-rate branch below.
                    If UCase(Trim(DataSearch.Item("Re", T).Value & "")) = "R" Then GoTo NEXTREA
                    SS = "Select * from CylinderRateMaster s  where isnull(S.de,'')<>'Y' and isnull(Active,'')<>'N' "
                    ' The party code is the number after the first backtick in CmbParty.Text. If
                    ' there is no backtick, InStr gives 0, Mid starts at 1, and Val reads the
                    ' leading number of the whole text, or 0.
                    SS = SS & " and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1)))
                    SS = SS & " and TagType=" & Val(Trim(DataSearch.Item("TagType", T).Value & ""))
                    SS = SS & " and ProCode=" & Val(Trim(DataSearch.Item("ProCode", T).Value & ""))
                    ' Sorting by FrDate and then Rno, both descending, and reading only the first
                    ' row picks the newest rate that starts on or before the row's RDate.
                    SS = SS & " and FrDate<='" & Format(DataSearch.Item("RDate", T).Value, "dd/MMM/yyyy") & "' "
                    SS = SS & " order by FrDate Desc, Rno Desc"
                    Dim mDataSet As SqlDataReader = SKDATA(SS, MainCon)
                    If mDataSet.Read = True Then RR = Val(mDataSet.Item("Rate") & "")
                    ' The reader is closed inside the loop, before the next marked row opens its
                    ' own reader on MainCon.
                    mDataSet.Close()
NEXTREA:
                    ' Worked case: rate 50, Qty 4 and TaxPer 18 give amount 200.00, tax 18.00 and
                    ' tax value 36.0 (kept to one decimal), so the net is 236.00. With TaxPer 0
                    ' the tax value is blank, Val("") is 0, and the net equals the amount.
                    If Val(RR) <> 0 Then
                        Msf1(Msf1.Row, 8) = RR
                        Msf1(Msf1.Row, 9) = Format(RR * Val(Trim(DataSearch.Item("Qty", T).Value & "")), "0.00")
                        Msf1(Msf1.Row, 10) = Format(Val(Trim(DataSearch.Item("TaxPer", T).Value & "")), "0.00")
                        If Val(Msf1(Msf1.Row, 10)) <> 0 Then
                            Msf1(Msf1.Row, 11) = Format(Val(Msf1(Msf1.Row, 9)) * (Val(Msf1(Msf1.Row, 10)) / 100), "0.0")
                        Else
                            Msf1(Msf1.Row, 11) = ""
                        End If
                        Msf1(Msf1.Row, 12) = Format(Val(Msf1(Msf1.Row, 11) & "") + Val(Msf1(Msf1.Row, 9) & ""), "0.00")
                    Else
                        ' With no rate the amount, tax value and net columns stay blank, but the
                        ' tax percent is still filled from the row.
                        Msf1(Msf1.Row, 8) = ""
                        Msf1(Msf1.Row, 9) = ""
                        Msf1(Msf1.Row, 10) = Format(Val(Trim(DataSearch.Item("TaxPer", T).Value & "")), "0.00")
                        Msf1(Msf1.Row, 11) = ""
                        Msf1(Msf1.Row, 12) = ""
                    End If
                    Msf1(Msf1.Row, 13) = Trim(DataSearch.Item("RefNo", T).Value & "")
                    Msf1(Msf1.Row, 14) = Trim(DataSearch.Item("Branch", T).Value & "")
                    Msf1(Msf1.Row, 15) = Trim(DataSearch.Item("RecIssNo", T).Value & "")
                    Msf1(Msf1.Row, 16) = Trim(DataSearch.Item("YearControl", T).Value & "")
                    ' Column 17 keeps the raw RDate value rather than trimmed text, unlike the
                    ' columns around it.
                    Msf1(Msf1.Row, 17) = DataSearch.Item("RDate", T).Value
                    Msf1(Msf1.Row, 18) = Trim(DataSearch.Item("BillNo", T).Value & "")
                    Msf1(Msf1.Row, 19) = Trim(DataSearch.Item("Re", T).Value & "")
                    Msf1(Msf1.Row, 20) = Trim(DataSearch.Item("HsnCode", T).Value & "")
                    Msf1(Msf1.Row, 21) = Trim(DataSearch.Item("Category", T).Value & "")
                End If
            Next T
            Msf1 = Nothing
            ' calc runs once, after every marked row is in, and focus returns to TxtDcNo for the
            ' next lookup.
            calc()
            TxtDcNo.Focus()
        End If
    End Sub

    Private Sub Msf_Click(sender As Object, e As EventArgs) Handles Msf.Click
    End Sub

    ''' <summary>
    ''' BackColorSk is called with 1 on Enter and 0 on Leave for the discount, round-off and total
    ''' boxes.
    ''' </summary>
    Private Sub TxtDiscount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscount.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRndOff.Text = ""
            ' The round-off is (total minus discount) rounded to a whole number, minus the same
            ' value at two decimals. For example, total 1234.56 and discount 10 give 1224.56,
            ' which rounds to 1225, so the round-off is 0.44.
            TxtRndOff.Text = Format(Val(Format(Val(Format(Val(Format(Val(TxtTotal.Text) - Val(TxtDiscount.Text), "0")), "0.00")), "0")) - Val(Format((Val(TxtTotal.Text) - Val(TxtDiscount.Text)), "0.00")), "0.00")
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
            ' calc runs before the adjustment, and the round-off is added and the discount
            ' subtracted from whatever calc leaves in TxtTotal. With the figures above, 1234.56 +
            ' 0.44 - 10 = 1225.00.
            calc()
            TxtTotal.Text = Format(Val(Val(TxtTotal.Text) + Val(TxtRndOff.Text)) - Val(TxtDiscount.Text), "0.00")
            TxtTotal.Focus()
        End If
    End Sub

    Private Sub TxtRndOff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRndOff.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' The quantity, tax, amount, Rno and total boxes handle both KeyDown and KeyPress, so typing
    ''' never changes them. TxtTotal lets only Enter through.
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
        ' Entering TxtTotal repeats the recalculate-and-adjust step. Because TxtRndOff_KeyDown
        ' moves focus here, that path runs calc and the adjustment twice in a row.
        calc()
        TxtTotal.Text = Format(Val(Val(TxtTotal.Text) + Val(TxtRndOff.Text)) - Val(TxtDiscount.Text), "0.00")
    End Sub

    Private Sub TxtTotal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotal.KeyDown
        ' Enter on the total is the point where Save is called, and every other key is swallowed.
        If e.KeyCode = Keys.Enter Then
            Save()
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
