' Resets the proforma invoice form for a new entry, moves focus between header fields on Enter,
' and keeps the item grid's amounts in step as cells are edited. CmdAdd_Click clears every entry
' and payment field and sets the shared EntMode and CusCode. It proposes the next invoice number
' from BControl, fills the cash counter list if it is empty, and rebuilds the nine-column item
' grid Msf. Enter in the header fields passes focus along a fixed chain, and TxtDCNo appends the
' first item row. Msf_CellChanged then derives each row's amounts, and Msf_KeyDown handles grid
' editing keys and calls Calc.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports C1.Win.C1FlexGrid
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class FrmProformaInvoice
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        FrameView.Visible = False
        Dim RsTemp1 As SqlClient.SqlDataReader
        ' The tax type list is rebuilt on every Add so repeated clicks don't duplicate entries,
        ' and "LOCAL GST" is left selected as the default.
        With CboTaxType
            .Items.Clear()
            .Items.Add("LOCAL GST")
            .Items.Add("OTHERSTATE")
            .Items.Add("EXEMPTED")
            .Text = .Items(0)
        End With

        Me.TxtShipName.Text = ""
        Me.TxtShipAdd1.Text = ""
        Me.TxtShipAdd2.Text = ""
        Me.TxtShipAdd3.Text = ""
        Me.TxtShipAdd4.Text = ""
        Me.TxtShipAdd5.Text = ""
        Me.TxtShipmentAmt.Text = ""
        Me.TxtInspectionAmt.Text = ""
        Me.TxtAdvancePaidAmt.Text = ""
        Me.TxtOthersAmt.Text = ""
        Me.TxtOthersAmtReason.Text = ""
        EntMode = 1
        CusCode = 0
        TxtChqNo.Text = ""
        TxtDCNo.Text = ""
        TxtInvoiceNo.Text = ""
        TxtLRNo.Text = ""
        TxtPONo.Text = ""
        TxtName.Text = ""
        TxtAddress1.Text = ""
        TxtAddress2.Text = ""
        TxtAddress3.Text = ""
        TxtCellNo.Text = ""
        TxtCo.Text = ""
        TxtCusCode.Text = ""
        TxtDoorNo.Text = ""
        TxtPanNo.Text = ""
        TxtGstNo.Text = ""
        TxtPhone.Text = ""
        TxtPincode.Text = ""
        TxtTrackNo.Text = ""
        TxtTransPorterNo.Text = ""
        ' The invoice number starts at 1 and is replaced below when BControl holds a POEnqNo
        ' value.
        TxtInvoiceNo.Text = 1
        ' The free-text terms fields start as "NILL" instead of empty, so a record saved without
        ' editing them carries that placeholder.
        TxtDeliveryDate.Text = "NILL"
        TxtDelInstruction.Text = "NILL"
        TxtDispatchMode.Text = "NILL"
        TxtPackingForwarding.Text = "NILL"
        TxtPaymentTerms.Text = "NILL"
        TxtWords.Text = "NILL"
        TxtExciseDuty.Text = "NILL"
        TxtInsurance.Text = "NILL"
        TxtOthers.Text = "NILL"
        TxtFrieght.Text = "NILL"
        TxtPacingInstructions.Text = "NILL"
        TxtAdvanceDetail.Text = "NILL"
        TxtDiscountDetail.Text = "NILL"
        TxtToBeBalance.Text = ""
        TxtSlipNo.Text = ""
        TxtAdvance.Text = ""
        MsfAdvance.Clear()
        ' Rows.Count of 1 leaves only the fixed header row in the advance grid.
        MsfAdvance.Rows.Count = 1
        TxtBalance.Text = ""
        TxtBankCharges.Text = ""
        TxtBankTotAmt.Text = ""
        TxtBankTotNos.Text = ""
        TxtCash.Text = ""
        TxtCheque.Text = ""
        TxtVoucherNo.Text = ""
        TxtChitCard.Text = ""
        TxtChitTotAmt.Text = ""
        TxtChitTotNos.Text = ""
        TxtChqAmt.Text = ""
        TxtChqNo.Text = ""
        TxtCreditBalance.Text = ""
        TxtCreditCard.Text = ""
        TxtCreditCardAmt.Text = ""
        TxtCreditCardCharges.Text = ""
        TxtCreditCardNo.Text = ""
        TxtCreditCardTotAmt.Text = ""
        TxtCreditCardTotNos.Text = ""
        ' ListView.Clear removes columns as well as items, so each list's columns must be added
        ' again after clearing. LstCollection gets no columns here.
        LstChit.Clear()
        LstCollection.Clear()
        With LstCreditCard
            .Clear()
            .Columns.Add("No", 35, HorizontalAlignment.Right)
            .Columns.Add("CardName", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 90, HorizontalAlignment.Right)
            .Columns.Add("F", 20, HorizontalAlignment.Left)
            .Columns.Add("Card_No", 110, HorizontalAlignment.Left)
            .Columns.Add("Card_Date", 80, HorizontalAlignment.Left)
            .Columns.Add("comm%", 75, HorizontalAlignment.Right)
            .Columns.Add("comm", 75, HorizontalAlignment.Right)
            .Columns.Add("AccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("CHARGEAccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("Flag", 50, HorizontalAlignment.Right)
        End With
        With LstBank
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            .Columns.Add("BankName", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 90, HorizontalAlignment.Right)
            .Columns.Add("F", 20, HorizontalAlignment.Left)
            .Columns.Add("Chq_No", 110, HorizontalAlignment.Left)
            .Columns.Add("Chq_Date", 80, HorizontalAlignment.Left)
            .Columns.Add("comm%", 75, HorizontalAlignment.Right)
            .Columns.Add("comm", 75, HorizontalAlignment.Right)
            .Columns.Add("AccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("CHARGEAccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("Flag", 50, HorizontalAlignment.Right)
            ' A width of 0 hides the CardCode column while each item can still carry its value.
            .Columns.Add("CardCode", 0, HorizontalAlignment.Right)
            .Columns.Add("CardName", 100, HorizontalAlignment.Right)
        End With
        With LstChit
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            .Columns.Add("SavNo", 110, HorizontalAlignment.Left)
            .Columns.Add("TotAmt", 90, HorizontalAlignment.Right)
            .Columns.Add("F", 20, HorizontalAlignment.Left)
            .Columns.Add("Bonus", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 80, HorizontalAlignment.Left)
            .Columns.Add("Scheme", 75, HorizontalAlignment.Right)
            .Columns.Add("SchemeCode", 75, HorizontalAlignment.Right)
            .Columns.Add("AccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("", 75, HorizontalAlignment.Right)
            .Columns.Add("Flag", 50, HorizontalAlignment.Right)
            .Columns.Add("DiffAmt", 50, HorizontalAlignment.Right)
        End With

        ' Only the first row of BControl is read, and the reader is closed before the cash counter
        ' query runs.
        RsTemp1 = conset.SKDATA("Select * from BControl", conset.TranCon)
        If RsTemp1.Read = True Then
            If IsDBNull(RsTemp1("POEnqNo")) = False Then
                ' The next number is POEnqNo plus one, so a stored 41 proposes 42. It is only
                ' shown here and is not written back to BControl.
                TxtInvoiceNo.Text = RsTemp1("POEnqNo") + 1
            End If
        End If
        RsTemp1.Close()
        ' Both pickers get today's date as a day-month-year string, so the time of day is dropped.
        Me.DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        Me.DtpChqDate.Value = Now.ToString("dd/MMM/yyyy")
        ' The cash counter list is filled only while the combo is empty, so later Add clicks keep
        ' the counter already chosen. Single quotes in the node id are doubled before they go into
        ' the query.
        If CboCashCounter.Text = "" Then
            CboCashCounter = conset.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(conset.Node_Id), "'", "''") & "'", conset.MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
            Else
                ' With no active counter for this node, the method stops here, leaving the item
                ' grid unbuilt and focus where it was.
                MsgBox("Cash Counter Name Empty")
                Exit Sub
            End If
        End If

        ' Row 0 holds the headers and there are no item rows yet. PARTICULARS is edited through
        ' CboDetails. PAMOUNT and TAX stay hidden but keep the values Msf_CellChanged computes.
        With Msf
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 9
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "SNO"
            .Item(.Row, 1) = "PARTICULARS"
            .Cols(1).Editor = CboDetails
            .Item(.Row, 2) = "QTY"
            .Item(.Row, 3) = "UNIT"
            .Item(.Row, 4) = "RATE"
            .Item(.Row, 5) = "TAX %"
            .Item(.Row, 6) = "PAMOUNT"
            .Item(.Row, 7) = "TAX"
            .Item(.Row, 8) = "AMOUNT"
            .Cols(0).Width = 45
            .Cols(1).Width = 425
            .Cols(2).Width = 100
            .Cols(3).Width = 100
            .Cols(4).Width = 100
            .Cols(5).Width = 75
            .Cols(8).Width = 125
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            .Refresh()
        End With
        TxtName.Focus()
    End Sub

    ''' <summary>
    ''' Late-bound, so any control with a BackColor works. Pattern 1 highlights the control in aqua
    ''' on Enter, and any other value restores white on Leave.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Selects all of the control's text only when Pattern is 1. Any other value does nothing.
    ''' </summary>
    Public Sub SeleFullText(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.SelectionStart = 0
            Str.SelectionLength = Len(Str.Text)
        End If
    End Sub

    ''' <summary>
    ''' The VFrmProformaInvoice flag is cleared before the form closes, and MainForm.ViewSet runs
    ''' after Close.
    ''' </summary>
    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        MainForm.Picture1.Visible = True
        conset.VFrmProformaInvoice = False
        Me.Close()
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Enter moves focus from DtpTranDate to TxtInvoiceNo, then TxtPONo, then CboTaxType.
    ''' </summary>
    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.TxtInvoiceNo.Focus()
        End If
    End Sub

    Private Sub DtpTranDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpTranDate.ValueChanged

    End Sub

    Private Sub TxtInvoiceNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInvoiceNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtInvoiceNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtInvoiceNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.TxtPONo.Focus()
        End If
    End Sub

    Private Sub TxtInvoiceNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInvoiceNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtInvoiceNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtInvoiceNo.TextChanged

    End Sub

    Private Sub CboType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' An empty term blocks the move. For compcode "SRR45" the same Enter event is passed to
    ''' TxtDCNo_KeyDown, which appends an item row and focuses the grid. Any other company goes to
    ''' TxtPONo.
    ''' </summary>
    Private Sub CboType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboType.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboType.Text) = "" Then
                MsgBox("Invalid Term")
                Exit Sub
            End If
            If UCase(Trim(conset.compcode)) = "SRR45" Then
                Call TxtDCNo_KeyDown(TxtDCNo, e)
            Else
                Me.TxtPONo.Focus()
            End If
        End If
    End Sub

    Private Sub TxtPONo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPONo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPONo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPONo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.CboTaxType.Focus()
        End If
    End Sub

    Private Sub TxtTransPorterNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTransPorterNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTransPorterNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTransPorterNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.TxtLRNo.Focus()
        End If
    End Sub

    Private Sub TxtTrackNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTrackNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The transport chain runs TxtTrackNo to TxtTransPorterNo to TxtLRNo, and TxtLRNo returns to
    ''' CboTaxType.
    ''' </summary>
    Private Sub TxtTrackNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTrackNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.TxtTransPorterNo.Focus()
        End If
    End Sub

    Private Sub TxtLRNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLRNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLRNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLRNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.CboTaxType.Focus()
        End If
    End Sub

    Private Sub TxtDCNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDCNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Each Enter appends one item row, even if the last row is still blank. The row's index
    ''' becomes its serial number, so the first item is 1. Focus lands on PARTICULARS.
    ''' </summary>
    Private Sub TxtDCNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDCNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            With Msf
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Col = 1
                .Focus()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Works on the grid's current row (.Row) rather than a row taken from e, so it relies on the
    ''' edited cell's row being current.
    ''' </summary>
    Private Sub Msf_CellChanged(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        With Msf
            ' With only the header row there is nothing to compute.
            If Msf.Rows.Count <= 1 Then Exit Sub
            ' PAMOUNT is computed only when both QTY and RATE are non-zero, and is cleared otherwise.
            ' For example, quantity 3 at rate 12.50 gives 37.50.
            If Val(.Item(.Row, 2)) <> 0 And Val(.Item(.Row, 4)) <> 0 Then .Item(.Row, 6) = Format(Val(.Item(.Row, 2)) * Val(.Item(.Row, 4)), "0.00") Else .Item(.Row, 6) = ""
            ' TAX is PAMOUNT times the rate over 100, and AMOUNT adds the two. For example, 37.50
            ' at 18 gives TAX 6.75 and AMOUNT 44.25. With no rate, AMOUNT simply copies PAMOUNT.
            If Val(.Item(.Row, 5)) <> 0 And Val(.Item(.Row, 6)) <> 0 Then
                .Item(.Row, 7) = Format(Val(.Item(.Row, 6)) * Val(.Item(.Row, 5)) / 100, "0.00")
                .Item(.Row, 8) = Format(Val(.Item(.Row, 6)) + Val(.Item(.Row, 7)), "0.00")
            Else
                .Item(.Row, 8) = .Item(.Row, 6)
            End If
        End With
    End Sub

    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Escape removes every item row whose AMOUNT is zero or not numeric. Then it recalculates,
        ' clears the discount fields and moves on to TxtDiscPer.
        If e.KeyCode = Keys.Escape Then
            With Msf
ReCheck:
                ' The scan restarts from row 1 after each removal because RemoveItem shifts later
                ' rows up. With rows 1 to 3 and row 2 at zero, row 2 goes, the old row 3 becomes
                ' row 2, and it is checked again.
                For i As Integer = 1 To Msf.Rows.Count - 1
                    If Val(Msf.Item(i, 8)) = 0 Then
                        Msf.RemoveItem(i)
                        GoTo ReCheck
                    End If
                Next
            End With
            Calc()
            TxtDiscount.Text = ""
            TxtDiscPer.Text = ""
            TxtDiscPer.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter on AMOUNT recalculates and stays put while the row's amount is zero. Otherwise
            ' it moves to the next row, or appends a numbered row at PARTICULARS when this was the
            ' last one.
            If Msf.Col = 8 Then
                Calc()
                e.Handled = True
                If Val(Msf.Item(Msf.Row, 8)) = 0 Then Exit Sub
                If Msf.Rows.Count - 1 > Msf.Row Then
                    Msf.Row = Msf.Row + 1
                    Msf.Focus()
                Else
                    With Msf
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = .Row
                        .Col = 1
                        .Focus()
                    End With
                    e.Handled = True
                End If
            Else
                ' Enter in any other column advances one column. Landing on the hidden PAMOUNT
                ' jumps straight to AMOUNT, so RATE goes to TAX % and TAX % goes to AMOUNT.
                If Msf.Cols.Count > Msf.Col + 1 Then
                    Msf.Col = Msf.Col + 1
                End If
                If Msf.Col = 6 Then Msf.Col = 8
                e.Handled = True
            End If
        ElseIf e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Down Then
            e.Handled = False
        ElseIf e.KeyCode = Keys.Delete Then
            ' Delete removes the current row. If only the header is left, a fresh row 1 is added
            ' so the grid always has an editable item row. Otherwise the serial numbers are
            ' rewritten as 1 to n, and totals are then recalculated.
            Msf.RemoveItem(Msf.Row)
            If Msf.Rows.Count <= 1 Then
                With Msf
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = .Row
                    .Col = 1
                    .Focus()
                End With

            Else
                With Msf
                    For i As Integer = 1 To Msf.Rows.Count - 1
                        .Item(i, 0) = i
                    Next
                End With
            End If
            Calc()
        Else
            ' Any other key on AMOUNT triggers Calc and is swallowed. In other columns the key
            ' reaches the grid as usual.
            If Msf.Col = 8 Then
                Calc()
                e.Handled = True
            Else
                e.Handled = False
            End If
        End If
    End Sub

End Class
