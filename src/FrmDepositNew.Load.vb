' Sets up and tears down a deposit entry form. Loading fixes it at 1024 by 768, fills the branch
' and cash counter lists for the current node and offers RECEIPT and PAYMENT types. A timer
' compares two date pickers on MainForm and ends the application once the first is later. Closing
' hands control back to MainForm by showing Picture1, clearing VFrmGasDeposit and calling ViewSet.
Partial Public Class FrmDepositNew
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdSales As System.Windows.Forms.Button

    ''' <summary>
    ''' Size, position and KeyPreview are reapplied every time the form regains focus, so a moved or
    ''' resized window snaps back to the top-left corner.
    ''' </summary>
    Private Sub FrmDepositNew_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
    End Sub

    Private Sub FrmDepositNew_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmGasDeposit = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmDepositNew_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        SkTimer.Enabled = True
        ' Formatting to a date string and converting back drops the time of day, so the picker
        ' holds midnight of today.
        DtpDepDate.Value = Now.ToString("dd/MMM/yyyy")
        HoConChk()

        ' Single quotes in Node_Id are doubled so the value stays inside the SQL literal; the
        ' branch listed is the one tied to this node's active cash counter.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items.Item(0)
        Else
            ' Exiting here also skips the positioning and type-list setup below, so CboType stays
            ' empty.
            MsgBox("CashCounter Empty") : CboCashCounter.Focus() : Exit Sub
        End If
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items.Item(0)
        Else
            MsgBox("Branch Name Empty") : CboBranch.Focus() : Exit Sub
        End If

        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True

        With CboType
            .Items.Clear()
            .Items.Add("RECEIPT")
            .Items.Add("PAYMENT")
            .Text = .Items.Item(0)
        End With

        ' CboEType gets the same choices but, unlike CboType, no default selection.
        With CboEType
            .Items.Clear()
            .Items.Add("RECEIPT")
            .Items.Add("PAYMENT")
        End With
    End Sub

    Private Sub SkTimer_Tick(sender As Object, e As EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            ' End stops the whole application, not just this form.
            MsgBox("License Expired") : End
        End If
    End Sub

    Private Sub CmdAdd_Click(sender As Object, e As EventArgs) Handles CmdAdd.Click
        ' After Entmode is set to 1 and the fields are cleared, the two lists are reloaded exactly
        ' as in Load.
        Entmode = 1
        TxtDepNo.Text = ""
        TxtAmount.Text = ""
        TxtRemarks1.Text = ""
        TxtRemarks2.Text = ""
        CboIdProof.Text = ""
        TxtPatientName.Text = ""
        TxtDoctor.Text = ""

        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items.Item(0)
        Else
            MsgBox("CashCounter Empty") : CboCashCounter.Focus() : Exit Sub
        End If
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items.Item(0)
        Else
            MsgBox("Branch Name Empty") : CboBranch.Focus() : Exit Sub
        End If
        TxtDepNo.Focus()
    End Sub

    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            ' The property is set late-bound, so this works on any control with BackColor: a
            ' Pattern of 1 gives aqua, and any other value gives white.
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CmbParty_Enter(sender As Object, e As EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_Leave(sender As Object, e As EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
