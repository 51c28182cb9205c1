' Sets the form to a fixed size and position, fills its pick lists from the database through
' MainCon, and prepares a fresh receipt entry when Add is clicked. Load fills the collection-mode,
' receipt, category, node, bank, project, branch and cash counter lists, with branch and cash
' counter filtered by the current Node_Id. CmdAdd_Click clears the entry fields and totals,
' reloads the party list for the chosen category, and rebuilds LstAdd's columns. It then passes
' control to cboProject's key handler or gives that combo focus. Exit only minimises the form,
' while closing it clears VFrmRentalCharges and restores the main form's view.
Imports C1.Win.C1FlexGrid
Partial Public Class FrmRentalCharges
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button

    ''' <summary>
    ''' Runs every time the form gains focus, so any resize or move made since the last visit,
    ''' including Add's smaller size, is undone.
    ''' </summary>
    Private Sub FrmRentalCharges_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        ' KeyPreview lets the form's own KeyDown handler see Ctrl+M before the focused control
        ' does.
        Me.KeyPreview = True
    End Sub

    Private Sub CboBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Enter
        ' Pattern 1 paints the combo aqua while it has focus.
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        ' F1 reloads the bank list (active banks with a nonzero account code), so newly added
        ' banks appear without reopening the form; Enter moves on to the cheque number.
        If e.KeyCode = Keys.F1 Then
            CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            TxtChqNo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Does the same main-form steps as CmdExit_Click, but also clears VFrmRentalCharges, which
    ''' Exit leaves untouched because it only minimises.
    ''' </summary>
    Private Sub FrmRentalCharges_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmRentalCharges = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmRentalCharges_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+M calls the Exit handler directly with SKClick as its event argument, so the form
        ' is minimised, not closed.
        If e.KeyCode = Keys.M AndAlso e.Modifiers = Keys.Control Then : Call CmdExit_Click(CmdExit, SKClick) : End If
    End Sub

    Private Sub FrmRentalCharges_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True

        SkTimer.Enabled = True
        With CboColl
            .Items.Clear()
            .Items.Add("CASH")
            .Items.Add("CREDIT BALANCE")
            .Items.Add("CREDITCARD")
            .Items.Add("CHEQUE")
            .Items.Add("ONLINE")
            ' CASH, the first item, is the default collection mode.
            .Text = .Items(0)
        End With

        With cboPayRec
            .Items.Clear()
            .Items.Add("RECEIPT")
            ' RECEIPT is the only choice, so it is always the default.
            .Text = .Items(0)
        End With

        CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category From Customer Order By Category", MainCon, "ALL")
        CboNode = FillComboBoxNormal(CboNode, "select distinct Node_ID from Cashcounter order by Node_Id", MainCon, "ALL")
        ' The guard avoids an index error when the Cashcounter table has no nodes.
        If CboNode.Items.Count > 0 Then CboNode.Text = CboNode.Items(0)
        CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", MainCon, "", 1)
        CboPBranch.Items.Clear()
        CboPBranch.Items.Add("ALL")
        CboPBranch.Text = CboPBranch.Items(0)
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N'  Order By ProjectCode", MainCon, "")
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If

        Dim ToolTip1 As New ToolTip()
        ToolTip1.SetToolTip(CboCashCounter, "Cash Counter Name")
        ' Node_Id is trimmed and its single quotes doubled before it goes into the SQL literal, so
        ' a node N'1 is sent as 'N''1'. The branch loaded is the one belonging to this node's
        ' active cash counter.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            ' Leaving here skips the branch check below, so the branch combo keeps no selected
            ' text when the node has no cash counter.
            Exit Sub
        End If

        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
        End If

    End Sub

    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        ' Exit Sub stops an Enter key from also reaching the F1 branch.
        If e.KeyCode = Keys.Enter Then : CboBranch.Focus() : Exit Sub : End If
        If e.KeyCode = Keys.F1 Then
            Dim Str As String
            ' Sno is 0 for this node's counters and 1 for every other active counter, and ordering
            ' by Sno puts this node's counters first, so Items(0) below is one of them whenever
            ' any exist.
            Str = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'"
            Str = Str & " union select CashCounter Name,CashcounterCode Code,1 Sno from CashCounter where isnull(Active,'')<>'N' and isnull(node_id,'') <>'" & Replace(Trim(Node_Id), "'", "''") & "'  Order By Sno"
            CboCashCounter = FillComboBox(CboCashCounter, Str, MainCon, "")
            If CboCashCounter.Items.Count = 0 Then
                MsgBox("CASH COUNTER INVALID")
            Else
                CboCashCounter.Text = CboCashCounter.Items(0)
            End If
        End If
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        ' Minimising does not raise FormClosed, so the form and its entries stay alive for the
        ' next visit.
        WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub OutStanding()

    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        FrameView.Visible = False
        EntMode = 1
        TxtTotal.Text = ""
        TxtDiscount.Text = ""
        TxtToAmt.Text = ""
        TxtTotBal.Text = ""
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtAmount.Text = ""
        TxtBal.Text = ""
        TxtChqNo.Text = ""
        CboBank.Text = ""
        TxtCr.Text = ""
        TxtDiscount.Text = ""
        TxtDr.Text = ""
        TxtRemarks.Text = ""
        TxtRemarks1.Text = ""
        TxtRemarks2.Text = ""
        ChkOpening.Checked = False
        CmbParty.Text = ""
        ' Only project code 9 ticks CHKCUSTOMER; for any other code the box is left as it was.
        If SeleProjectCode = 9 Then CHKCUSTOMER.Checked = True

        ' A blank or ALL category loads every customer not flagged de='Y'; otherwise only that
        ' category is loaded, with quotes doubled.
        If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
        Else
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
        End If
        ' The date string holds no time part, so the assigned value is today at midnight.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        DtpChqdate.Value = Now.ToString("dd/MMM/yyyy")

        Call cls()
        ' This smaller size lasts only until the next Activated event restores 1024 by 768.
        Me.Width = 1020
        Me.Height = 685
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        DataBal.DataSource = Nothing
        DataBal.Refresh()
        DataProduct.DataSource = Nothing
        DataProduct.Refresh()
        DataAll.DataSource = Nothing
        DataAll.Refresh()
        Dim ToolTip1 As New ToolTip()
        ToolTip1.SetToolTip(CboCashCounter, "Cash Counter Name")
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        ' The cash counter is reloaded only when blank, so a counter picked earlier with F1
        ' survives a new Add.
        If CboCashCounter.Text = "" Then
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
            Else
                MsgBox("Cash Counter Name Empty")
                ' Leaving here, and at the branch check below, skips rebuilding LstAdd and
                ' clearing Msf, so rows from the previous entry stay visible.
                Exit Sub
            End If
        End If

        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            Exit Sub
        End If

        Dim LstAddview As ListView = LstAdd

        ' Clear drops both columns and rows, so the columns are rebuilt on each Add rather than
        ' appended. PartyCode, Flag and R/I have zero width, so they hold per-row values without
        ' showing them.
        With LstAddview
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            .Columns.Add("PartyCode", 0, HorizontalAlignment.Right)
            .Columns.Add("Amount", 105, HorizontalAlignment.Right)
            .Columns.Add("Flag", 0, HorizontalAlignment.Right)
            .Columns.Add("R/I", 0, HorizontalAlignment.Right)
            .Columns.Add("Name", 100, HorizontalAlignment.Left)
            .Columns.Add("Remarks", 300, HorizontalAlignment.Left)
            .Columns.Add("ChequeNo", 100, HorizontalAlignment.Left)
            .Columns.Add("ChequeDate", 100, HorizontalAlignment.Left)
        End With
        Msf.Clear()

        ' With exactly one project it is selected and its KeyDown handler is called with E1 to
        ' move the entry on; with several, the user must pick one.
        If cboProject.Items.Count = 1 Then
            cboProject.Text = cboProject.Items(0)
            cboProject_KeyDown(cboProject, E1)
        Else
            cboProject.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Str is accessed late-bound, so any control with a backcolor property works; any pattern
    ''' other than 1 restores white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

End Class
