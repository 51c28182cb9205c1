' Forces a fixed size and key preview each time the form is activated; on close, it shows the main
' form's picture again, clears a flag and refreshes the main view.
Imports System.Data.SqlClient
Partial Public Class FrmPO
    Inherits System.Windows.Forms.Form

    Private Sub FrmPO_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Because this runs on every activation, any resize by the user is undone when the form
        ' regains focus.
        Me.Width = 1024
        Me.Height = 650
        Me.KeyPreview = True

    End Sub
    Private Sub FrmPO_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        My.Forms.MainForm.Picture1.Visible = True
        conset.VFrmPurchaseOrder = False
        My.Forms.MainForm.ViewSet()
    End Sub

End Class
