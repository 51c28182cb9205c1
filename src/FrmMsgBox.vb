''' <summary>
''' The program's own message box: shows MsgMessage under MsgTitle and gives the answer back in
''' MsgReturn. MsgShow "1" is OK only, "2" Yes/No ("Yes" or "No"; MsgFocus "1" puts the focus on
''' No), "3" asks for a text (TxtInput) and returns it.
''' </summary>
Public Class FrmMsgBox
    Inherits Form

    Public LblMessage As New Label, TxtInput As New TextBox
    Public WithEvents CmdYes As New Button, CmdNo As New Button

    Public Sub New()
        StartPosition = FormStartPosition.CenterScreen
        LblMessage.SetBounds(10, 10, 360, 40)
        TxtInput.SetBounds(10, 55, 360, 24)
        CmdYes.SetBounds(200, 90, 80, 28)
        CmdNo.SetBounds(290, 90, 80, 28)
        CmdNo.Text = "&No"
        Controls.AddRange(New Control() {LblMessage, TxtInput, CmdYes, CmdNo})
        AcceptButton = CmdYes
    End Sub

    Private Sub FrmMsgBox_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Text = MsgTitle
        LblMessage.Text = MsgMessage
        CmdYes.Text = IIf(MsgShow = "2", "&Yes", "&OK")
        CmdNo.Visible = (MsgShow = "2")
        TxtInput.Visible = (MsgShow = "3")
        If MsgShow = "3" Then TxtInput.Focus() Else If MsgShow = "2" And MsgFocus = "1" Then CmdNo.Focus() Else CmdYes.Focus()
    End Sub

    Private Sub CmdYes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdYes.Click
        MsgReturn = IIf(MsgShow = "3", TxtInput.Text, IIf(MsgShow = "2", "Yes", "OK"))
        Close()
    End Sub

    Private Sub CmdNo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdNo.Click
        MsgReturn = "No"
        Close()
    End Sub
End Class
