' Drives keyboard navigation and loading for the gas invoice form's entry fields. Enter-key
' handlers pass focus from field to field: CmbEParty, TxtVSLNo, DtpFrDate, DtpToDate, TxtVDCNo,
' TxtVVehicle, TxtVRefNo, then CmdView_Click. Each text box and combo calls BackColorSk with 1 on
' entry and 0 on leave. CmdAdd_Click resets the form, rebuilds the 22-column Msf grid header and
' fills the branch and cash counter combos for the current Node_Id. DataLoad queries gasdc rows
' for the party chosen in CmbParty and shows them grouped in the DataSearch grid. Party combos
' hold each entry as a name, a backquote, then the customer code, which the handlers parse back
' out.
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class FrmGasInvoice
    Inherits System.Windows.Forms.Form

    Private Sub CmbEParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbEParty.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter checks the typed party against Customer before moving on, and F1 rebuilds the party
    ''' list from the account heads.
    ''' </summary>
    Private Sub CmbEParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbEParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The text after the first backquote is read as the code, so "Name`125" gives 125.
            ' With no backquote, InStr returns 0, Mid starts at 1 and Val reads the whole text. A
            ' plain name gives 0, which skips the lookup and moves straight to TxtVSLNo.
            If Val(Trim(Mid(CmbEParty.Text, InStr(CmbEParty.Text, "`") + 1))) = 0 Then
                TxtVSLNo.Focus()
            Else
                ' The code is checked against Customer on MainCon, while the F1 list below is
                ' built on TranCon.
                MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbEParty.Text, InStr(CmbEParty.Text, "`") + 1))), MainCon)
                ' The shared command's connection is closed first so that the Open call below
                ' starts from a closed state.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' Focus moves on only when a matching customer row exists. Otherwise the message
                ' is shown and focus stays on the combo.
                If MainForm.RSS.Read = False Then
                    MsgBox("Invalid Vendor")
                Else
                    TxtVSLNo.Focus()
                End If
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbEParty
                .Items.Clear()
                ' Lists only AcHeadMaster rows whose de flag is not 'Y'. Each name is taken from
                ' the customer table in the MAINDB database through a correlated subquery, and the
                ' list is sorted by that name.
                MainForm.StrSql = New SqlClient.SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' R counts the items added, so the code can tell whether the list came back empty.
                R = 0
                While MainForm.RSS.Read
                    ' Builds each item as name, backquote, code, which is the form that the Enter
                    ' branch parses. A null name gives an empty part before the backquote.
                    .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "")) & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode")))
                    R = R + 1
                End While
                ' When any rows are loaded, the first item becomes the text and focus returns to
                ' the combo.
                If R > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub

    Private Sub CmbEParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbEParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtVRefNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVRefNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtVRefNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVRefNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter runs the view command directly, passing SKClick as the event arguments.
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    Private Sub TxtVRefNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVRefNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtVSLNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVSLNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtVSLNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVSLNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub

    Private Sub TxtVSLNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVSLNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtVVehicle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVVehicle.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtVVehicle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVVehicle.KeyDown
        ' Focus moves to TxtVRefNo, and then its KeyDown handler runs with the same Enter
        ' arguments. Pressing Enter here therefore triggers CmdView_Click at once.
        If e.KeyCode = Keys.Enter Then
            TxtVRefNo.Focus()
            TxtVRefNo_KeyDown(TxtVRefNo, e)
        End If
    End Sub

    Private Sub TxtVVehicle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVVehicle.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtVDCNo.Focus()
        End If
    End Sub

    Private Sub TxtVDCNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVDCNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtVDCNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVDCNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Through the chained calls, Enter on the DC number passes through the vehicle and
            ' reference handlers, so CmdView_Click runs without stopping at those fields.
            TxtVVehicle.Focus()
            TxtVVehicle_KeyDown(TxtVVehicle, e)
        End If
    End Sub

    Private Sub TxtVDCNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVDCNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' Prepares the form for a new bill. It rebuilds the tax type list with LOCAL GST as the
        ' default and clears the totals and entry boxes.
        ChkAutoBill.Checked = True
        With CboTaxType
            .Items.Clear()
            .Items.Add("LOCAL GST")
            .Items.Add("OTHERSTATE")
            .Items.Add("EXEMPTED")
            .Text = .Items(0)
        End With
        Entmode = 1
        TxtRemarks.Text = ""
        TxtDcNo.Text = ""
        TxtSLNo.Text = ""
        TxtDiscount.Text = ""
        TxtRndOff.Text = ""
        TxtRefNo.Text = ""
        TxtTotal.Text = ""
        TxtTotAmount.Text = ""
        TxtTotQty.Text = ""
        TxtTotTax.Text = ""
        TxtRno.Text = ""
        ' Msf is reduced to its header row with 22 columns. The header order set here gives the
        ' positions that any code reading Msf cells by index relies on.
        With Msf
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 22
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "RNo"
            .Item(.Row, 1) = "DC_No"
            .Item(.Row, 2) = "DC_Date"
            .Item(.Row, 3) = "GasName"
            .Item(.Row, 4) = "Type"
            .Item(.Row, 5) = "TypeCode"
            .Item(.Row, 6) = "GasCode"
            .Item(.Row, 7) = "Qty"
            .Item(.Row, 8) = "Rate"
            .Item(.Row, 9) = "Amount"
            .Item(.Row, 10) = "Tax%"
            .Item(.Row, 11) = "Tax"
            .Item(.Row, 12) = "Total"
            .Item(.Row, 13) = "DcRefNo"
            .Item(.Row, 14) = "DcBranch"
            .Item(.Row, 15) = "DcRecIssNo"
            .Item(.Row, 16) = "DcYearControl"
            .Item(.Row, 17) = "RDate"
            .Item(.Row, 18) = "BillNo"
            .Item(.Row, 19) = "Rep"
            .Item(.Row, 20) = "HSNCode"
            .Item(.Row, 21) = "Category"
            ' The hidden columns keep the codes and source DC keys with each line (TypeCode,
            ' GasCode, DcRefNo, DcBranch, DcRecIssNo, DcYearControl, RDate, BillNo, HSNCode,
            ' Category). Rep, in column 19, stays visible at width 25.
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(13).Visible = False
            .Cols(14).Visible = False
            .Cols(15).Visible = False
            .Cols(16).Visible = False
            .Cols(17).Visible = False
            .Cols(18).Visible = False
            .Cols(20).Visible = False
            .Cols(21).Visible = False
            .Cols(0).Width = 50
            .Cols(1).Width = 100
            .Cols(2).Width = 95
            .Cols(3).Width = 95
            .Cols(4).Width = 140
            .Cols(7).Width = 50
            .Cols(8).Width = 75
            .Cols(9).Width = 100
            .Cols(10).Width = 50
            .Cols(11).Width = 75
            .Cols(12).Width = 120
            .Cols(19).Width = 25
        End With
        ' Both branch combos are limited to the active branch that is linked to this Node_Id's
        ' active cash counter.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        CboBranchV = FillComboBox(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")
        ' The cash counter is checked before the branch. If either list is empty, the method shows
        ' a message, focuses that combo and exits before focusing the tax type.
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If
        CboTaxType.Focus()
    End Sub

    Private Sub DataLoad()
        Dim StrSqlStr As String = ""
        ' The party code must be positive, so text without a backquote code or with code 0 stops
        ' the load.
        If Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) <= 0 Then
            MsgBox("Invalid Party")
            Exit Sub
        End If
        Dim HosFlg As Boolean = False
        If Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) > 0 Then
            ' The party counts as a hospital when its Customer row has Category 'HOSPITAL'. This
            ' flag changes how the HSN code is chosen below.
            Dim RdrHos As SqlDataReader = SKDATA("Select * from Customer where Cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) & " and Category='HOSPITAL'", MainCon)
            If RdrHos.Read = True Then HosFlg = True
        End If
        With DataSearch
            .Visible = True
            .DataSource = Nothing
            .Refresh()
            Dim TranStrCon As New SqlClient.SqlConnection
            TranStrCon.ConnectionString = TranStr
            TranStrCon.Open()
            ' Sele is a constant 'N' column. Qty is the row count of each group.
            StrSqlStr = "select DcNo,CONVERT(varchar,RDate,103) DcDate,GasName,TypeName,COUNT(*) Qty,isnull(DCTYPE,'N') Re,RDate,RefNo,YearControl,RecIssNo,Branch,ProCode,TagType,BillNo,'N' Sele,"
            If HosFlg = True Then
                ' For hospital parties, HSN code 28044090 on tag type code 1 is reported as
                ' 28044010, and every other code passes through unchanged. Non-hospital parties
                ' get HSNCodeG as stored.
                StrSqlStr = StrSqlStr & "(Select top 1 (case when isnull(HSNCodeG,'')='28044090' and isnull(TagTypeCode,0)=1 then '28044010' else HSNCodeG end)  from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) HsnCode,"
            Else
                StrSqlStr = StrSqlStr & "(Select top 1 HSNCodeG from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) HsnCode,"
            End If
            ' Category comes from Tagtype, and TaxPer comes from Category through that same
            ' Tagtype category.
            StrSqlStr = StrSqlStr & "(Select top 1 CategoryG from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) Category,(select top 1 Tax from " & MAINDB & ".Dbo.Category where CategoryCode=(Select top 1 CategoryG from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType)) TaxPer"
            ' Keeps only rows with zero or null Weight, not flagged De or Adjt, and with RDate on
            ' or before DtpDcDate. The date is written into the SQL as day, abbreviated month and
            ' year.
            StrSqlStr = StrSqlStr & " from gasdc D where isnull(Weight,0)=0 and isnull(De,'')<>'Y' and isnull(Adjt,'')<>'Y' and RDate<='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) > 0 Then
                ' This condition always holds at this point, because a non-positive code already
                ' exited above.
                StrSqlStr = StrSqlStr & " and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1)))
            End If

            ' The DC number filter and its @DcNo parameter are added under the same condition, so
            ' the query never refers to a parameter that is missing.
            If Trim(TxtDcNo.Text) <> "" Then
                StrSqlStr = StrSqlStr & " and isnull(DcNo,'')=@DcNo "
            End If

            ' Each group is one DC line per gas and type. For example, three cylinder rows with
            ' the same DC number, gas, type and other grouped fields come back as one row with Qty
            ' 3.
            StrSqlStr = StrSqlStr & " group by isnull(DCTYPE,'N'),DcNo,GasName,TypeName,RDate,RefNo,YearControl,RecIssNo,Branch,ProCode,TagType,BillNo "
            Dim StrAdp = New SqlDataAdapter(StrSqlStr, TranStrCon)
            If Trim(TxtDcNo.Text) <> "" Then
                StrAdp.SelectCommand.Parameters.AddWithValue("@DcNo", Trim(TxtDcNo.Text))
            End If
            Dim StrSet = New DataSet()
            ' The table name carries Node_Id, for example RenriVikDCLoad plus the node id. The
            ' same name is used to bind the grid below.
            StrAdp.Fill(StrSet, "RenriVikDCLoad" & Node_Id)
            ' The connection can be closed once Fill returns, because the rows stay in StrSet.
            TranStrCon.Close()

            With DataSearch.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With

            With DataSearch.DefaultCellStyle
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With

            With DataSearch
                .Visible = True
                .Height = 400
                .Width = 450
                .Top = 200
                .Left = 555
                .RowsDefaultCellStyle.BackColor = PowderBlue
                .AlternatingRowsDefaultCellStyle.BackColor = Beige
                .DataSource = Nothing
                .DataSource = StrSet.Tables("RenriVikDCLoad" & Node_Id)
                .Refresh()
                ' Only the first six columns are shown: DcNo, DcDate, GasName, TypeName, Qty and
                ' Re. All columns from index 6 on are hidden, but their values stay in the bound
                ' table.
                .Columns(0).Width = 100
                .Columns(1).Width = 90
                .Columns(2).Width = 115
                .Columns(3).Width = 40
                .Columns(4).Width = 50
                .Columns(5).Width = 25
                Dim i As Integer
                For i = 6 To .Columns.Count - 1
                    .Columns(i).Visible = False
                Next i
                ' When adding rows is allowed, Rows.Count includes the grid's new-row line, so a
                ' count of 1 then means no data rows.
                If .Rows.Count <= 1 Then
                    MsgBox("No Record Found")
                    DataSearch.Visible = False
                    ' Selects the whole DC number text so the user can retype it straight away.
                    TxtDcNo.SelectionStart = 0
                    TxtDcNo.SelectionLength = Len(TxtDcNo.Text)
                    TxtDcNo.Focus()
                    Exit Sub
                End If
                .Focus()
            End With
        End With
    End Sub

    Private Sub CboBillType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBillType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBillType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBillType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank bill type keeps focus on the combo. Any non-blank text moves on to TxtDcNo.
            If Trim(CboBillType.Text) = "" Then
                MsgBox("Invalid Bill Type")
                Exit Sub
            End If
            TxtDcNo.Focus()
        End If
    End Sub

    Private Sub CboBillType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBillType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDcType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDcType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDcType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDcType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank DC type keeps focus on the combo in the same way. Any non-blank text moves
            ' on to TxtDcNo.
            If Trim(CboDcType.Text) = "" Then
                MsgBox("Invalid DC_Type")
                Exit Sub
            End If
            TxtDcNo.Focus()
        End If
    End Sub

    Private Sub CboDcType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDcType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDcType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDcType.SelectedIndexChanged
    End Sub
End Class
