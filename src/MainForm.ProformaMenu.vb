' Opens the proforma invoice window; on first opening it records a ViewMaster row for this node,
' then shows the form and sets its window state to Normal.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub MnuProformaInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuProformaInvoice.Click
        ' The flag is set true after the first show, so later clicks only restore the window.
        If conset.VFrmProformaInvoice = False Then
            conset.FormCode = conset.FormCode + 1
            conset.ViewCode = conset.FormCode
            ' Deleting first keeps one row per node and menu tag; single quotes are doubled for
            ' the SQL literal.
            conset.SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(conset.Node_Id), "'", "''") & "'" & " and ViewName='" & Replace(CStr(MnuProformaInvoice.Tag), "'", "''") & "'", conset.MainCon)
            conset.SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuProformaInvoice.Tag), "'", "''") & "'," & Val(conset.FormCode) & ",'" & Replace(Trim(conset.Node_Id), "'", "''") & "','" & Replace(MnuProformaInvoice.Text, "'", "''") & "')", conset.MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()

        If conset.VFrmProformaInvoice = False Then FrmProformaInvoice.Show()
        conset.VFrmProformaInvoice = True
        FrmProformaInvoice.WindowState = FormWindowState.Normal
    End Sub
End Class
