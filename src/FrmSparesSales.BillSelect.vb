' Drives the bill-selection part of the spares sales form. Choosing an entry in CboTranNo splits
' its text into a bill number and a customer code, then fills three grids from the outstanding
' table: rows of the chosen bill, all rows of the customer, and only the bills whose net balance
' is nonzero. Receipt and issue totals for the bill and for the whole customer go into two sets of
' text boxes, and the customer's name and address fill LstName. The other handlers renumber LstAdd
' after a deletion and move focus between the collection, amount, discount and party fields.
Imports System.Data.SqlClient

Partial Public Class FrmSparesSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every selection change. The combo text is read as bill number, a backtick, then
    ''' customer code: for "B101`42", InStr gives 5, so the bill is Mid(text,1,4) = "B101" and the
    ''' customer is Val(Mid(text,6)) = 42. Every query below repeats this same split.
    ''' </summary>
    Private Sub CboTranNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.SelectedIndexChanged
        Dim RdrSparesSales As SqlDataReader
        Dim ConSparesSales As SqlConnection
        Dim da As SqlDataAdapter
        Dim AdaOutstanding As SqlDataAdapter
        Dim BalOutstanding As SqlDataAdapter
        Dim dsData As DataSet
        Dim DsOutstanding As DataSet
        Dim DsBalOutstanding As DataSet

        Dim dt As String
        Dim D As String

        ' Both sets of totals are blanked first, so a blank or NONE selection leaves them empty
        ' instead of showing the previous party's figures.
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""
        TxtCr.Text = ""
        TxtDr.Text = ""
        TxtBal.Text = ""

        If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" Then
            ConSparesSales = New SqlConnection
            If ConSparesSales.State Then ConSparesSales.Close()
            ConSparesSales.ConnectionString = MainStr
            ConSparesSales.Open()
            ConSparesSales.Close()

            RdrSparesSales = SKDATA("Select getdate() from Bcontrol", TranCon)
            RdrSparesSales.Close()

            ' Single quotes in the bill number are doubled before it goes inside the quoted
            ' literal, and the customer code passes through Val so it is numeric. The customer
            ' name comes from MAINDB through a left join, so outstanding rows with no matching
            ' customer still appear, with a null name.
            da = New SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' Order By RDate ", TranCon)
            dsData = New DataSet
            da.Fill(dsData, "SKOutStanding" & Node_Id)

            With DataProduct.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With

            With DataProduct
                .DataSource = dsData.Tables("SKOutStanding" & Node_Id)
                .Refresh()
                ' These widths follow the select list order: CusName, RDate, Amount, Reciss,
                ' BillNo. Changing the query's columns shifts which column gets which width.
                .Columns(0).Width = 150
                .Columns(1).Width = 70
                .Columns(2).Width = 75
                .Columns(3).Width = 25
                .Columns(4).Width = 75
            End With

            TxtCr.Text = ""
            TxtDr.Text = ""
            TxtBal.Text = ""

            ' Receipts (RecIss = 'R') count as positive in Amount and every other code as
            ' negative, while CrAmount sums only 'R' rows and DrAmount only 'I' rows. Example: a
            ' receipt of 500 and an issue of 800 give Amount -300, CrAmount 500 and DrAmount 800.
            RdrSparesSales = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' ", TranCon)
            If RdrSparesSales.Read Then
                dt = ""
                ' SUM over no rows returns null; the DBNull check keeps dt empty, Val gives 0 and
                ' the box stays blank. A true zero total also leaves the box blank.
                If RdrSparesSales.Item("Amount") IsNot DBNull.Value Then dt = RdrSparesSales.Item("Amount")
                If Val(dt) <> 0 Then TxtBal.Text = Format(Val(dt), "0.00")

                dt = ""
                If RdrSparesSales.Item("CrAmount") IsNot DBNull.Value Then dt = RdrSparesSales.Item("CrAmount")
                If Val(dt) <> 0 Then TxtCr.Text = Format(Val(dt), "0.00")

                dt = ""
                If RdrSparesSales.Item("DrAmount") IsNot DBNull.Value Then dt = RdrSparesSales.Item("DrAmount")
                If Val(dt) <> 0 Then TxtDr.Text = Format(Val(dt), "0.00")
            End If
            RdrSparesSales.Close()

            ' Same columns as the bill grid, but filtered only by customer and ordered by date
            ' then bill, so every bill of the party is listed.
            AdaOutstanding = New SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " Order By RDate,Billno ", TranCon)
            DsOutstanding = New DataSet
            AdaOutstanding.Fill(DsOutstanding, "SKOutStanding1" & Node_Id)

            With DataAll.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With

            With DataAll
                .DataSource = DsOutstanding.Tables("SKOutStanding1" & Node_Id)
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

            ' Same sums as the bill totals without the bill filter, giving the party's overall
            ' credit, debit and balance.
            RdrSparesSales = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " ", TranCon)
            If RdrSparesSales.Read Then
                dt = ""
                If RdrSparesSales.Item("Amount") IsNot DBNull.Value Then dt = RdrSparesSales.Item("Amount")
                If Val(dt) <> 0 Then TxtTotBal.Text = Format(Val(dt), "0.00")

                dt = ""
                If RdrSparesSales.Item("CrAmount") IsNot DBNull.Value Then dt = RdrSparesSales.Item("CrAmount")
                If Val(dt) <> 0 Then TxtTotCr.Text = Format(Val(dt), "0.00")

                dt = ""
                If RdrSparesSales.Item("DrAmount") IsNot DBNull.Value Then dt = RdrSparesSales.Item("DrAmount")
                If Val(dt) <> 0 Then TxtTotDr.Text = Format(Val(dt), "0.00")
            End If
            RdrSparesSales.Close()

            ' Groups the party's rows per bill and keeps the earliest date. The HAVING clause
            ' drops bills whose receipts and issues cancel out: a bill with an issue of 800 and
            ' receipts of 500 and 300 nets to 0 and is not listed.
            BalOutstanding = New SqlDataAdapter("select Min(RDate) RDate,sum(case when RecIss='R' then amount else - amount end) Amount,BillNo from outstanding O where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " group by Billno  having sum(case when RecIss='R' then amount else - amount end)<>0 Order By RDate,Billno ", TranCon)
            DsBalOutstanding = New DataSet
            ' The table name matches the one DataAll uses, but it lives in a separate DataSet, so
            ' the two grids are bound to different tables.
            BalOutstanding.Fill(DsBalOutstanding, "SKOutStanding1" & Node_Id)

            With DataBal.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With

            With DataBal
                .Visible = True
                .DataSource = DsBalOutstanding.Tables("SKOutStanding1" & Node_Id)
                .Refresh()
                ' This grid has only three columns: RDate, Amount and BillNo.
                .Columns(0).Width = 250
                .Columns(1).Width = 70
                .Columns(2).Width = 75
            End With

            ' The project is looked up by bill number alone in TRANDB's outstanding table, not by
            ' customer, and only the first matching project code is used. The project name itself
            ' is read through MainCon.
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project  where projectCode=(select top 1 projectcode from " & TRANDB & ".Dbo.Outstanding where BillNo='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "')  Order By ProjectCode", MainCon, "")
            If cboProject.Items.Count > 0 Then
                cboProject.Text = cboProject.Items(0)
            Else
                MsgBox("Project Name Empty")
            End If

            ' Items.Clear followed by Clear empties both the rows and the columns of the ListView
            ' before the address is rebuilt.
            With LstName
                .Items.Clear()
                .Clear()
            End With
            RdrSparesSales = SKDATA("select * from Customer where cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)), MainCon)
            ' R counts the customer rows read. It stays 0 when the code matches no customer, which
            ' triggers the invalid-party message.
            R = 0
            Do While RdrSparesSales.Read
                With LstName
                    ' Clearing inside the loop means only the last matching customer row stays on
                    ' screen. The customer name becomes the single column header, and each
                    ' nonblank address field is added as its own line.
                    .Clear()
                    .Columns.Add(IIf((RdrSparesSales.Item("cusname") & "") = "", "", RdrSparesSales.Item("cusname")), 500, HorizontalAlignment.Left)
                    D = ""
                    ' Concatenating with "" turns a DBNull field into an empty string, so null
                    ' fields are skipped just like blank ones.
                    D = IIf((RdrSparesSales.Item("sof") & "") = "", "", RdrSparesSales.Item("sof"))
                    If Trim(D) <> "" Then .Items.Add(Trim(D))
                    D = ""
                    D = IIf((RdrSparesSales.Item("cof") & "") = "", "", RdrSparesSales.Item("cof"))
                    If Trim(D) <> "" Then .Items.Add(Trim(D))
                    D = ""
                    D = IIf((RdrSparesSales.Item("doorno") & "") = "", "", RdrSparesSales.Item("doorno"))
                    If Trim(D) <> "" Then .Items.Add(Trim(D))
                    D = ""
                    D = IIf((RdrSparesSales.Item("add1") & "") = "", "", RdrSparesSales.Item("add1"))
                    If Trim(D) <> "" Then .Items.Add(Trim(D))
                    D = ""
                    D = IIf((RdrSparesSales.Item("add2") & "") = "", "", RdrSparesSales.Item("add2"))
                    If Trim(D) <> "" Then .Items.Add(Trim(D))
                    D = ""
                    D = IIf((RdrSparesSales.Item("add3") & "") = "", "", RdrSparesSales.Item("add3"))
                    If Trim(D) <> "" Then .Items.Add(Trim(D))
                    D = ""
                    D = IIf((RdrSparesSales.Item("area") & "") = "", "", RdrSparesSales.Item("area"))
                    If Trim(D) <> "" Then .Items.Add(Trim(D))
                    D = ""
                    ' City and pincode share one line, separated by three spaces. Trim leaves only
                    ' those spaces when both are blank, so the line is then skipped.
                    D = IIf((RdrSparesSales.Item("city") & "") = "", "", RdrSparesSales.Item("city")) & "   " & IIf((RdrSparesSales.Item("pincode") & "") = "", "", RdrSparesSales.Item("pincode"))
                    If Trim(D) <> "" Then .Items.Add(Trim(D))
                    D = ""
                    D = IIf((RdrSparesSales.Item("phone") & "") = "", "", RdrSparesSales.Item("phone"))
                    If Trim(D) <> "" Then .Items.Add(Trim(D))
                    D = ""
                    D = IIf((RdrSparesSales.Item("cell") & "") = "", "", RdrSparesSales.Item("cell"))
                    If Trim(D) <> "" Then .Items.Add(Trim(D))
                End With
                R = R + 1
            Loop
            If R = 0 Then
                MsgBox("Party Name Invalid")
            End If
            RdrSparesSales.Close()
            CboTranNo.Focus()
        Else
            ' Only the bill grid is unbound here; the other two grids, the project box and LstName
            ' keep their earlier contents.
            DataProduct.DataSource = Nothing
            DataProduct.Refresh()
        End If

    End Sub

    Private Sub LstAdd_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        With LstAdd
            ' Delete removes only the first selected item, even when several are selected. The
            ' loop then rewrites the first-column text as 1 to n so serial numbers stay
            ' contiguous: deleting row 2 of 1, 2, 3 leaves 1, 2.
            If e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then
                .SelectedItems.Item(0).Remove()
                For I As Integer = 1 To .Items.Count
                    .Items(I - 1).Text = I
                Next
                ' calc runs after renumbering, so it sees the list without the removed row.
                calc()
            End If
        End With
    End Sub

    Private Sub LstAdd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAdd.SelectedIndexChanged

    End Sub

    Private Sub CboColl_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboColl.Enter
        ' BackColorSk receives the entered control with 1, the same call CmbParty makes when it
        ' gains focus.
        Dim a As Object = sender
        BackColorSk(a, 1)
    End Sub

    ''' <summary>
    ''' Enter with a blank collection choice shows a message and leaves focus here; otherwise focus
    ''' moves on to TxtAmount. Escape clears the discount and steps back to TxtDiscount.
    ''' </summary>
    Private Sub CboColl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboColl.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboColl.Text) = "" Then
                MsgBox("Invalid Selection")
            Else
                TxtAmount.Focus()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            TxtDiscount.Text = ""
            TxtDiscount.Focus()
        End If
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.Enter

        Dim a As Object = sender
        BackColorSk(a, 1)
        ' F4 is the standard key that drops down a combo box's list, so the party list opens as
        ' soon as the field gains focus.
        SendKeys.Send("{f4}")

    End Sub

End Class
