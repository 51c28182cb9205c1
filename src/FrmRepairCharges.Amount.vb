' Validates and formats the repair-charge input boxes and keeps the total in TxtTotal in step with
' the LstAdd rows. Pressing Enter in TxtAmount rebuilds the LstAdd columns, recomputes the total
' through calc, presets the tax percentage and moves focus on. SkCheck reports its result through
' the shared SkChk flag rather than a return value, so callers must read SkChk after each call.
Partial Public Class FrmRepairCharges
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pattern picks the rule: 0 requires non-blank text and uppercases it; 1 and 2 format to two
    ''' or three decimals and ask before accepting zero; 3 to 7 reformat and always accept. Any
    ''' other Pattern leaves SkChk False.
    ''' </summary>
    Sub SkCheck(ByVal Str As Object, ByVal Pattern As Integer)
        SkChk = False

        If Pattern = 0 Then
            If Trim(Str.Text) = "" Then
                MsgBox("Don't Allow Empty")
            Else
                Str.text = Trim(UCase(Str.text))
                SkChk = True
            End If

        ElseIf Pattern = 1 Then
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.00")
                ' A result of 6 is Yes; DefaultButton2 makes No the default, so pressing Enter
                ' rejects the zero. Non-numeric text such as "abc" also lands here, because Val
                ' gives 0, and is shown as "0.00".
                If MsgBox("                 Allow Zero", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe") = 6 Then SkChk = True
            Else
                Str.text = Format(Val(Str.text), "0.00")
                SkChk = True
            End If
        ElseIf Pattern = 2 Then
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.000")
                If MsgBox("                 Allow Zero", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe") = 6 Then SkChk = True
            Else
                Str.text = Format(Val(Str.text), "0.000")
                SkChk = True
            End If
        ElseIf Pattern = 3 Then
            ' Rounds to a whole number, so "12.6" becomes "13".
            Str.text = Format(Val(Str.text), "0")
            SkChk = True
        ElseIf Pattern = 4 Then
            Str.text = Trim(UCase(Str.text))
            SkChk = True
        ElseIf Pattern = 5 Then
            Str.text = Format(Val(Str.text), "0.0")
            SkChk = True
        ElseIf Pattern = 6 Then
            Str.text = Format(Val(Str.text), "0.00")
            SkChk = True
        ElseIf Pattern = 7 Then
            Str.text = Format(Val(Str.text), "0.000")
            SkChk = True

        End If
    End Sub

    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        ' Enter passes 1 and Leave passes 0, so the two handlers are paired for each box.
        BackColorSk(sender, 1)
    End Sub

    Sub cls()
        ' Clears only these four inputs; TxtTotal and the list rows are left as they are.
        TxtAmount.Text = ""
        TxtChqNo.Text = ""
        TxtTax.Text = ""
        TxtTaxPer.Text = ""
    End Sub

    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            With LstAdd

                ' Clear removes the items as well as the columns, so the calc that follows finds
                ' no rows and leaves TxtTotal blank.
                .Clear()
                .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                .Columns.Add("PartyCode", 0, HorizontalAlignment.Right)
                .Columns.Add("Amount", 105, HorizontalAlignment.Right)
                .Columns.Add("Flag", 0, HorizontalAlignment.Right)
                .Columns.Add("R/I", 0, HorizontalAlignment.Right)
                .Columns.Add("Name", 100, HorizontalAlignment.Left)
                .Columns.Add("Remarks", 300, HorizontalAlignment.Left)
                .Columns.Add("ChqNo", 100, HorizontalAlignment.Left)
                .Columns.Add("ChqDate", 100, HorizontalAlignment.Left)
            End With
            calc()

            TxtTaxPer.Text = 18
            TxtTaxPer.Focus()

        End If
    End Sub

    Private Sub TxtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtBalamount_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBalamount_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub
    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Only dates later than the server date held on MainForm are refused; the same day is
            ' accepted.
            If (DtpTranDate.Value > MainForm.DtpServerDate.Value) Then
                MsgBox("Not Accept Future Date ")
            Else
                CboCashCounter.Focus()

            End If
        End If
    End Sub

    Private Sub LstAdd_KeyDown(sender As Object, e As KeyEventArgs)
        With LstName
            If e.KeyCode = Keys.Delete And .Items.Count > 0 Then
                .SelectedItems.Item(0).Remove()
                ' Renumbers the first column 1 to n so the numbering has no gaps, e.g. deleting
                ' the second of three rows leaves 1 and 2.
                For R = 1 To .Items.Count
                    .Items(R - 1).Text = R
                Next
                calc()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Uses TxtTotal itself as the running sum; Val of the blank start gives 0. Rows of 100.5 and
    ''' 20 give "120.50", and a zero total is shown blank.
    ''' </summary>
    Private Sub calc()
        TxtTotal.Text = ""
        With LstAdd
            For R = 0 To .Items.Count - 1
                TxtTotal.Text = Val(TxtTotal.Text) + Val(.Items.Item(R).SubItems(2).Text)
            Next
        End With
        If Val(TxtTotal.Text) = 0 Then
            TxtTotal.Text = ""
        Else
            TxtTotal.Text = Format(Val(TxtTotal.Text), "0.00")
        End If
    End Sub
End Class
