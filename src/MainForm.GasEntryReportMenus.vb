' Menu handlers that open the gas entry, invoice, deposit, ledger, history, charges and accounting
' report windows from the main form, plus two link labels that launch an external updater. Every
' menu handler follows one sequence: when its V-prefixed flag is False it takes the next FormCode,
' copies it into ViewCode and rewrites this node's ViewMaster row for the menu's Tag, then hides
' Picture1, calls VISIBLES and shows the form. The flag is set True afterwards, so later clicks
' skip registration and Show and only restore the window. FormCode, ViewCode, Node_Id and MainCon
' are shared by every handler.
Imports System.Data.sqlclient
Imports Microsoft.Win32
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Button And Menu Click Events"
    ''' <summary>
    ''' Opens FrmGasDC. Because of the flag check, a repeat click never registers a second
    ''' ViewMaster row or calls Show twice; it only brings the window back from a minimized or
    ''' maximized state.
    ''' </summary>
    Private Sub MnuDCEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDCEntry.Click
        ' The flag is False only before the first open that this code sees, since it is set True
        ' further down after Show.
        If VFrmGasDC = False Then
            ' FormCode is shared across all handlers, so each first open takes the next number in
            ' click order. For example, if FormCode is 4, this makes it 5, ViewCode becomes 5 and
            ' the row inserted below carries ViewCode 5.
            FormCode = FormCode + 1
            ViewCode = FormCode
            ' The delete runs before the insert and matches on both Node_Id and the menu Tag, so
            ' repeated registrations for this node and view leave a single row rather than
            ' duplicates.
            SKCREATE("Delete from ViewMaster where node_Id='" & SqlText(Trim(Node_Id)) & "' and ViewName='" & SqlText(MnuDCEntry.Tag) & "'", MainCon)
            ' ViewName takes the menu Tag, which the delete above matches on. ViewName1 takes the
            ' visible menu Text. Val turns FormCode into the number placed unquoted in the VALUES
            ' list.
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values " _
                   & "('" & SqlText(MnuDCEntry.Tag) & "'," & Val(FormCode) & ",'" & SqlText(Trim(Node_Id)) & "','" & SqlText(MnuDCEntry.Text) & "')", MainCon)
        End If
        ' These two steps run on every click, including repeats, before the target form is shown
        ' or restored.
        Picture1.Visible = False
        VISIBLES()
        ' Show is called only on the first open. Later clicks rely on the form instance that is
        ' already shown.
        If VFrmGasDC = False Then
            FrmGasDC.Show()
        End If
        ' Setting the flag after Show means a registration and Show happen together, once, for
        ' each period in which the flag stays False.
        VFrmGasDC = True
        ' Restores the window size even if it was minimized, so a repeat click makes the form
        ' visible again.
        FrmGasDC.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Uses the flag VFrmGasDeposit but opens FrmDepositNew. Any change to one must keep the other
    ''' in step, or the form will be shown again or never shown.
    ''' </summary>
    Private Sub MnuDepositEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDepositEntry.Click
        If VFrmGasDeposit = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & SqlText(Trim(Node_Id)) & "' and ViewName='" & SqlText(MnuDepositEntry.Tag) & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values " _
                   & "('" & SqlText(MnuDepositEntry.Tag) & "'," & Val(FormCode) & ",'" & SqlText(Trim(Node_Id)) & "','" & SqlText(MnuDepositEntry.Text) & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmGasDeposit = False Then
            ' FrmDepositNew is the form shown and restored here, even though the flag is named for
            ' a gas deposit form.
            FrmDepositNew.Show()
        End If
        VFrmGasDeposit = True
        FrmDepositNew.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Opens FrmGasInvoice with the same register-once, show-once, restore-every-time sequence as
    ''' the handlers above.
    ''' </summary>
    Private Sub MnuInvoices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuInvoices.Click
        If VFrmGasInvoice = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & SqlText(Trim(Node_Id)) & "' and ViewName='" & SqlText(MnuInvoices.Tag) & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values " _
                   & "('" & SqlText(MnuInvoices.Tag) & "'," & Val(FormCode) & ",'" & SqlText(Trim(Node_Id)) & "','" & SqlText(MnuInvoices.Text) & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmGasInvoice = False Then
            FrmGasInvoice.Show()
        End If
        VFrmGasInvoice = True
        FrmGasInvoice.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Opens FrmSavDayBook. Its ViewMaster row is keyed by the MnuDayBook Tag.
    ''' </summary>
    Private Sub MnuDayBook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDayBook.Click
        If VFrmSavDayBook = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & SqlText(Trim(Node_Id)) & "' and ViewName='" & SqlText(MnuDayBook.Tag) & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values " _
                   & "('" & SqlText(MnuDayBook.Tag) & "'," & Val(FormCode) & ",'" & SqlText(Trim(Node_Id)) & "','" & SqlText(MnuDayBook.Text) & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmSavDayBook = False Then
            FrmSavDayBook.Show()
        End If
        VFrmSavDayBook = True
        FrmSavDayBook.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Opens FrmOutStandingReport, guarded by VFrmOutStandingReport.
    ''' </summary>
    Private Sub MnuSuperOutstandingReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSuperOutstandingReport.Click
        ' This is the only handler here that checks its own menu item. A click raised while the
        ' item is hidden, for example through PerformClick, does nothing: no FormCode is used and
        ' no row is written.
        If MnuSuperOutstandingReport.Visible = False Then Exit Sub
        If VFrmOutStandingReport = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & SqlText(Trim(Node_Id)) & "' and ViewName='" & SqlText(MnuSuperOutstandingReport.Tag) & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values " _
                   & "('" & SqlText(MnuSuperOutstandingReport.Tag) & "'," & Val(FormCode) & ",'" & SqlText(Trim(Node_Id)) & "','" & SqlText(MnuSuperOutstandingReport.Text) & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmOutStandingReport = False Then
            FrmOutStandingReport.Show()
        End If
        VFrmOutStandingReport = True
        FrmOutStandingReport.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' MnuPartyLedger opens Ledgerfrm under flag VLedgerfrm. This is a different form and flag from
    ''' the FrmLedger that MnuAccountsReport opens.
    ''' </summary>
    Private Sub MnuPartyLedger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPartyLedger.Click
        If VLedgerfrm = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & SqlText(Trim(Node_Id)) & "' and ViewName='" & SqlText(MnuPartyLedger.Tag) & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values " _
                    & "('" & SqlText(MnuPartyLedger.Tag) & "'," & Val(FormCode) & ",'" & SqlText(Trim(Node_Id)) & "','" & SqlText(MnuPartyLedger.Text) & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VLedgerfrm = False Then
            Ledgerfrm.Show()
        End If
        VLedgerfrm = True
        Ledgerfrm.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Opens FrmBulkDC. Its ViewMaster row uses MnuBulkDC's Tag and Text.
    ''' </summary>
    Private Sub MnuBulkDC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuBulkDC.Click
        If VFrmBulkDC = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & SqlText(Trim(Node_Id)) & "' and ViewName='" & SqlText(MnuBulkDC.Tag) & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values " _
                   & "('" & SqlText(MnuBulkDC.Tag) & "'," & Val(FormCode) & ",'" & SqlText(Trim(Node_Id)) & "','" & SqlText(MnuBulkDC.Text) & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmBulkDC = False Then
            FrmBulkDC.Show()
        End If
        VFrmBulkDC = True
        FrmBulkDC.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Opens FrmBulkInvoice, guarded by VFrmBulkInvoice.
    ''' </summary>
    Private Sub MnuBulkInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuBulkInvoice.Click
        If VFrmBulkInvoice = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & SqlText(Trim(Node_Id)) & "' and ViewName='" & SqlText(MnuBulkInvoice.Tag) & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values " _
                   & "('" & SqlText(MnuBulkInvoice.Tag) & "'," & Val(FormCode) & ",'" & SqlText(Trim(Node_Id)) & "','" & SqlText(MnuBulkInvoice.Text) & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmBulkInvoice = False Then
            FrmBulkInvoice.Show()
        End If
        VFrmBulkInvoice = True
        FrmBulkInvoice.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Opens FrmCylinderHistroy. The spelling of the menu, flag and form names must match those
    ''' declarations exactly.
    ''' </summary>
    Private Sub MnuCylinderHistroy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCylinderHistroy.Click
        If VFrmCylinderHistroy = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & SqlText(Trim(Node_Id)) & "' and ViewName='" & SqlText(MnuCylinderHistroy.Tag) & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values " _
                   & "('" & SqlText(MnuCylinderHistroy.Tag) & "'," & Val(FormCode) & ",'" & SqlText(Trim(Node_Id)) & "','" & SqlText(MnuCylinderHistroy.Text) & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmCylinderHistroy = False Then
            FrmCylinderHistroy.Show()
        End If
        VFrmCylinderHistroy = True
        FrmCylinderHistroy.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' MnuAccountsReport opens FrmLedger, guarded by VFrmLedger.
    ''' </summary>
    Private Sub MnuAccountsReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAccountsReport.Click
        If VFrmLedger = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & SqlText(Trim(Node_Id)) & "' and ViewName='" & SqlText(MnuAccountsReport.Tag) & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values " _
                   & "('" & SqlText(MnuAccountsReport.Tag) & "'," & Val(FormCode) & ",'" & SqlText(Trim(Node_Id)) & "','" & SqlText(MnuAccountsReport.Text) & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmLedger = False Then
            FrmLedger.Show()
        End If
        VFrmLedger = True
        FrmLedger.WindowState = FormWindowState.Normal
    End Sub
