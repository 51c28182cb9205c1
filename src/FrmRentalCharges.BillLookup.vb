' When Enter is pressed in CboTranNo, the text is split at a backtick into a bill number before it
' and a numeric customer code after it, and these drive a chain of queries on the outstanding
' table. The results fill three grids: this bill's entries, all of the customer's entries, and the
' customer's bills that still carry a balance. They also fill two rows of credit, debit and
' balance boxes, the project combo, and a list view of the customer's name and address. Each
' reader from SKDATA is closed before the next query is run, and focus ends on CboColl.
Imports System.Data
Imports System.Data.SqlClient

Imports Microsoft.VisualBasic
Imports Crystaldecisions.Crystalreports.Engine


Partial Public Class FrmRentalCharges
    Inherits System.Windows.Forms.Form

    Private Sub CboTranNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTranNo.KeyDown
        ' Only Enter starts the lookup, so typing in the combo alone changes nothing on the form.
        If e.KeyCode = Keys.Enter Then
            ' Cleared first so a blank or NONE entry, or one without the backtick, leaves no
            ' totals from the previous bill.
            TxtTotCr.Text = ""
            TxtTotDr.Text = ""
            TxtTotBal.Text = ""
            TxtCr.Text = ""
            TxtDr.Text = ""
            TxtBal.Text = ""
            ' For "A12`45" the bill number is "A12" (Mid up to the backtick, trimmed, with single
            ' quotes doubled so it stays inside the SQL literal). The customer code is Val("45") =
            ' 45. Text after the backtick that is not numeric gives code 0.
            If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" And InStr(CboTranNo.Text, "`") > 0 Then
                Dim ConTmp As New SqlConnection
                If ConTmp.State Then ConTmp.Close()
                ConTmp.ConnectionString = MainStr
                ConTmp.Open()
                ConTmp.Dispose()
                Dim Dr As SqlDataReader
                Dr = SKDATA("Select getdate() from Bcontrol", TranCon) : Dr.Close()
                ' Left join keeps outstanding rows whose customer code has no Customer record,
                ' with CusName then null.
                Dim DaBank As New SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' Order By RDate ", TranCon)
                ' The table name carries Node_Id, and the grid is bound by that same name just
                ' below.
                Dim DsBank As New DataSet : DaBank.Fill(DsBank, "SKOutStanding" & Node_Id)
                With DataProduct.ColumnHeadersDefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .BackColor = Color.Yellow
                    .ForeColor = Color.Red
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With
                With DataProduct
                    .DataSource = DsBank.Tables("SKOutStanding" & Node_Id)
                    .Refresh()
                    ' Widths are set by column index and follow the select order CusName, RDate,
                    ' Amount, Reciss, BillNo, so reordering the select shifts them.
                    .Columns(0).Width = 150
                    .Columns(1).Width = 70
                    .Columns(2).Width = 75
                    .Columns(3).Width = 25
                    .Columns(4).Width = 75
                End With
                TxtCr.Text = ""
                TxtDr.Text = ""
                TxtBal.Text = ""
                Dr = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' ", TranCon)
                If Dr.Read Then
                    Dim ColTmp As String = ""
                    ' With no matching rows the sums come back null, so ColTmp stays "" and Val
                    ' gives 0. A zero total likewise leaves its box blank rather than showing
                    ' 0.00.
                    ColTmp = "" : If Not IsDBNull(Dr.Item("Amount")) Then ColTmp = Dr.Item("Amount")
                    If Val(ColTmp) <> 0 Then TxtBal.Text = Format(Val(ColTmp), "0.00")
                    ColTmp = "" : If Not IsDBNull(Dr.Item("CrAmount")) Then ColTmp = Dr.Item("CrAmount")
                    If Val(ColTmp) <> 0 Then TxtCr.Text = Format(Val(ColTmp), "0.00")
                    ColTmp = "" : If Not IsDBNull(Dr.Item("DrAmount")) Then ColTmp = Dr.Item("DrAmount")
                    If Val(ColTmp) <> 0 Then TxtDr.Text = Format(Val(ColTmp), "0.00")
                End If : Dr.Close()

                ' Same columns as the bill grid, but every bill of the customer, sorted by date
                ' and then bill number.
                Dim DaAll As New SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " Order By RDate,Billno ", TranCon)
                Dim DsAll As New DataSet : DaAll.Fill(DsAll, "SKOutStanding1" & Node_Id)
                With DataAll.ColumnHeadersDefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .BackColor = Color.Yellow
                    .ForeColor = Color.Red
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With
                With DataAll
                    .DataSource = DsAll.Tables("SKOutStanding1" & Node_Id)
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
                ' Same three sums without the bill filter, giving the customer-wide totals shown
                ' in the TxtTot boxes.
                Dr = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " ", TranCon)
                If Dr.Read Then
                    Dim ColTmp As String = ""
                    ColTmp = "" : If Not IsDBNull(Dr.Item("Amount")) Then ColTmp = Dr.Item("Amount")
                    If Val(ColTmp) <> 0 Then TxtTotBal.Text = Format(Val(ColTmp), "0.00")
                    ColTmp = "" : If Not IsDBNull(Dr.Item("CrAmount")) Then ColTmp = Dr.Item("CrAmount")
                    If Val(ColTmp) <> 0 Then TxtTotCr.Text = Format(Val(ColTmp), "0.00")
                    ColTmp = "" : If Not IsDBNull(Dr.Item("DrAmount")) Then ColTmp = Dr.Item("DrAmount")
                    If Val(ColTmp) <> 0 Then TxtTotDr.Text = Format(Val(ColTmp), "0.00")
                End If : Dr.Close()

                ' Groups the customer's rows by bill and keeps only bills whose signed sum is not
                ' zero, so a bill with R 500 and I 500 drops out. Min(RDate) dates each bill by
                ' its earliest entry. There is no customer join, so only three columns come back.
                Dim DaAll1 As New SqlDataAdapter("select Min(RDate) RDate,sum(case when RecIss='R' then amount else - amount end) Amount,BillNo from outstanding O where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " group by Billno having sum(case when RecIss='R' then amount else - amount end)<>0 Order By RDate,Billno ", TranCon)
                ' The table name matches the one used for DataAll, but it lives in a separate
                ' DataSet, so the two do not collide.
                Dim DsAll1 As New DataSet : DaAll1.Fill(DsAll1, "SKOutStanding1" & Node_Id)
                With DataBal.ColumnHeadersDefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .BackColor = Color.Yellow
                    .ForeColor = Color.Red
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With
                With DataBal
                    .Visible = True
                    .DataSource = DsAll1.Tables("SKOutStanding1" & Node_Id)
                    .Refresh()
                    ' Only three widths are set because this result has just RDate, Amount and
                    ' BillNo.
                    .Columns(0).Width = 250
                    .Columns(1).Width = 70
                    .Columns(2).Width = 75
                End With
                ' The project is found by bill number alone in TRANDB's outstanding table, taking
                ' the project code of the first row the subquery returns. FillComboBox's result is
                ' assigned back to cboProject.
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project  where projectCode=(select top 1 projectcode from " & TRANDB & ".Dbo.Outstanding where BillNo='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "')  Order By ProjectCode", MainCon, "")
                ' An empty project list only shows a message, and the handler goes on to load the
                ' customer details.
                If cboProject.Items.Count > 0 Then
                    cboProject.Text = cboProject.Items(0)
                Else
                    MsgBox("Project Name Empty")
                End If
                Dim LineTmp As String
                With LstName : .Items.Clear() : .Clear()
                    ' R counts the customer rows read and is checked after the loop.
                    Dr = SKDATA("select * from Customer where cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)), MainCon) : R = 0
                    While Dr.Read
                        ' Clearing inside the loop means that if several rows match, only the last
                        ' one's details remain, while R still counts them all.
                        .Clear()
                        ' The customer name becomes the single 500-wide column header, and each
                        ' non-blank address field below becomes its own item.
                        .Columns.Add(IIf(Dr.Item("cusname") & "" = "", "", Dr.Item("cusname")), 500, HorizontalAlignment.Left)
                        LineTmp = ""
                        ' Appending "" turns a DBNull field into an empty string, so null and
                        ' whitespace-only fields are both skipped after Trim.
                        LineTmp = IIf(Dr.Item("sof") & "" = "", "", Dr.Item("sof")) : If Trim(LineTmp) <> "" Then .Items.Add(Trim(LineTmp))
                        LineTmp = ""
                        LineTmp = IIf(Dr.Item("cof") & "" = "", "", Dr.Item("cof")) : If Trim(LineTmp) <> "" Then .Items.Add(Trim(LineTmp))
                        LineTmp = ""
                        LineTmp = IIf(Dr.Item("doorno") & "" = "", "", Dr.Item("doorno")) : If Trim(LineTmp) <> "" Then .Items.Add(Trim(LineTmp))
                        LineTmp = ""
                        LineTmp = IIf(Dr.Item("add1") & "" = "", "", Dr.Item("add1")) : If Trim(LineTmp) <> "" Then .Items.Add(Trim(LineTmp))
                        LineTmp = ""
                        LineTmp = IIf(Dr.Item("add2") & "" = "", "", Dr.Item("add2")) : If Trim(LineTmp) <> "" Then .Items.Add(Trim(LineTmp))
                        LineTmp = ""
                        LineTmp = IIf(Dr.Item("add3") & "" = "", "", Dr.Item("add3")) : If Trim(LineTmp) <> "" Then .Items.Add(Trim(LineTmp))
                        LineTmp = ""
                        LineTmp = IIf(Dr.Item("area") & "" = "", "", Dr.Item("area")) : If Trim(LineTmp) <> "" Then .Items.Add(Trim(LineTmp))
                        LineTmp = ""
                        ' City and pincode share one line separated by three spaces. If both are
                        ' empty, the trimmed line is blank and is not added.
                        LineTmp = IIf(Dr.Item("city") & "" = "", "", Dr.Item("city")) & "   " & IIf(Dr.Item("pincode") & "" = "", "", Dr.Item("pincode")) : If Trim(LineTmp) <> "" Then .Items.Add(Trim(LineTmp))
                        LineTmp = ""
                        LineTmp = IIf(Dr.Item("phone") & "" = "", "", Dr.Item("phone")) : If Trim(LineTmp) <> "" Then .Items.Add(Trim(LineTmp))
                        LineTmp = ""
                        LineTmp = IIf(Dr.Item("cell") & "" = "", "", Dr.Item("cell")) : If Trim(LineTmp) <> "" Then .Items.Add(Trim(LineTmp))
                        R = R + 1
                    End While : If R = 0 Then MsgBox("Party Name Invalid")
                    Dr.Close()
                End With
                ' CboColl must already hold at least one item, since Items(0) is read
                ' unconditionally before focus moves there.
                CboColl.Text = CboColl.Items(0) : CboColl.Focus()
            End If
        End If
    End Sub

    Private Sub CboTranNo_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles CboTranNo.Layout

    End Sub

    Private Sub CboTranNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
