' Handles the amount-entry side of the spares sales form: checking and formatting fields,
' highlighting fields on focus, clearing fields and keeping a running total. Pressing Enter in the
' amount box rebuilds LstAdd's columns, recomputes TxtTotal through calc, sets the tax percent to
' 18 and moves focus to it. Deleting a list row renumbers the rows that remain and calls calc
' again. SkCheck reports its result only through the shared SkChk flag, so callers must read SkChk
' after each call.
Partial Public Class FrmSparesSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Str is late-bound, so any control with a Text property works. SkChk stays False unless the
    ''' value is accepted. Pattern 0 rejects blank text. Patterns 1 and 2 ask for confirmation on
    ''' zero, and answering No leaves SkChk False. A Pattern outside 0–7 leaves both the text and
    ''' SkChk unchanged.
    ''' </summary>
    Sub SkCheck(ByVal Str As Object, ByVal Pattern As Integer)
        SkChk = False
        If Pattern = 0 Then 'Upper Case
            If Trim(Str.Text) = "" Then MsgBox("Don't Allow Empty") : Exit Sub
            Str.text = Trim(UCase(Str.text))
            SkChk = True
        ElseIf Pattern = 1 Then  'Value Case
            ' Val returns 0 for non-numeric text, so "abc" is shown as "0.00" and triggers the
            ' zero prompt.
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.00")
                If MsgBox("                 Allow Zero", vbYesNo + vbDefaultButton2, "J.Sample") = vbYes Then SkChk = True : Exit Sub
            Else
                Str.text = Format(Val(Str.text), "0.00")
                SkChk = True
            End If
        ElseIf Pattern = 2 Then  'Value Case
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.000")
                If MsgBox("                 Allow Zero", vbYesNo + vbDefaultButton2, "J.Sample") = vbYes Then SkChk = True : Exit Sub
            Else
                Str.text = Format(Val(Str.text), "0.000")
                SkChk = True
            End If
        ElseIf Pattern = 3 Then  'Integer Case
            ' Format rounds rather than truncates, so "12.6" becomes "13".
            Str.text = Format(Val(Str.text), "0")
            SkChk = True
        ElseIf Pattern = 4 Then  'Upper Case
            Str.text = Trim(UCase(Str.text))
            SkChk = True
        ElseIf Pattern = 5 Then  'Value Case
            Str.text = Format(Val(Str.text), "0.0")
            SkChk = True
        ElseIf Pattern = 6 Then 'Value Case
            Str.text = Format(Val(Str.text), "0.00")
            SkChk = True
        ElseIf Pattern = 7 Then  'Value Case
            Str.text = Format(Val(Str.text), "0.000")
            SkChk = True
        End If
    End Sub

    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
    End Sub
    Sub cls()
        TxtAmount.Text = ""
        TxtChqNo.Text = ""
        TxtTax.Text = ""
        TxtTaxPer.Text = ""
    End Sub
    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            With LstAdd
                ' ListView.Clear removes columns as well as items, so the list is emptied here and
                ' calc then leaves the total blank. Zero-width columns keep values hidden from the
                ' user.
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
            ' A date later than MainForm's server date keeps focus on the picker.
            If DtpTranDate.Value > MainForm.DtpServerDate.Value Then MsgBox("Not Accept Future Date ") : Exit Sub
            CboCashCounter.Focus()
        End If
    End Sub

    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim R As Integer
        With LstAdd
            If e.KeyCode = Keys.Delete AndAlso .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                ' Rows are renumbered so the Nos column stays 1..n, e.g. deleting row 2 of 3
                ' relabels the old row 3 as "2".
                For R = 1 To .Items.Count
                    .Items(R - 1).Text = R
                Next

                calc()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Sums the Amount column (SubItems(2)), using TxtTotal.Text itself as the running sum. A zero
    ''' total blanks the box, and otherwise it shows two decimals, e.g. 100.5 + 20 gives "120.50".
    ''' </summary>
    Private Sub calc()
        Dim I As Integer
        TxtTotal.Text = ""
        With LstAdd
            For I = 0 To .Items.Count - 1
                TxtTotal.Text = Val(TxtTotal.Text) + Val(.Items(I).SubItems(2).Text)
            Next
        End With
        If Val(TxtTotal.Text) = 0 Then
            TxtTotal.Text = ""
        Else
            TxtTotal.Text = Format(Val(TxtTotal.Text), "0.00")
        End If
    End Sub
End Class
