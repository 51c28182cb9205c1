' Handles the invoice form's delivery-challan pick list and its totals boxes. Space toggles the
' Sele flag on a DataSearch row and Enter copies every flagged row into the Msf grid, after
' checking for duplicates. For each copied row the rate is looked up in CylinderRateMaster, and
' the row's amount, tax and line total are worked out from it before calc() is called. The
' discount, round-off and total boxes then run calc() and adjust TxtTotal in the order the user
' moves through them. The count and amount boxes swallow all keys, so users cannot type into them.
Imports System.Data.SqlClient
Partial Public Class FrmBulkInvoice
    Inherits System.Windows.Forms.Form

    Private Sub DataSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles DataSearch.KeyDown
        If e.KeyCode = Keys.Escape Then
            DataSearch.Visible = False
            ' Escape closes the pick list and selects the whole challan number, so the next typed
            ' entry replaces it.
            TxtDcNo.SelectionStart = 0 : TxtDcNo.SelectionLength = Len(TxtDcNo.Text)
            TxtDcNo.Focus()

        ElseIf e.KeyCode = Keys.Space Then
            If Val(DataSearch.CurrentRow.Index) < 0 Then Exit Sub
            ' A row is picked when its Sele cell holds "Y". The row colour tracks that flag
            ' (yellow for Y, white for N) so the user can see the choice.
            If Trim(DataSearch.Item("Sele", DataSearch.CurrentRow.Index).Value & "") = "Y" Then
                DataSearch.Item("Sele", DataSearch.CurrentRow.Index).Value = "N"
                DataSearch.CurrentRow.DefaultCellStyle.BackColor = Color.White
            Else
                DataSearch.CurrentRow.DefaultCellStyle.BackColor = Color.Yellow
                DataSearch.Item("Sele", DataSearch.CurrentRow.Index).Value = "Y"

            End If

        ElseIf e.KeyCode = Keys.Enter Then
            With Msf
                ' The loop stops at Rows.Count - 2, so the grid's last row is never looked at,
                ' here or in the two loops below.
                For I As Integer = 0 To DataSearch.Rows.Count - 2
                    If Trim(DataSearch.Item("Sele", I).Value & "") = "Y" Then
                        GoTo RecordSelected
                    End If
                Next
                MsgBox("No Record Selected Kindly Select for [SPACE BAR]")
                Exit Sub
