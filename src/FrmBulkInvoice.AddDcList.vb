' Handles the keyboard flow and data loading for a bulk invoice form: moving focus between entry
' fields, checking and listing parties, resetting the form for a new entry, and listing the
' delivery challans that can be billed. Party combo items hold text of the form "Name`Code", and
' each handler reads the numeric code after the backtick with Val. Pressing Enter moves through
' the fields TxtVSLNo, DtpFrDate, DtpToDate, TxtVDCNo, TxtVVehicle and TxtVRefNo, and Enter in
' TxtVRefNo runs CmdView_Click. CmdAdd_Click must run before an entry: it sets Entmode to 1,
' rebuilds the 22-column Msf grid header and fills the branch and cash counter combos that later
' steps read.
Imports System.Data.sqlclient
Imports System.Data
Partial Public Class FrmBulkInvoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On Enter the party is checked; on F1 the combo is refilled from the account heads so the
    ''' user can pick one.
    ''' </summary>
    Private Sub CmbEParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbEParty.KeyDown
        If e.KeyCode = 13 Then
            ' The code is the text after the first backtick: "ACME`123" gives 123. With no
            ' backtick InStr returns 0, so Mid reads from position 1, and text such as "ACME"
            ' gives 0. A zero code skips the lookup and focus still moves on.
            If Val(Trim(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1))) = 0 Then
            Else
                MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1))) & "", MainCon)
                ' State is nonzero when the connection is open, so an open connection is closed
                ' first; calling Open on an already open connection would throw.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' When no Customer row matches the code, the handler exits before moving focus, so
                ' the user stays on the party field.
                If MainForm.RSS.Read = False Then
                    MsgBox("Invalid Vendor")
                    Exit Sub
                End If
            End If
            TxtVSLNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbEParty
                .Items.Clear()
                ' Names come from the Customer table in the MAINDB database and codes from
                ' AcHeadMaster on TranCon. Heads marked de='Y' are left out, and the list is
                ' sorted by name.
                MainForm.StrSql = New SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' R counts the rows added, so an empty result can be told apart from a filled
                ' list.
                R = 0
                Do While MainForm.RSS.Read = True
                    ' Each item is built as "Name`Code" with blanks for missing values, the same
                    ' format the Enter branch and DataLoad read back.
                    .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "")) & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode")))
                    R = R + 1
                Loop
                If R > 0 Then
                    ' The first party is preselected so Enter can accept it at once.
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub
    Private Sub CmbEParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbEParty.Leave
        ' The Enter and Leave handlers call BackColorSk with 1 when a field gains focus and 0 when
        ' it loses it.
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtVRefNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVRefNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtVRefNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVRefNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' SKClick is passed as the event args, so viewing runs as if the button had been
            ' clicked.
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
        If e.KeyCode = 13 Then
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
        If e.KeyCode = 13 Then
            TxtVRefNo.Focus()
            ' The handler is called directly with the same key args, so Enter here also runs
            ' TxtVRefNo's Enter handling and starts the view at once.
            TxtVRefNo_KeyDown(TxtVRefNo, e)
        End If
    End Sub
    Private Sub TxtVVehicle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVVehicle.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtVDCNo.Focus()
        End If
    End Sub
    Private Sub TxtVDCNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVDCNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtVDCNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVDCNo.KeyDown
        If e.KeyCode = 13 Then
            TxtVVehicle.Focus()
            ' Chained with the vehicle handler, Enter in the DC number field cascades through
            ' vehicle and reference number straight into CmdView_Click.
            TxtVVehicle_KeyDown(TxtVVehicle, e)
        End If
    End Sub
    Private Sub TxtVDCNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVDCNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' Resets the form for a new entry: auto-billing is turned on and the tax type list is
        ' rebuilt with the first type as default.
        ChkAutoBill.Checked = True
        With CboTaxType
            .Items.Clear()
            .Items.Add("LOCAL GST")
            .Items.Add("OTHERSTATE")
            .Items.Add("EXEMPTED")
            .Text = .Items(0)
        End With
        ' Entmode 1 marks the form as being in add mode for code that reads this value.
        Entmode = 1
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

        TxtDespatchDate.Text = ""
        TxtVehicle.Text = ""
        TxtTransport.Text = ""

        ' The grid is cleared down to a single header row with 22 named columns. Column 0 holds
        ' RNo, 1 to 12 hold the visible challan and amount fields, and 13 to 21 hold hidden
        ' reference keys, HSN code and category. Other code that fills rows must use these same
        ' positions.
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
            .Cols(19).Visible = False
            .Cols(20).Visible = False
            .Cols(21).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(13).Visible = False
            .Cols(14).Visible = False
            .Cols(15).Visible = False
            .Cols(16).Visible = False
            .Cols(17).Visible = False
            .Cols(18).Visible = False
            .Cols(0).Width = 35
            .Cols(1).Width = 90
            .Cols(2).Width = 100
            .Cols(3).Width = 140
            .Cols(4).Width = 100
            .Cols(7).Width = 100
            .Cols(8).Width = 75
            .Cols(9).Width = 80
            .Cols(10).Width = 50
            .Cols(11).Width = 75
            .Cols(12).Width = 125
        End With
        ' The branch lists hold only the active branch linked to this machine's active cash
        ' counter through Node_Id. CboBranch and CboBranchV run the same query.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        CboBranchV = FillComboBox(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        ' Only active cash counters registered to this machine's Node_Id are listed.
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")
        ' The cash counter is checked before the branch. If it is empty the method exits there,
        ' focus stays on that combo and the branch is not checked.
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
        ' Focus goes to tax type only when both combos have at least one entry.
        CboTaxType.Focus()
    End Sub
    ''' <summary>
    ''' Lists the unbilled challans for the selected party in the DataSearch grid, grouped per
    ''' challan and item and limited to challans dated on or before DtpDcDate.
    ''' </summary>
    Private Sub DataLoad()
        Dim Str As String = ""
        Dim ConTran As SqlConnection
        Dim Da As SqlDataAdapter
        Dim Ds As DataSet
        Dim B2B As Boolean = False

        ' A party code of zero or less stops the load before any query runs.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) <= 0 Then
            MsgBox("Invalid Party")
            Exit Sub
        End If

        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
            ' A party whose Customer category is 'HOSPITAL' sets B2B, which changes how the HSN
            ' code column is worked out below.
            Dim StrSql As SqlDataReader = SKDATA("Select * from Customer where Cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Category='HOSPITAL'", MainCon)
            If StrSql.Read = True Then
                B2B = True
            End If
        End If
        With DataSearch
            .Visible = True
            .DataSource = Nothing
            .Refresh()
            ConTran = New SqlConnection
            ConTran.ConnectionString = TranStr
            ConTran.Open()
            Str = "select DcNo,CONVERT(varchar,RDate,103) DcDate,GasName,TypeName,sum(isnull(Weight,0)) Qty,RDate,RefNo,YearControl,RecIssNo,Branch,ProCode,TagType,BillNo,'N' Sele,"
            If B2B = True Then
                ' For these parties, HSNCodeG '28044090' on tag type code 1 is returned as
                ' '28044010'. Every other tag type keeps its own HSNCodeG.
                Str = Str & "(Select top 1 (case when isnull(HSNCodeG,'')='28044090' and isnull(TagTypeCode,0)=1 then '28044010' else HSNCodeG end)  from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) HsnCode,"
            Else
                Str = Str & "(Select top 1 HSNCodeG from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) HsnCode,"
            End If
            ' Category and tax percent both come from the first CategoryG of the tag type, looked
            ' up in the MAINDB Category table.
            Str = Str & "(Select top 1 CategoryG from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) Category,(select top 1 Tax from " & MAINDB & ".Dbo.Category where CategoryCode=(Select top 1 CategoryG from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType)) TaxPer"
            ' Rows with zero weight, or flagged 'Y' in De or Adjt, are left out. The date is sent
            ' as dd/MMM/yyyy text for the server to compare with RDate.
            Str = Str & " from gasdc D where isnull(Weight,0)<>0 and isnull(De,'')<>'Y' and isnull(Adjt,'')<>'Y' and RDate<='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                Str = Str & " and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ""
            End If
            If Not Trim(TxtDcNo.Text) = "" Then
                ' The DC number filter uses a parameter, and the parameter is added only when this
                ' clause is added, so the two stay in step.
                Str = Str & " and isnull(DcNo,'')=@DcNo "
            End If
            ' Grouping by DCTYPE and the challan keys sums Weight into Qty for each distinct
            ' challan line. The grouping includes DCTYPE even though DCTYPE is not selected.
            Str = Str & " group by isnull(DCTYPE,'N'),DcNo,GasName,TypeName,RDate,RefNo,YearControl,RecIssNo,Branch,ProCode,TagType,BillNo "
            Da = New SqlDataAdapter(Str, ConTran)
            If Not Trim(TxtDcNo.Text) = "" Then
                Da.SelectCommand.Parameters.AddWithValue("@DcNo", Trim(TxtDcNo.Text))
            End If
            Ds = New DataSet
            Try
                ' The table name carries Node_Id, and the grid is bound to it by the same name
                ' below. The Finally block closes the connection even when Fill throws.
                Da.Fill(Ds, "RenriVikBulkDCLoad" & Node_Id)
            Finally
                ConTran.Close()
            End Try
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .ColumnHeadersDefaultCellStyle.Font = New Font(.ColumnHeadersDefaultCellStyle.Font.FontFamily, 10, .ColumnHeadersDefaultCellStyle.Font.Style Or FontStyle.Bold)
            .DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 10, .DefaultCellStyle.Font.Style Or FontStyle.Bold)
            .Visible = True
            .Height = 400
            .Width = 550
            .Top = 200
            .Left = 455
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            ' The old binding is cleared before the new table is bound.
            .DataSource = Nothing
            .DataSource = Ds.Tables("RenriVikBulkDCLoad" & Node_Id)
            .Refresh()
            .Columns(0).Width = 80
            .Columns(1).Width = 90
            .Columns(2).Width = 160
            .Columns(3).Width = 100
            .Columns(4).Width = 90
            Dim i As Integer
            ' Only DcNo, DcDate, GasName, TypeName and Qty stay visible. The remaining columns are
            ' kept in the bound table, hidden.
            For i = 5 To .Columns.Count - 1
                .Columns(i).Visible = False
            Next
            ' A row count of one or less is treated as no result. The grid is then hidden and the
            ' DC number text is selected so it can be retyped.
            If .Rows.Count <= 1 Then
                MsgBox("No Record Found")
                DataSearch.Visible = False
                TxtDcNo.SelectionStart = 0
                TxtDcNo.SelectionLength = Len(TxtDcNo.Text)
                TxtDcNo.Focus()
            Else
                .Focus()
            End If
        End With
    End Sub

    Private Sub CboBillType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBillType.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBillType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBillType.KeyDown
        If e.KeyCode = 13 Then
            ' Enter with a blank bill type shows a message and keeps focus on the field. Otherwise
            ' focus moves to DC type.
            If Trim(CboBillType.Text) = "" Then
                MsgBox("Invalid Bill Type")
                Exit Sub
            End If
            CboDcType.Focus()
        End If
    End Sub
    Private Sub CboBillType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBillType.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboDcType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDcType.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboDcType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDcType.KeyDown
        If e.KeyCode = 13 Then
            ' DC type follows the same rule: it must not be blank before focus moves to the DC
            ' number field.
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
    Private Sub CboDcType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDcType.SelectedIndexChanged
    End Sub

End Class
