' Opens a form fixed at 1024 by 768 with key preview on, lists the branch and cash counters tied
' to this node, offers a NORMAL or REPLACE type and reads the picture path parameter. A timer
' started at load shuts the whole application down once the main form's from-date passes its
' to-date. Closing shows the main form's picture again, clears VFrmGasDC and calls
' MainForm.ViewSet.
Partial Public Class FrmGasDC
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdPictureExit As System.Windows.Forms.Button
    Public WithEvents CmdPictureSave As System.Windows.Forms.Button
    Public WithEvents cmdFile As System.Windows.Forms.Button
    Public WithEvents cmdSnap As System.Windows.Forms.Button
    Public WithEvents cmdphotoclear As System.Windows.Forms.Button
    Public WithEvents cmdCamara As System.Windows.Forms.Button
    Public WithEvents cmdCloseCamara As System.Windows.Forms.Button

    ''' <summary>
    ''' Size and key preview are set again each time the form is activated, not only at load.
    ''' </summary>
    Private Sub FrmGasDC_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Width = 1024
        Height = 768
        KeyPreview = True
    End Sub

    Private Sub FrmGasDC_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmGasDC = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmGasDC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Width = 1024
        Height = 768
        SkTimer.Enabled = True
        KeyPreview = True
        DtpDcDate.Value = Now.ToString("dd/MMM/yyyy")
        ' Only the branch of this node's active cash counter is listed; isnull makes a NULL Active
        ' count as active, and only 'N' is left out.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")
        With CboDcType
            .Items.Clear()
            .Items.Add("NORMAL")
            .Items.Add("REPLACE")
            .Text = .Items(0)
        End With
        ' Cash counters are checked before branches, and an empty list stops the load early, so
        ' the picture path is then never read.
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
        TxtPictPath.Text = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
        ' A blank path only warns; the form still opens.
        If Trim(TxtPictPath.Text) = "" Then MsgBox("Invalid Picture Path")

    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' From-date later than to-date stops the timer first so the message shows once, then End
        ' closes the application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