RecordSelected:
                ' Rows are matched as duplicates on nine key columns: DC number, date, product
                ' code, tag type, ref, branch, rec/iss number, year control and bill number. Qty
                ' and rate are not compared. Msf row 0 is skipped, and one match stops the whole
                ' transfer before any row is added.
                For J As Integer = 0 To DataSearch.Rows.Count - 2
                    For K As Integer = 1 To .Rows.Count - 1
                        If Trim(DataSearch.Item("Sele", J).Value & "") = "Y" Then
                            If Trim(.Item(K, 1)) = Trim(DataSearch.Item("DCNo", J).Value & "") And Trim(.Item(K, 2)) = Trim(DataSearch.Item("DcDate", J).Value & "") And Trim(.Item(K, 5)) = Trim(DataSearch.Item("ProCode", J).Value & "") And Trim(.Item(K, 6)) = Trim(DataSearch.Item("TagType", J).Value & "") And Trim(.Item(K, 13)) = Trim(DataSearch.Item("RefNo", J).Value & "") And Trim(.Item(K, 14)) = Trim(DataSearch.Item("Branch", J).Value & "") And Trim(.Item(K, 15)) = Trim(DataSearch.Item("RecIssNo", J).Value & "") And Trim(.Item(K, 16)) = Trim(DataSearch.Item("YearControl", J).Value & "") And Trim(.Item(K, 18)) = Trim(DataSearch.Item("BillNo", J).Value & "") Then
                                MsgBox("This Entry [Line " & J & " at " & K & "] Already Exist")
                                Exit Sub
                            End If
                        End If
                    Next K
                Next J


                DataSearch.Visible = False
                ' Mono moves the cell down after this handler, from the last line into a row it adds
                ' to the list that the next search loses. With no current cell it stays.
                DataSearch.CurrentCell = Nothing

                For J As Integer = 0 To DataSearch.Rows.Count - 2
                    If Trim(DataSearch.Item("Sele", J).Value & "") = "Y" Then
                        ' Each picked row adds one Msf row at the end and makes it current. Column
                        ' 0 is given that row's index.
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

                        Dim rate As Double = 0
                        Dim strsql As String = ""
                        strsql = "Select * from CylinderRateMaster s  where isnull(S.de,'')<>'Y' and isnull(Active,'')<>'N' "
                        ' The customer code is the number after the first backtick in CmbParty, so
                        ' "Party`125" gives 125. With no backtick, InStr gives 0 and Val reads the
                        ' whole text.
                        strsql = strsql & " and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ""
                        strsql = strsql & " and TagType=" & Val(Trim(DataSearch.Item("TagType", J).Value & "")) & ""
                        strsql = strsql & " and ProCode=" & Val(Trim(DataSearch.Item("ProCode", J).Value & "")) & ""
                        ' Only rates whose FrDate is on or before the row's RDate are kept. The
                        ' sort puts the latest start date first, then the highest Rno, and only
                        ' that first record is read.
                        strsql = strsql & " and FrDate<='" & Format(DataSearch.Item("RDate", J).Value, "dd/MMM/yyyy") & "' "
                        strsql = strsql & " order by FrDate Desc, Rno Desc"

                        Dim dr As SqlDataReader
                        dr = conset.SKDATA(strsql, conset.MainCon)
                        If dr.Read Then
                            rate = Val(dr("Rate") & "")
                        End If
                        dr.Close()

                        ' A rate of 0 or no match leaves the rate, amount, tax and line-total
                        ' cells blank, though the tax percent is still filled in.
                        If Val(rate) <> 0 Then
                            .Item(.Row, 8) = rate
                            ' Worked example: rate 250 and Qty 4 give 1000.00. With TaxPer 18, the
                            ' tax is 180.0, since it is formatted to one decimal, and the line
                            ' total is 1180.00.
                            .Item(.Row, 9) = Format((rate * Val(Trim(DataSearch.Item("Qty", J).Value & ""))), "0.00")
                            .Item(.Row, 10) = Format(Val(Trim(DataSearch.Item("TaxPer", J).Value & "")), "0.00")
                            If Val(.Item(.Row, 10)) <> 0 Then
                                .Item(.Row, 11) = Format(Val(.Item(.Row, 9)) * (Val(.Item(.Row, 10)) / 100), "0.0")
                            Else
                                .Item(.Row, 11) = ""
                            End If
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
                        ' RDate is stored as the raw cell value, not trimmed to text like the
                        ' other columns.
                        .Item(.Row, 17) = DataSearch.Item("RDate", J).Value
                        .Item(.Row, 18) = Trim(DataSearch.Item("BillNo", J).Value & "")
                        .Item(.Row, 19) = "N"
                        .Item(.Row, 20) = Trim(DataSearch.Item("HsnCode", J).Value & "")
                        .Item(.Row, 21) = Trim(DataSearch.Item("Category", J).Value & "")
                    End If
                Next J

            End With
            ' calc() runs once after all rows are added, not once per row.
            calc()
            TxtDcNo.Focus()
        End If
    End Sub

    Private Sub Msf_Click(sender As Object, e As EventArgs) Handles Msf.Click

    End Sub

    Private Sub TxtDiscount_Enter(sender As Object, e As EventArgs) Handles TxtDiscount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDiscount_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtDiscount.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The round-off box is cleared before calc() so that an old round-off is not part of
            ' the figures calc() uses.
            TxtRndOff.Text = ""
            calc()

            ' Round-off is the rounded net minus the exact net. For example, a total of 1234.56
            ' with a discount of 10 gives 1224.56. That rounds to 1225, so the round-off is 0.44.
            TxtRndOff.Text = Format(Val(Format(Val(Format(Val(Format(Val(TxtTotal.Text) - Val(TxtDiscount.Text), "0")), "0.00")), "0")) - Val(Format(Val(TxtTotal.Text) - Val(TxtDiscount.Text), "0.00")), "0.00")
            TxtRndOff.Focus()
        End If
    End Sub
    Private Sub TxtDiscount_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDiscount.KeyPress
    End Sub
    Private Sub TxtDiscount_Leave(sender As Object, e As EventArgs) Handles TxtDiscount.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRndOff_Enter(sender As Object, e As EventArgs) Handles TxtRndOff.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRndOff_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtRndOff.KeyDown
        If e.KeyCode = Keys.Enter Then
            calc()
            ' After calc(), the round-off is added to TxtTotal and the discount is taken away.
            ' TxtTotal_Enter applies the same step when focus lands on the total.
            TxtTotal.Text = Format(Val(Val(TxtTotal.Text) + Val(TxtRndOff.Text)) - Val(TxtDiscount.Text), "0.00")
            TxtTotal.Focus()
        End If
    End Sub

    Private Sub TxtRndOff_Leave(sender As Object, e As EventArgs) Handles TxtRndOff.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTotQty_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtTotQty.KeyDown
        ' Setting Handled in both KeyDown and KeyPress blocks typing in this box and the other
        ' total boxes below that do the same.
        e.Handled = True
    End Sub

    Private Sub TxtTotQty_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTotQty.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotTax_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtTotTax.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotTax_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTotTax.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotAmount_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtTotAmount.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTotAmount_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTotAmount.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtRno_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtRno.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtRno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtRno.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotal_Enter(sender As Object, e As EventArgs) Handles TxtTotal.Enter
        BackColorSk(sender, 1)
        calc()
        TxtTotal.Text = Format(Val(Val(TxtTotal.Text) + Val(TxtRndOff.Text)) - Val(TxtDiscount.Text), "0.00")

    End Sub

    Private Sub TxtTotal_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtTotal.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves on to TxtTransport only if the total is above zero. All other keys are
            ' swallowed, so the total can only be changed through the discount and round-off
            ' steps.
            If Val(TxtTotal.Text) <= 0 Then MsgBox("Invalid Amount") : Exit Sub
            TxtTransport.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtTotal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTotal.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotal_Leave(sender As Object, e As EventArgs) Handles TxtTotal.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
