' Builds the item list of a bulk invoice in the grid Msf. A serial number typed into TxtSLNo is
' looked up among active SubProduct rows and added as a new grid row with its product name, tag
' type name and codes. Grid keys then delete a row or set a row's rate or tax, recomputing the
' row's amount, tax and total columns. Every such change ends with calc, which sums the grid into
' the total boxes. Enter in TxtRefNo calls Save.
Imports System.Data.SqlClient
Partial Public Class FrmBulkInvoice
    Inherits System.Windows.Forms.Form

    Private Sub TxtSLNo_Enter(sender As Object, e As EventArgs) Handles TxtSLNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSLNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSLNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtSLNo.Text) = "" Then Exit Sub
            ' Every loop starts at row 1, treating row 0 as the header, so this stops adding once
            ' 30 item rows exist.
            If Msf.Rows.Count > 30 Then MsgBox("Maximum DC Item Over") : Exit Sub
            Dim Rs As SqlDataReader
            ' Apostrophes are doubled so the typed text stays inside the SQL literal. A null
            ' Active counts as active; only 'N' is excluded.
            Rs = SKDATA("Select  (Select ProName from Product where Procode=D.ProCode) TypeName,(Select Type from TagType where TagTypeCode=D.TagType) GasName,* from SubProduct D where SubProName='" & Replace(Trim(TxtSLNo.Text), "'", "''") & "' and isnull(Active,'')<>'N'", MainCon)
            If Rs.Read = True Then
                With Msf
                    For I = 1 To .Rows.Count - 1
                        ' Duplicates are matched on SubCode, column 4, not on the typed text. The
                        ' reader is closed before the message box.
                        If Val(Trim(.Item(I, 4))) = Val(Trim(Rs("SubCode") & "")) Then Rs.Close() : MsgBox("This Serial_No Already Exist at Line " & I) : TxtSLNo.SelectionStart = 0 : TxtSLNo.SelectionLength = Len(TxtSLNo.Text) : Exit Sub
                    Next
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    ' Column 0 holds the row's own index as its line number.
                    .Item(.Row, 0) = .Row
                    .Item(.Row, 1) = Trim(Rs("SubProName") & "")
                    .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .Item(.Row, 2) = Trim(Rs("TypeName") & "")
                    .Cols(2).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .Item(.Row, 3) = Trim(Rs("GasName") & "")
                    .Cols(3).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    ' Codes are stored through Val so they compare numerically with the duplicate
                    ' check above.
                    .Item(.Row, 4) = Val(Trim(Rs("SubCode") & ""))
                    .Item(.Row, 5) = Val(Trim(Rs("ProCode") & ""))
                    .Item(.Row, 6) = Val(Trim(Rs("TagType") & ""))
                    Rs.Close()
                    .TopRow = .Row
                    TxtSLNo.Text = ""
                    TxtSLNo.Focus()
                End With
            Else
                MsgBox("Invalid Serial_No")
                Rs.Close()
                TxtSLNo.SelectionStart = 0
                TxtSLNo.SelectionLength = Len(TxtSLNo.Text)
            End If
        Else
        End If
    End Sub

    Private Sub TxtSLNo_Leave(sender As Object, e As EventArgs) Handles TxtSLNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSLNo_TextChanged(sender As Object, e As EventArgs) Handles TxtSLNo.TextChanged

    End Sub

    Private Sub Msf_KeyDown(sender As Object, e As KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.E Then

        ElseIf e.KeyCode = Keys.Delete Then
            ' DefaultButton2 makes No the default answer.
            If MsgBox("Confirm Delete", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Anand") = MsgBoxResult.Yes Then
                Msf.Rows.Remove(Msf.Row)
                calc()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape recomputes the totals and hands focus back to TxtDcNo with its text selected.
            calc()
            TxtDcNo.SelectionStart = 0
            TxtDcNo.SelectionLength = Len(TxtDcNo.Text)
            TxtDcNo.Focus()
        ElseIf e.KeyCode = Keys.R Then
            With Msf
                Dim xb As Boolean = True, xr As Double = 0
                ' A row with no rate yet is priced without asking; an existing rate needs
                ' confirmation first.
                If Val(.Item(.Row, 8)) = 0 Then
                    xb = True
                ElseIf MsgBox("Rate Change", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Anand") = MsgBoxResult.Yes Then
                    xb = True
                Else
                    xb = False
                End If
                If xb = True Then
                    xr = Val(InputBox("Enter The Rate"))
                    If xr = 0 Then : MsgBox("Invalid Rate") : Exit Sub : End If
                    .Item(.Row, 8) = xr
                    ' Amount is rate times quantity in column 7. For example, rate 50 and quantity
                    ' 4 give 200.00; at 5% in column 10 the tax is 10.00, and the total is 210.00.
                    .Item(.Row, 9) = Format(xr * Val(.Item(.Row, 7)), "0.00")
                    ' Without a percentage, any fixed tax already in column 11 is kept and added
                    ' into the total.
                    If Val(.Item(.Row, 10)) > 0 Then
                        .Item(.Row, 11) = Format(Val(.Item(.Row, 9)) * (Val(.Item(.Row, 10)) / 100), "0.00")
                    End If
                    .Item(.Row, 12) = Format(Val(.Item(.Row, 9)) + Val(.Item(.Row, 11)), "0.00")
                End If
            End With
            calc()
        ElseIf e.KeyCode = Keys.T Then
            With Msf
                Dim xb As Boolean = True, xr As Double = 0, xt As Double = 0

                xr = Val(InputBox("Enter The TaxPerCentage"))
                ' A fixed tax amount is asked for only when the percentage is zero or not numeric.
                If xr = 0 Then xt = Val(InputBox("Enter The Tax"))

                If Val(xr) > 0 Then
                    .Item(.Row, 10) = Val(xr)
                Else
                    ' Clearing the percentage means a later rate change leaves the fixed tax
                    ' untouched.
                    .Item(.Row, 10) = ""
                End If
                If Val(.Item(.Row, 10)) > 0 Then
                    .Item(.Row, 11) = Format(Val(.Item(.Row, 9)) * (Val(.Item(.Row, 10)) / 100), "0.00")
                Else
                    .Item(.Row, 11) = xt
                End If
                .Item(.Row, 12) = Format(Val(.Item(.Row, 9)) + Val(.Item(.Row, 11)), "0.00")
            End With
            calc()
        End If
    End Sub

    ''' <summary>
    ''' Each total box doubles as its running accumulator, so it is blanked first and read back
    ''' through Val on every row. Zero sums end up blank, and TxtRno counts the item rows.
    ''' </summary>
    Private Sub calc()
        With Msf
            TxtRno.Text = ""
            TxtTotal.Text = ""
            TxtTotAmount.Text = ""
            TxtTotQty.Text = ""
            TxtTotTax.Text = ""
            For i = 1 To .Rows.Count - 1
                TxtRno.Text = Val(TxtRno.Text) + 1
                TxtTotQty.Text = Val(TxtTotQty.Text) + Val(.Item(i, 7))
                TxtTotAmount.Text = Val(TxtTotAmount.Text) + Val(.Item(i, 9))
                TxtTotTax.Text = Val(TxtTotTax.Text) + Val(.Item(i, 11))
                TxtTotal.Text = Val(TxtTotal.Text) + Val(.Item(i, 12))
            Next
            ' Only the money totals get two decimals; the quantity total keeps Val's plain number.
            TxtTotAmount.Text = IIf(Val(TxtTotAmount.Text) = 0, "", Format(Val(TxtTotAmount.Text), "0.00"))
            TxtTotTax.Text = IIf(Val(TxtTotTax.Text) = 0, "", Format(Val(TxtTotTax.Text), "0.00"))
            TxtTotal.Text = IIf(Val(TxtTotal.Text) = 0, "", Format(Val(TxtTotal.Text), "0.00"))
        End With
    End Sub

    Private Sub TxtRefNo_Enter(sender As Object, e As EventArgs) Handles TxtRefNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRefNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtRefNo.KeyDown
        ' Enter in the reference number box saves the invoice.
        If e.KeyCode = Keys.Enter Then
            Save()
        End If
    End Sub
End Class
