' Prepares the purchase-order entry form and moves the user from field to field with the keyboard.
' Load sets the size, the tax-type choices and the date. It fills the branch and cash-counter
' lists for this machine's Node_Id, then clicks Add so CmdAdd_Click resets everything before
' SkTimer starts. Enter moves focus from date to PO number to branch, and from tax type to party
' to terms of payment. Enter and Leave handlers colour the focused field through BackColorSk, and
' Exit only minimises the form, so FormClosed does not run.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmPurchaseOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Size and KeyPreview are applied again on every activation, not only at load, so the window
    ''' returns to 1250×650 whenever it becomes active.
    ''' </summary>
    Private Sub FrmPurchaseOrder_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        ' KeyPreview lets the form receive key events before the focused control does.
        Me.KeyPreview = True
    End Sub

    Private Sub FrmPurchaseOrder_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' MnuPurchase's flag for this screen is reset only here, when the form really closes.
        MainForm.Picture1.Visible = True
        VFrmSuperMarketPurchase = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmPurchaseOrder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        ' LOCAL GST, the first item, is the default tax type; CmdAdd_Click rebuilds the same
        ' three-item list.
        With CboTaxType
            .Items.Clear()
            .Items.Add("LOCAL GST")
            .Items.Add("OTHERSTATE")
            .Items.Add("EXEMPTED")
            .Text = .Items.Item(0)
        End With

        ' The date comes from a day-month-year string, so the time of day is dropped.
        DtpPODate.Value = Now.ToString("dd/MMM/yyyy")
        ' Only the branches linked to this machine's active cash counters (matched by Node_Id) are
        ' offered.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in (select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")
        ' The cash counter is checked before the branch. If either list is empty, Load returns
        ' before PerformClick and SkTimer.Enabled, so the grid is never built and the timer stays
        ' off.
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items.Item(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items.Item(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If

        ' Runs CmdAdd_Click, which queries and checks branches and cash counters a second time.
        CmdAdd.PerformClick()
        SkTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' The form is minimised rather than closed, so its entered data stays and FormClosed does not
    ''' reset the screen flag.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        Call MainForm.ViewSet()
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        MsfView.Visible = False
        With CboTaxType
            .Items.Clear()
            .Items.Add("LOCAL GST")
            .Items.Add("OTHERSTATE")
            .Items.Add("EXEMPTED")
            .Text = .Items.Item(0)
        End With

        Entmode = 1
        CboRemarks.Text = ""
        TxtPONo.Text = ""
        CmbParty.Text = ""
        CboTermsOfPayment.Text = ""
        CboSupplierRefNo.Text = ""
        CboDespatch.Text = ""
        CboVehicle.Text = ""
        CboTermsOfDelivery.Text = ""
        CboFrieght.Text = ""
        CboInsurance.Text = ""
        CboPartQty.Text = ""
        CboPFCharges.Text = ""
        CboInspection.Text = ""
        TxtPOTotal.Text = ""
        With Msf
            .Clear()
            ' Row 0 holds the headers, leaving rows 1–99 for items. Description and Remarks cells
            ' are edited through the CboSubProduct and CboGoodsNarration combos.
            .Rows.Count = 100 : .Cols.Count = 14 : .Row = 0
            .Item(0, 0) = "S.No" : .Cols(0).Width = 45
            .Item(0, 1) = "Description" : .Cols(1).Width = 275 : .Cols(1).Editor = CboSubProduct
            .Item(0, 2) = "Remarks" : .Cols(2).Width = 250 : .Cols(2).Editor = CboGoodsNarration
            .Item(0, 3) = "Quantity" : .Cols(3).Width = 75
            .Item(0, 4) = "Rate" : .Cols(4).Width = 75
            .Item(0, 5) = "Per" : .Cols(5).Width = 65
            .Item(0, 6) = "Disc%" : .Cols(6).Width = 50
            .Item(0, 7) = "Discount" : .Cols(7).Width = 70
            .Item(0, 8) = "Amount" : .Cols(8).Width = 100
            .Item(0, 9) = "TaxPer" : .Cols(9).Width = 75
            .Item(0, 10) = "Total" : .Cols(10).Width = 110
            ' Columns 11–13 are hidden but stay in the grid to carry each row's product code, sub
            ' code and tax alongside the visible values.
            .Item(0, 11) = "ProCode" : .Cols(11).Visible = False
            .Item(0, 12) = "SubCode" : .Cols(12).Visible = False
            .Item(0, 13) = "Tax" : .Cols(13).Visible = False

        End With

        TxtRno.Text = ""
        TxtTotQty.Text = ""
        TxtTotAmount.Text = ""
        TxtTotTax.Text = ""
        TxtRndOff.Text = ""
        TxtDiscount.Text = ""
        TxtTotal.Text = ""


        ' The lists are queried again for each new entry, so counters or branches marked inactive
        ' since load drop out. An empty list returns before DtpPODate gets focus.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in (select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items.Item(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items.Item(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If
        DtpPODate.Focus()
    End Sub

    Private Sub DtpPODate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpPODate.KeyDown
        ' Enter on the date moves to the PO number, and Enter there moves to the branch.
        If e.KeyCode = Keys.Enter Then TxtPONo.Focus()
    End Sub

    Private Sub DtpPODate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpPODate.ValueChanged
    End Sub

    Private Sub TxtPONo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPONo.Enter
        ' The focused field turns aqua here, and the Leave handler turns it back to white.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPONo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPONo.KeyDown
        If e.KeyCode = Keys.Enter Then CboBranch.Focus()
    End Sub

    Private Sub TxtPONo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPONo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPONo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPONo.TextChanged
    End Sub


    Private Sub CboTaxType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaxType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTaxType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTaxType.KeyDown
        ' Enter on the tax type moves to the party combo, whose KeyDown handler checks the party.
        If e.KeyCode = Keys.Enter Then CmbParty.Focus()
    End Sub

    Private Sub CboTaxType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaxType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboTaxType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaxType.SelectedIndexChanged
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        ' A backtick in the text marks a party already picked from the F1 list as "Name`Code", so
        ' focus moves on. Any other text is looked up against DealerSeal, first as an exact match
        ' and then as a prefix.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            If Val(InStr(Trim(CmbParty.Text), "`")) <= 0 Then
                ' Str keeps the typed text before the first lookup refills CmbParty, and the
                ' prefix query uses Str.
                Dim Str As String : Str = Trim(CmbParty.Text)
                If Trim(CmbParty.Text) <> "" Then
                    ' Single quotes are doubled so the typed text stays one SQL literal. The name
                    ' comes from the customer table in the MAINDB database, and rows with de = 'Y'
                    ' are left out.
                    CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'')='" & Replace(Trim(CmbParty.Text), "'", "''") & "' Order By Name", TranCon, "", 1)
                    ' With one match, that name is taken and the handler runs again with E1. With
                    ' several matches, F4 opens the drop-down so the user can choose.
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items.Item(0)
                        CmbParty_KeyDown(CmbParty, E1)
                        Exit Sub
                    ElseIf CmbParty.Items.Count > 1 Then
                        CmbParty.Focus()
                        SendKeys.Send("{F4}")
                        Exit Sub
                    End If
                    ' A prefix match: typed "AB" finds DealerSeal values such as "AB12" when no
                    ' value equals "AB" exactly.
                    CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(Str, "'", "''") & "%' Order By Name", TranCon, "", 1)
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items.Item(0)
                        CmbParty_KeyDown(CmbParty, E1)
                        Exit Sub
                    ElseIf CmbParty.Items.Count > 1 Then
                        CmbParty.Focus()
                        SendKeys.Send("{F4}")
                        Exit Sub
                    End If
                End If
                ' Reached when the text is empty or both lookups find nothing.
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
            Else
                Dim S As Double = 1
                CboTermsOfPayment.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists every vendor party: customers whose category starts with VENDOR, where
            ' neither the AcHeadMaster row nor the customer row is marked de = 'Y'. The list is
            ' sorted by name.
            With CmbParty : .Items.Clear()

                MainForm.StrSql = New SqlCommand("select B.CUSNAME,A.CusCode from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  AND ISNULL(B.CATEGORY,'') like 'VENDOR%' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' Order By B.CusName", TranCon)
                ' Any connection state other than Closed converts to True, so an open connection
                ' is closed before it is opened again.
                If CBool(MainForm.StrSql.Connection.State) Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open() : MainForm.RSS = MainForm.StrSql.ExecuteReader : R = 0
                While MainForm.RSS.Read
                    ' Each item is "Name`Code", the backtick form the Enter branch accepts. A row
                    ' with a blank name adds an empty item.
                    .Items.Add(IIf(Trim(MainForm.RSS.Item("CusName") & "") = "", "", Trim(MainForm.RSS.Item("CusName") & "") & "`" & IIf(MainForm.RSS.Item("CusCode") & "" = "", "", MainForm.RSS.Item("CusCode") & "")))
                    R = R + 1
                End While

                ' R counts the rows read; when there is at least one, the first vendor is shown
                ' and the combo takes focus.
                If R > 0 Then .Text = .Items.Item(0) : .Focus() Else MsgBox("Party Name Empty")

            End With
        End If

    End Sub

    ''' <summary>
    ''' The property is set late-bound on Object, so any control with a BackColor works. Pattern 1
    ''' gives aqua, and any other value gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
End Class
