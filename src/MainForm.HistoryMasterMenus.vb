' Opens the back-office screens from the main menu and keeps a per-node history of them in
' ViewMaster, so the user can step back and forth or pick one from the DataProduct grid. Each open
' handler raises FormCode, deletes any older row for its menu Tag, and inserts a new row with that
' FormCode. Next, Previous and the grid only find a view name in ViewMaster. MenuVisibleShow then
' searches SKMainMenu and calls PerformClick on the matching item, so the same open handler runs
' again. Callers must reset MenuShow and StrMenuName before each search, because both are shared
' form fields.
Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Environment
Partial Public Class MainForm

    Inherits System.Windows.Forms.Form

    Private Sub MnuOperDepartment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOperDepartment.Click

        ' The flag marks the screen as open. While it is true, a click adds no history row and
        ' does not call Show again; it only restores the window from minimised or maximised.
        If VFrmOperDepartMent = False Then

            FormCode = FormCode + 1
            ViewCode = FormCode
            ' Deleting before inserting leaves one row per Tag and node. Reopening a screen moves
            ' it to the end: if FormCode was 5, Area Master gets row 6 and its old row disappears.
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuOperDepartment.Tag & "'", MainCon)
            ' The ViewCode column takes FormCode, not ViewCode, so Next and Previous walk the
            ' order in which screens were opened. ViewCode is set to the new FormCode.
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuOperDepartment.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuOperDepartment.Text & "')", MainCon)

        End If
        ' These run on every click, even when the screen is already open, so the picture is hidden
        ' and VISIBLES is called either way.
        Picture1.Visible = False
        VISIBLES()
        If VFrmOperDepartMent = False Then

            FrmOperDepartMent.Show()
        End If

        VFrmOperDepartMent = True

        FrmOperDepartMent.WindowState = FormWindowState.Normal
    End Sub

    Private Sub MnuSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSetup.Click
        ' Dir returns an empty string when the file is absent, so the message box shows instead of
        ' a Shell call that would fail. Shell starts the program and returns at once.
        If Not Dir(SKCurDir & "\SKDATASETUP.EXE") = "" Then
            Shell(SKCurDir & "\SKDATASETUP.EXE", AppWinStyle.NormalFocus)
        Else
            MsgBox(SKCurDir & "\SKDATASETUP.EXE  File Not Found")
        End If

    End Sub

    Private Sub MnuCashReceiptsPayments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCashReceiptsPayments.Click

        ' This follows the same open-once pattern as the department screen, with its own flag and
        ' Tag.
        If VFrmCashChequeReciptsPayments = False Then

            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuCashReceiptsPayments.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuCashReceiptsPayments.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuCashReceiptsPayments.Text & "')", MainCon)

        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmCashChequeReciptsPayments = False Then


            FrmCashChequeReciptsPayments.Show()
        End If

        VFrmCashChequeReciptsPayments = True

        FrmCashChequeReciptsPayments.WindowState = FormWindowState.Normal
    End Sub



    ''' <summary>
    ''' This finds the nearest history entry after the current ViewCode. For example, with ViewCode
    ''' 3 and rows 2, 4 and 6, the ascending order puts 4 first, and only that first row is read.
    ''' </summary>
    Private Sub MnuNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        MenuShow = False
        StrMenuName = ""
        Dim RDMENU As SqlDataReader

        RDMENU = SKDATA("Select * from ViewMaster where viewcode>" & ViewCode & " and Node_Id='" & Trim(Node_Id) & "' Order by ViewCode", MainCon)
        ' When no later row exists, StrMenuName stays empty, ViewCode is unchanged and nothing
        ' opens.
        If RDMENU.Read = True Then
            StrMenuName = Trim(RDMENU!ViewName & "")
            ' Val turns a null ViewCode into 0 after the concatenation with an empty string. This
            ' value is later overwritten if the clicked handler finds its screen closed, because
            ' the handler then sets ViewCode to the new FormCode.
            ViewCode = Val(RDMENU!ViewCode & "")
        End If
        ' The reader is closed before the menu click, because the clicked handler may write to
        ' ViewMaster through the same MainCon.
        RDMENU.Close()

        If Not Trim(StrMenuName) = "" Then
            MenuVisibleShow(lblUserCode.Text)
        End If

    End Sub

    Private Sub MnuPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        MenuShow = False
        StrMenuName = ""
        Dim RDMENU As SqlDataReader

        ' This mirrors Next. The descending order makes the first row read the nearest earlier
        ' entry: with ViewCode 3 and rows 1 and 2, it picks 2.
        RDMENU = SKDATA("Select * from ViewMaster where viewcode<" & ViewCode & " and Node_Id='" & Trim(Node_Id) & "' Order by ViewCode desc", MainCon)
        If RDMENU.Read = True Then
            StrMenuName = Trim(RDMENU!ViewName & "")
            ViewCode = Val(RDMENU!ViewCode & "")
        End If
        RDMENU.Close()

        If Not Trim(StrMenuName) = "" Then
            MenuVisibleShow(lblUserCode.Text)
        End If


    End Sub

    ''' <summary>
    ''' This returns whether a visible item whose Tag equals StrMenuName was found and clicked. The
    ''' user code from lblUserCode.Text is converted to Double. If an error occurs, a message is
    ''' shown and the function returns False.
    ''' </summary>
    Private Function MenuVisibleShow(ByVal StrUserCode As Double) As Boolean
        On Error GoTo ERR_HAND
        For Each Item As System.Windows.Forms.MenuItem In SKMainMenu.MenuItems
            ' Once MenuShow turns true, the remaining top-level menus are skipped, so at most one
            ' item is clicked.
            If Not MenuShow Then ScanSubItemsShow(Item, StrUserCode)
        Next
        Return MenuShow
        Exit Function
ERR_HAND:
        MsgBox(Err.Description)

    End Function

    ''' <summary>
    ''' This is a depth-first search of one menu branch, and it stops everywhere as soon as MenuShow
    ''' is set.
    ''' </summary>
    Private Sub ScanSubItemsShow(ByVal menuItem As System.Windows.Forms.MenuItem, ByVal StrUserCode As Double)
        On Error GoTo ERR_HAND
        ' The Tag is trimmed and both sides are upper-cased, so the case of the stored ViewName
        ' does not matter. A hidden item never matches, but its sub-items are still searched.
        If UCase(Trim(menuItem.Tag & "")) = UCase(StrMenuName) And menuItem.Visible Then
            MenuShow = True
            ' MenuShow is set before PerformClick, so the handler's work cannot lead to a second
            ' match in this search.
            menuItem.PerformClick()
            Exit Sub
        End If
        For Each SubItem As System.Windows.Forms.MenuItem In menuItem.MenuItems
            If Not MenuShow Then ScanSubItemsShow(SubItem, StrUserCode)
        Next
        Exit Sub
ERR_HAND:
        MsgBox(Err.Description)
    End Sub

    Private Sub DataProduct_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataProduct.DoubleClick

        With DataProduct
            MenuShow = False
            StrMenuName = ""
            ' The view name comes from the selected grid row. Concatenating with an empty string
            ' turns a null cell into an empty string, which then skips the search.
            StrMenuName = Trim(.Item("ViewName", .CurrentCell.RowIndex).Value & "")
            ' ViewCode moves to the chosen row, so Next and Previous continue from there unless
            ' the opened handler assigns a new FormCode.
            ViewCode = Val(Trim(.Item("ViewCode", .CurrentCell.RowIndex).Value & ""))
            If Not Trim(StrMenuName) = "" Then
                MenuVisibleShow(lblUserCode.Text)
            End If
        End With
    End Sub

    Private Sub DataProduct_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            With DataProduct
                MenuShow = False
                StrMenuName = ""
                StrMenuName = Trim(.Item("ViewName", .CurrentCell.RowIndex).Value & "")
                ViewCode = Val(Trim(.Item("ViewCode", .CurrentCell.RowIndex).Value & ""))
                If Not Trim(StrMenuName) = "" Then
                    MenuVisibleShow(lblUserCode.Text)
                End If
                ' As in the invoices' DC lists: Mono's move down after this handler would add a
                ' row that the next ViewSet loses. A screen opened, so ViewSet binds it again.
                If MenuShow Then .CurrentCell = Nothing
            End With
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one has no open flag. Every click adds a new history row.
    ''' </summary>
    Private Sub MnuOperatorLogRelease_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOperatorLogRelease.Click
        FormCode = FormCode + 1
        ViewCode = FormCode
        SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuOperatorLogRelease.Tag & "'", MainCon)
        SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuOperatorLogRelease.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuOperatorLogRelease.Text & "')", MainCon)

        Picture1.Visible = False
        VISIBLES()
        ' The screen is closed before Show, so each click reopens it rather than only restoring
        ' its window.
        FrmOperLogRelease.Close()
        FrmOperLogRelease.Show()

    End Sub

    Private Sub MnuAreaMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAreaMaster.Click

        ' This is the same guarded pattern. Only the first click while the flag is false records
        ' history and calls Show.
        If VAreaMaster = False Then

            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuAreaMaster.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuAreaMaster.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuAreaMaster.Text & "')", MainCon)

        End If
        Picture1.Visible = False
        VISIBLES()
        If VAreaMaster = False Then


            AreaMaster.Show()
        End If

        VAreaMaster = True

        AreaMaster.WindowState = FormWindowState.Normal
    End Sub


    Private Sub MnuCustomerMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCustomerMaster.Click

        If VCustomerform = False Then

            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuCustomerMaster.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuCustomerMaster.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuCustomerMaster.Text & "')", MainCon)

        End If
        Picture1.Visible = False
        VISIBLES()
        If VCustomerform = False Then


            FrmCustomerHeadMaster.Show()
        End If

        VCustomerform = True

        FrmCustomerHeadMaster.WindowState = FormWindowState.Normal
    End Sub

    Private Sub MnuSupplierMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSupplierMaster.Click

        If VFrmSupplierMaster = False Then

            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuSupplierMaster.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuSupplierMaster.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuSupplierMaster.Text & "')", MainCon)

        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmSupplierMaster = False Then


            FrmSupplierMaster.Show()
        End If

        VFrmSupplierMaster = True

        FrmSupplierMaster.WindowState = FormWindowState.Normal
    End Sub

    Private Sub MnuAccountHead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAccountHead.Click

        If VFrmAccountHead = False Then

            FormCode = FormCode + 1
            ViewCode = FormCode
            SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuAccountHead.Tag & "'", MainCon)
            SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuAccountHead.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuAccountHead.Text & "')", MainCon)

        End If
        Picture1.Visible = False
        VISIBLES()
        If VFrmAccountHead = False Then


            FrmAcHeadMaster.Show()
        End If

        VFrmAccountHead = True

        FrmAcHeadMaster.WindowState = FormWindowState.Normal
    End Sub


    Private Sub MnuSuperMarketOutStandReceipts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSuperMarketOutStandReceipts.Click

        ' The Visible check makes a hidden menu item do nothing, even when it is reached through
        ' code rather than a user click.
        If MnuSuperMarketOutStandReceipts.Visible = True Then


            If VFrmSuperMarketOutStanding = False Then

                FormCode = FormCode + 1
                ViewCode = FormCode
                SKCREATE("Delete from ViewMaster where node_Id='" & Trim(Node_Id) & "' and ViewName='" & MnuSuperMarketOutStandReceipts.Tag & "'", MainCon)
                SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & MnuSuperMarketOutStandReceipts.Tag & "'," & Val(FormCode) & ",'" & Trim(Node_Id) & "','" & MnuSuperMarketOutStandReceipts.Text & "')", MainCon)

            End If

            ' SeleProjectCode is chosen from the trimmed, upper-cased compcode on every click,
            ' before the screen is shown. For example, " srr24 " becomes "SRR24" and gives 16.
            If UCase(Trim(compcode)) = "AEJ12" Then
                SeleProjectCode = 9

            ElseIf UCase(Trim(compcode)) = "SKSRR" Then
                SeleProjectCode = 3

            ElseIf UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "DDDDD" Then
                SeleProjectCode = 4

            ElseIf UCase(Trim(compcode)) = "SRR03" Or UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR12" Or UCase(Trim(compcode)) = "SRR05" Or UCase(Trim(compcode)) = "SRR09" Then
                SeleProjectCode = 13

            ElseIf UCase(Trim(compcode)) = "SRR01" Or UCase(Trim(compcode)) = "SRR06" Then
                SeleProjectCode = 14
            ElseIf UCase(Trim(compcode)) = "SRR24" Then
                SeleProjectCode = 16

            ElseIf UCase(Trim(compcode)) = "SRR01" Or UCase(Trim(compcode)) = "CCCCC" Then
                SeleProjectCode = 11


            Else
                ' Any company code not listed in the branches above falls through to project code
                ' 8.
                SeleProjectCode = 8
            End If

            Picture1.Visible = False
            VISIBLES()
            If VFrmSuperMarketOutStanding = False Then


                FrmSuperMarketOutStanding.Show()
            End If

            VFrmSuperMarketOutStanding = True

            ' The window is restored only inside the Visible check, so a hidden menu leaves the
            ' screen's state unchanged.
            FrmSuperMarketOutStanding.WindowState = FormWindowState.Normal
        End If
    End Sub


End Class
