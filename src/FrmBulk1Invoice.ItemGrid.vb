' Builds the line items of a bulk invoice in the Msf grid. A serial number typed into TxtSLNo is
' looked up in SubProduct and added as a new row. Keys pressed on the grid delete a row or set its
' rate or tax, and each of these ends in calc, which rebuilds the totals from the grid. The
' columns used are 4 sub code, 7 quantity, 8 rate, 9 amount, 10 tax percent, 11 tax and 12 line
' total. Enter in TxtRefNo calls Save.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmBulk1Invoice
    Inherits System.Windows.Forms.Form

    Private Sub TxtSLNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSLNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSLNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSLNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtSLNo.Text) = "" Then Exit Sub
            ' Row 0 is the header, because the loops start at 1, so at most 30 item rows can be
            ' added.
            If Msf.Rows.Count > 30 Then MsgBox("Maximum DC Item Over") : Exit Sub
            Dim RsTemp As SqlDataReader
            ' Single quotes are doubled before the text goes into the SQL. Rows with Active set to
            ' 'N' are left out, and only the first match is used.
            RsTemp = SKDATA("Select  (Select ProName from Product where Procode=D.ProCode) TypeName,(Select Type from TagType where TagTypeCode=D.TagType) GasName,* from SubProduct D where SubProName='" & Replace(Trim(TxtSLNo.Text), "'", "''") & "' and isnull(Active,'')<>'N'", MainCon)
            If RsTemp.Read Then
                With Msf
                    For R As Integer = 1 To .Rows.Count - 1
                        ' Duplicates are matched on the numeric SubCode, not on the typed text.
                        ' The message gives the grid row index, and the reader is closed before
                        ' the sub exits.
                        If Val(Trim(.Item(R, 4))) = Val(Trim(RsTemp!SubCode & "")) Then
                            MsgBox("This Serial_No Already Exist at Line " & R) : RsTemp.Close() : TxtSLNo.SelectionStart = 0 : TxtSLNo.SelectionLength = Len(TxtSLNo.Text) : Exit Sub
                        End If
                    Next
                    ' Column 0 gets the row's own grid index, so the first item shows 1.
                    .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = .Row : .Item(.Row, 1) = Trim(RsTemp!SubProName & "") : .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                    .Item(.Row, 2) = Trim(RsTemp!TypeName & "") : .Cols(2).TextAlign = TextAlignEnum.LeftCenter
                    .Item(.Row, 3) = Trim(RsTemp!GasName & "") : .Cols(3).TextAlign = TextAlignEnum.LeftCenter
                    ' Codes pass through Val, so a null column is stored as 0.
                    .Item(.Row, 4) = Val(Trim(RsTemp!SubCode & "")) : .Item(.Row, 5) = Val(Trim(RsTemp!ProCode & "")) : .Item(.Row, 6) = Val(Trim(RsTemp!TagType & ""))
                    ' Setting TopRow scrolls the grid so the new row is visible.
                    RsTemp.Close() : .TopRow = .Row
                    TxtSLNo.Text = "" : TxtSLNo.Focus()
                End With
            Else
                ' The bad text is selected so the user can type over it.
                MsgBox("Invalid Serial_No") : RsTemp.Close() : TxtSLNo.SelectionStart = 0 : TxtSLNo.SelectionLength = Len(TxtSLNo.Text)
            End If
        End If

    End Sub

    Private Sub TxtSLNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSLNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSLNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSLNo.TextChanged
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.E Then
        ElseIf e.KeyCode = Keys.Delete Then
            ' The confirm box defaults to No. The current row is removed and the totals are
            ' recalculated.
            If MsgBox("Confirm Delete", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.Yes Then Msf.Rows.Remove(Msf.Row) : Call calc()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape recalculates and returns focus to TxtDcNo with its text selected.
            Call calc() : TxtDcNo.SelectionStart = 0 : TxtDcNo.SelectionLength = Len(TxtDcNo.Text) : TxtDcNo.Focus()
        ElseIf e.KeyCode = Keys.R Then
            With Msf
                Dim B As Boolean = True : Dim R As Double = 0
                ' A row with no rate is prompted for one directly. A row that already has a rate
                ' needs the user to confirm the change first.
                If Val(.Item(.Row, 8)) = 0 Then
                    B = True
                ElseIf MsgBox("Rate Change", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes Then
                    B = True
                Else
                    B = False
                End If
                If B = True Then
                    R = Val(InputBox("Enter The Rate", "", "", -1, -1))
                    ' Val turns blank or non-numeric input into 0, and 0 is rejected with the row
                    ' left unchanged.
                    If R = 0 Then MsgBox("Invalid Rate") : Exit Sub
                    .Item(.Row, 8) = R
                    .Item(.Row, 9) = Format((R * Val(.Item(.Row, 7))), "0.00")
                    ' Tax is recalculated only when a percent is set, so a flat tax entered with T
                    ' is kept. For example, qty 4 at rate 12.5 gives 50.00, 5% tax gives 2.50, and
                    ' the line total is 52.50.
                    If Val(.Item(.Row, 10)) > 0 Then .Item(.Row, 11) = Format((Val(.Item(.Row, 9)) * (Val(.Item(.Row, 10)) / 100)), "0.00")
                    .Item(.Row, 12) = Format((Val(.Item(.Row, 9)) + Val(.Item(.Row, 11))), "0.00")
                End If
            End With : Call calc()
        ElseIf e.KeyCode = Keys.T Then
            With Msf
                Dim B As Boolean = True
                Dim T, R As Double : T = 0 : R = 0
                T = Val(InputBox("Enter The TaxPerCentage", "", "", -1, -1))
                ' The flat tax is asked for only when the percent is 0 or blank. The percent cell
                ' is then cleared and column 11 holds the amount typed.
                If T = 0 Then R = Val(InputBox("Enter The Tax", "", "", -1, -1))
                If Val(T) > 0 Then .Item(.Row, 10) = Val(T) Else .Item(.Row, 10) = ""
                If Val(.Item(.Row, 10)) > 0 Then .Item(.Row, 11) = Format((Val(.Item(.Row, 9)) * (Val(.Item(.Row, 10)) / 100)), "0.00") Else .Item(.Row, 11) = R
                .Item(.Row, 12) = Format((Val(.Item(.Row, 9)) + Val(.Item(.Row, 11))), "0.00")
            End With : Call calc()
        End If
    End Sub
    ''' <summary>
    ''' Clears the totals, then adds up every item row. TxtRno counts the rows and TxtTotQty is left
    ''' unformatted.
    ''' </summary>
    Private Sub calc()
        With Msf
            TxtRno.Text = "" : TxtTotal.Text = "" : TxtTotAmount.Text = "" : TxtTotQty.Text = "" : TxtTotTax.Text = ""
            For R As Integer = 1 To .Rows.Count - 1
                TxtRno.Text = Val(TxtRno.Text) + 1
                TxtTotQty.Text = Val(TxtTotQty.Text) + Val(.Item(R, 7))
                TxtTotAmount.Text = Val(TxtTotAmount.Text) + Val(.Item(R, 9))
                TxtTotTax.Text = Val(TxtTotTax.Text) + Val(.Item(R, 11))
                TxtTotal.Text = Val(TxtTotal.Text) + Val(.Item(R, 12))
            Next
            ' A total of zero is shown blank rather than as 0.00.
            TxtTotAmount.Text = IIf(Val(TxtTotAmount.Text) = 0, "", Format(Val(TxtTotAmount.Text), "0.00"))
            TxtTotTax.Text = IIf(Val(TxtTotTax.Text) = 0, "", Format(Val(TxtTotTax.Text), "0.00"))
            TxtTotal.Text = IIf(Val(TxtTotal.Text) = 0, "", Format(Val(TxtTotal.Text), "0.00"))
        End With
    End Sub

    Private Sub TxtRefNo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRefNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRefNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRefNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call Save()

        End If
    End Sub

End Class
