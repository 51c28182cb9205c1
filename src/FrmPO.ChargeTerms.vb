' Event handlers for a group of text boxes on the form upper-case each typed character, call
' BackColorSk with 1 when a box gains focus and 0 when it loses it, and move focus on when Enter
' is pressed. Enter walks a fixed chain: TxtExciseDuty, TxtInsurance, TxtOthers, TxtFrieght,
' TxtPacingInstructions, TxtAdvanceDetail, then TxtDiscountDetail. Every TextChanged handler is
' empty. TxtWords gets upper-casing and a Leave call here but no Enter or KeyDown handler.
Imports System.Management
Imports System.Data.SqlClient
Partial Public Class FrmPO
    Inherits System.Windows.Forms.Form

    Private Sub TxtWords_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWords.KeyPress
        ' Replacing KeyChar in KeyPress changes the character the box inserts, so typed letters
        ' arrive already upper case. Control characters such as Backspace and Enter pass
        ' through, because UCase leaves them alone.
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Passes 0 to BackColorSk on leaving. Unlike the other boxes, TxtWords has no Enter handler in
    ''' this file that passes 1.
    ''' </summary>
    Private Sub TxtWords_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWords.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Empty handler, so changing this text triggers nothing in this file.
    ''' </summary>
    Private Sub TxtWords_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWords.TextChanged
    End Sub

    ''' <summary>
    ''' Enter passes 1 and Leave passes 0 with the same sender, so each box gets a paired call as
    ''' focus arrives and departs. The remaining boxes repeat this pattern.
    ''' </summary>
    Private Sub TxtExciseDuty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExciseDuty.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Only Enter is acted on, judged by KeyCode in KeyDown rather than by a character in KeyPress.
    ''' Every other key is left for the box to handle normally.
    ''' </summary>
    Private Sub TxtExciseDuty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtExciseDuty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' First step of the chain. Pressing Enter in TxtExciseDuty moves focus to
            ' TxtInsurance.
            TxtInsurance.Focus()
        End If
    End Sub

    Private Sub TxtExciseDuty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExciseDuty.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtExciseDuty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExciseDuty.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Empty, like the other TextChanged handlers: typed amounts are not parsed or totalled here.
    ''' </summary>
    Private Sub TxtExciseDuty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExciseDuty.TextChanged
    End Sub

    Private Sub TxtInsurance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInsurance.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtInsurance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtInsurance.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Second step: TxtInsurance to TxtOthers.
            TxtOthers.Focus()
        End If
    End Sub

    Private Sub TxtInsurance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtInsurance.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtInsurance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInsurance.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtInsurance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInsurance.TextChanged
    End Sub

    Private Sub TxtOthers_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthers.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOthers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOthers.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Third step: TxtOthers jumps to TxtFrieght. This follows the chain, not the order in
            ' which the handlers appear in this file.
            TxtFrieght.Focus()
        End If
    End Sub

    Private Sub TxtOthers_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOthers.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtOthers_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthers.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtOthers_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthers.TextChanged
    End Sub

    Private Sub TxtPacingInstructions_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPacingInstructions.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPacingInstructions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPacingInstructions.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' TxtPacingInstructions hands on to TxtAdvanceDetail. Inserting a new field into the
            ' sequence means editing the KeyDown handler of the box before it.
            TxtAdvanceDetail.Focus()
        End If
    End Sub

    Private Sub TxtPacingInstructions_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPacingInstructions.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtPacingInstructions_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPacingInstructions.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPacingInstructions_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPacingInstructions.TextChanged

    End Sub

    Private Sub TxtFrieght_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrieght.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtFrieght_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrieght.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Fourth step: TxtFrieght goes to TxtPacingInstructions. That box is declared earlier
            ' in this file but comes later in the chain.
            TxtPacingInstructions.Focus()
        End If
    End Sub

    Private Sub TxtFrieght_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtFrieght.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtFrieght_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrieght.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtFrieght_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrieght.TextChanged
    End Sub

    Private Sub TxtAdvanceDetail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvanceDetail.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAdvanceDetail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAdvanceDetail.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Last step in this file: focus leaves the group for TxtDiscountDetail, which has no
            ' handlers here.
            TxtDiscountDetail.Focus()
        End If
    End Sub

    Private Sub TxtAdvanceDetail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAdvanceDetail.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtAdvanceDetail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvanceDetail.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAdvanceDetail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvanceDetail.TextChanged
    End Sub

    ''' <summary>
    ''' TxtTransPorterNo and TxtLRNo get only empty TextChanged handlers here. Their input is
    ''' therefore not upper-cased, passed to BackColorSk or chained by Enter within this file.
    ''' </summary>
    Private Sub TxtTransPorterNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTransPorterNo.TextChanged
    End Sub

    Private Sub TxtLRNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLRNo.TextChanged
    End Sub

End Class
