' When a bill is picked in CboTranNo, the handler splits the combo text into a bill number and a
' customer code. It then queries the outstanding table three ways: the rows for that bill go into
' DataProduct, every row for the customer goes into DataAll, and net balances per bill go into
' DataBal. Matching credit, debit and balance totals fill the text boxes. It then fills cboProject
' from the bill's project and lists the customer's name and address lines in LstName. The
' remaining handlers manage keyboard flow: Delete renumbers LstAdd and calls calc, and the Enter
' and KeyDown handlers move focus or open a dropdown.
Imports System.Data.SqlClient
Partial Public Class FrmRentalCharges
    Inherits System.Windows.Forms.Form

    Private Sub CboTranNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTranNo.SelectedIndexChanged
        ' All six total boxes are cleared first, so an empty selection, NONE, or a query with no
        ' rows never leaves the previous bill's figures showing.
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""
        TxtCr.Text = ""
        TxtDr.Text = ""
        TxtBal.Text = ""
        ' Only a real selection runs the queries. Empty text or the NONE entry falls to the Else
        ' branch, which unbinds DataProduct only, while DataAll, DataBal and LstName keep their
        ' earlier contents.
        If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" Then
            Dim ConBill As New SqlConnection
            If ConBill.State <> ConnectionState.Closed Then ConBill.Close()
            ConBill.ConnectionString = MainStr
            ConBill.Open()
            ConBill.Close()
            Dim rs As SqlDataReader
            Dim Strsql As String
            Dim Da1 As SqlDataAdapter
            Dim Dt1 As DataSet
            rs = SKDATA("Select getdate() from Bcontrol", TranCon)
            rs.Close()
            ' The combo text is read as BillNo`CusCode. The bill number is the part before the
            ' first backtick, trimmed, with single quotes doubled. The customer code is Val of the
            ' part after it. For example, "B12`45" gives InStr 4, bill "B12" and customer 45. The
            ' text must contain a backtick: without one InStr returns 0 and Mid is given a length
            ' of -1, which it rejects.
            Da1 = New SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' Order By RDate ", TranCon)
            Dt1 = New DataSet
            Da1.Fill(Dt1, "SKOutStanding" & Node_Id)
            With DataProduct.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With Me.DataProduct
                .DataSource = Dt1.Tables("SKOutStanding" & Node_Id)
                .Refresh()
                ' Column widths follow the select list order: CusName, RDate, Amount, Reciss,
                ' BillNo.
                .Columns(0).Width = 150
                .Columns(1).Width = 70
                .Columns(2).Width = 75
                .Columns(3).Width = 25
                .Columns(4).Width = 75
            End With
            TxtCr.Text = ""
            TxtDr.Text = ""
            TxtBal.Text = ""
            ' Receipts (RecIss 'R') count positive and every other row negative in Amount.
            ' CrAmount sums only 'R' rows and DrAmount only 'I' rows. A 1000 receipt and a 400
            ' issue give balance 600, credit 1000 and debit 400. A row with any other RecIss value
            ' lowers the balance but appears in neither column.
            rs = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' ", TranCon)
            If rs.Read = True Then
                Dim VNO As String = ""
                ' SUM over no rows returns NULL, so VNO stays empty. A zero total is also left
                ' blank rather than shown as 0.00.
                If rs("Amount") IsNot DBNull.Value Then VNO = rs("Amount")
                If Val(VNO) <> 0 Then TxtBal.Text = Format(Val(VNO), "0.00")

                VNO = ""
                If rs("CrAmount") IsNot DBNull.Value Then VNO = rs("CrAmount")
                If Val(VNO) <> 0 Then TxtCr.Text = Format(Val(VNO), "0.00")

                VNO = ""
                If rs("DrAmount") IsNot DBNull.Value Then VNO = rs("DrAmount")
                If Val(VNO) <> 0 Then TxtDr.Text = Format(Val(VNO), "0.00")
            End If
            rs.Close()
            ' Same columns as DataProduct but without the bill filter, so every bill of the
            ' customer is listed, ordered by date and then by bill number.
            Da1 = New SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " Order By RDate,Billno ", TranCon)
            Dt1 = New DataSet
            Da1.Fill(Dt1, "SKOutStanding1" & Node_Id)
            With DataAll.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With Me.DataAll
                .DataSource = Dt1.Tables("SKOutStanding1" & Node_Id)
                .Refresh()
                .Columns(0).Width = 250
                .Columns(1).Width = 70
                .Columns(2).Width = 75
                .Columns(3).Width = 25
                .Columns(4).Width = 150
            End With
            TxtTotCr.Text = ""
            TxtTotDr.Text = ""
            TxtTotBal.Text = ""
            ' Same sums as the bill query without the bill filter, giving the customer's overall
            ' balance, credit and debit.
            rs = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " ", TranCon)
            If rs.Read = True Then
                Dim VNO As String = ""
                If rs("Amount") IsNot DBNull.Value Then VNO = rs("Amount")
                If Val(VNO) <> 0 Then TxtTotBal.Text = Format(Val(VNO), "0.00")

                VNO = ""
                If rs("CrAmount") IsNot DBNull.Value Then VNO = rs("CrAmount")
                If Val(VNO) <> 0 Then TxtTotCr.Text = Format(Val(VNO), "0.00")

                VNO = ""
                If rs("DrAmount") IsNot DBNull.Value Then VNO = rs("DrAmount")
                If Val(VNO) <> 0 Then TxtTotDr.Text = Format(Val(VNO), "0.00")
            End If
            rs.Close()
            ' Groups by bill and keeps only bills whose net of receipts minus other rows is
            ' non-zero, each dated by its earliest RDate. A settled bill, such as 500 received
            ' against 500 issued, drops out.
            Dim Da2 As New SqlDataAdapter("select Min(RDate) RDate,sum(case when RecIss='R' then amount else - amount end) Amount,BillNo from outstanding O where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " group by Billno  having sum(case when RecIss='R' then amount else - amount end)<>0 Order By RDate,Billno ", TranCon)
            Dim Dt2 As New DataSet
            ' The table name repeats the one used for DataAll, but Dt2 is a separate DataSet, so
            ' the two do not clash.
            Da2.Fill(Dt2, "SKOutStanding1" & Node_Id)
            With DataBal.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With

            With Me.DataBal
                .Visible = True
                .DataSource = Dt2.Tables("SKOutStanding1" & Node_Id)
                .Refresh()
                ' This grid has only three columns: RDate, Amount, BillNo.
                .Columns(0).Width = 250
                .Columns(1).Width = 70
                .Columns(2).Width = 75
            End With

            ' The project code comes from the first outstanding row matching this bill number
            ' alone, with no customer filter. It is then looked up in the Project table over
            ' MainCon.
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project " & " where projectCode=(select top 1 projectcode from " & TRANDB & ".Dbo.Outstanding where BillNo='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "') " & " Order By ProjectCode", MainCon, "")

            If cboProject.Items.Count > 0 Then
                ' The first returned project becomes the shown text. An empty result only shows a
                ' warning.
                cboProject.Text = cboProject.Items(0)
            Else
                MsgBox("Project Name Empty")
            End If

            With LstName
                .Items.Clear()
                ' Items.Clear removes the rows and Clear also removes the columns, so the previous
                ' customer's header is gone before the new one is added.
                .Clear()
                rs = SKDATA("select * from Customer where cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)), MainCon)
                ' R is not declared in this method. It is reset here and counts the customer rows
                ' read, for the check after the loop.
                R = 0
                While rs.Read = True
                    ' Clearing on each row means that if several rows share the code, only the
                    ' last one stays listed.
                    .Clear()

                    ' The customer name becomes the single 500-wide column header, and each
                    ' non-blank field below it becomes one row. Appending "" turns DBNull into
                    ' empty text for the blank test.
                    .Columns.Add(IIf(rs("cusname") & "" = "", "", rs("cusname")), 500, HorizontalAlignment.Left)
                    Dim BB As String = ""
                    BB = IIf(rs("sof") & "" = "", "", rs("sof"))
                    If Trim(BB) <> "" Then .Items.Add(Trim(BB))

                    BB = ""
                    BB = IIf(rs("cof") & "" = "", "", rs("cof"))
                    If Trim(BB) <> "" Then .Items.Add(Trim(BB))

                    BB = ""
                    BB = IIf(rs("doorno") & "" = "", "", rs("doorno"))
                    If Trim(BB) <> "" Then .Items.Add(Trim(BB))

                    BB = ""
                    BB = IIf(rs("add1") & "" = "", "", rs("add1"))
                    If Trim(BB) <> "" Then .Items.Add(Trim(BB))

                    BB = ""
                    BB = IIf(rs("add2") & "" = "", "", rs("add2"))
                    If Trim(BB) <> "" Then .Items.Add(Trim(BB))

                    BB = ""
                    BB = IIf(rs("add3") & "" = "", "", rs("add3"))
                    If Trim(BB) <> "" Then .Items.Add(Trim(BB))

                    BB = ""
                    BB = IIf(rs("area") & "" = "", "", rs("area"))
                    If Trim(BB) <> "" Then .Items.Add(Trim(BB))

                    BB = ""
                    ' City and pincode share one line, separated by three spaces. Trim removes the
                    ' padding when one of them is blank, and the line is skipped when both are
                    ' blank.
                    BB = IIf(rs("city") & "" = "", "", rs("city")) & "   " & IIf(rs("pincode") & "" = "", "", rs("pincode"))
                    If Trim(BB) <> "" Then .Items.Add(Trim(BB))

                    BB = ""
                    BB = IIf(rs("phone") & "" = "", "", rs("phone"))
                    If Trim(BB) <> "" Then .Items.Add(Trim(BB))

                    BB = ""
                    BB = IIf(rs("cell") & "" = "", "", rs("cell"))
                    If Trim(BB) <> "" Then .Items.Add(Trim(BB))
                    R = R + 1
                End While
                ' When no customer row matches, the list stays empty and a warning is shown.
                If R = 0 Then MsgBox("Party Name Invalid")
                rs.Close()
                CboTranNo.Focus()
            End With
        Else
            DataProduct.DataSource = Nothing
            DataProduct.Refresh()
        End If
    End Sub

    Private Sub LstAdd_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        With LstAdd
            ' Only the first selected item is removed, and only when something is selected. And
            ' evaluates all three tests.
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                ' The remaining items are renumbered 1..n in their text, so deleting item 2 of 4
                ' turns 1,3,4 into 1,2,3 before calc runs.
                For inta As Integer = 1 To .Items.Count
                    .Items(inta - 1).Text = inta
                Next
                Call calc()
            End If
        End With

    End Sub

    Private Sub LstAdd_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.SelectedIndexChanged

    End Sub

    Private Sub CboColl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboColl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboColl.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on a blank combo shows a warning and keeps focus here. Otherwise focus moves
            ' on to TxtAmount.
            If Trim(CboColl.Text) = "" Then : MsgBox("Invalid Selection") : Exit Sub : End If
            TxtAmount.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape clears TxtDiscount and moves focus back to it.
            TxtDiscount.Text = "" : TxtDiscount.Focus()
        End If
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        Call BackColorSk(sender, 1)
        ' F4 drops down the combo's list as soon as it gains focus.
        SendKeys.Send("{f4}")
    End Sub

End Class
