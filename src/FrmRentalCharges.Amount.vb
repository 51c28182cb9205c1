' Handles the rental charges form's amount entry: it checks and formats text fields, clears the
' entry boxes and totals the Amount column of LstAdd into TxtTotal. Pressing Enter in TxtAmount
' rebuilds LstAdd's columns, recalculates the total, puts 18 in TxtTaxPer and moves focus there.
' SkCheck reports its result through the shared SkChk field, not a return value, so callers read
' SkChk after calling it. Each entry handler and its leave handler call BackColorSk with 1 and
' then 0.
Partial Public Class FrmRentalCharges
    Inherits System.Windows.Forms.Form

    Public Sub SkCheck(ByVal Str As Object, ByVal Pattern As Integer)
        ' SkChk starts False, so it stays False when Pattern is outside 0 to 7, when pattern 0
        ' text is blank, or when the user declines a zero.
        SkChk = False
        If Pattern = 0 Then
            If Trim(Str.Text) = "" Then
                MsgBox("Don't Allow Empty")
            Else
                Str.text = Trim(UCase(Str.text))
                SkChk = True
            End If
        ElseIf Pattern = 1 Then
            ' Val returns 0 for text that is not a number, so "abc" becomes "0.00" and also brings
            ' up the prompt. DefaultButton2 makes No the default answer.
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.00")
                If MsgBox("                 Allow Zero", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "M.Ravi") = MsgBoxResult.Yes Then SkChk = True
            Else
                Str.text = Format(Val(Str.text), "0.00")
                SkChk = True
            End If
        ElseIf Pattern = 2 Then
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.000")
                If MsgBox("                 Allow Zero", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "M.Ravi") = MsgBoxResult.Yes Then SkChk = True
            Else
                Str.text = Format(Val(Str.text), "0.000")
                SkChk = True
            End If
        ElseIf Pattern = 3 Then
            ' Pattern 3 rounds to a whole number, so "2.6" becomes "3".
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
        Call BackColorSk(sender, 1)
    End Sub
    Public Sub cls()
        TxtAmount.Text = ""
        TxtChqNo.Text = ""
        TxtTax.Text = ""
        TxtTaxPer.Text = ""
    End Sub
    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            With LstAdd
                ' Clear removes the rows as well as the columns, so the calc call below finds no
                ' items and blanks the total. Columns with width 0 stay hidden but still hold
                ' data, and Amount is at SubItems index 2.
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
            Call calc()
            TxtTaxPer.Text = 18
            TxtTaxPer.Focus()
        End If
    End Sub
    Private Sub TxtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBalamount_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBalamount_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Any date after the server date on MainForm is rejected, and focus stays on the
            ' picker.
            If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Future Date ")
                Exit Sub
            End If
            CboCashCounter.Focus()
        End If
    End Sub

    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim i As Integer
        With LstName
            If e.KeyCode = Keys.Delete And .Items.Count > 0 Then

                ' Removes the first selected row from LstName, then renumbers the first column
                ' from 1. Deleting the second of three rows leaves 1 and 2.
                .SelectedItems(0).Remove()
                For i = 1 To .Items.Count
                    .Items(i - 1).Text = i
                Next
                Call calc()
            End If
        End With
    End Sub
    Private Sub calc()
        TxtTotal.Text = ""
        With LstAdd
            For i As Integer = 0 To .Items.Count - 1
                ' The running sum is kept as text and read back with Val. For example, 100.00 and
                ' 50.5 give 150.5.
                TxtTotal.Text = Val(TxtTotal.Text) + Val(.Items(i).SubItems(2).Text)
            Next
        End With
        ' A zero total shows as blank rather than "0.00". Any other total is shown with two
        ' decimals, so 150.5 becomes "150.50".
        If Val(TxtTotal.Text) = 0 Then
            TxtTotal.Text = ""
        Else
            TxtTotal.Text = Format(Val(TxtTotal.Text), "0.00")
        End If
    End Sub


End Class
