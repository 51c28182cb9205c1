' Menu handlers on the main form for logging out, switching the year, database utilities and
' opening master and entry forms. Most form-opening handlers follow one sequence: on first open
' (checked with a global Boolean flag), bump the shared FormCode counter, copy it to ViewCode, and
' replace this node's ViewMaster row for the menu's Tag through SKCREATE on MainCon. Each then
' hides Picture1, calls VISIBLES, shows the form only if the flag was false, sets the flag, and
' restores the window. Text placed in SQL has its single quotes doubled first, so a quote in a
' name or menu caption cannot end the literal early.
#Region "Imports"
Imports RENRIVIK.conset
Imports System.Data.SqlClient
Imports System.Management
Imports System.Drawing.Font
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
#End Region
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Logs the current operator out, then restarts the application. If a user is logged in, it
    ''' writes an 'O'/'LOGOUT' row to OperatorLog and then clears the operator's Lok field. If
    ''' either write returns False, a message is shown and nothing else runs.
    ''' </summary>
    Private Sub MnuLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuLogin.Click
        conset.BootYN = False
        ' Val gives 0 for empty or non-numeric text, so with no user code the database writes are
        ' skipped and the restart still happens.
        If Val(lblUserCode.Text) <> 0 Then
            ' ServerDate and the current date are written as dd/MMM/yyyy. UpTime is joined from
            ' Hour, Minute and Second without zero padding, so 09:05:03 is stored as "9:5:3".
            If SKCREATE("Insert into OperatorLog (OperName,Oper_Code,ServerDate,UpDated,UpTime,Node_ID,INOUT,Remarks) values ('" & Replace(Trim(lblUserName.Text), "'", "''") & "'," & Val(lblUserCode.Text) & ",'" & Format(ServerDate, "dd/MMM/yyyy") & "','" & Now.ToString("dd/MMM/yyyy") & "','" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','" & Replace(Trim(Node_Id), "'", "''") & "','O','LOGOUT')", MainCon) = True Then
                ' Lok is cleared only after the log row was inserted, so a failed log insert
                ' leaves the operator record unchanged.
                If SKCREATE("Update Operator set Lok='' where Oper_Code=" & Val(lblUserCode.Text), MainCon) = False Then
                    MsgBox("LogOut Failure Kindly Retry")
                    Exit Sub
                End If
            Else
                MsgBox("LogOut Failure Kindly Retry")
                Exit Sub
            End If
        End If
        ' Starts a new copy of RENRIVIK.EXE from SKCurDir, minimized with focus, and the End that
        ' follows stops the current process at once.
        Shell(SKCurDir & "\RENRIVIK.EXE", AppWinStyle.MinimizedFocus)
        End
        lblUserCode.Text = 0
        lblUserName.Text = ""
        UserCode = 0
        UserName = ""
        Picture1.Visible = False
        VISIBLES()
        If VCustomerform = True Then FrmCustomerHeadMaster.Close() : VCustomerform = False
        If VFrmSupplierMaster = True Then FrmSupplierMaster.Close() : VFrmSupplierMaster = False
        If VFrmChequeReciptsPayments = True Then FrmChequeReciptsPayments.Close() : VFrmChequeReciptsPayments = False
        If VFrmAccountHead = True Then FrmAcHeadMaster.Close() : VFrmAccountHead = False
        If VrmCustomerForm = True Then frmCustomerForm.Close() : VrmCustomerForm = False
        If VfrmAgentMaster = True Then FrmAgentMaster.Close() : VfrmAgentMaster = False
        If VfrmYearEnd = True Then frmYearEnd.Close() : VfrmYearEnd = False
        If VCashBankFrm = True Then FrmJournal.Close() : VCashBankFrm = False
        If VLedgerfrm = True Then Ledgerfrm.Close() : VLedgerfrm = False
        If VFrmBulkDC = True Then FrmBulkDC.Close() : VFrmBulkDC = False
        If VFrmBulkInvoice = True Then FrmBulkInvoice.Close() : VFrmBulkInvoice = False
        If VFrmCylinderHistroy = True Then FrmCylinderHistroy.Close() : VFrmCylinderHistroy = False
        If VfrmOperator = True Then frmOperator.Close() : VfrmOperator = False
        If VFrmOperDepartMent = True Then FrmOperDepartMent.Close() : VFrmOperDepartMent = False
        If VFrmParamControl = True Then FrmParamControl.Close() : VFrmParamControl = False
        If VAreaMaster = True Then AreaMaster.Close() : VAreaMaster = False
        If VfrmCashCounter = True Then frmCashCounter.Close() : VfrmCashCounter = False
        If VfrmBranch = True Then frmBranch.Close() : VfrmBranch = False
        If VFrmOutStandingReport = True Then FrmOutStandingReport.Close() : VFrmOutStandingReport = False
        If VFrmCashChequeReciptsPayments = True Then FrmCashChequeReciptsPayments.Close() : VFrmCashChequeReciptsPayments = False
        If VFrmSuperMarketOutStanding = True Then FrmSuperMarketOutStanding.Close() : VFrmSuperMarketOutStanding = False
        If VFrmOutStandingPayment = True Then FrmOutStandingPayment.Close() : VFrmOutStandingPayment = False
        If VFrmOutStandingMulty = True Then FrmOutStandingMulty.Close() : VFrmOutStandingMulty = False
        If VFrmTagType = True Then FrmGasMaster.Close() : VFrmTagType = False
        If VfrmProduct = True Then FrmCylinderType.Close() : VfrmProduct = False
        If VfrmSubProduct = True Then FrmCylinderMaster.Close() : VfrmSubProduct = False
        If VfrmCategory = True Then frmCategory.Close() : VfrmCategory = False
        If VFrmCylinderRemarks = True Then FrmCylinderRemarks.Close() : VFrmCylinderRemarks = False
        If VFrmRateMaster = True Then FrmCylinderRateMaster.Close() : VFrmRateMaster = False
        If VFrmGasDC = True Then FrmGasDC.Close() : VFrmGasDC = False
        If VFrmGasDeposit = True Then FrmDepositNew.Close() : VFrmGasDeposit = False
        If VFrmGasInvoice = True Then FrmGasInvoice.Close() : VFrmGasInvoice = False
        If VfrmCustomerForm = True Then frmCustomerForm.Close() : VfrmCustomerForm = False
        If VfrmNewSavings = True Then VfrmNewSavings = False
        If VFrmDepartMent = True Then FrmDepartMent.Close() : VFrmDepartMent = False
        If VFrmSecurity = True Then FrmSecurity.Close() : VFrmSecurity = False
        If VFrmDataBaseUtilities = True Then FrmDataBaseUtilities.Close() : VFrmDataBaseUtilities = False

        frmSKSUNMAIN.Close()
        frmSKSUNMAIN.Show()
        frmSKSUNMAIN.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Hides the picture, refreshes menu visibility, restores the main window, and hands year
    ''' selection to that window's cmdyear routine.
    ''' </summary>
    Private Sub MnuYearSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuYearSelect.Click
        Picture1.Visible = False
        VISIBLES()
        ' WindowState 0 is FormWindowState.Normal, which restores the window if it was minimized
        ' or maximized.
        frmSKSUNMAIN.WindowState = 0
        frmSKSUNMAIN.cmdyear()
    End Sub

    Private Sub MnuDataBaseUtility_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDataBaseUtility.Click
        Picture1.Visible = False
        VISIBLES()
        ' In a single-line If, both statements after Else belong to the Else branch. A hidden form
        ' is shown, and an open one is restored and brought to the front.
        If FrmDataBaseUtilities.Visible = False Then FrmDataBaseUtilities.Show() Else FrmDataBaseUtilities.WindowState = FormWindowState.Normal : FrmDataBaseUtilities.BringToFront()

    End Sub

    ''' <summary>
    ''' Opens the security form. Unlike its sibling handlers it is Public, so other code can call it
    ''' directly with any sender and arguments.
    ''' </summary>
    Public Sub MnuSecurityMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSecurityMaster.Click

        If VFrmSecurity = False Then

            ' FormCode is shared by every handler here, so each registration takes the next
            ' number. For example, if it is 4, this view gets 5 and ViewCode becomes 5.
            FormCode = FormCode + 1
            ViewCode = FormCode
            ' Deleting before inserting keeps a single ViewMaster row per node and Tag from this
            ' code, even when the same menu is registered again with a new code.
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuSecurityMaster.Tag), "'", "''") & "'", MainCon)
            ' ViewName holds the menu's Tag and ViewName1 its visible caption, so the caption is
            ' stored alongside the code name.
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuSecurityMaster.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuSecurityMaster.Text, "'", "''") & "')", MainCon)

        End If
        Picture1.Visible = False
        VISIBLES()
        ' Show runs only while the flag is false. The flag is then set and not cleared here, so
        ' later clicks only reset WindowState.
        If VFrmSecurity = False Then FrmSecurity.Show()
        VFrmSecurity = True
        FrmSecurity.WindowState = 0
    End Sub

    ''' <summary>
    ''' Opens the operator form using the same one-time registration and flag pattern as the
    ''' security handler.
    ''' </summary>
    Private Sub MnuOperator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOperator.Click

        If VfrmOperator = False Then
            'for menu options
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuOperator.Tag), "'", "''") & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuOperator.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuOperator.Text, "'", "''") & "')", MainCon)

        End If
        Picture1.Visible = False
        VISIBLES()
        If VfrmOperator = False Then frmOperator.Show()
        VfrmOperator = True
        frmOperator.WindowState = 0
    End Sub

    Private Sub MnuParamControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuParamControl.Click
        ' Parameter control form; it registers and shows once per flag, like the handlers above.
        If VFrmParamControl = False Then
            'for menu options
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuParamControl.Tag), "'", "''") & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuParamControl.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuParamControl.Text, "'", "''") & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmParamControl = False Then FrmParamControl.Show()
        VFrmParamControl = True
        FrmParamControl.WindowState = 0

    End Sub

    Private Sub MnuBranch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuBranch.Click
        ' Only the user named ADMINUSER.A with code 1 gets the branch form. Any other user's click
        ' does nothing and shows no message.
        If UserName = "ADMINUSER.A" And UserCode = 1 Then
            If VfrmBranch = False Then
                'for menu options
                FormCode = FormCode + 1
                ViewCode = FormCode
                SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuBranch.Tag), "'", "''") & "'", MainCon)
                SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuBranch.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuBranch.Text, "'", "''") & "')", MainCon)
            End If
            Picture1.Visible = False
            VISIBLES()
            If VfrmBranch = False Then frmBranch.Show()
            VfrmBranch = True
            frmBranch.WindowState = 0
        End If
    End Sub

    ''' <summary>
    ''' Cash counter form, guarded by VfrmCashCounter in the same way.
    ''' </summary>
    Private Sub MnuCashCounter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCashCounter.Click
        If VfrmCashCounter = False Then
            'for menu options
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuCashCounter.Tag), "'", "''") & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuCashCounter.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuCashCounter.Text, "'", "''") & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VfrmCashCounter = False Then frmCashCounter.Show()
        VfrmCashCounter = True
        frmCashCounter.WindowState = 0
    End Sub


    ''' <summary>
    ''' No flag guard here, so every click registers the view again and advances FormCode. For
    ''' example, three clicks starting at 7 leave it at 10, with only the last code kept in
    ''' ViewMaster.
    ''' </summary>
    Private Sub MnuOpeningBalance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOpeningBalance.Click
        'for menu options
        FormCode = FormCode + 1
        ViewCode = FormCode
        SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuOpeningBalance.Tag), "'", "''") & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuOpeningBalance.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuOpeningBalance.Text, "'", "''") & "')", MainCon)
        'end of Menu options 

        Picture1.Visible = False
        VISIBLES()
        FrmOpeningBalance.Show()
        FrmOpeningBalance.WindowState = 0
        ' Puts the cursor on the Add button so the user can start a new entry at once.
        FrmOpeningBalance.CmdAdd.Focus()

    End Sub

    Private Sub MnuCashBankEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCashBankEntry.Click
        ' The VCashBankFrm flag guards FrmJournalTallyMethod, even though its name matches the
        ' journal form that the logout code closes.
        If VCashBankFrm = False Then
            'for menu options
            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuCashBankEntry.Tag), "'", "''") & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuCashBankEntry.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuCashBankEntry.Text, "'", "''") & "')", MainCon)
            'end of Menu options 
        End If
        Picture1.Visible = False
        VISIBLES()

        If VCashBankFrm = False Then FrmJournalTallyMethod.Show()
        VCashBankFrm = True
        FrmJournalTallyMethod.WindowState = 0
    End Sub

    ''' <summary>
    ''' Area and City share one form, frmarea, and differ only in the label and caption set after it
    ''' is shown. Neither uses a flag, so each click registers a new view code.
    ''' </summary>
    Private Sub MnuArea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuArea.Click
        'for menu options
        FormCode = FormCode + 1
        ViewCode = FormCode
        SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuArea.Tag), "'", "''") & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuArea.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuArea.Text, "'", "''") & "')", MainCon)
        'end of Menu options 
        Picture1.Visible = False
        VISIBLES()
        ' Closing first and then showing gives a newly opened form before the Area label and title
        ' are applied, so a form left open as City is switched to Area.
        frmarea.Close()
        frmarea.Show()
        frmarea.Label1.Text = "AREA"
        frmarea.Text = "AREA MASTER"

    End Sub


    ''' <summary>
    ''' Same steps as the Area handler, but the shared form is labelled CITY and titled CITY MASTER.
    ''' </summary>
    Private Sub MnuCity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCity.Click
        FormCode = FormCode + 1
        ViewCode = FormCode
        SKCREATE("Delete from ViewMaster where node_Id='" & Replace(Trim(Node_Id), "'", "''") & "' and ViewName='" & Replace(CStr(MnuCity.Tag), "'", "''") & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & Replace(CStr(MnuCity.Tag), "'", "''") & "'," & Val(FormCode) & ",'" & Replace(Trim(Node_Id), "'", "''") & "','" & Replace(MnuCity.Text, "'", "''") & "')", MainCon)
        ' end of Menu options 
        Picture1.Visible = False
        VISIBLES()
        frmarea.Close()
        frmarea.Show()
        frmarea.Label1.Text = "CITY"
        frmarea.Text = "CITY MASTER"

    End Sub


End Class
