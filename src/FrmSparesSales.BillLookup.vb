' Looks up a bill when Enter is pressed in the CboTranNo combo, and fills the form from the
' outstanding ledger. The combo text holds a bill number and a customer code separated by a
' backtick. Three grids are filled in turn: DataProduct with the bill's own entries, DataAll with
' every entry for the customer, and DataBal with per-bill balances still open. The first two are
' each followed by credit, debit and balance totals in text boxes. The project combo, the customer
' address list and the focus on CboColl are then set, with ledger queries on TranCon and project
' and customer queries on MainCon.
Imports System.Data.SqlClient
Partial Public Class FrmSparesSales
    Inherits System.Windows.Forms.Form

    Private Sub CboTranNo_KeyDown(sender As Object, e As KeyEventArgs) Handles CboTranNo.KeyDown
        ' Key code 13 is Enter; every other key is ignored.
        If e.KeyCode = 13 Then
            TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
            TxtCr.Text = "" : TxtDr.Text = "" : TxtBal.Text = ""
            ' Enter with a blank entry, "NONE" or one without the backtick clears the totals only.
            ' The grids and the customer panel keep showing the previous bill.
            If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" And InStr(CboTranNo.Text, "`") > 0 Then
                Dim dr As SqlDataReader
                Dim conn As New SqlConnection
                Dim ds, dsAll, dsBal As DataSet

                ' A separate connection is opened on MainStr and closed again; every query after
                ' this runs on TranCon or MainCon instead.
                If conn.State Then conn.Close()
                conn.ConnectionString = MainStr
                conn.Open()
                dr = SKDATA("Select getdate() from Bcontrol", TranCon)
                dr.Close()
                conn.Close()
                Dim da, daAll, daMouth As SqlDataAdapter
                Dim Str As String


                ' The text splits at the backtick: for "B102`45" InStr gives 5, so the bill number
                ' is Mid(text,1,4) = "B102" and the customer code is Val(Mid(text,6)) = 45. Val
                ' yields 0 for a non-numeric code.
                da = New SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C " _
                                                              & "on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno=@BillNo Order By RDate ", TranCon)
                ' The bill number is passed as a parameter here; the bill totals and project
                ' queries below embed it in the SQL with single quotes doubled instead.
                da.SelectCommand.Parameters.AddWithValue("@BillNo", Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)))
                ds = New DataSet
                ' The table name carries Node_Id; each grid gets its own DataSet, so a table name
                ' reused in a later fill does not collide.
                da.Fill(ds, "SKOutStanding" & Node_Id)


                ' PO is the grid's own header style object, so changing it restyles the headers
                ' directly; the font keeps its family and style, adds bold and is set to 10
                ' points.
                Dim PO As DataGridViewCellStyle = DataProduct.ColumnHeadersDefaultCellStyle
                With PO
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .BackColor = Color.Yellow
                    .ForeColor = Color.Red
                    .Font = New Font(PO.Font.FontFamily, 10, _
                                     PO.Font.Style Or FontStyle.Bold, _
                                     GraphicsUnit.Point)
                End With
                With DataProduct
                    .DataSource = ds.Tables("SKOutStanding" & Node_Id)
                    .Refresh()
                    ' Indexes follow the SELECT order: CusName, RDate, Amount, Reciss, BillNo;
                    ' changing the column list shifts these widths.
                    .Columns(0).Width = 150
                    .Columns(1).Width = 70
                    .Columns(2).Width = 75
                    .Columns(3).Width = 25
                    .Columns(4).Width = 75

                End With
                TxtCr.Text = "" : TxtDr.Text = "" : TxtBal.Text = ""
                dr = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C " _
                                            & "on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' ", TranCon)
                If dr.Read Then
                    Str = ""
                    ' A NULL sum, as when no rows match, leaves Str empty; Val then gives 0 and
                    ' the box stays blank, so a zero balance also shows blank rather than 0.00.
                    If dr!Amount IsNot DBNull.Value Then Str = dr!Amount
                    If Val(Str) <> 0 Then TxtBal.Text = Format(Val(Str), "0.00")

                    Str = ""
                    If dr!CrAmount IsNot DBNull.Value Then Str = dr!CrAmount
                    If Val(Str) <> 0 Then TxtCr.Text = Format(Val(Str), "0.00")

                    Str = ""
                    If dr!DrAmount IsNot DBNull.Value Then Str = dr!DrAmount
                    If Val(Str) <> 0 Then TxtDr.Text = Format(Val(Str), "0.00")
                End If
                dr.Close()

                ' Same columns as the bill grid but without the bill filter, so it lists every
                ' entry of the customer ordered by date, then bill.
                daAll = New SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C " _
                                           & "on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " Order By RDate,Billno ", TranCon)
                dsAll = New DataSet
                daAll.Fill(dsAll, "SKOutStanding1" & Node_Id)


                PO = DataAll.ColumnHeadersDefaultCellStyle
                With PO
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .BackColor = Color.Yellow
                    .ForeColor = Color.Red
                    .Font = New Font(PO.Font.FontFamily, 10, _
                                     PO.Font.Style Or FontStyle.Bold, _
                                     GraphicsUnit.Point)
                End With
                With DataAll
                    .DataSource = dsAll.Tables("SKOutStanding1" & Node_Id)
                    .Refresh()
                    .Columns(0).Width = 250
                    .Columns(1).Width = 70
                    .Columns(2).Width = 75
                    .Columns(3).Width = 25
                    .Columns(4).Width = 150

                End With

                TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
                ' Customer-wide totals, computed like the bill totals above but over all bills of
                ' the customer.
                dr = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C " _
                                            & "on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " ", TranCon)
                If dr.Read Then
                    Str = ""
                    If dr!Amount IsNot DBNull.Value Then Str = dr!Amount
                    If Val(Str) <> 0 Then TxtTotBal.Text = Format(Val(Str), "0.00")

                    Str = ""
                    If dr!CrAmount IsNot DBNull.Value Then Str = dr!CrAmount
                    If Val(Str) <> 0 Then TxtTotCr.Text = Format(Val(Str), "0.00")

                    Str = ""
                    If dr!DrAmount IsNot DBNull.Value Then Str = dr!DrAmount
                    If Val(Str) <> 0 Then TxtTotDr.Text = Format(Val(Str), "0.00")
                End If
                dr.Close()

                ' Groups by bill and keeps each bill's first date; HAVING drops bills whose
                ' receipts equal their issues, so a bill with R 1000 and I 1000 nets 0 and is left
                ' out. With no customer join, the grid gets three columns: RDate, Amount, BillNo.
                daMouth = New SqlDataAdapter("select Min(RDate) RDate,sum(case when RecIss='R' then amount else - amount end) Amount,BillNo from outstanding O where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " group by Billno having sum(case when RecIss='R' then amount else - amount end)<>0 Order By RDate,Billno ", TranCon)
                dsBal = New DataSet
                ' Same table name as DataAll's, but it lives in the separate dsBal DataSet.
                daMouth.Fill(dsBal, "SKOutStanding1" & Node_Id)

                PO = DataBal.ColumnHeadersDefaultCellStyle
                With PO
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .BackColor = Color.Yellow
                    .ForeColor = Color.Red
                    .Font = New Font(PO.Font.FontFamily, 10, _
                                     PO.Font.Style Or FontStyle.Bold, _
                                     GraphicsUnit.Point)
                End With
                With DataBal
                    .Visible = True
                    .DataSource = dsBal.Tables("SKOutStanding1" & Node_Id)
                    .Refresh()
                    .Columns(0).Width = 250
                    .Columns(1).Width = 70
                    .Columns(2).Width = 75

                End With

                ' The project is taken from an outstanding row matched by bill number alone,
                ' without the customer filter; TRANDB qualifies the table because this query runs
                ' on MainCon.
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project  where projectCode=(select top 1 projectcode from " & TRANDB & ".Dbo.Outstanding where BillNo='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "')  Order By ProjectCode", MainCon, "")
                ' With no project found the message shows, but the lookup carries on.
                If cboProject.Items.Count > 0 Then cboProject.Text = cboProject.Items(0) Else MsgBox("Project Name Empty")

                With LstName
                    .Items.Clear()
                    .Clear()


                    ' Customer details come from MainCon, using the same code parsed from the
                    ' combo text.
                    dr = SKDATA("select * from Customer where cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)), MainCon)
                    R = 0
                    While dr.Read
                        ' Clear removes both columns and items on each row read, so if several
                        ' rows share the code only the last one stays shown.
                        .Clear()
                        ' The customer name becomes the single column header; concatenating with
                        ' "" turns a DBNull field into an empty string before the test.
                        .Columns.Add(IIf(dr!cusname & "" = "", "", dr!cusname), 500, HorizontalAlignment.Left)
                        Str = ""
                        Str = IIf(dr!sof & "" = "", "", dr!sof)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(dr!cof & "" = "", "", dr!cof)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(dr!doorno & "" = "", "", dr!doorno)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(dr!add1 & "" = "", "", dr!add1)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(dr!add2 & "" = "", "", dr!add2)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(dr!add3 & "" = "", "", dr!add3)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(dr!area & "" = "", "", dr!area)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        ' City and pin code share one line; when both are empty only the three
                        ' spaces remain, Trim removes them and no line is added.
                        Str = IIf(dr!city & "" = "", "", dr!city) & "   " & IIf(dr!pincode & "" = "", "", dr!pincode)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(dr!phone & "" = "", "", dr!phone)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(dr!cell & "" = "", "", dr!cell)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        ' R counts the rows read, so the check after the loop can report a code
                        ' with no customer.
                        R = R + 1
                    End While



                    If R = 0 Then MsgBox("Party Name Invalid")
                    dr.Close()
                End With
                ' CboColl must hold at least one item here, since Items(0) is read
                ' unconditionally.
                CboColl.Text = CboColl.Items(0)
                CboColl.Focus()
            End If
        End If
    End Sub

    Private Sub CboTranNo_Layout(sender As Object, e As LayoutEventArgs) Handles CboTranNo.Layout

    End Sub

    Private Sub CboTranNo_Leave(sender As Object, e As EventArgs) Handles CboTranNo.Leave
        ' On leaving the combo, BackColorSk is called with the combo and 0.
        BackColorSk(sender, 0)
    End Sub

End Class
