' Sets up a purchase order entry form: loading sizes the window, fills the payment-type, project,
' branch and cash counter combo boxes from MainCon, then calls the add handler to reset the form
' for a new entry. The add handler clears the customer, transport, payment and advance fields. It
' rebuilds the collection list columns, takes the next order number from BControl over TranCon and
' lays out the nine-column item grid. Enter-key handlers move focus through the header fields, and
' Enter on the DC number adds an item row. Grid cell edits recompute that row's amounts, while a
' timer ends the program once MainForm's from-date passes its to-date.
Imports System.Data.SqlClient
Partial Public Class FrmPO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The combo boxes are filled before CmdAdd_Click runs, because that handler reads
    ''' CboCashCounter.Text and only refills it when it is blank.
    ''' </summary>
    Private Sub FrmPO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 650
        ' With KeyPreview on, the form sees key presses before the focused control does.
        Me.KeyPreview = True
        ' Starts the periodic date check in SkTimer_Tick for as long as the form is open.
        SkTimer.Enabled = True

        With CboType
            .Items.Clear()
            .Items.Add("CASH")
            .Items.Add("CHEQUE")
            .Items.Add("ONLINE")
            ' CASH is the default payment type; CboVType gets the same three items but no default.
            .Text = .Items(0)
        End With

        With CboVType
            .Items.Clear()
            .Items.Add("CASH")
            .Items.Add("CHEQUE")
            .Items.Add("ONLINE")
        End With
        cboProject = conset.FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "")
        ' Any non-empty project list selects its first project; an empty one only shows a message
        ' and loading goes on.
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items.Item(0)
        ElseIf cboProject.Items.Count = 1 Then
            cboProject.Text = cboProject.Items.Item(0)
        Else
            MsgBox("Project Name Empty")
        End If
        ' Only the branches of the active cash counters for this Node_Id are listed. Quotes in Node_Id
        ' are doubled so the value stays inside the SQL string literal.
        CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in (select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        ' With several branches the user is sent to pick one; a single branch is chosen for them;
        ' with none loading still continues.
        If CboBranch.Items.Count > 1 Then
            CboBranch.Focus()
        ElseIf CboBranch.Items.Count = 1 Then
            CboBranch.Text = CboBranch.Items.Item(0)
        Else
            MsgBox("Please Create Branch")
        End If
        CboCashCounter = conset.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
        ' Without any cash counter the load stops here, so CmdAdd_Click does not run and the item
        ' grid keeps its designer layout.
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items.Item(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If

        ' Reuses the add handler, passing CmdAdd as sender and SKClick as event data, so the first
        ' entry starts from the same reset state as a later click on Add.
        CmdAdd_Click(CmdAdd, SKClick)
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Once the from-date is later than the to-date, the timer is switched off first so the
        ' message appears once, and End then stops the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Exit only minimizes the form and keeps it loaded; CmdClose_Click below is the path that
    ''' closes it and clears VFrmPurchaseOrder.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        FrameView.Visible = False

        Dim sr As SqlDataReader

        ' Tax type goes back to LOCAL GST on every new entry.
        With CboTaxType
            .Items.Clear()
            .Items.Add("LOCAL GST")
            .Items.Add("OTHERSTATE")
            .Items.Add("EXEMPTED")
            .Text = .Items(0)
        End With
        ' EntMode and CusCode are reset to 1 and 0 with the fields below.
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

        ' 1 is only the fallback order number; it is replaced below when BControl holds a
        ' PurOrderNo.
        TxtInvoiceNo.Text = 1
        ' These descriptive terms start as the text NILL rather than empty.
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
        ' The advance grid keeps just its header row.
        MsfAdvance.Clear()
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
        LstChit.Clear()
        LstCollection.Clear()
        ' Clear on a ListView drops columns as well as items, so re-adding the columns on every
        ' call does not duplicate them.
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
            ' CardCode has width 0, so it is kept in each row but not shown.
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
        ' The reader is closed right after the one read, since the connection cannot run another
        ' command while a reader is open on it.
        sr = SKDATA("Select * from BControl", TranCon)
        If sr.Read Then
            ' The next order number is the stored one plus one, e.g. a PurOrderNo of 57 shows 58;
            ' a null leaves 1.
            If sr("PurOrderNo") IsNot DBNull.Value Then TxtInvoiceNo.Text = sr("PurOrderNo") + 1
        End If
        sr.Close()
        ' The string holds only the date, so assigning it back to Value drops the time of day.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        DtpChqDate.Value = Now.ToString("dd/MMM/yyyy")
        ' The cash counter list is reloaded only when nothing is selected; if it is still empty
        ' the reset stops before the grid is rebuilt.
        If CboCashCounter.Text = "" Then
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items.Item(0)
            Else
                MsgBox("Cash Counter Name Empty")
                Exit Sub
            End If
        End If
        '************
        Msf.Clear()
        ' Row 0 is the header row, so item rows start at index 1.
        Msf.Rows.Count = 1
        Msf.Cols.Count = 9
        Msf.Row = Msf.Rows.Count - 1
        Msf(Msf.Row, 0) = "SNO"
        Msf(Msf.Row, 1) = "PARTICULARS"
        ' Particulars in column 1 are edited through the CboDetails combo box.
        Msf.Cols(1).Editor = CboDetails
        Msf(Msf.Row, 2) = "QTY"
        Msf(Msf.Row, 3) = "UNIT"
        Msf(Msf.Row, 4) = "RATE"
        Msf(Msf.Row, 5) = "TAX %"
        Msf(Msf.Row, 6) = "PAMOUNT"
        Msf(Msf.Row, 7) = "TAX"
        Msf(Msf.Row, 8) = "AMOUNT"
        Msf.Cols(0).Width = 45
        Msf.Cols(1).Width = 425
        Msf.Cols(2).Width = 100
        Msf.Cols(3).Width = 100
        Msf.Cols(4).Width = 100
        Msf.Cols(5).Width = 75
        Msf.Cols(8).Width = 125
        ' PAMOUNT and TAX are hidden but still filled by Msf_CellChanged, which needs them to work
        ' out AMOUNT.
        Msf.Cols(6).Visible = False
        Msf.Cols(7).Visible = False
        Msf.Refresh()
        '************
        TxtName.Focus()

    End Sub

    ''' <summary>
    ''' Str is taken as Object, so BackColor is set late-bound on any control: aqua for pattern 1,
    ''' white otherwise.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Pattern 1 selects the whole text of the control; any other pattern changes nothing.
    ''' </summary>
    Sub SeleFullText(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.SelectionStart = 0
            Str.SelectionLength = Len(Str.Text)
        Else

        End If
    End Sub

    ''' <summary>
    ''' Closing clears VFrmPurchaseOrder before the form goes, then MainForm refreshes its view.
    ''' </summary>
    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        MainForm.Picture1.Visible = True
        VFrmPurchaseOrder = False
        Me.Close()
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Enter on the transaction date jumps to the delivery date field.
    ''' </summary>
    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDeliveryDate.Focus()
        End If
    End Sub

    Private Sub DtpTranDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpTranDate.ValueChanged
        Exit Sub
    End Sub

    Private Sub TxtInvoiceNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtInvoiceNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtInvoiceNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtInvoiceNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPONo.Focus()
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
    ''' A blank payment type blocks the move. When compcode is SRR45, the Enter event is passed to
    ''' TxtDCNo_KeyDown, so an item row is added at once; other companies go on to the PO number.
    ''' </summary>
    Private Sub CboType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboType.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboType.Text) = "" Then
                MsgBox("Invalid Term")
                Exit Sub
            End If
            If UCase(Trim(compcode)) = "SRR45" Then
                TxtDCNo_KeyDown(TxtDCNo, e)
            Else
                TxtPONo.Focus()
            End If
        End If
    End Sub

    Private Sub TxtPONo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPONo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter carries focus PO number, track number, transporter number, LR number, then tax type.
    ''' </summary>
    Private Sub TxtPONo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPONo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTrackNo.Focus()
        End If
    End Sub

    Private Sub TxtTransPorterNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTransPorterNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTransPorterNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTransPorterNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLRNo.Focus()
        End If
    End Sub

    Private Sub TxtTrackNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTrackNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTrackNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTrackNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTransPorterNo.Focus()
        End If
    End Sub

    Private Sub TxtLRNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLRNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLRNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLRNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboTaxType.Focus()
        End If
    End Sub

    Private Sub TxtDCNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDCNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Each Enter appends a row and writes its row index as SNO: with only the header, the new row
    ''' is 1 and gets SNO 1. Focus then goes to the particulars column.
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

    Private Sub Msf_CellChanged(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        With Msf
            ' Nothing is computed while only the header row exists.
            If Msf.Rows.Count <= 1 Then Exit Sub
            ' PAMOUNT = qty x rate, e.g. 10 x 250.50 = 2505.00, and 0.00 once either is changed to
            ' 0. Only while both are 0 or not numeric does the old PAMOUNT stay.
            If Val(.Item(.Row, 2)) <> 0 Or Val(.Item(.Row, 4)) <> 0 Then .Item(.Row, 6) = Format(Val(.Item(.Row, 2)) * Val(.Item(.Row, 4)), "0.00")
            ' TAX = PAMOUNT × rate / 100 and AMOUNT = PAMOUNT + TAX, e.g. 2505.00 at 5 gives
            ' 125.25 and 2630.25; both the rate and PAMOUNT must be non-zero.
            If Val(.Item(.Row, 5)) <> 0 And Val(.Item(.Row, 6)) <> 0 Then
                .Item(.Row, 7) = Format(Val(.Item(.Row, 6)) * Val(.Item(.Row, 5)) / 100, "0.00")
                .Item(.Row, 8) = Format(Val(.Item(.Row, 6)) + Val(.Item(.Row, 7)), "0.00")
            Else
                ' Without a tax rate the amount equals PAMOUNT and the TAX cell is set to zero.
                .Item(.Row, 7) = Format(0, "0.00")
                .Item(.Row, 8) = .Item(.Row, 6)
            End If
        End With
    End Sub
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
End Class
