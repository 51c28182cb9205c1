' Sets up and runs a receipt-entry screen. On load it fills the payment-mode, receipt-type,
' category, node, bank, project, branch and cash-counter drop-downs from MainCon, and the branch
' and cash-counter lists are narrowed to the current Node_Id. Add clears the entry fields and
' grids, reloads the party list for the chosen category and rebuilds the LstAdd columns. It then
' either passes straight to the project key handler or leaves focus on the project box. Closing
' and exiting both show MainForm.Picture1 and call MainForm.ViewSet; only closing clears
' VFrmRepairCharges, while exiting just minimizes the form.
Partial Public Class FrmRepairCharges
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button

    ''' <summary>
    ''' Each activation puts the form back at 1024x768 in the top-left corner, which undoes the
    ''' 1020x685 size that Add sets.
    ''' </summary>
    Private Sub FrmRepairCharges_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' BackColorSk with pattern 1 paints the focused box aqua; any other pattern gives white.
    ''' </summary>
    Private Sub CboBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        ' F1 reloads the bank list, keeping banks not marked inactive that have a nonzero
        ' BankAcCode. The query aliases these columns as Name and Code, and the extra argument 1
        ' is passed the same way as in Load.
        If e.KeyCode = Keys.F1 Then
            CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            TxtChqNo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Closing, unlike CmdExit, also resets VFrmRepairCharges before the main form redraws through
    ''' ViewSet.
    ''' </summary>
    Private Sub FrmRepairCharges_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmRepairCharges = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmRepairCharges_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview sends Ctrl+M here from any child control, and it takes the same path as the
        ' Exit button, so the form is minimized rather than closed.
        If e.KeyCode = Keys.M And e.Modifiers = Keys.Control Then CmdExit_Click(CmdExit, SKClick)
    End Sub

    Private Sub FrmRepairCharges_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True

        SkTimer.Enabled = True


        ' Payment modes are fixed in code, and CASH at index 0 is the default.
        With CboColl
            .Items.Clear()
            .Items.Add("CASH")
            .Items.Add("CREDIT BALANCE")
            .Items.Add("CREDITCARD")
            .Items.Add("CHEQUE")
            .Items.Add("ONLINE")
            .Text = .Items(0)
        End With

        ' RECEIPT is the only entry, so it is always the selection.
        With cboPayRec
            .Items.Clear()
            .Items.Add("RECEIPT")
            .Text = .Items(0)

        End With

        ' Both lists receive "ALL" as an extra argument; Add treats a blank or "ALL" category as
        ' no filter on customers.
        CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category From Customer Order By Category", MainCon, "ALL")
        CboNode = FillComboBoxNormal(CboNode, "select distinct Node_ID from Cashcounter order by Node_Id", MainCon, "ALL")
        If CboNode.Items.Count > 0 Then CboNode.Text = CboNode.Items(0)
        CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", MainCon, "", 1)
        CboPBranch.Items.Clear()
        CboPBranch.Items.Add("ALL")
        CboPBranch.Text = CboPBranch.Items(0)
        ' An empty project list only shows a message; loading carries on.
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N'  Order By ProjectCode", MainCon, "")
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If
        Dim toolTip1 As New ToolTip()
        toolTip1.SetToolTip(CboCashCounter, "Cash Counter Name")

        ' The branch is the one whose code matches the active cash counter on this node.
        ' Apostrophes in Node_Id are doubled, so A'B is sent as 'A''B'.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")

        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
        ' The cash-counter check runs before the branch check, so when both lists are empty only
        ' the cash-counter message appears and focus goes to that box.
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If

    End Sub

    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        Dim stpa As String
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            stpa = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'"
            stpa = stpa & " union select CashCounter Name,CashcounterCode Code,1 Sno from CashCounter where isnull(Active,'')<>'N' and isnull(node_id,'') <>'" & Replace(Trim(Node_Id), "'", "''") & "'  Order By Sno"
            CboCashCounter = FillComboBox(CboCashCounter, stpa, MainCon, "")
            If CboCashCounter.Items.Count = 0 Then
                MsgBox("CASH COUNTER INVALID")
            Else
                CboCashCounter.Text = CboCashCounter.Items(0)
            End If
        End If
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Minimizing does not raise FormClosed, so VFrmRepairCharges keeps its value while the form
    ''' stays open.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    Private Sub OutStanding()


    End Sub

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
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
        ChkOpening.Checked = False
        CmbParty.Text = ""


        ' A SeleProjectCode of 9 ticks the customer box; any other value leaves the box as it was.
        If SeleProjectCode = 9 Then
            CHKCUSTOMER.Checked = True

        End If
        ' With a blank or "ALL" category, every customer whose de flag is not 'Y' is loaded.
        ' Otherwise only customers in the chosen category are loaded, with apostrophes in the
        ' category doubled.
        If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", MainCon, "", 1)
        Else
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", MainCon, "", 1)
        End If

        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        DtpChqdate.Value = Now.ToString("dd/MMM/yyyy")
        Call cls()
        ' This smaller size lasts until the Activated handler restores 1024x768 the next time the
        ' form is activated.
        Me.Width = 1020
        Me.Height = 685
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        ' Unbinding and refreshing the three grids removes rows left over from the previous entry.
        DataBal.DataSource = Nothing
        DataBal.Refresh()
        DataProduct.DataSource = Nothing
        DataProduct.Refresh()
        DataAll.DataSource = Nothing
        DataAll.Refresh()

        Dim toolTip1 As New ToolTip()
        toolTip1.SetToolTip(CboCashCounter, "Cash Counter Name")

        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        ' The cash counter is reloaded only when its text is blank, so a counter chosen through F1
        ' survives Add. The branch is still reloaded from this node every time.
        If CboCashCounter.Text = "" Then
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
            Else
                MsgBox("Cash Counter Name Empty")
                Exit Sub
            End If
        End If
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            Exit Sub
        End If

        ' ListView.Clear removes columns as well as rows, so the nine columns are rebuilt on every
        ' Add. PartyCode, Flag and R/I have zero width but still occupy sub-item positions, so
        ' Name is at index 5 and ChequeDate at index 8.
        With LstAdd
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
        ' When there is exactly one project, it is selected and passed directly to
        ' cboProject_KeyDown. When there are several, the user must choose one.
        If cboProject.Items.Count = 1 Then
            cboProject.Text = cboProject.Items(0)
            Call cboProject_KeyDown(cboProject, E1)
        Else
            cboProject.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Str is declared as Object, so backcolor is resolved by late binding at run time. This
    ''' depends on Option Strict Off and on the object having a BackColor property.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)

        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

End Class
