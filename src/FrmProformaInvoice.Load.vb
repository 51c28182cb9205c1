' Prepares a proforma invoice entry form. On load it fixes the window size, starts a timer, fills
' the payment-type lists and loads the project, branch and cash counter combos for the current
' Node_Id, then calls the Add handler to begin an entry. Closing or exiting restores MainForm's
' picture and view. Each timer tick ends the program once MainForm's from-date is later than its
' to-date.
Partial Public Class FrmProformaInvoice
    Inherits System.Windows.Forms.Form

    Public WithEvents TxtShipAdd4 As System.Windows.Forms.TextBox
    Public WithEvents Label42 As System.Windows.Forms.Label
    Public WithEvents TxtShipAdd3 As System.Windows.Forms.TextBox
    Public WithEvents Label41 As System.Windows.Forms.Label
    Public WithEvents TxtShipAdd2 As System.Windows.Forms.TextBox
    Public WithEvents Label40 As System.Windows.Forms.Label
    Public WithEvents TxtShipAdd1 As System.Windows.Forms.TextBox
    Public WithEvents Label39 As System.Windows.Forms.Label
    Public WithEvents TxtShipName As System.Windows.Forms.TextBox

    Private Sub FrmProformaInvoice_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activation reapplies the 1024x650 size, so a window the user resized snaps back whenever
        ' it regains focus.
        Me.Width = 1024 : Me.Height = 650
        Me.KeyPreview = True
    End Sub

    Private Sub FrmProformaInvoice_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmProformaInvoice = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmProformaInvoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024 : Me.Height = 650
        Me.KeyPreview = True
        SkTimer.Enabled = True

        With CboType
            .Items.Clear()
            .Items.Add("CASH")
            .Items.Add("CHEQUE")
            .Items.Add("ONLINE")
            ' Only CboType gets a default (CASH, index 0); CboVType is left with no selection.
            .Text = .Items(0)
        End With

        With CboVType
            .Items.Clear()
            .Items.Add("CASH")
            .Items.Add("CHEQUE")
            .Items.Add("ONLINE")
        End With

        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "")
        ' The first project is chosen whenever any exist; with none, a message appears but loading
        ' continues.
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items.Item(0)
        ElseIf cboProject.Items.Count = 1 Then
            cboProject.Text = cboProject.Items.Item(0)
        Else
            MsgBox("Project Name Empty")
        End If

        ' Node_Id is trimmed and its quotes are doubled before it is joined into the SQL text.
        ' Only the branch linked to this node's active cash counter is returned.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        If CboBranch.Items.Count > 1 Then
            ' With several branches none is preselected, and focus goes to the combo so the user
            ' can choose.
            CboBranch.Focus()
        ElseIf CboBranch.Items.Count = 1 Then
            CboBranch.Text = CboBranch.Items.Item(0)
        Else
            MsgBox("Please Create Branch")
        End If

        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items.Item(0)
        Else
            MsgBox("CashCounter Empty")
            ' With no cash counter, Exit Sub skips CmdAdd_Click, so no new entry is started.
            CboCashCounter.Focus() : Exit Sub
        End If
        ' Calls the Add click handler directly, with SKClick as its event arguments.
        CmdAdd_Click(CmdAdd, SKClick)

    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        ' Exit only minimizes the form, so FormClosed does not run and VFrmProformaInvoice stays
        ' unchanged.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
End Class
