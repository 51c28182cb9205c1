' Runs a spares sales receipt entry form. On load it sizes the window and fills the payment mode,
' receipt type, category, node, bank, project, branch and cash counter lists, warning when a list
' comes back empty. CmdAdd resets every entry field and grid, reloads the party list for the
' chosen category, rebuilds the LstAdd columns and moves on to project selection. Branch and cash
' counter queries are limited to the current Node_Id, with single quotes doubled before it is
' joined into the SQL text. Exiting and closing both show the main form's picture and call
' MainForm.ViewSet, but only closing clears conset.VFrmSparesSales.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class FrmSparesSales
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button

    ''' <summary>
    ''' Runs each time the form gains focus and sets the same size and position as Load, so the
    ''' 1020x685 size that CmdAdd sets is replaced by 1024x768 on the next activation.
    ''' </summary>
    Private Sub FrmSparesSales_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
    End Sub


    Private Sub CboBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 reloads the bank list from the database: only banks that are not marked inactive and have
    ''' a nonzero account code, ordered by name. Enter moves on to the cheque number.
    ''' </summary>
    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboBank = conset.FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            TxtChqNo.Focus()
        End If
    End Sub

    Private Sub FrmSparesSales_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        conset.VFrmSparesSales = False
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Ctrl+M exits the form even when a child control has focus, because KeyPreview is True.
    ''' Modifiers must equal Control exactly, so Ctrl+Shift+M does nothing.
    ''' </summary>
    Private Sub FrmSparesSales_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.M And e.Modifiers = Keys.Control Then
            CmdExit_Click(CmdExit, SKClick)
        End If
    End Sub

    Private Sub FrmSparesSales_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        SkTimer.Enabled = True
        ' The payment mode defaults to CASH, the first item.
        With CboColl
            .Items.Clear()
            .Items.Add("CASH")
            .Items.Add("CREDIT BALANCE")
            .Items.Add("CREDITCARD")
            .Items.Add("CHEQUE")
            .Items.Add("ONLINE")
            .Text = .Items(0)
        End With


        ' RECEIPT is the only receipt type offered, and it is preselected.
        With cboPayRec
            .Items.Clear()
            .Items.Add("RECEIPT")
            .Text = .Items(0)
        End With

        CboCategory = conset.FillComboBoxNormal(CboCategory, "Select distinct Category From Customer Order By Category", MainCon, "ALL")
        CboNode = conset.FillComboBoxNormal(CboNode, "select distinct Node_ID from Cashcounter order by Node_Id", MainCon, "ALL")
        If CboNode.Items.Count > 0 Then CboNode.Text = CboNode.Items(0)

        CboBank = conset.FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", MainCon, "", 1)

        CboPBranch.Items.Clear()
        CboPBranch.Items.Add("ALL")
        CboPBranch.Text = CboPBranch.Items(0)

        cboProject = conset.FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N'  Order By ProjectCode", MainCon, "")
        ' An empty project list only shows a warning, and loading carries on.
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If



        Dim ToolTip1 As New ToolTip()
        ToolTip1.SetToolTip(CboCashCounter, "Cash Counter Name")

        ' The branch list holds only the branches linked to this node's active cash counters, not
        ' every active branch.
        CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in (select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = conset.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
        ' With no cash counter the Sub exits here, so the branch default below is never set and no
        ' branch warning is shown.
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If

        ' A missing branch is only reported, and focus moves to the branch box.
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
        End If


    End Sub

    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        Dim SqlStr As String
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The first part lists this node's active counters with Sno 0. The second adds active
            ' counters of other nodes, and of counters with no node because of isnull, with Sno 1.
            ' Sorting by Sno puts local counters first: if node N1 has counter A and N2 has B,
            ' then A is listed before B. UNION also drops duplicate rows.
            SqlStr = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'"
            SqlStr = SqlStr & " union select CashCounter Name,CashcounterCode Code,1 Sno from CashCounter where isnull(Active,'')<>'N' and isnull(node_id,'') <>'" & Replace(Trim(Node_Id), "'", "''") & "'  Order By Sno"
            CboCashCounter = conset.FillComboBox(CboCashCounter, SqlStr, MainCon, "")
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

    ''' <summary>
    ''' Exit only minimizes the form, so FormClosed is not raised and conset.VFrmSparesSales is left
    ''' unchanged.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    Private Sub OutStanding()

    End Sub
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        FrameView.Visible = False
        ' EntMode 1 marks the form as being in add mode for a new entry.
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
        ' This checkbox is ticked only for project code 9. Nothing here unticks it for other
        ' projects.
        If SeleProjectCode = 9 Then CHKCUSTOMER.Checked = True

        ' A blank or ALL category lists every customer whose de flag is not Y. Otherwise the list
        ' is limited to that category, with quotes in the category text doubled.
        If Trim(CboCategory.Text) = "" Or Trim(CboCategory.Text) = "ALL" Then
            CmbParty = conset.FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by CusName", conset.MainCon, "", 1)
        Else
            CmbParty = conset.FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and category='" & Replace(Trim(CboCategory.Text), "'", "''") & "' Order by CusName", conset.MainCon, "", 1)
        End If
        ' The date is formatted as text and converted back into a Date, so the time of day is
        ' dropped.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        DtpChqdate.Value = Now.ToString("dd/MMM/yyyy")

        cls()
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
        ' Static keeps one tooltip per form, created on the first Add, so later Adds reuse it
        ' instead of making a new one.
        Static ToolTip1 As New ToolTip()
        ToolTip1.SetToolTip(CboCashCounter, "Cash Counter Name")

        CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode in (select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        ' The cash counter is reloaded only when it is blank, so a counter picked through F1 is
        ' kept across entries. The branch list above is always rebuilt and reset to its first
        ' item.
        If CboCashCounter.Text = "" Then
            CboCashCounter = conset.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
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

        With LstAdd
            ' Clear removes both the items and the columns, so rebuilding the nine columns on
            ' every Add never duplicates them. PartyCode, Flag and R/I have zero width, so they
            ' are hidden but can still hold values.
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
        ' With exactly one project it is selected automatically and its KeyDown handler is called
        ' with E1. With several projects the user chooses one.
        If cboProject.Items.Count = 1 Then
            cboProject.Text = cboProject.Items(0)
            Call cboProject_KeyDown(cboProject, E1)
        Else
            cboProject.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Str is an Object, so backcolor is resolved by late binding: any control with a BackColor
    ''' property works. Pattern 1 gives aqua, and every other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.Aqua
        Else
            Str.backcolor = System.Drawing.Color.White
        End If
    End Sub

End Class
