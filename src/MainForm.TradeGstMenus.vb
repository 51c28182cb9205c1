' Opens the trade and GST screens from the main menu, with one Click handler per menu item and
' every handler running the same sequence. While a screen's conset flag is False, a click advances
' the shared counter FormCode and copies it to ViewCode. It then replaces this node's ViewMaster
' row for the item's Tag with a fresh row carrying that code and the item's Text. Every click then
' hides Picture1 and calls VISIBLES. The form is shown only while its flag is False, after which
' the flag is set True and the form is restored to the normal window state.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reference handler for the pattern the rest of the handlers repeat, keyed here on
    ''' conset.VFrmGSTR2 and FrmGSTR2.
    ''' </summary>
    Private Sub MnuGSTR2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGSTR2.Click
        ' A click on a hidden item returns at once and leaves the counter, the table and the form
        ' untouched.
        If MnuGSTR2.Visible = False Then Exit Sub
        ' The flag stays False until this handler sets it below, so only the first click registers
        ' the screen and later clicks skip both SQL statements.
        If conset.VFrmGSTR2 = False Then
            ' Worked example: if FormCode is 4, it becomes 5 and ViewCode is 5, so the row
            ' inserted below stores ViewCode 5. FormCode is shared by every handler, so each
            ' registration takes the next number across all screens.
            FormCode = FormCode + 1
            ViewCode = FormCode
            ' The delete runs before the insert with the same trimmed Node_Id and Tag, so once
            ' both statements succeed this node has exactly one ViewMaster row for the item
            ' instead of a duplicate per registration.
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuGSTR2.Tag & "'", MainCon)
            ' ViewName gets the Tag, which is the key the delete matches on, and ViewName1 gets
            ' the displayed Text. Val makes FormCode a number, so it is written unquoted.
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuGSTR2.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuGSTR2.Text & "')", MainCon)
        End If
        ' This line and VISIBLES run on every click, whether or not the block above registered the
        ' screen.
        Picture1.Visible = False
        VISIBLES()
        ' Show is skipped once the flag is True, and the flag is set only after this check, so
        ' swapping these two statements would stop the form from ever being shown.
        If conset.VFrmGSTR2 = False Then FrmGSTR2.Show()
        conset.VFrmGSTR2 = True
        ' Runs on every click, so clicking an already shown screen returns a minimized or
        ' maximized form to its normal size.
        FrmGSTR2.WindowState = FormWindowState.Normal
    End Sub
    ''' <summary>
    ''' Same sequence as the GSTR2 handler, driven by conset.VFrmGSTR1 and FrmGSTR1.
    ''' </summary>
    Private Sub MnuGSTR1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGSTR1.Click
        If MnuGSTR1.Visible = False Then Exit Sub
        If conset.VFrmGSTR1 = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuGSTR1.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuGSTR1.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuGSTR1.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If conset.VFrmGSTR1 = False Then FrmGSTR1.Show()
        conset.VFrmGSTR1 = True
        FrmGSTR1.WindowState = FormWindowState.Normal
    End Sub
    ''' <summary>
    ''' Same sequence, driven by conset.VFrmGSTR3 and FrmGSTR3.
    ''' </summary>
    Private Sub MnuGSTR3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGSTR3.Click
        If MnuGSTR3.Visible = False Then Exit Sub
        If conset.VFrmGSTR3 = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuGSTR3.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuGSTR3.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuGSTR3.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If conset.VFrmGSTR3 = False Then FrmGSTR3.Show()
        conset.VFrmGSTR3 = True
        FrmGSTR3.WindowState = FormWindowState.Normal
    End Sub
    ''' <summary>
    ''' The flag VFrmSalesReportsT guards FrmSalesReportsT. ViewMaster receives the menu item's Tag
    ''' and Text, not the form's name.
    ''' </summary>
    Private Sub MnuSalesTaxWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSalesTaxWise.Click
        If MnuSalesTaxWise.Visible = False Then Exit Sub
        If conset.VFrmSalesReportsT = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuSalesTaxWise.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuSalesTaxWise.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuSalesTaxWise.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If conset.VFrmSalesReportsT = False Then FrmSalesReportsT.Show()
        conset.VFrmSalesReportsT = True
        FrmSalesReportsT.WindowState = FormWindowState.Normal
    End Sub
    ''' <summary>
    ''' MnuPurchase opens FrmPurchaseOrder, while MnuPurchaseOrder further down opens FrmPO. Check
    ''' which flag and form belong to which item before editing either handler.
    ''' </summary>
    Private Sub MnuPurchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPurchase.Click
        If MnuPurchase.Visible = False Then Exit Sub
        If conset.VFrmSuperMarketPurchase = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuPurchase.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuPurchase.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuPurchase.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        ' This screen's flag is VFrmSuperMarketPurchase, whose name does not match FrmPurchaseOrder.
        ' Keep the two paired when renaming either one.
        If conset.VFrmSuperMarketPurchase = False Then FrmPurchaseOrder.Show()
        conset.VFrmSuperMarketPurchase = True
        FrmPurchaseOrder.WindowState = FormWindowState.Normal
    End Sub
    ''' <summary>
    ''' The flag VFrmEmptyReceive guards FrmEmptyReceive. On first click the row is keyed on
    ''' MnuEmptyEntry's Tag.
    ''' </summary>
    Private Sub MnuEmptyEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEmptyEntry.Click
        If MnuEmptyEntry.Visible = False Then Exit Sub
        If conset.VFrmEmptyReceive = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuEmptyEntry.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuEmptyEntry.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuEmptyEntry.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If conset.VFrmEmptyReceive = False Then FrmEmptyReceive.Show()
        conset.VFrmEmptyReceive = True
        FrmEmptyReceive.WindowState = FormWindowState.Normal
    End Sub
    ''' <summary>
    ''' The flag VFrmSparesSales guards FrmSparesSales, following the shared sequence unchanged.
    ''' </summary>
    Private Sub MnuSparesSales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSparesSales.Click
        If MnuSparesSales.Visible = False Then Exit Sub
        If conset.VFrmSparesSales = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuSparesSales.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuSparesSales.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuSparesSales.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If conset.VFrmSparesSales = False Then FrmSparesSales.Show()
        conset.VFrmSparesSales = True
        FrmSparesSales.WindowState = FormWindowState.Normal
    End Sub
    ''' <summary>
    ''' The flag VFrmCamphorSales guards FrmSales. As with the purchase handler, the two names
    ''' differ, so keep them paired when renaming either.
    ''' </summary>
    Private Sub MnuSales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSales.Click
        If MnuSales.Visible = False Then Exit Sub
        If conset.VFrmCamphorSales = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuSales.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuSales.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuSales.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If conset.VFrmCamphorSales = False Then FrmSales.Show()
        conset.VFrmCamphorSales = True
        FrmSales.WindowState = FormWindowState.Normal
    End Sub
    ''' <summary>
    ''' The flag VFrmCreditNote guards FrmCreditNotes, whose name is plural while the flag's is not.
    ''' </summary>
    Private Sub MnuCreditNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCreditNote.Click
        If MnuCreditNote.Visible = False Then Exit Sub
        If conset.VFrmCreditNote = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuCreditNote.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuCreditNote.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuCreditNote.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If conset.VFrmCreditNote = False Then FrmCreditNotes.Show()
        conset.VFrmCreditNote = True
        FrmCreditNotes.WindowState = FormWindowState.Normal
    End Sub
    ''' <summary>
    ''' The flag VFrmDebitNote guards FrmDebitNotes, mirroring the credit note handler.
    ''' </summary>
    Private Sub MnuDebitNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDebitNote.Click
        If MnuDebitNote.Visible = False Then Exit Sub
        If conset.VFrmDebitNote = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuDebitNote.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuDebitNote.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuDebitNote.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If conset.VFrmDebitNote = False Then FrmDebitNotes.Show()
        conset.VFrmDebitNote = True
        FrmDebitNotes.WindowState = FormWindowState.Normal
    End Sub
    ''' <summary>
    ''' FrmPO is guarded by VFrmPurchaseOrder, a different flag from the one MnuPurchase uses. The
    ''' two purchase screens therefore register and show independently of each other.
    ''' </summary>
    Private Sub MnuPurchaseOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPurchaseOrder.Click
        If MnuPurchaseOrder.Visible = False Then Exit Sub
        If conset.VFrmPurchaseOrder = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuPurchaseOrder.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuPurchaseOrder.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuPurchaseOrder.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If conset.VFrmPurchaseOrder = False Then FrmPO.Show()
        conset.VFrmPurchaseOrder = True
        FrmPO.WindowState = FormWindowState.Normal
    End Sub
    ''' <summary>
    ''' Unlike the handlers above, no Visible check comes first, so the handler proceeds whatever
    ''' the item's Visible setting is.
    ''' </summary>
    Private Sub MnuInvoicess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuInvoicess.Click
        ' The flag VFrmGas1Invoice guards FrmGas1Invoice, and registration follows the same
        ' delete-then-insert order.
        If conset.VFrmGas1Invoice = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuInvoicess.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuInvoicess.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuInvoicess.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If conset.VFrmGas1Invoice = False Then FrmGas1Invoice.Show()
        conset.VFrmGas1Invoice = True
        FrmGas1Invoice.WindowState = FormWindowState.Normal
    End Sub
    ''' <summary>
    ''' Also has no Visible check, so it runs for a hidden MnuBulkInvoices too.
    ''' </summary>
    Private Sub MnuBulkInvoices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuBulkInvoices.Click
        ' The flag VFrmBulk1Invoice guards FrmBulk1Invoice.
        If conset.VFrmBulk1Invoice = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuBulkInvoices.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuBulkInvoices.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuBulkInvoices.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If conset.VFrmBulk1Invoice = False Then FrmBulk1Invoice.Show()
        ' As in every handler, the flag is set True whether or not Show ran. It therefore stays
        ' True, and later clicks only restore the window state.
        conset.VFrmBulk1Invoice = True
        FrmBulk1Invoice.WindowState = FormWindowState.Normal
    End Sub
End Class
