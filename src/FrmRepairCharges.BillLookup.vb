' Looks up a bill and its customer when Enter is pressed in the transaction combo, whose text has
' the form bill number, a backtick, then customer code. It fills three grids from the outstanding
' table: rows for that one bill, every row for the customer, and the customer's bills with a
' non-zero net. It also fills two sets of credit, debit and balance boxes, picks the bill's
' project and lists the customer's address lines. All queries are built from the same combo text,
' so that format must hold for any of the lookups to match.
Imports System.Data.SqlClient
Imports System.io
Partial Public Class FrmRepairCharges
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing unless the key is Enter. The six total boxes are cleared first, so a rejected
    ''' entry still leaves them blank.
    ''' </summary>
    Private Sub CboTranNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTranNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTotCr.Text = ""
            TxtTotDr.Text = ""
            TxtTotBal.Text = ""
            TxtCr.Text = ""
            TxtDr.Text = ""
            TxtBal.Text = ""
            ' Needs a non-blank entry other than NONE that contains a backtick. Without the
            ' backtick nothing is loaded and the grids keep their old contents.
            If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" And InStr(CboTranNo.Text, "`") > 0 Then
                Dim aSqlConnection As New SqlConnection
                If aSqlConnection.State Then aSqlConnection.Close()
                aSqlConnection.ConnectionString = MainStr
                aSqlConnection.Open()
                aSqlConnection.Close()

                Dim aSqlDataReader As SqlDataReader
                aSqlDataReader = SKDATA("Select getdate() from Bcontrol", TranCon)
                aSqlDataReader.Close()

                'Outstanding of Voucher
                Dim aSqlDataAdapter1 As New SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' Order By RDate ", TranCon)
                Dim aDataSet1 As New DataSet
                aSqlDataAdapter1.Fill(aDataSet1, "SKOutStanding" & Node_Id)
                With DataProduct.ColumnHeadersDefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .BackColor = Color.Yellow
                    .ForeColor = Color.Red
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold)
                End With

                With DataProduct
                    .DataSource = aDataSet1.Tables("SKOutStanding" & Node_Id)
                    .Refresh()

                    ' The widths follow the select order CusName, RDate, Amount, Reciss, BillNo.
                    ' The narrow fourth column holds the receipt/issue flag.
                    .Columns(0).Width = 150
                    .Columns(1).Width = 70
                    .Columns(2).Width = 75
                    .Columns(3).Width = 25
                    .Columns(4).Width = 75
                End With


                TxtCr.Text = ""
                TxtDr.Text = ""
                TxtBal.Text = ""

                aSqlDataReader = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' ", TranCon)

                If aSqlDataReader.Read Then
                    Dim STFF As String = ""
                    STFF = ""
                    ' A SUM over no rows comes back as DBNull. STFF then stays empty and Val gives
                    ' 0.
                    If aSqlDataReader("Amount") Is DBNull.Value = False Then
                        STFF = aSqlDataReader("Amount")
                    End If
                    ' Zero totals leave the box blank instead of showing 0.00. Non-zero totals are
                    ' shown with two decimals.
                    If Val(STFF) <> 0 Then
                        TxtBal.Text = Format(Val(STFF), "0.00")
                    End If
                    STFF = ""
                    If aSqlDataReader("CrAmount") Is DBNull.Value = False Then
                        STFF = aSqlDataReader("CrAmount")
                    End If
                    If Val(STFF) <> 0 Then
                        TxtCr.Text = Format(Val(STFF), "0.00")
                    End If
                    STFF = ""
                    If aSqlDataReader("DrAmount") Is DBNull.Value = False Then
                        STFF = aSqlDataReader("DrAmount")
                    End If
                    If Val(STFF) <> 0 Then
                        TxtDr.Text = Format(Val(STFF), "0.00")
                    End If
                End If
                aSqlDataReader.Close()

                'All Transaction

                Dim aSqlDataAdapter01 As New SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " Order By RDate,Billno ", TranCon)
                Dim aDataSet01 As New DataSet
                aSqlDataAdapter01.Fill(aDataSet01, "SKOutStanding1" & Node_Id)
                With DataAll.ColumnHeadersDefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .BackColor = Color.Yellow
                    .ForeColor = Color.Red
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold)
                End With

                With DataAll
                    .DataSource = aDataSet01.Tables("SKOutStanding1" & Node_Id)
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
                ' Same credit, debit and balance sums as above, taken over all the customer's
                ' rows, not just the chosen bill.
                aSqlDataReader = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " ", TranCon)

                If aSqlDataReader.Read Then
                    Dim STFF As String = ""
                    STFF = ""
                    If aSqlDataReader("Amount") Is DBNull.Value = False Then
                        STFF = aSqlDataReader("Amount")
                    End If
                    If Val(STFF) <> 0 Then
                        TxtTotBal.Text = Format(Val(STFF), "0.00")
                    End If
                    STFF = ""
                    If aSqlDataReader("CrAmount") Is DBNull.Value = False Then
                        STFF = aSqlDataReader("CrAmount")
                    End If
                    If Val(STFF) <> 0 Then
                        TxtTotCr.Text = Format(Val(STFF), "0.00")
                    End If
                    STFF = ""
                    If aSqlDataReader("DrAmount") Is DBNull.Value = False Then
                        STFF = aSqlDataReader("DrAmount")
                    End If
                    If Val(STFF) <> 0 Then
                        TxtTotDr.Text = Format(Val(STFF), "0.00")
                    End If
                End If
                aSqlDataReader.Close()

                'OutStanding Transaction

                Dim aSqlDataAdapter02 As New SqlDataAdapter("select Min(RDate) RDate,sum(case when RecIss='R' then amount else - amount end) Amount,BillNo from outstanding O where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " group by Billno having sum(case when RecIss='R' then amount else - amount end)<>0 Order By RDate,Billno ", TranCon)
                Dim aDataSet02 As New DataSet
                ' The table name matches the one used for DataAll. It lives in a separate DataSet,
                ' so the two grids do not share a table.
                aSqlDataAdapter02.Fill(aDataSet02, "SKOutStanding1" & Node_Id)
                With DataBal.ColumnHeadersDefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .BackColor = Color.Yellow
                    .ForeColor = Color.Red
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold)
                End With

                With DataBal
                    ' DataBal is made visible here. The grid only has three columns, so only three
                    ' widths are set.
                    .Visible = True
                    .DataSource = aDataSet02.Tables("SKOutStanding1" & Node_Id)
                    .Refresh()

                    .Columns(0).Width = 250
                    .Columns(1).Width = 70
                    .Columns(2).Width = 75
                End With

                'ProjectCode
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project  where projectCode=(select top 1 projectcode from " & TRANDB & ".Dbo.Outstanding where BillNo='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "') " & " Order By ProjectCode", MainCon, "")
                If cboProject.Items.Count > 0 Then
                    cboProject.Text = cboProject.Items(0)
                Else
                    MsgBox("Project Name Empty")
                End If

                With LstName
                    ' Items.Clear removes the rows and Clear also removes the columns. The list is
                    ' empty even when no customer is found.
                    .Items.Clear()
                    .Clear()
                    ' R counts the customer rows read. A count of zero after the loop triggers the
                    ' invalid-party message.
                    aSqlDataReader = SKDATA("select * from Customer where cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)), MainCon)
                    R = 0

                    While aSqlDataReader.Read
                        ' Clearing on each row means only the last matching customer remains
                        ' shown. The customer name becomes the single column header.
                        .Clear()
                        .Columns.Add(IIf(aSqlDataReader("cusname") & "" = "", "", aSqlDataReader("cusname")), 500, HorizontalAlignment.Left)

                        Dim STR As String = ""
                        STR = IIf(aSqlDataReader("sof") & "" = "", "", aSqlDataReader("sof"))
                        ' Each field is added as its own line only when it is non-blank after
                        ' trimming. Empty or null fields produce no gap.
                        If Trim(STR) <> "" Then
                            .Items.Add(Trim(STR))
                        End If
                        STR = ""
                        STR = IIf(aSqlDataReader("cof") & "" = "", "", aSqlDataReader("cof"))
                        If Trim(STR) <> "" Then
                            .Items.Add(Trim(STR))
                        End If
                        STR = ""
                        STR = IIf(aSqlDataReader("doorno") & "" = "", "", aSqlDataReader("doorno"))
                        If Trim(STR) <> "" Then
                            .Items.Add(Trim(STR))
                        End If
                        STR = ""
                        STR = IIf(aSqlDataReader("add1") & "" = "", "", aSqlDataReader("add1"))
                        If Trim(STR) <> "" Then
                            .Items.Add(Trim(STR))
                        End If
                        STR = ""
                        STR = IIf(aSqlDataReader("add2") & "" = "", "", aSqlDataReader("add2"))
                        If Trim(STR) <> "" Then
                            .Items.Add(Trim(STR))
                        End If
                        STR = ""
                        STR = IIf(aSqlDataReader("add3") & "" = "", "", aSqlDataReader("add3"))
                        If Trim(STR) <> "" Then
                            .Items.Add(Trim(STR))
                        End If
                        STR = ""
                        STR = IIf(aSqlDataReader("area") & "" = "", "", aSqlDataReader("area"))
                        If Trim(STR) <> "" Then
                            .Items.Add(Trim(STR))
                        End If
                        STR = ""
                        ' City and pincode are joined by three spaces. When both are blank, Trim
                        ' reduces the result to empty and the line is skipped.
                        STR = IIf(aSqlDataReader("city") & "" = "", "", aSqlDataReader("city")) _
                             & "   " & IIf(aSqlDataReader("pincode") & "" = "", "", aSqlDataReader("pincode"))
                        If Trim(STR) <> "" Then
                            .Items.Add(Trim(STR))
                        End If
                        STR = ""
                        STR = IIf(aSqlDataReader("phone") & "" = "", "", aSqlDataReader("phone"))
                        If Trim(STR) <> "" Then
                            .Items.Add(Trim(STR))
                        End If
                        STR = ""
                        STR = IIf(aSqlDataReader("cell") & "" = "", "", aSqlDataReader("cell"))
                        If Trim(STR) <> "" Then
                            .Items.Add(Trim(STR))
                        End If
                        R = R + 1
                    End While
                    If R = 0 Then
                        MsgBox("Party Name Invalid")
                    End If
                    aSqlDataReader.Close()
                End With

                ' Assumes CboColl already holds at least one item; the first item is selected and
                ' focus moves there for the next entry.
                CboColl.Text = CboColl.Items(0)
                CboColl.Focus()
            End If
        End If
    End Sub

    Private Sub CboTranNo_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles CboTranNo.Layout

    End Sub

    ''' <summary>
    ''' Runs whenever focus leaves the combo, whether or not Enter was pressed.
    ''' </summary>
    Private Sub CboTranNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
