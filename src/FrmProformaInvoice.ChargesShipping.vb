' Handlers for the charges, shipping-address and amount text boxes of the proforma invoice form,
' giving them keyboard-driven data entry. Each box's Enter event calls BackColorSk with 1 and its
' Leave event calls it with 0, so the two calls come in pairs as focus passes through the boxes.
' Pressing Enter in a box moves focus to the next box in a fixed chain, and that focus change
' raises the Leave and Enter events that make those calls. There are three chains: charge details
' ending at TxtDiscountDetail, ship-to name and address ending at DtpTranDate, and amounts ending
' in a direct call to TxtDCNo_KeyDown. Text boxes in the first two chains, and TxtWords, force
' typed letters to upper case in KeyPress.
Partial Public Class FrmProformaInvoice
    Inherits System.Windows.Forms.Form

    Private Sub TxtWords_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWords.KeyPress
        ' Typed characters are replaced before the box inserts them. UCase changes only lowercase
        ' letters, so control keys such as Backspace (8) and Enter (13) pass through unchanged.
        ' Text pasted or set from code does not pass through KeyPress and keeps its case.
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    ''' <summary>
    ''' Passes 0, the same flag every Leave handler in this file uses, so TxtWords is treated like
    ''' the other boxes once focus leaves it.
    ''' </summary>
    Private Sub TxtWords_Leave(sender As Object, e As System.EventArgs) Handles TxtWords.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtWords_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtWords.TextChanged

    End Sub

    ''' <summary>
    ''' Enter handlers pass 1 and the matching Leave handlers pass 0. A new box added to any chain
    ''' needs both handlers, or the value set when focus arrives is never changed back when focus
    ''' leaves.
    ''' </summary>
    Private Sub TxtExciseDuty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExciseDuty.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Starts the charge chain: ExciseDuty, Insurance, Others, Frieght, PacingInstructions,
    ''' AdvanceDetail, then TxtDiscountDetail. Only Enter is checked, so Tab and other keys keep the
    ''' form's normal behaviour. The keystroke is not marked handled, so its KeyPress still reaches
    ''' this box, where UCase leaves character 13 unchanged.
    ''' </summary>
    Private Sub TxtExciseDuty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtExciseDuty.KeyDown
        If e.KeyCode = Keys.Enter Then TxtInsurance.Focus()
    End Sub

    ''' <summary>
    ''' Uses the same upper-casing as TxtWords, so text typed here is stored in capitals unless it
    ''' arrives by pasting or from code.
    ''' </summary>
    Private Sub TxtExciseDuty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExciseDuty.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtExciseDuty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExciseDuty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtExciseDuty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtExciseDuty.TextChanged

    End Sub

    Private Sub TxtInsurance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInsurance.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Focus() returns False and leaves focus where it is if TxtOthers is disabled or hidden. In
    ''' that case no Leave or Enter fires, and the BackColorSk calls for this move do not happen.
    ''' </summary>
    Private Sub TxtInsurance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtInsurance.KeyDown
        If e.KeyCode = Keys.Enter Then TxtOthers.Focus()
    End Sub

    Private Sub TxtInsurance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtInsurance.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtInsurance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInsurance.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtInsurance_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtInsurance.TextChanged

    End Sub

    Private Sub TxtOthers_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthers.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Jumps to TxtFrieght even though its handlers are declared after TxtPacingInstructions. The
    ''' chain order comes only from these Focus targets, not from the declaration order or the tab
    ''' order.
    ''' </summary>
    Private Sub TxtOthers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOthers.KeyDown
        If e.KeyCode = Keys.Enter Then TxtFrieght.Focus()
    End Sub

    Private Sub TxtOthers_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOthers.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtOthers_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthers.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtOthers_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOthers.TextChanged

    End Sub

    Private Sub TxtPacingInstructions_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPacingInstructions.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Continues from TxtFrieght, which hands over to TxtPacingInstructions, on to
    ''' TxtAdvanceDetail.
    ''' </summary>
    Private Sub TxtPacingInstructions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPacingInstructions.KeyDown
        If e.KeyCode = Keys.Enter Then TxtAdvanceDetail.Focus()
    End Sub

    Private Sub TxtPacingInstructions_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPacingInstructions.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtPacingInstructions_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPacingInstructions.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPacingInstructions_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPacingInstructions.TextChanged

    End Sub

    Private Sub TxtFrieght_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrieght.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Links TxtFrieght back into the chain ahead of TxtPacingInstructions. To reorder the charge
    ''' fields, change the targets here and in TxtOthers_KeyDown together, or a box is skipped or
    ''' visited twice.
    ''' </summary>
    Private Sub TxtFrieght_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrieght.KeyDown
        If e.KeyCode = Keys.Enter Then TxtPacingInstructions.Focus()
    End Sub

    Private Sub TxtFrieght_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtFrieght.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtFrieght_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrieght.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtFrieght_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFrieght.TextChanged

    End Sub

    Private Sub TxtAdvanceDetail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvanceDetail.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Last step of the charge chain: focus leaves this group for TxtDiscountDetail. That box's own
    ''' handlers decide where Enter goes next.
    ''' </summary>
    Private Sub TxtAdvanceDetail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAdvanceDetail.KeyDown
        If e.KeyCode = Keys.Enter Then TxtDiscountDetail.Focus()
    End Sub

    Private Sub TxtAdvanceDetail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAdvanceDetail.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtAdvanceDetail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvanceDetail.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAdvanceDetail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAdvanceDetail.TextChanged

    End Sub

    Private Sub TxtTransPorterNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTransPorterNo.TextChanged

    End Sub

    Private Sub TxtLRNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtLRNo.TextChanged

    End Sub

    ''' <summary>
    ''' Starts the ship-to chain: TxtShipName, then TxtShipAdd1 to TxtShipAdd5 in number order, then
    ''' the date picker DtpTranDate.
    ''' </summary>
    Private Sub TxtShipName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShipName.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' A name followed by an Enter press always lands on the first address line. A shorter address
    ''' is finished by pressing Enter through the empty lines.
    ''' </summary>
    Private Sub TxtShipName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtShipName.KeyDown
        If e.KeyCode = Keys.Enter Then TxtShipAdd1.Focus()
    End Sub

    Private Sub TxtShipName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtShipName.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtShipName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShipName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtShipName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtShipName.TextChanged

    End Sub

    Private Sub TxtShipAdd1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShipAdd1.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtShipAdd1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtShipAdd1.KeyDown
        If e.KeyCode = Keys.Enter Then TxtShipAdd2.Focus()
    End Sub

    ''' <summary>
    ''' Address lines are upper-cased as typed, like the ship name. This keeps the five lines
    ''' consistent in case with each other when typed by hand.
    ''' </summary>
    Private Sub TxtShipAdd1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtShipAdd1.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtShipAdd1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShipAdd1.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtShipAdd2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShipAdd2.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtShipAdd2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtShipAdd2.KeyDown
        If e.KeyCode = Keys.Enter Then TxtShipAdd3.Focus()
    End Sub

    Private Sub TxtShipAdd2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtShipAdd2.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtShipAdd2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShipAdd2.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtShipAdd3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShipAdd3.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtShipAdd3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtShipAdd3.KeyDown
        If e.KeyCode = Keys.Enter Then TxtShipAdd4.Focus()
    End Sub

    Private Sub TxtShipAdd3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtShipAdd3.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtShipAdd3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShipAdd3.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtShipAdd4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShipAdd4.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtShipAdd4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtShipAdd4.KeyDown
        ' The chain stays strictly sequential, so TxtShipAdd5 is reached only from TxtShipAdd4 by
        ' Enter, or by mouse or Tab.
        If e.KeyCode = Keys.Enter Then TxtShipAdd5.Focus()
    End Sub

    Private Sub TxtShipAdd4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtShipAdd4.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtShipAdd4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShipAdd4.Leave
        BackColorSk(sender, 0)
    End Sub
    
    Private Sub TxtShipAdd5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShipAdd5.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Ends the address chain on DtpTranDate instead of another text box. The Leave handler of
    ''' TxtShipAdd5 still runs, passing 0, when focus moves there.
    ''' </summary>
    Private Sub TxtShipAdd5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtShipAdd5.KeyDown
        If e.KeyCode = Keys.Enter Then DtpTranDate.Focus()
    End Sub

    Private Sub TxtShipAdd5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtShipAdd5.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtShipAdd5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShipAdd5.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Starts the amount chain: ShipmentAmt, InspectionAmt, AdvancePaidAmt, OthersAmt,
    ''' OthersAmtReason. None of these boxes has a KeyPress handler in this file, so typed
    ''' characters are neither upper-cased nor filtered here. Letters typed into an amount box stay
    ''' as entered.
    ''' </summary>
    Private Sub TxtShipmentAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShipmentAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter after the shipment amount goes to the inspection amount; the order follows the chain
    ''' listed at TxtShipmentAmt_Enter.
    ''' </summary>
    Private Sub TxtShipmentAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtShipmentAmt.KeyDown
        If e.KeyCode = Keys.Enter Then TxtInspectionAmt.Focus()
    End Sub

    Private Sub TxtShipmentAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShipmentAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtShipmentAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtShipmentAmt.TextChanged

    End Sub

    Private Sub TxtInspectionAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInspectionAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtInspectionAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtInspectionAmt.KeyDown
        ' Moves from the inspection amount to the advance-paid amount.
        If e.KeyCode = Keys.Enter Then TxtAdvancePaidAmt.Focus()
    End Sub

    Private Sub TxtInspectionAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInspectionAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtInspectionAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtInspectionAmt.TextChanged

    End Sub

    Private Sub TxtAdvancePaidAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvancePaidAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAdvancePaidAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAdvancePaidAmt.KeyDown
        ' Moves from the advance-paid amount to TxtOthersAmt, whose reason box follows it in the
        ' chain.
        If e.KeyCode = Keys.Enter Then TxtOthersAmt.Focus()
    End Sub

    Private Sub TxtAdvancePaidAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvancePaidAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAdvancePaidAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAdvancePaidAmt.TextChanged

    End Sub

    Private Sub TxtOthersAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthersAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOthersAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOthersAmt.KeyDown
        ' Keeps the other amount and the text explaining it next to each other during entry; the
        ' reason box is reached only after the amount.
        If e.KeyCode = Keys.Enter Then TxtOthersAmtReason.Focus()
    End Sub

    Private Sub TxtOthersAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthersAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtOthersAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOthersAmt.TextChanged

    End Sub

    Private Sub TxtOthersAmtReason_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthersAmtReason.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Instead of moving focus itself, this line calls TxtDCNo_KeyDown directly with TxtDCNo as
    ''' sender and the same KeyEventArgs object. Inside that handler e.KeyCode is still Enter, so it
    ''' follows its Enter path as if the key had been pressed in TxtDCNo. That handler sees TxtDCNo
    ''' as sender even though focus is still in TxtOthersAmtReason. Any change it makes to e, such
    ''' as setting Handled or SuppressKeyPress, applies to this keystroke.
    ''' </summary>
    Private Sub TxtOthersAmtReason_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOthersAmtReason.KeyDown
        If e.KeyCode = Keys.Enter Then TxtDCNo_KeyDown(TxtDCNo, e)
    End Sub

    ''' <summary>
    ''' Runs only when focus actually leaves the reason box, which depends on what TxtDCNo_KeyDown
    ''' does with the Enter key.
    ''' </summary>
    Private Sub TxtOthersAmtReason_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthersAmtReason.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtOthersAmtReason_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOthersAmtReason.TextChanged

    End Sub

End Class