#End Region

#Region " Link Labels Code Region Starts Here -------------------------------------------------------------------- #"
    ''' <summary>
    ''' Runs the updater with the ONLINE argument, starts RENRIVIK.EXE, then ends this application.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' WaitForExit blocks the UI thread until SKUPDATE.Exe exits, so the next program starts
        ' only after the update finishes.
        Process.Start(SKCurDir + "/SKUPDATE.Exe", "ONLINE").WaitForExit()
        ' Shell does not wait for RENRIVIK.EXE. The End statement that follows then terminates
        ' this process at once, without running the normal form closing events.
        Shell(SKCurDir + "\RENRIVIK.EXE", AppWinStyle.MinimizedFocus)
        End
    End Sub

    ''' <summary>
    ''' Same sequence as LinkLabel2, except that the updater is started without the ONLINE argument.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' This call blocks until the updater exits. It must stay before the Shell and End steps,
        ' or the application would close while the update is still running.
        Process.Start(SKCurDir + "/SKUPDATE.Exe", "").WaitForExit()
        Shell(SKCurDir + "\RENRIVIK.EXE", AppWinStyle.MinimizedFocus)
        End
    End Sub
#End Region

#Region " Rental Charges Code Region Starts here ------------------------------------------------------------------- #"
    ''' <summary>
    ''' Opens FrmRentalCharges using the same register, show and restore sequence.
    ''' </summary>
    Private Sub MnuRentalCharges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRentalCharges.Click
        If VFrmRentalCharges = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & SqlText(Trim(Node_Id)) & "' and ViewName='" & SqlText(MnuRentalCharges.Tag) & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values " _
                   & "('" & SqlText(MnuRentalCharges.Tag) & "'," & Val(FormCode) & ",'" & SqlText(Trim(Node_Id)) & "','" & SqlText(MnuRentalCharges.Text) & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmRentalCharges = False Then
            FrmRentalCharges.Show()
        End If
        VFrmRentalCharges = True
        FrmRentalCharges.WindowState = FormWindowState.Normal
    End Sub
#End Region

#Region " Repair Charges Code Region Starts here ------------------------------------------------------------------- #"
    ''' <summary>
    ''' Opens FrmRepairCharges with its own flag VFrmRepairCharges, so rental and repair charge
    ''' windows are tracked separately.
    ''' </summary>
    Private Sub MnuRepairCharges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRepairCharges.Click
        If VFrmRepairCharges = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & SqlText(Trim(Node_Id)) & "' and ViewName='" & SqlText(MnuRepairCharges.Tag) & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values " _
                   & "('" & SqlText(MnuRepairCharges.Tag) & "'," & Val(FormCode) & ",'" & SqlText(Trim(Node_Id)) & "','" & SqlText(MnuRepairCharges.Text) & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmRepairCharges = False Then
            FrmRepairCharges.Show()
        End If
        VFrmRepairCharges = True
        FrmRepairCharges.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Opens FrmSavTrialBalance. Like every handler here, a first open uses up the next FormCode,
    ''' so the ViewCode numbers follow the order in which the windows are first opened.
    ''' </summary>
    Private Sub MnuTrialBalance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTrialBalance.Click
        If VFrmSavTrialBalance = False Then
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & SqlText(Trim(Node_Id)) & "' and ViewName='" & SqlText(MnuTrialBalance.Tag) & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values " _
                   & "('" & SqlText(MnuTrialBalance.Tag) & "'," & Val(FormCode) & ",'" & SqlText(Trim(Node_Id)) & "','" & SqlText(MnuTrialBalance.Text) & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmSavTrialBalance = False Then
            FrmSavTrialBalance.Show()
        End If
        VFrmSavTrialBalance = True
        ' The trial balance window is restored on every click, even when the flag was already True
        ' and no ViewMaster row was written.
        FrmSavTrialBalance.WindowState = FormWindowState.Normal
    End Sub
#End Region

End Class
