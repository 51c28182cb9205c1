' Menu click handlers on the main form that open outstanding-payment, bank receipt and payment,
' gas, cylinder, category, remark and rate forms. Each handler follows the same path. If its
' form's V-prefixed flag is False, it bumps the shared conset.FormCode, copies that value to
' conset.ViewCode, and hands a Delete and then an Insert on ViewMaster, keyed by this node and the
' menu's Tag, to SKCREATE over MainCon. It then hides Picture1, calls VISIBLES, shows the form
' only while the flag is still False, sets the flag True and restores the form to Normal. Both
' outstanding handlers also set conset.SeleProjectCode from the trimmed, upper-cased compcode
' before the form is shown.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens FrmOutStandingPayment, registering its view and picking a project code first; this is
    ''' the one handler here that checks its menu item's visibility.
    ''' </summary>
    Private Sub MnuSuperMarketOutStandPayment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSuperMarketOutStandPayment.Click
        ' When the menu item is hidden, the handler returns here before FormCode changes, so no
        ' ViewMaster statement is sent and no form is shown.
        If MnuSuperMarketOutStandPayment.Visible = False Then Exit Sub
        If VFrmOutStandingPayment = False Then
            ' Every handler here shares FormCode, so each first-time open takes the next number:
            ' with FormCode at 5, it becomes 6 and the view is registered under 6.
            conset.FormCode = conset.FormCode + 1
            conset.ViewCode = conset.FormCode
            ' Node_Id is trimmed both here and in the Insert, so the Delete matches the same node
            ' and Tag key that the Insert writes, leaving one row for this menu per node rather
            ' than one per open.
            SKCREATE("Delete from ViewMaster where node_Id='" + Trim(conset.Node_Id) + "' and ViewName='" & MnuSuperMarketOutStandPayment.Tag & "'", MainCon)
            ' Tag is the ViewName key and Text is stored as ViewName1. The ViewCode column takes
            ' FormCode, which conset.ViewCode is set to above.
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuSuperMarketOutStandPayment.Tag & "'," & Val(conset.FormCode) & ",'" & (Trim(conset.Node_Id)) & "','" & MnuSuperMarketOutStandPayment.Text & "')", MainCon)

        End If

        ' The first matching branch wins, and each test compares the trimmed, upper-cased
        ' compcode, so " srr06 " becomes SRR06 and sets 14. This chain has no branch for SRR13
        ' through SRR23, so SRR13 falls to the Else and gets 8 here, while the general handler
        ' gives it 13.
        If UCase(Trim(compcode)) = "AEJ12" Then
            conset.SeleProjectCode = 9
        ElseIf UCase(Trim(compcode)) = "SKSRR" Then
            conset.SeleProjectCode = 3
        ElseIf UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "DDDDD" Then
            conset.SeleProjectCode = 4
        ElseIf UCase(Trim(compcode)) = "SRR03" Or UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR12" Or UCase(Trim(compcode)) = "SRR05" Or UCase(Trim(compcode)) = "SRR09" Then
            conset.SeleProjectCode = 13
        ElseIf UCase(Trim(compcode)) = "SRR06" Then
            conset.SeleProjectCode = 14
        ElseIf UCase(Trim(compcode)) = "SRR24" Then
            conset.SeleProjectCode = 16
        ElseIf UCase(Trim(compcode)) = "SRR01" Or UCase(Trim(compcode)) = "CCCCC" Then
            conset.SeleProjectCode = 11
        Else
            ' Any compcode not listed above, including an empty one, gets 8.
            conset.SeleProjectCode = 8
        End If
        ' Picture1 is hidden and VISIBLES runs on every click, not just the first, and always
        ' before the form is shown.
        Picture1.Visible = False
        VISIBLES()
        ' Show is called only while the flag is False, and the flag is set right after, so later
        ' clicks skip both the ViewMaster statements and Show and only reach the WindowState line.
        If VFrmOutStandingPayment = False Then FrmOutStandingPayment.Show()
        VFrmOutStandingPayment = True
        ' Setting Normal on every click restores the form if it was minimised or maximised after
        ' it was opened.
        FrmOutStandingPayment.WindowState = FormWindowState.Normal
    End Sub
    ''' <summary>
    ''' Same open path for FrmChequeReciptsPayments, guarded by VFrmChequeReciptsPayments, with no
    ''' visibility check and no project code.
    ''' </summary>
    Private Sub MnuBankReceiptsPayments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuBankReceiptsPayments.Click
        If VFrmChequeReciptsPayments = False Then
            conset.FormCode = conset.FormCode + 1
            conset.ViewCode = conset.FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" + Trim(conset.Node_Id) + "' and ViewName='" & MnuBankReceiptsPayments.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuBankReceiptsPayments.Tag & "'," & Val(conset.FormCode) & ",'" & (Trim(conset.Node_Id)) & "','" & MnuBankReceiptsPayments.Text & "')", MainCon)

        End If

        Picture1.Visible = False
        VISIBLES()
        If VFrmChequeReciptsPayments = False Then FrmChequeReciptsPayments.Show()
        VFrmChequeReciptsPayments = True
        FrmChequeReciptsPayments.WindowState = FormWindowState.Normal

    End Sub
    ''' <summary>
    ''' Opens FrmOutStandingMulty; it registers its view the same way as the payment handler but has
    ''' no visibility check.
    ''' </summary>
    Private Sub MnuSuperMarketOutStandGeneral_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSuperMarketOutStandGeneral.Click
        If VFrmOutStandingMulty = False Then
            conset.FormCode = conset.FormCode + 1
            conset.ViewCode = conset.FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" + Trim(conset.Node_Id) + "' and ViewName='" & MnuSuperMarketOutStandGeneral.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuSuperMarketOutStandGeneral.Tag & "'," & Val(conset.FormCode) & ",'" & (Trim(conset.Node_Id)) & "','" & MnuSuperMarketOutStandGeneral.Text & "')", MainCon)
        End If

        If UCase(Trim(compcode)) = "AEJ12" Then
            conset.SeleProjectCode = 9
        ElseIf UCase(Trim(compcode)) = "SKSRR" Then
            conset.SeleProjectCode = 3
        ElseIf UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "DDDDD" Then
            conset.SeleProjectCode = 4
        ElseIf UCase(Trim(compcode)) = "SRR03" Or UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR12" Or UCase(Trim(compcode)) = "SRR05" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Then
            conset.SeleProjectCode = 13
        ElseIf UCase(Trim(compcode)) = "SRR06" Then
            conset.SeleProjectCode = 14
        ElseIf UCase(Trim(compcode)) = "SRR01" Or UCase(Trim(compcode)) = "CCCCC" Then
            conset.SeleProjectCode = 11
        ElseIf UCase(Trim(compcode)) = "SRR24" Then
            conset.SeleProjectCode = 16
        Else
            conset.SeleProjectCode = 8
        End If

        Picture1.Visible = False
        VISIBLES()
        If VFrmOutStandingMulty = False Then FrmOutStandingMulty.Show()
        VFrmOutStandingMulty = True
        FrmOutStandingMulty.WindowState = FormWindowState.Normal

    End Sub

    ''' <summary>
    ''' The flag checked here is VFrmTagType, while the form shown is FrmGasMaster, so any other
    ''' code that sets or clears VFrmTagType also decides whether this menu reopens the form and
    ''' rewrites its ViewMaster row.
    ''' </summary>
    Private Sub MnuGasMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGasMaster.Click
        If VFrmTagType = False Then
            conset.FormCode = conset.FormCode + 1
            conset.ViewCode = conset.FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" + Trim(conset.Node_Id) + "' and ViewName='" & MnuGasMaster.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuGasMaster.Tag & "'," & Val(conset.FormCode) & ",'" & (Trim(conset.Node_Id)) & "','" & MnuGasMaster.Text & "')", MainCon)

        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmTagType = False Then FrmGasMaster.Show()
        VFrmTagType = True
        FrmGasMaster.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' FrmCylinderType is guarded by VfrmProduct, so the state of that flag elsewhere controls
    ''' whether this handler calls Show.
    ''' </summary>
    Private Sub MnuCylinderType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCylinderType.Click
        If VfrmProduct = False Then
            conset.FormCode = conset.FormCode + 1
            conset.ViewCode = conset.FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" + Trim(conset.Node_Id) + "' and ViewName='" & MnuCylinderType.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuCylinderType.Tag & "'," & Val(conset.FormCode) & ",'" & (Trim(conset.Node_Id)) & "','" & MnuCylinderType.Text & "')", MainCon)

        End If
        Picture1.Visible = False
        VISIBLES()
        If VfrmProduct = False Then FrmCylinderType.Show()
        VfrmProduct = True
        FrmCylinderType.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' FrmCylinderMaster is guarded by VfrmSubProduct and follows the same once-only rule.
    ''' </summary>
    Private Sub MnuCylinder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCylinder.Click
        If VfrmSubProduct = False Then
            conset.FormCode = conset.FormCode + 1
            conset.ViewCode = conset.FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" + Trim(conset.Node_Id) + "' and ViewName='" & MnuCylinder.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuCylinder.Tag & "'," & Val(conset.FormCode) & ",'" & (Trim(conset.Node_Id)) & "','" & MnuCylinder.Text & "')", MainCon)

        End If
        Picture1.Visible = False
        VISIBLES()
        If VfrmSubProduct = False Then FrmCylinderMaster.Show()
        VfrmSubProduct = True
        FrmCylinderMaster.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Opens frmCategory under VfrmCategory, using the common ViewMaster and show-once steps.
    ''' </summary>
    Private Sub MnuPCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPCategory.Click
        If VfrmCategory = False Then
            conset.FormCode = conset.FormCode + 1
            conset.ViewCode = conset.FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" + Trim(conset.Node_Id) + "' and ViewName='" & MnuPCategory.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuPCategory.Tag & "'," & Val(conset.FormCode) & ",'" & (Trim(conset.Node_Id)) & "','" & MnuPCategory.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VfrmCategory = False Then frmCategory.Show()
        VfrmCategory = True
        frmCategory.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Opens FrmCylinderRemarks, guarded by VFrmCylinderRemarks, with the same order of
    ''' registration, VISIBLES, Show and restore.
    ''' </summary>
    Private Sub MnuCylinderRemarks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCylinderRemarks.Click
        If VFrmCylinderRemarks = False Then
            conset.FormCode = conset.FormCode + 1
            conset.ViewCode = conset.FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" + Trim(conset.Node_Id) + "' and ViewName='" & MnuCylinderRemarks.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuCylinderRemarks.Tag & "'," & Val(conset.FormCode) & ",'" & (Trim(conset.Node_Id)) & "','" & MnuCylinderRemarks.Text & "')", MainCon)
        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmCylinderRemarks = False Then FrmCylinderRemarks.Show()
        VFrmCylinderRemarks = True
        FrmCylinderRemarks.WindowState = FormWindowState.Normal

    End Sub

    Private Sub MnuRateMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRateMaster.Click
        If VFrmRateMaster = False Then
            conset.FormCode = conset.FormCode + 1
            conset.ViewCode = conset.FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" + Trim(conset.Node_Id) + "' and ViewName='" & MnuRateMaster.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuRateMaster.Tag & "'," & Val(conset.FormCode) & ",'" & (Trim(conset.Node_Id)) & "','" & MnuRateMaster.Text & "')", MainCon)
        End If

        Picture1.Visible = False
        VISIBLES()

        ' The rate menu shows FrmCylinderRateMaster. As in every handler here, the flag becomes
        ' True only after Show, so the first click both registers the view and opens the form.
        If VFrmRateMaster = False Then FrmCylinderRateMaster.Show()
        VFrmRateMaster = True
        FrmCylinderRateMaster.WindowState = FormWindowState.Normal
    End Sub

End Class
