' Builds the item grid of an invoice and keeps its totals current. A serial number typed into
' TxtSLNo is looked up in SubProduct through SKDATA, and the match is added to Msf as a new row
' with its names and codes. Keys pressed on the grid delete a row, set its rate or set its tax,
' then recompute that row's amount and total columns. After any change, calc rebuilds the summary
' boxes from columns 7, 9, 11 and 12 of every row. Pressing Enter on TxtRefNo calls Save.
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid

Partial Public Class FrmGas1Invoice
    Inherits System.Windows.Forms.Form

    Private Sub TxtDcNo_Leave(sender As Object, e As System.EventArgs) Handles TxtDcNo.Leave
        ' Leave passes 0 and Enter passes 1 to BackColorSk, so the handlers for each text box work
        ' in pairs.
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDcNo_TextChanged(sender As Object, e As System.EventArgs) Handles TxtDcNo.TextChanged

    End Sub

    Private Sub DtpDcDate_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DtpDcDate.KeyDown
        ' Key code 13 is Enter, which moves focus on to CmbParty.
        If e.KeyCode = 13 Then

            CmbParty.Focus()
        End If
    End Sub

    Private Sub DtpDcDate_ValueChanged(sender As Object, e As System.EventArgs) Handles DtpDcDate.ValueChanged

    End Sub

    Private Sub TxtSLNo_Enter(sender As Object, e As System.EventArgs) Handles TxtSLNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSLNo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtSLNo.KeyDown
        ' Only Enter with a non-blank serial triggers the lookup, and other keys do nothing.
        If e.KeyCode = 13 Then
            If Trim(TxtSLNo.Text) = "" Then
                Exit Sub
            End If
            ' The loops treat row 0 as the header, so a count above 30 means 30 items are already
            ' listed.
            If Msf.Rows.Count > 30 Then
                MsgBox("Maximum DC Item Over")
                Exit Sub
            End If
            Dim DRd As SqlDataReader

            ' Doubling single quotes keeps an apostrophe in the serial inside the string literal.
            ' isnull lets rows with a null Active through, and it excludes only 'N'. The
            ' subqueries supply the product and tag-type names.
            DRd = SKDATA("Select  (Select ProName from Product where Procode=D.ProCode) TypeName,(Select Type from TagType where TagTypeCode=D.TagType) GasName,* from SubProduct D where SubProName='" & Replace(Trim(TxtSLNo.Text), "'", "''") & "' and isnull(Active,'')<>'N'", MainCon)
            If DRd.Read Then
                With Msf
                    For I As Integer = 1 To .Rows.Count - 1
                        ' Duplicates are detected by comparing the numeric SubCode in column 4.
                        ' The reader is closed before the message and the early exit.
                        If Val(Trim(.Item(I, 4))) = Val(Trim(DRd("SubCode") & "")) Then
                            DRd.Close()
                            MsgBox("This Serial_No Already Exist at Line " & I)
                            TxtSLNo.SelectionStart = 0
                            TxtSLNo.SelectionLength = Len(TxtSLNo.Text)
                            Exit Sub
                        End If
                    Next
                    ' Column 0 receives the row's own index as its line number, and columns 4 to 6
                    ' hold numeric codes.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = .Row
                    .Item(.Row, 1) = Trim(DRd("SubProName") & "")
                    .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                    .Item(.Row, 2) = Trim(DRd("TypeName") & "")
                    .Cols(2).TextAlign = TextAlignEnum.LeftCenter
                    .Item(.Row, 3) = Trim(DRd("GasName") & "")
                    .Cols(3).TextAlign = TextAlignEnum.LeftCenter
                    .Item(.Row, 4) = Val(Trim(DRd("SubCode") & ""))
                    .Item(.Row, 5) = Val(Trim(DRd("ProCode") & ""))
                    .Item(.Row, 6) = Val(Trim(DRd("TagType") & ""))
                    DRd.Close()
                    ' Scrolls the new row into view and clears the box for the next serial.
                    .TopRow = .Row
                    TxtSLNo.Text = ""
                    TxtSLNo.Focus()
                End With
            Else
                MsgBox("Invalid Serial_No")
                DRd.Close()
                ' After an unknown serial the text stays selected, so the next typing replaces it.
                TxtSLNo.SelectionStart = 0
                TxtSLNo.SelectionLength = Len(TxtSLNo.Text)
            End If
        Else

        End If
    End Sub

    Private Sub TxtSLNo_Leave(sender As Object, e As System.EventArgs) Handles TxtSLNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSLNo_TextChanged(sender As Object, e As System.EventArgs) Handles TxtSLNo.TextChanged


    End Sub

    Private Sub Msf_GetRowErrorInfo(sender As Object, e As C1.Win.C1FlexGrid.GetErrorInfoEventArgs) Handles Msf.GetRowErrorInfo

    End Sub

    Private Sub Msf_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = 69 Then

        ElseIf e.KeyCode = Keys.Delete Then
            ' 276 is Yes/No plus the question icon, with No as the default. The row guard keeps
            ' the header from being removed.
            If MsgBox("Confirm Delete", 276, "T.Ravi") = vbYes Then
                If Msf.Row > 0 Then
                    Msf.Rows.Remove(Msf.Row)
                End If
                calc()
            End If

        ElseIf e.KeyCode = Keys.Escape Then
            calc()
            TxtDcNo.SelectionStart = 0
            TxtDcNo.SelectionLength = Len(TxtDcNo.Text)
            TxtDcNo.Focus()
        ElseIf e.KeyCode = Keys.R Then
            With Msf
                ' Rows marked "R" in column 19 refuse rate edits.
                If UCase(Trim(.Item(.Row, 19) & "")) = "R" Then
                    MsgBox("This Entry is Replace Kindly Check")
                    Exit Sub
                End If
                Dim CC As Boolean = True, BB As Double = 0
                ' A zero rate is set without asking, but an existing rate needs confirmation (260
                ' is Yes/No with No as the default).
                If Val(.Item(.Row, 8)) = 0 Then
                    CC = True
                Else
                    If MsgBox("Rate Change", 260, "T.Ravi") = vbYes Then
                        CC = True
                    Else
                        CC = False
                    End If
                End If
                If CC Then
                    ' A blank or cancelled input gives 0 and is rejected. For example, a rate of
                    ' 150 and a quantity of 4 give an amount of 600.00. At 5% tax that adds 30.00,
                    ' for a total of 630.00. With no percentage, the existing tax in column 11 is
                    ' kept.
                    BB = Val(InputBox("Enter The Rate"))
                    If BB = 0 Then
                        MsgBox("Invalid Rate")
                        Exit Sub
                    End If
                    .Item(.Row, 8) = BB
                    .Item(.Row, 9) = Format(BB * Val(.Item(.Row, 7)), "0.00")
                    If Val(.Item(.Row, 10)) > 0 Then
                        .Item(.Row, 11) = Format(Val(.Item(.Row, 9)) * (Val(.Item(.Row, 10)) / 100), "0.00")
                    End If
                    .Item(.Row, 12) = Format(Val(.Item(.Row, 9)) + Val(.Item(.Row, 11)), "0.00")
                End If
                calc()
            End With
        ElseIf e.KeyCode = Keys.T Then
            With Msf
                Dim CC As Boolean = True, BB As Double = 0, TaxVal As Double = 0

                ' A zero or blank percentage leads to a prompt for a flat tax amount and clears
                ' column 10. For example, 12% of 600 gives 72.00 and a total of 672.00.
                BB = Val(InputBox("Enter The TaxPerCentage"))
                If BB = 0 Then
                    TaxVal = Val(InputBox("Enter The Tax"))
                End If
                If Val(BB) > 0 Then
                    .Item(.Row, 10) = Val(BB)
                Else
                    .Item(.Row, 10) = ""
                End If
                If Val(.Item(.Row, 10)) > 0 Then
                    ' The percentage tax here is formatted to two decimal places.
                    .Item(.Row, 11) = Format(Val(.Item(.Row, 9)) * (Val(.Item(.Row, 10)) / 100), "0.00")
                Else
                    .Item(.Row, 11) = TaxVal
                End If
                .Item(.Row, 12) = Format(Val(.Item(.Row, 9)) + Val(.Item(.Row, 11)), "0.00")
                calc()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Starts every total blank and sums each grid row, while TxtRno counts the rows. Totals that
    ''' come to zero stay blank, and the quantity is left unformatted.
    ''' </summary>
    Private Sub calc()
        With Msf
            TxtRno.Text = ""
            TxtTotal.Text = ""
            TxtTotAmount.Text = ""
            TxtTotQty.Text = ""
            TxtTotTax.Text = ""
            For I As Integer = 1 To .Rows.Count - 1
                TxtRno.Text = Val(TxtRno.Text) + 1
                TxtTotQty.Text = Val(TxtTotQty.Text) + Val(.Item(I, 7))
                TxtTotAmount.Text = Val(TxtTotAmount.Text) + Val(.Item(I, 9))
                TxtTotTax.Text = Val(TxtTotTax.Text) + Val(.Item(I, 11))
                TxtTotal.Text = Val(TxtTotal.Text) + Val(.Item(I, 12))
            Next
            TxtTotAmount.Text = IIf(Val(TxtTotAmount.Text) = 0, "", Format(Val(TxtTotAmount.Text), "0.00"))
            TxtTotTax.Text = IIf(Val(TxtTotTax.Text) = 0, "", Format(Val(TxtTotTax.Text), "0.00"))
            TxtTotal.Text = IIf(Val(TxtTotal.Text) = 0, "", Format(Val(TxtTotal.Text), "0.00"))
        End With
    End Sub

    Private Sub TxtRefNo_Enter(sender As Object, e As System.EventArgs) Handles TxtRefNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRefNo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtRefNo.KeyDown
        ' Enter in the reference box saves the invoice.
        If e.KeyCode = 13 Then
            Save()
        End If
    End Sub
End Class
