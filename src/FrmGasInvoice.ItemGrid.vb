' Builds the item lines of a gas invoice in the grid Msf and keeps its totals current. Scanning a
' serial number into TxtSLNo looks it up in SubProduct and appends a line. Keys pressed in the
' grid delete a line or set its rate or tax. Each grid edit ends with calc, which re-sums every
' line into the count and total boxes. Columns are shared by position: 4 holds SubCode, 7 the
' quantity, 8 the rate, 9 the amount, 10 the tax percent, 11 the tax and 12 the line total, with
' item lines starting at row 1.
Partial Public Class FrmGasInvoice
    Inherits System.Windows.Forms.Form

    Private Sub TxtDcNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDcNo.TextChanged

    End Sub

    Private Sub DtpDcDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDcDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmbParty.Focus()
    End Sub

    Private Sub DtpDcDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpDcDate.ValueChanged

    End Sub

    Private Sub TxtSLNo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSLNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtSLNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSLNo.KeyDown
        Dim Temp As SqlClient.SqlDataReader
        Dim I As Integer
        If e.KeyCode = Keys.Enter Then
            ' A blank serial is ignored, so pressing Enter on an empty box does nothing.
            If Trim(TxtSLNo.Text) = "" Then Exit Sub
            ' Rows.Count includes row 0, so this caps the grid at 30 item lines: with 30 lines the
            ' count is 31 and further scans are refused.
            If Msf.Rows.Count > 30 Then
                MsgBox("Maximum DC Item Over")
                Exit Sub
            End If
            ' Quotes in the serial are doubled before being placed in the SQL text. Serials marked
            ' Active = 'N' are not found. The two subqueries add the product name and tag type for
            ' display.
            Temp = SKDATA("Select  (Select ProName from Product where Procode=D.ProCode) TypeName,(Select Type from TagType where TagTypeCode=D.TagType) GasName,* from SubProduct D where SubProName='" & Replace(Trim(TxtSLNo.Text), "'", "''") & "' and isnull(Active,'')<>'N'", MainCon)
            If Temp.Read Then
                With Msf
                    For I = 1 To .Rows.Count - 1
                        ' Duplicates are detected by the numeric SubCode in column 4, not by the
                        ' serial text.
                        If Val(Trim(.Item(I, 4))) = Val(Trim(Temp("SubCode") & "")) Then
                            ' The reader is closed on each exit path before the message box or the
                            ' return.
                            Temp.Close()
                            MsgBox("This Serial_No Already Exist at Line " & I)
                            TxtSLNo.SelectionStart = 0
                            TxtSLNo.SelectionLength = Len(TxtSLNo.Text)
                            Exit Sub
                        End If
                    Next
                    ' The new row becomes the current row, and column 0 gets its row number as the
                    ' line number.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = .Row
                    .Item(.Row, 1) = Trim(Temp("SubProName") & "")
                    .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .Item(.Row, 2) = Trim(Temp("TypeName") & "")
                    .Cols(2).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .Item(.Row, 3) = Trim(Temp("GasName") & "")
                    .Cols(3).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .Item(.Row, 4) = Val(Trim(Temp("SubCode") & ""))
                    .Item(.Row, 5) = Val(Trim(Temp("ProCode") & ""))
                    .Item(.Row, 6) = Val(Trim(Temp("TagType") & ""))
                    Temp.Close()
                    ' Scrolls to the new line and clears the box, ready for the next scan.
                    .TopRow = .Row
                    TxtSLNo.Text = ""
                    TxtSLNo.Focus()
                End With
            Else
                MsgBox("Invalid Serial_No")
                Temp.Close()
                TxtSLNo.SelectionStart = 0
                TxtSLNo.SelectionLength = Len(TxtSLNo.Text)
            End If
        Else

        End If
    End Sub

    Private Sub TxtSLNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSLNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSLNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSLNo.TextChanged

    End Sub

    Private Sub Msf_GetRowErrorInfo(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.GetErrorInfoEventArgs) Handles Msf.GetRowErrorInfo

    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim Uprice As Double
        Dim ok As Boolean
        Dim A As Double, B As Double
        If e.KeyCode = Keys.E Then

        ElseIf e.KeyCode = Keys.Delete Then
            ' No is the default button, so a stray Enter does not delete the line.
            If MsgBox("Confirm Delete", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "M.Sample") = MsgBoxResult.Yes Then
                ' Row 0 is never removed. Totals are recomputed after the removal.
                If Msf.Row > 0 Then Msf.Rows.Remove(Msf.Row)
                calc()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            calc()
            TxtDcNo.SelectionStart = 0
            TxtDcNo.SelectionLength = Len(TxtDcNo.Text)
            TxtDcNo.Focus()
        ElseIf e.KeyCode = Keys.R Then
            With Msf
                ' Lines flagged "R" in column 19 refuse a rate change.
                If UCase(Trim(.Item(.Row, 19) & "")) = "R" Then
                    MsgBox("This Entry is Replace Kindly Check")
                    Exit Sub
                End If
                ok = True
                Uprice = 0
                ' A line with no rate goes straight to the prompt; a line that already has a rate
                ' first asks for confirmation.
                If Val(.Item(.Row, 8)) = 0 Then
                    ok = True
                Else
                    If MsgBox("Rate Change", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "M.Sample") = MsgBoxResult.Yes Then
                        ok = True
                    Else
                        ok = False
                    End If
                End If
                If ok = True Then
                    ' Val returns 0 for a cancelled or non-numeric entry, which is rejected as an
                    ' invalid rate.
                    Uprice = Val(InputBox("Enter The Rate"))
                    If Uprice = 0 Then
                        MsgBox("Invalid Rate")
                        Exit Sub
                    End If
                    .Item(.Row, 8) = Uprice
                    ' Example: rate 250 and quantity 2 give an amount of 500.00. With 5 in column
                    ' 10, the tax becomes 25.00 and the total 525.00. Without a percent, the
                    ' existing tax in column 11 is kept.
                    .Item(.Row, 9) = Format(Uprice * Val(.Item(.Row, 7)), "0.00")
                    If Val(.Item(.Row, 10)) > 0 Then
                        .Item(.Row, 11) = Format(Val(.Item(.Row, 9)) * (Val(.Item(.Row, 10)) / 100), "0.00")
                    End If
                    .Item(.Row, 12) = Format(Val(.Item(.Row, 9)) + Val(.Item(.Row, 11)), "0.00")
                End If
            End With
            calc()
        ElseIf e.KeyCode = Keys.T Then
            With Msf
                ok = True
                B = 0
                A = 0
                ' The percent is asked for first. Only when it is 0 or blank is a fixed tax amount
                ' requested instead.
                A = Val(InputBox("Enter The TaxPerCentage"))
                If A = 0 Then
                    B = Val(InputBox("Enter The Tax"))
                End If
                If Val(A) > 0 Then
                    .Item(.Row, 10) = Val(A)
                Else
                    .Item(.Row, 10) = ""
                End If
                ' Example: amount 400 and 12 percent give a tax of 48.00. With no percent, the
                ' fixed amount B is stored, or 0 if none was entered.
                If Val(.Item(.Row, 10)) > 0 Then
                    .Item(.Row, 11) = Format(Val(.Item(.Row, 9)) * (Val(.Item(.Row, 10)) / 100), "0.00")
                Else
                    .Item(.Row, 11) = B
                End If
                .Item(.Row, 12) = Format(Val(.Item(.Row, 9)) + Val(.Item(.Row, 11)), "0.00")
            End With
            calc()
        End If
    End Sub
    ''' <summary>
    ''' Clears the summary boxes and re-adds every item line. TxtRno counts the lines, and the
    ''' quantity, amount, tax and total columns are summed through Val, so blank cells count as 0.
    ''' </summary>
    Private Sub calc()
        Dim I As Integer
        With Msf
            TxtRno.Text = ""
            TxtTotal.Text = ""
            TxtTotAmount.Text = ""
            TxtTotQty.Text = ""
            TxtTotTax.Text = ""
            For I = 1 To .Rows.Count - 1
                TxtRno.Text = Val(TxtRno.Text) + 1
                TxtTotQty.Text = Val(TxtTotQty.Text) + Val(.Item(I, 7))
                TxtTotAmount.Text = Val(TxtTotAmount.Text) + Val(.Item(I, 9))
                TxtTotTax.Text = Val(TxtTotTax.Text) + Val(.Item(I, 11))
                TxtTotal.Text = Val(TxtTotal.Text) + Val(.Item(I, 12))
            Next
            ' Zero money totals show as blank, and the others get two decimals. The quantity total
            ' is left unformatted.
            TxtTotAmount.Text = IIf(Val(TxtTotAmount.Text) = 0, "", Format(Val(TxtTotAmount.Text), "0.00"))
            TxtTotTax.Text = IIf(Val(TxtTotTax.Text) = 0, "", Format(Val(TxtTotTax.Text), "0.00"))
            TxtTotal.Text = IIf(Val(TxtTotal.Text) = 0, "", Format(Val(TxtTotal.Text), "0.00"))
        End With
    End Sub

    Private Sub TxtRefNo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRefNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRefNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRefNo.KeyDown
        ' Enter in the reference box triggers Save.
        If e.KeyCode = Keys.Enter Then Save()
    End Sub

End Class
