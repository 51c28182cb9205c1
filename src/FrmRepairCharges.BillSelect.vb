' When a bill entry is chosen, this code loads that bill's outstanding rows, the customer's full
' ledger and the customer's still-open bills into three grids. It sums receipt and issue amounts
' into two sets of total boxes, one for the bill and one for the customer, picks the project and
' lists the customer's name and address. The combo text is split at a backtick: the part before it
' is used as the bill number and the part after as the numeric customer code. The other handlers
' delete and renumber entries in LstAdd, and move focus between the entry fields on Enter and
' Escape.
Imports System.Data.SqlClient
Partial Public Class FrmRepairCharges
    Inherits System.Windows.Forms.Form

    Private Sub CboTranNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTranNo.SelectedIndexChanged
        ' All six total boxes are blanked first, so a blank or "NONE" selection leaves no totals
        ' from the previous bill.
        TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
        TxtCr.Text = "" : TxtDr.Text = "" : TxtBal.Text = ""
        ' A blank or "NONE" selection skips every query and only unbinds DataProduct.
        If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" Then
            Dim Ds As SqlDataReader
            Dim DsDate As SqlDataAdapter
            Dim Da As DataSet
            Dim dv As SqlDataAdapter
            Dim Dv1 As DataSet
            Dim da1 As SqlDataAdapter
            Dim da2 As DataSet
            Dim cnt As Integer
            Dim ch As String
            Dim ConnAmt As New SqlConnection
            If ConnAmt.State Then ConnAmt.Close()
            ConnAmt.ConnectionString = MainStr
            ConnAmt.Open()
            ConnAmt.Close()
            Ds = SKDATA("Select getdate() from Bcontrol", TranCon)
            Ds.Close()
            ' The text must contain a backtick. For "B12`45", InStr gives 4, so Mid from 5 yields
            ' "45" and Val gives customer 45, and Mid(1, 3) yields bill "B12". Single quotes in
            ' the bill number are doubled so it stays inside the SQL literal.
            DsDate = New SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' Order By RDate ", TranCon)
            Da = New DataSet
            ' The table name carries Node_Id as a suffix, and the grid looks it up by that same
            ' name.
            DsDate.Fill(Da, "SKOutStanding" & Node_Id)
            With DataProduct.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With DataProduct
                .DataSource = Da.Tables("SKOutStanding" & Node_Id)
                .Refresh()
                ' The widths index the five selected columns in query order: CusName, RDate,
                ' Amount, Reciss, BillNo.
                .Columns(0).Width = 150
                .Columns(1).Width = 70
                .Columns(2).Width = 75
                .Columns(3).Width = 25
                .Columns(4).Width = 75
            End With
            TxtCr.Text = "" : TxtDr.Text = "" : TxtBal.Text = ""
            ' Amount is the net figure: 'R' rows add and every other RecIss value subtracts.
            ' CrAmount counts only 'R' and DrAmount only 'I'. For R 500 and I 200 this gives
            ' Amount 300, Cr 500 and Dr 200.
            Ds = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' ", TranCon)
            If Ds.Read = True Then
                ch = ""
                ' When no rows match, the sums come back NULL, so ch stays empty and Val gives 0.
                ' Zero and NULL both leave the box blank rather than showing 0.00.
                If Ds("Amount") IsNot System.DBNull.Value Then ch = Ds("Amount")
                If Val(ch) <> 0 Then TxtBal.Text = Format(Val(ch), "0.00")
                ch = ""
                If Ds("CrAmount") IsNot System.DBNull.Value Then ch = Ds("CrAmount")
                If Val(ch) <> 0 Then TxtCr.Text = Format(Val(ch), "0.00")
                ch = ""
                If Ds("DrAmount") IsNot System.DBNull.Value Then ch = Ds("DrAmount")
                If Val(ch) <> 0 Then TxtDr.Text = Format(Val(ch), "0.00")
            End If
            Ds.Close()
            ' This is the same query without the bill filter, so it covers every bill of the
            ' customer, ordered by date and then bill number.
            dv = New SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " Order By RDate,Billno ", TranCon)
            Dv1 = New DataSet
            dv.Fill(Dv1, "SKOutStanding1" & Node_Id)
            With DataAll.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With DataAll
                .DataSource = Dv1.Tables("SKOutStanding1" & Node_Id)
                .Refresh()
                .Columns(0).Width = 250
                .Columns(1).Width = 70
                .Columns(2).Width = 75
                .Columns(3).Width = 25
                .Columns(4).Width = 150
            End With
            TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
            ' These sums cover all of the customer's bills and feed the TxtTot boxes, separate
            ' from the per-bill boxes above.
            Ds = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " ", TranCon)
            If Ds.Read = True Then
                ch = ""
                If Ds("Amount") IsNot System.DBNull.Value Then ch = Ds("Amount")
                If Val(ch) <> 0 Then TxtTotBal.Text = Format(Val(ch), "0.00")
                ch = ""
                If Ds("CrAmount") IsNot System.DBNull.Value Then ch = Ds("CrAmount")
                If Val(ch) <> 0 Then TxtTotCr.Text = Format(Val(ch), "0.00")
                ch = ""
                If Ds("DrAmount") IsNot System.DBNull.Value Then ch = Ds("DrAmount")
                If Val(ch) <> 0 Then TxtTotDr.Text = Format(Val(ch), "0.00")
            End If
            Ds.Close()
            ' Rows are grouped per bill, keeping each bill's earliest date and net amount. The
            ' HAVING clause drops settled bills: a bill with R 100 and I 100 nets to 0 and is not
            ' listed.
            da1 = New SqlDataAdapter("select Min(RDate) RDate,sum(case when RecIss='R' then amount else - amount end) Amount,BillNo from outstanding O where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " group by Billno  having sum(case when RecIss='R' then amount else - amount end)<>0 Order By RDate,Billno ", TranCon)
            da2 = New DataSet
            ' The table name matches the one used for DataAll, but it lives in its own DataSet
            ' (da2), so the two do not collide.
            da1.Fill(da2, "SKOutStanding1" & Node_Id)
            With DataBal.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With DataBal
                .Visible = True
                .DataSource = da2.Tables("SKOutStanding1" & Node_Id)
                .Refresh()
                .Columns(0).Width = 250
                .Columns(1).Width = 70
                .Columns(2).Width = 75
            End With
            ' The project code comes from a single Outstanding row found by bill number alone,
            ' read from the transaction database. cboProject is then filled from the main
            ' database's Project table.
            cboProject = FillComboBox(Me.cboProject, "select ProjectName Name,ProjectCode Code from Project  where projectCode=(select top 1 projectcode from " & TRANDB & ".Dbo.Outstanding where BillNo='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "')  Order By ProjectCode", MainCon, "")
            If cboProject.Items.Count > 0 Then
                cboProject.Text = cboProject.Items(0)
            Else
                MsgBox("Project Name Empty")
            End If
            With Me.LstName
                .Items.Clear()
                .Clear()
                ' The customer row is read from the main database connection, while the ledger
                ' queries above use TranCon.
                Ds = SKDATA("select * from Customer where cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)), MainCon)
                ' R counts the customer rows read; zero rows means the parsed code matched no
                ' customer.
                R = 0
                While Ds.Read() = True
                    ' The list is cleared on each row, so if several rows match, only the last
                    ' one's header and address lines remain.
                    .Clear()
                    ' The header column shows the customer name, and each non-empty field below
                    ' becomes one item.
                    .Columns.Add(IIf(Ds("cusname") & "" = "", "", Ds("cusname")), 500, HorizontalAlignment.Left)
                    Dim ss As String = ""
                    ss = IIf(Ds("sof") & "" = "", "", Ds("sof"))
                    If Trim(ss) <> "" Then .Items.Add(Trim(ss))
                    ss = ""
                    ss = IIf(Ds("cof") & "" = "", "", Ds("cof"))
                    If Trim(ss) <> "" Then .Items.Add(Trim(ss))
                    ss = ""
                    ss = IIf(Ds("doorno") & "" = "", "", Ds("doorno"))
                    If Trim(ss) <> "" Then .Items.Add(Trim(ss))
                    ss = ""
                    ss = IIf(Ds("add1") & "" = "", "", Ds("add1"))
                    If Trim(ss) <> "" Then .Items.Add(Trim(ss))
                    ss = ""
                    ss = IIf(Ds("add2") & "" = "", "", Ds("add2"))
                    If Trim(ss) <> "" Then .Items.Add(Trim(ss))
                    ss = ""
                    ss = IIf(Ds("add3") & "" = "", "", Ds("add3"))
                    If Trim(ss) <> "" Then .Items.Add(Trim(ss))
                    ss = ""
                    ss = IIf(Ds("area") & "" = "", "", Ds("area"))
                    If Trim(ss) <> "" Then .Items.Add(Trim(ss))
                    ss = ""
                    ' City and pincode share one line, separated by three spaces. If both are
                    ' empty, Trim reduces it to "" and the line is skipped.
                    ss = IIf(Ds("city") & "" = "", "", Ds("city")) & "   " & IIf(Ds("pincode") & "" = "", "", Ds("pincode"))
                    If Trim(ss) <> "" Then .Items.Add(Trim(ss))
                    ss = ""
                    ss = IIf(Ds("phone") & "" = "", "", Ds("phone"))
                    If Trim(ss) <> "" Then .Items.Add(Trim(ss))
                    ss = ""
                    ss = IIf(Ds("cell") & "" = "", "", Ds("cell"))
                    If Trim(ss) <> "" Then .Items.Add(Trim(ss))
                    R = R + 1
                End While
                If R = 0 Then MsgBox("Party Name Invalid")
                Ds.Close()
                ' Focus returns to the combo so another bill can be picked straight away.
                CboTranNo.Focus()
            End With
        Else
            ' On a blank or "NONE" selection only DataProduct is unbound; DataAll, DataBal and the
            ' address list keep their earlier contents.
            DataProduct.DataSource = Nothing
            DataProduct.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Delete needs at least one selected item and removes only the first selected one. The
    ''' remaining items are then renumbered from 1 and calc() is called to recompute, so the
    ''' numbering and the figures stay in step.
    ''' </summary>
    Private Sub LstAdd_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        With LstAdd
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems.Item(0).Remove()
                For i As Integer = 1 To .Items.Count
                    ' Deleting item 2 of 3 leaves two items whose Text becomes 1 and 2. The
                    ' integer is converted to a string implicitly.
                    .Items.Item(i - 1).Text = i
                Next
                calc()
            End If
        End With
    End Sub

    Private Sub LstAdd_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.SelectedIndexChanged

    End Sub
    Private Sub CboColl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' On Enter a blank collection choice is rejected; otherwise focus moves to the amount box. On
    ''' Escape the discount is cleared and focus goes back to it.
    ''' </summary>
    Private Sub CboColl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboColl.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboColl.Text) = "" Then
                MsgBox("Invalid Selection")
            Else
                TxtAmount.Focus()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            TxtDiscount.Text = "" : TxtDiscount.Focus()
        End If
    End Sub
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
        ' Sending F4 on entry opens the drop-down list of a Windows combo box without a mouse
        ' click.
        SendKeys.Send("{f4}")
    End Sub
End Class
