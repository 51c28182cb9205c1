' Menu click handlers on the main form that record which view the current node opened and then
' open the matching window. Each handler adds one to the shared conset.FormCode, copies it into
' ViewCode, deletes any ViewMaster row for this node and the menu item's Tag, then inserts a fresh
' row holding the new code, the node id, the Tag and the menu Text. Every string value passes
' through SqlText before it is joined into the SQL. The report menus each set rep to their own
' number from 1 to 12 before reopening reportform. The year-end and department menus use a flag in
' conset so that only the first click logs the view and shows the form, and later clicks restore
' the existing window.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Converts the value with CStr and doubles every single quote, so the text cannot close the
    ''' quoted SQL literal it is placed in. For example, O'Neil becomes O''Neil, which the database
    ''' reads back as O'Neil. A Tag that is not a string is converted to its string form first.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return Replace(CStr(value), "'", "''")
    End Function

    Private Sub MnuCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCategory.Click
        ' FormCode only ever rises here, so each click produces a higher code than the one before.
        ' For example, FormCode 4 becomes 5, and 5 is both the new ViewCode and the number written
        ' into ViewMaster below.
        conset.FormCode = conset.FormCode + 1
        conset.ViewCode = conset.FormCode

        ' The delete runs before the insert so that, for these handlers, a node keeps one
        ' ViewMaster row per view name. Without it, every repeated click would add another row
        ' with the same name.
        conset.SKCREATE("Delete from ViewMaster where node_Id='" + SqlText(Trim(conset.Node_Id)) + "' and ViewName='" & SqlText(MnuCategory.Tag) & "'", conset.MainCon)
        ' ViewName comes from the Tag and ViewName1 from the caption text. ViewCode is written
        ' unquoted as a number, while the node id is trimmed the same way as in the delete, so
        ' both statements match the same key.
        conset.SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlText(MnuCategory.Tag) & "'," & Val(conset.FormCode) & ",'" & SqlText(Trim(conset.Node_Id)) & "','" & SqlText(MnuCategory.Text) & "')", conset.MainCon)

        ' Hides the picture and calls VISIBLES before the child window appears.
        Picture1.Visible = False
        VISIBLES()
        ' Close then Show runs the form's close and show paths on every click, even when the
        ' window is already open.
        frmarea.Close()
        frmarea.Show()
        ' The caption and label are set after Show, so they replace whatever text the form sets
        ' while it loads.
        frmarea.Label1.Text = "CATEGORY"
        frmarea.Text = "ADDRESS CATEGORY MASTER"

    End Sub

    Private Sub MnuNameWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuNameWise.Click
        conset.FormCode = conset.FormCode + 1
        conset.ViewCode = conset.FormCode

        ' Same delete-then-insert logging as the category menu, keyed by this item's Tag.
        conset.SKCREATE("Delete from ViewMaster where node_Id='" + SqlText(Trim(conset.Node_Id)) + "' and ViewName='" & SqlText(MnuNameWise.Tag) & "'", conset.MainCon)
        conset.SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlText(MnuNameWise.Tag) & "'," & Val(conset.FormCode) & ",'" & SqlText(Trim(conset.Node_Id)) & "','" & SqlText(MnuNameWise.Text) & "')", conset.MainCon)

        ' rep tells which report ordering was chosen; it must be assigned before reportform is
        ' shown. Each report handler uses a distinct value, 1 through 12, so renumbering one means
        ' keeping every reader of rep in step.
        rep = 1
        Picture1.Visible = False
        VISIBLES()
        ' Closing first lets the report window open again with the new rep value, even when it is
        ' already open with another one.
        reportform.Close()
        reportform.Show()

    End Sub

    Private Sub MnuSofWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSofWise.Click
        conset.FormCode = conset.FormCode + 1
        conset.ViewCode = conset.FormCode

        conset.SKCREATE("Delete from ViewMaster where node_Id='" + SqlText(Trim(conset.Node_Id)) + "' and ViewName='" & SqlText(MnuSofWise.Tag) & "'", conset.MainCon)
        conset.SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlText(MnuSofWise.Tag) & "'," & Val(conset.FormCode) & ",'" & SqlText(Trim(conset.Node_Id)) & "','" & SqlText(MnuSofWise.Text) & "')", conset.MainCon)

        ' Value 2 marks this menu's report choice.
        rep = 2
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()

    End Sub

    Private Sub MnuCofWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCofWise.Click
        conset.FormCode = conset.FormCode + 1
        conset.ViewCode = conset.FormCode

        conset.SKCREATE("Delete from ViewMaster where node_Id='" + SqlText(Trim(conset.Node_Id)) + "' and ViewName='" & SqlText(MnuCofWise.Tag) & "'", conset.MainCon)
        conset.SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlText(MnuCofWise.Tag) & "'," & Val(conset.FormCode) & ",'" & SqlText(Trim(conset.Node_Id)) & "','" & SqlText(MnuCofWise.Text) & "')", conset.MainCon)

        ' Value 3 marks this menu's report choice.
        rep = 3
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()

    End Sub

    Private Sub MnuDoorNoWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDoorNoWise.Click
        conset.FormCode = conset.FormCode + 1
        conset.ViewCode = conset.FormCode

        conset.SKCREATE("Delete from ViewMaster where node_Id='" + SqlText(Trim(conset.Node_Id)) + "' and ViewName='" & SqlText(MnuDoorNoWise.Tag) & "'", conset.MainCon)
        conset.SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlText(MnuDoorNoWise.Tag) & "'," & Val(conset.FormCode) & ",'" & SqlText(Trim(conset.Node_Id)) & "','" & SqlText(MnuDoorNoWise.Text) & "')", conset.MainCon)

        ' Value 4 marks the door-number choice.
        rep = 4
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()

    End Sub

    Private Sub MnuAddress1Wise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAddress1Wise.Click
        conset.FormCode = conset.FormCode + 1
        conset.ViewCode = conset.FormCode

        conset.SKCREATE("Delete from ViewMaster where node_Id='" + SqlText(Trim(conset.Node_Id)) + "' and ViewName='" & SqlText(MnuAddress1Wise.Tag) & "'", conset.MainCon)
        conset.SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlText(MnuAddress1Wise.Tag) & "'," & Val(conset.FormCode) & ",'" & SqlText(Trim(conset.Node_Id)) & "','" & SqlText(MnuAddress1Wise.Text) & "')", conset.MainCon)

        ' Values 5, 6 and 7 mark the three address-line choices, in the order of their menu items.
        rep = 5
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()

    End Sub

    Private Sub MnuAddress2Wise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAddress2Wise.Click
        conset.FormCode = conset.FormCode + 1
        conset.ViewCode = conset.FormCode

        conset.SKCREATE("Delete from ViewMaster where node_Id='" + SqlText(Trim(conset.Node_Id)) + "' and ViewName='" & SqlText(MnuAddress2Wise.Tag) & "'", conset.MainCon)
        conset.SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlText(MnuAddress2Wise.Tag) & "'," & Val(conset.FormCode) & ",'" & SqlText(Trim(conset.Node_Id)) & "','" & SqlText(MnuAddress2Wise.Text) & "')", conset.MainCon)

        rep = 6
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()

    End Sub

    Private Sub MnuAddress3Wise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAddress3Wise.Click
        conset.FormCode = conset.FormCode + 1
        conset.ViewCode = conset.FormCode

        conset.SKCREATE("Delete from ViewMaster where node_Id='" + SqlText(Trim(conset.Node_Id)) + "' and ViewName='" & SqlText(MnuAddress3Wise.Tag) & "'", conset.MainCon)
        conset.SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlText(MnuAddress3Wise.Tag) & "'," & Val(conset.FormCode) & ",'" & SqlText(Trim(conset.Node_Id)) & "','" & SqlText(MnuAddress3Wise.Text) & "')", conset.MainCon)

        rep = 7
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()

    End Sub

    Private Sub MnuAreaWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAreaWise.Click
        conset.FormCode = conset.FormCode + 1
        conset.ViewCode = conset.FormCode

        conset.SKCREATE("Delete from ViewMaster where node_Id='" + SqlText(Trim(conset.Node_Id)) + "' and ViewName='" & SqlText(MnuAreaWise.Tag) & "'", conset.MainCon)
        conset.SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlText(MnuAreaWise.Tag) & "'," & Val(conset.FormCode) & ",'" & SqlText(Trim(conset.Node_Id)) & "','" & SqlText(MnuAreaWise.Text) & "')", conset.MainCon)

        ' Value 8 marks the area choice.
        rep = 8
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()

    End Sub

    Private Sub MnuCityWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCityWise.Click
        conset.FormCode = conset.FormCode + 1
        conset.ViewCode = conset.FormCode

        conset.SKCREATE("Delete from ViewMaster where node_Id='" + SqlText(Trim(conset.Node_Id)) + "' and ViewName='" & SqlText(MnuCityWise.Tag) & "'", conset.MainCon)
        conset.SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlText(MnuCityWise.Tag) & "'," & Val(conset.FormCode) & ",'" & SqlText(Trim(conset.Node_Id)) & "','" & SqlText(MnuCityWise.Text) & "')", conset.MainCon)

        ' Value 9 marks the city choice.
        rep = 9
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()


    End Sub

    Private Sub MnuPhoneNoWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPhoneNoWise.Click
        conset.FormCode = conset.FormCode + 1
        conset.ViewCode = conset.FormCode

        conset.SKCREATE("Delete from ViewMaster where node_Id='" + SqlText(Trim(conset.Node_Id)) + "' and ViewName='" & SqlText(MnuPhoneNoWise.Tag) & "'", conset.MainCon)
        conset.SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlText(MnuPhoneNoWise.Tag) & "'," & Val(conset.FormCode) & ",'" & SqlText(Trim(conset.Node_Id)) & "','" & SqlText(MnuPhoneNoWise.Text) & "')", conset.MainCon)

        ' Values 10 and 11 mark the phone and cell number choices.
        rep = 10
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()

    End Sub

    Private Sub MnuCellNoWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCellNoWise.Click
        conset.FormCode = conset.FormCode + 1
        conset.ViewCode = conset.FormCode

        conset.SKCREATE("Delete from ViewMaster where node_Id='" + SqlText(Trim(conset.Node_Id)) + "' and ViewName='" & SqlText(MnuCellNoWise.Tag) & "'", conset.MainCon)
        conset.SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlText(MnuCellNoWise.Tag) & "'," & Val(conset.FormCode) & ",'" & SqlText(Trim(conset.Node_Id)) & "','" & SqlText(MnuCellNoWise.Text) & "')", conset.MainCon)

        rep = 11
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()


    End Sub

    Private Sub MnuCategoryWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCategoryWise.Click
        conset.FormCode = conset.FormCode + 1
        conset.ViewCode = conset.FormCode

        conset.SKCREATE("Delete from ViewMaster where node_Id='" + SqlText(Trim(conset.Node_Id)) + "' and ViewName='" & SqlText(MnuCategoryWise.Tag) & "'", conset.MainCon)
        conset.SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlText(MnuCategoryWise.Tag) & "'," & Val(conset.FormCode) & ",'" & SqlText(Trim(conset.Node_Id)) & "','" & SqlText(MnuCategoryWise.Text) & "')", conset.MainCon)

        ' Value 12 marks the category choice and is the highest number these handlers set.
        rep = 12
        Picture1.Visible = False
        VISIBLES()
        reportform.Close()
        reportform.Show()


    End Sub

    Private Sub MnuYearEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuYearEnd.Click


        ' The flag is still False only on the first click. Only then are FormCode advanced and the
        ' view logged, so later clicks leave ViewMaster and the counter untouched.
        If conset.VfrmYearEnd = False Then
            conset.FormCode = conset.FormCode + 1
            conset.ViewCode = conset.FormCode

            conset.SKCREATE("Delete from ViewMaster where node_Id='" + SqlText(Trim(conset.Node_Id)) + "' and ViewName='" & SqlText(MnuYearEnd.Tag) & "'", conset.MainCon)
            conset.SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlText(MnuYearEnd.Tag) & "'," & Val(conset.FormCode) & ",'" & SqlText(Trim(conset.Node_Id)) & "','" & SqlText(MnuYearEnd.Text) & "')", conset.MainCon)

        End If

        ' These steps run on every click, whether or not the form is already open.
        Picture1.Visible = False
        VISIBLES()

        ' Show is skipped once the flag is set, so repeated clicks do not show the form again.
        If conset.VfrmYearEnd = False Then
            frmYearEnd.Show()
        End If
        ' The flag is set only after both checks above. Setting it earlier would make the first
        ' click skip both the logging and the Show.
        conset.VfrmYearEnd = True
        ' On later clicks this brings a minimized window back to normal size, since Show is no
        ' longer called.
        frmYearEnd.WindowState = FormWindowState.Normal

    End Sub

    Private Sub MnuDepartment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDepartment.Click


        ' Follows the same first-click-only pattern as the year-end menu, using its own flag,
        ' VFrmDepartMent.
        If conset.VFrmDepartMent = False Then
            conset.FormCode = conset.FormCode + 1
            conset.ViewCode = conset.FormCode

            conset.SKCREATE("Delete from ViewMaster where node_Id='" + SqlText(Trim(conset.Node_Id)) + "' and ViewName='" & SqlText(MnuDepartment.Tag) & "'", conset.MainCon)
            conset.SKCREATE("Insert into ViewMaster(ViewName,ViewCode,Node_Id,ViewName1) values ('" & SqlText(MnuDepartment.Tag) & "'," & Val(conset.FormCode) & ",'" & SqlText(Trim(conset.Node_Id)) & "','" & SqlText(MnuDepartment.Text) & "')", conset.MainCon)

        End If

        Picture1.Visible = False
        VISIBLES()

        ' The department form is shown only while its flag is still False.
        If conset.VFrmDepartMent = False Then
            FrmDepartMent.Show()
        End If
        ' The flag is set after the checks, for the same ordering reason as in the year-end
        ' handler.
        conset.VFrmDepartMent = True
        ' Later clicks only restore the window from minimized, without showing it again.
        FrmDepartMent.WindowState = FormWindowState.Normal

    End Sub

End Class
