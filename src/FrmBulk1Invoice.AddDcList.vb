' Handles keyboard navigation, party lookup and open-DC loading for the bulk invoice form.
' Pressing Enter moves focus along a fixed chain of filter fields that ends in CmdView_Click. F1
' on the party combo fills it with "name`code" entries, and the numeric code after the backtick is
' parsed back out wherever a party is checked. CmdAdd_Click resets the entry fields, rebuilds the
' 22-column Msf header and loads the branch and cash counter tied to Node_Id. DataLoad reads the
' chosen party's gasdc rows into the DataSearch grid. The party lookups share MainForm.StrSql and
' MainForm.RSS and close any open connection before reopening it.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmBulk1Invoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter checks the typed party against Customer before moving on, and F1 rebuilds the pick
    ''' list.
    ''' </summary>
    Private Sub CmbEParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbEParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' For "ABC`125", InStr gives 4, Mid from 5 yields "125" and Val gives 125. With no
            ' backtick, InStr is 0, Mid takes the whole text, and a name like "ABC" yields 0. A
            ' zero code skips the lookup but still moves focus to TxtVSLNo.
            If Val(Trim(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1))) = 0 Then
            Else
                MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1))), MainCon)
                ' State is an enum, so any state other than Closed counts as True here. The
                ' connection is closed first so the Open below does not fail on a connection that
                ' is already open.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                ' ExecuteNonQuery runs the SELECT without reading it; ExecuteReader then runs it
                ' again to get the row.
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' Only the existence of a matching row is tested; a missing customer stops here
                ' and keeps focus on the combo.
                If MainForm.RSS.Read = False Then MsgBox("Invalid Vendor") : Exit Sub
            End If
            TxtVSLNo.Focus()

        ElseIf e.KeyCode = Keys.F1 Then
            With CmbEParty
                .Items.Clear()
                ' Names come from the MAINDB Customer table for each AcHeadMaster code on TranCon.
                ' Heads flagged de='Y' are left out, and the list is sorted by name.
                MainForm.StrSql = New SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                While MainForm.RSS.Read
                    ' Each item is "name`code", the shape the Enter parsing depends on. A null
                    ' name or code becomes an empty string through the & "" concatenation.
                    .Items.Add(IIf(Trim(MainForm.RSS![CusName] & "") = "", "", Trim(MainForm.RSS![CusName] & "")) & "`" & IIf(MainForm.RSS![CusCode] & "" = "", "", MainForm.RSS![CusCode]))
                    R = R + 1
                End While : MainForm.RSS.Close()
                ' R counts the items added; when there is at least one, the first is selected and
                ' focus returns to the combo.
                If R > 0 Then .Text = .Items(0) : .Focus() Else MsgBox("Party Name Empty")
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
        ' This is the end of the Enter chain: it runs the view command directly with SKClick as
        ' its event argument.
        If e.KeyCode = Keys.Enter Then CmdView_Click(CmdView, SKClick)
    End Sub
    Private Sub TxtVRefNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVRefNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtVSLNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVSLNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtVSLNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVSLNo.KeyDown
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub
    Private Sub TxtVSLNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVSLNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtVVehicle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVVehicle.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtVVehicle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVVehicle.KeyDown
        ' The next field's KeyDown is called with the same Enter event. Enter here therefore also
        ' reaches CmdView_Click in one keystroke.
        If e.KeyCode = Keys.Enter Then TxtVRefNo.Focus() : TxtVRefNo_KeyDown(TxtVRefNo, e)
    End Sub
    Private Sub TxtVVehicle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVVehicle.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then TxtVDCNo.Focus()
    End Sub
    Private Sub TxtVDCNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVDCNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtVDCNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVDCNo.KeyDown
        ' Enter on the DC number cascades through the vehicle and ref-no handlers, so a single key
        ' press focuses TxtVRefNo and runs the view.
        If e.KeyCode = Keys.Enter Then TxtVVehicle.Focus() : TxtVVehicle_KeyDown(TxtVVehicle, e)
    End Sub
    Private Sub TxtVDCNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVDCNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' Prepares the form for a new bill: auto-billing is on, the tax type defaults to LOCAL
        ' GST, and every entry box is blanked.
        ChkAutoBill.Checked = True
        With CboTaxType
            .Items.Clear()
            .Items.Add("LOCAL GST")
            .Items.Add("OTHERSTATE")
            .Items.Add("EXEMPTED")
            .Text = .Items(0)
        End With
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
        With Msf
            .Clear()
            ' After Clear, Rows.Count = 1 leaves only row 0, which receives the column titles;
            ' data rows start at row 1.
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

            ' Hidden columns keep each row's codes and DC reference fields next to the visible
            ' ones. All column indexes here are fixed by this header layout, so code that fills or
            ' reads Msf must use the same numbers.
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
        ' Both branch lists are limited to the branch of the active cash counter registered for
        ' this Node_Id.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        CboBranchV = FillComboBox(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")
        ' The cash counter is checked before the branch. If it is empty, the handler shows a
        ' message, focuses the empty combo and exits before the branch is defaulted or focus
        ' reaches CboTaxType. CboBranchV is filled but given no default text.
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0) Else MsgBox("CashCounter Empty") : CboCashCounter.Focus() : Exit Sub
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0) Else MsgBox("Branch Name Empty") : CboBranch.Focus() : Exit Sub
        CboTaxType.Focus()
    End Sub
    Private Sub DataLoad()
        Dim Str As String
        Dim ExSKData As SqlConnection
        Dim SKDa As SqlDataAdapter
        Dim SKds As DataSet
        Dim i As Integer
        ' A party whose parsed code is zero or less, such as text without a backtick and number,
        ' stops the load before any query.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Party") : Exit Sub
        Dim bool As Boolean = False
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
            ' A party whose Customer row has Category 'HOSPITAL' sets bool, which changes how
            ' HsnCode is picked below.
            Dim rs As SqlDataReader = SKDATA("Select * from Customer where Cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Category='HOSPITAL'", MainCon)
            If rs.Read = True Then
                bool = True
            End If
        End If
        With DataSearch
            .Visible = True
            .DataSource = Nothing
            .Refresh()
            ExSKData = New SqlConnection
            ExSKData.ConnectionString = TranStr
            ExSKData.Open()
            ' Only the first five columns (DcNo, DcDate, GasName, TypeName, Qty) are shown later.
            ' The rest, including the constant 'N' in Sele, ride along as hidden data. Qty is the
            ' summed Weight, with nulls counted as 0.
            Str = "select DcNo,CONVERT(varchar,RDate,103) DcDate,GasName,TypeName,sum(isnull(Weight,0)) Qty,RDate,RefNo,YearControl,RecIssNo,Branch,ProCode,TagType,BillNo,'N' Sele,"
            If bool = True Then
                ' For hospital parties, an HSNCodeG of '28044090' is reported as '28044010' when
                ' the DC's TagType has TagTypeCode 1. Every other case returns HSNCodeG unchanged.
                Str += "(Select top 1 (case when isnull(HSNCodeG,'')='28044090' and isnull(TagTypeCode,0)=1 then '28044010' else HSNCodeG end)  from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) HsnCode,"
            Else
                Str += "(Select top 1 HSNCodeG from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) HsnCode,"
            End If
            ' Category and TaxPer are looked up through the TagType's CategoryG. Each subquery
            ' uses top 1, so a missing TagType or Category row yields null rather than an error.
            Str +=
                "(Select top 1 CategoryG from " + MAINDB + ".Dbo.Tagtype where TagTypeCode=D.TagType) Category,(select top 1 Tax from " + MAINDB + ".Dbo.Category where CategoryCode=(Select top 1 CategoryG from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType)) TaxPer"
            ' Keeps only rows with nonzero weight that are not flagged De or Adjt and are dated on
            ' or before DtpDcDate. The date is sent as text with a month abbreviation.
            Str += " from gasdc D where isnull(Weight,0)<>0 and isnull(De,'')<>'Y' and isnull(Adjt,'')<>'Y' and RDate<='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then Str += " and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))
            ' A DC number, when typed, is matched through the @DcNo parameter. That parameter is
            ' added after the adapter is built, under the same condition.
            If Trim(TxtDcNo.Text) <> "" Then Str += " and isnull(DcNo,'')=@DcNo "
            ' DCTYPE is grouped on but not selected. One DC split across DC types therefore shows
            ' as separate rows whose visible columns can be identical.
            Str += " group by isnull(DCTYPE,'N'),DcNo,GasName,TypeName,RDate,RefNo,YearControl,RecIssNo,Branch,ProCode,TagType,BillNo "
            SKDa = New SqlDataAdapter(Str, ExSKData)
            If Trim(TxtDcNo.Text) <> "" Then SKDa.SelectCommand.Parameters.AddWithValue("@DcNo", Trim(TxtDcNo.Text))
            SKds = New DataSet
            ' The table name includes Node_Id; the same name is used to bind the grid below.
            SKDa.Fill(SKds, "RenriVikBulkDCLoad" & Node_Id)
            ' The DataSet keeps the filled rows after the connection is disposed.
            ExSKData.Dispose()

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .ColumnHeadersDefaultCellStyle.Font = New Font(DataSearch.ColumnHeadersDefaultCellStyle.Font.FontFamily, 10, DataSearch.ColumnHeadersDefaultCellStyle.Font.Style Or FontStyle.Bold)
            .DefaultCellStyle.Font = New Font(DataSearch.DefaultCellStyle.Font.FontFamily, 10, DataSearch.DefaultCellStyle.Font.Style Or FontStyle.Bold)
            With DataSearch
                .Visible = True
                .Height = 400
                .Width = 550
                .Top = 200
                .Left = 455
                .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                .DataSource = Nothing
                .DataSource = SKds.Tables("RenriVikBulkDCLoad" & Node_Id)
                .Refresh()
                .Columns(0).Width = 80
                .Columns(1).Width = 90
                .Columns(2).Width = 160
                .Columns(3).Width = 100
                .Columns(4).Width = 90
                ' Columns from RDate onward are hidden but stay in the bound table for whatever
                ' reads the selected row.
                For i = 5 To .Columns.Count - 1
                    .Columns(i).Visible = False
                Next
                ' A count of one or fewer is treated as no data; with the grid's new-row line
                ' enabled, a single row is only that blank line. On no data, the DC number is
                ' selected so it can be retyped.
                If .Rows.Count <= 1 Then
                    MsgBox("No Record Found")
                    .Visible = False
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
            ' Enter moves from bill type to DC type and then to the DC number; a blank value stops
            ' the chain with a message.
            If Trim(CboBillType.Text) = "" Then MsgBox("Invalid Bill Type") : Exit Sub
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
        If e.KeyCode = Keys.Enter Then
            If Trim(CboDcType.Text) = "" Then MsgBox("Invalid DC_Type") : Exit Sub
            TxtDcNo.Focus()
        End If
    End Sub
    Private Sub CboDcType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDcType.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboDcType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDcType.SelectedIndexChanged
    End Sub
End Class
