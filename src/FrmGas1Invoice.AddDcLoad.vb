' Handles the keyboard flow of the earth-party vehicle panel, resets the invoice form for a new
' entry, and loads unbilled delivery-challan rows for the chosen party into a pop-up grid. Most
' fields share one pattern: Enter highlights the control through BackColorSk(sender, 1), Leave
' restores it with 0, and the Enter key moves focus to the next field. Party combos hold text as
' "Name`Code", and the number after the backtick is read with Val to look up the customer.
' CmdAdd_Click must run before grid rows are added, because it rebuilds the 22-column Msf header
' whose column indices the rows follow. DataLoad reads CmbParty, TxtDcNo and DtpDcDate and binds
' the query result to DataSearch.
Imports System.Data.SqlClient
Partial Public Class FrmGas1Invoice
    Inherits System.Windows.Forms.Form

#Region "AddFunction"
#Region "Earth Party Vehicle Load"


    ''' <summary>
    ''' Every Enter/Leave pair in this file calls BackColorSk with 1 on entry and 0 on exit, so the
    ''' focused field stands out.
    ''' </summary>
    Private Sub CmbEParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbEParty.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub CmbEParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbEParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Reads the code after the backtick, e.g. "RAVI`105": InStr gives 5, Mid from 6 gives
            ' "105", Val gives 105. With no backtick InStr is 0, so the whole text is parsed, and
            ' a name that starts with a letter gives 0. A code of 0 skips the lookup and just
            ' moves focus on.
            If Val(Trim(Mid(CmbEParty.Text, InStr(CmbEParty.Text, "`") + 1))) <> 0 Then
                MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbEParty.Text, InStr(CmbEParty.Text, "`") + 1))), MainCon)
                ' State is nonzero when the shared connection is open, so it is closed first and
                ' Open never fails on an already open MainCon.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' With no matching customer the message is shown and focus stays in the combo, so
                ' the user cannot go on with an unknown code.
                If Not MainForm.RSS.Read Then
                    MsgBox("Invalid Vendor")
                    Exit Sub
                End If
            End If
            TxtVSLNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbEParty
                .Items.Clear()
                MainForm.StrSql = New SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' R counts the rows added so that an empty result can be told apart from a filled
                ' list.
                R = 0
                Do While MainForm.RSS.Read
                    ' Each item is built as "Name`Code", the same shape the Enter branch parses. A
                    ' null name becomes an empty string before the backtick.
                    .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "")) & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode")))
                    R = R + 1
                Loop
                If R = 0 Then
                    MsgBox("Party Name Empty")
                Else
                    ' Shows the first item so that a following Enter checks it at once.
                    .Text = .Items(0)
                    .Focus()
                End If
            End With
        End If
    End Sub
    Private Sub CmbEParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbEParty.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtVRefNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVRefNo.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtVRefNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVRefNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the reference field runs the view command directly, passing SKClick as the
            ' event arguments.
            Call CmdView_Click(CmdView, SKClick)
        End If
    End Sub
    Private Sub TxtVRefNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVRefNo.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtVSLNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVSLNo.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtVSLNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVSLNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub
    Private Sub TxtVSLNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVSLNo.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtVVehicle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVVehicle.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtVVehicle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVVehicle.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Moves focus to the reference field and forwards the same key arguments, so a single
            ' Enter here also runs the view.
            TxtVRefNo.Focus()
            Call TxtVRefNo_KeyDown(TxtVRefNo, e)
        End If
    End Sub
    Private Sub TxtVVehicle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVVehicle.Leave
        Call BackColorSk(sender, 0)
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
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtVDCNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVDCNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the DC number chains through the vehicle handler into the reference
            ' handler. One keypress therefore ends with focus in TxtVRefNo and CmdView_Click run.
            ' The full order is party, SL number, from date, to date, DC number, then the view.
            TxtVVehicle.Focus()
            Call TxtVVehicle_KeyDown(TxtVVehicle, e)
        End If
    End Sub
    Private Sub TxtVDCNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVDCNo.Leave
        Call BackColorSk(sender, 0)
    End Sub
#End Region
    ''' <summary>
    ''' Puts the form into add mode. It resets the tax types, the text fields and the detail grid,
    ''' then fills the branch and cash-counter combos for this node.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ChkAutoBill.Checked = True
        With CboTaxType
            .Items.Clear()
            ' Three tax types are offered and the first, LOCAL GST, is the default.
            .Items.Add("LOCAL GST")
            .Items.Add("OTHERSTATE")
            .Items.Add("EXEMPTED")
            .Text = .Items(0)
        End With
        ' Entmode 1 is the add-mode value that other handlers of this form read.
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
        ' Leaves only the header row (row 0). Code that fills or reads Msf uses these column
        ' positions, so reordering the headers shifts every field.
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
            ' Columns 5, 6, 13 to 18, 20 and 21 hold codes and challan references that are kept in
            ' the row but not shown.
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

        ' Only the branch linked to this node's active cash counter is offered. Single quotes in
        ' Node_Id are doubled before they are put into the SQL.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboBranchV = FillComboBox(CboBranchV, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")

        ' With no cash counter for this node the method stops here, so the branch text is not set
        ' and focus does not reach CboTaxType.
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
#Region "Data Load"
    ''' <summary>
    ''' Builds and runs the challan query for the selected party, then shows the result in
    ''' DataSearch for the user to pick from.
    ''' </summary>
    Private Sub DataLoad()
        Dim Str As String = ""
        ' A party code of zero or less, such as a name typed without a backtick, stops the load
        ' before any query runs.
        If Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) <= 0 Then
            MsgBox("Invalid Party")
            Exit Sub
        End If
        Dim Ds As DataSet
        Dim Da As SqlDataAdapter
        Dim Cn As SqlConnection
        Dim Iscms As Boolean = False
        If Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) > 0 Then
            ' Iscms is set only when the customer's category is HOSPITAL, and it changes how the
            ' HSN code is chosen below.
            Dim RSSD As SqlDataReader = SKDATA("Select * from Customer where Cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) & " and Category='HOSPITAL'", MainCon)
            If RSSD.Read Then Iscms = True
        End If
        With DataSearch
            .Visible = True
            .DataSource = Nothing
            .Refresh()
            Cn = New SqlConnection
            Cn.ConnectionString = TranStr
            Cn.Open()
            Str = "select DcNo,CONVERT(varchar,RDate,103) DcDate,GasName,TypeName,COUNT(*) Qty,isnull(DCTYPE,'N') Re,RDate,RefNo,YearControl,RecIssNo,Branch,ProCode,TagType,BillNo,'N' Sele,"
            If Iscms = True Then
                ' For hospital customers, a tag type whose HSNCodeG is '28044090' and whose
                ' TagTypeCode is 1 is reported as '28044010'. Every other row keeps HSNCodeG.
                Str = Str & "(Select top 1 (case when isnull(HSNCodeG,'')='28044090' and isnull(TagTypeCode,0)=1 then '28044010' else HSNCodeG end)  from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) HsnCode,"
            Else
                Str = Str & "(Select top 1 HSNCodeG from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) HsnCode,"
            End If
            ' The tax percent comes from the Category row that the tag type's CategoryG points to.
            ' A missing category gives a null TaxPer.
            Str = Str & "(Select top 1 CategoryG from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType) Category,(select top 1 Tax from " & MAINDB & ".Dbo.Category where CategoryCode=(Select top 1 CategoryG from " & MAINDB & ".Dbo.Tagtype where TagTypeCode=D.TagType)) TaxPer"
            ' Rows must have zero or null weight, must not be flagged De or Adjt, and must be
            ' dated on or before DtpDcDate. The date is sent as a dd/MMM/yyyy string.
            Str = Str & " from gasdc D where isnull(Weight,0)=0 and isnull(De,'')<>'Y' and isnull(Adjt,'')<>'Y' and RDate<='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' "
            If Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) > 0 Then
                Str = Str & " and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1)))
            End If
            If Trim(TxtDcNo.Text) <> "" Then
                ' The DC number is sent as the @DcNo parameter, while the customer code is
                ' concatenated as the number produced by Val.
                Str = Str & " and isnull(DcNo,'')=@DcNo "
            End If
            ' Grouping gives one row per challan, gas, type and reference set, and COUNT(*)
            ' becomes Qty. For example, three cylinders of the same gas on one challan show as Qty
            ' 3.
            Str = Str & " group by isnull(DCTYPE,'N'),DcNo,GasName,TypeName,RDate,RefNo,YearControl,RecIssNo,Branch,ProCode,TagType,BillNo "
            Da = New SqlDataAdapter(Str, Cn)
            If Trim(TxtDcNo.Text) <> "" Then
                Da.SelectCommand.Parameters.AddWithValue("@DcNo", Trim(TxtDcNo.Text))
            End If
            Ds = New DataSet
            ' The table name carries Node_Id so that the same name is used again when binding the
            ' grid.
            Da.Fill(Ds, "RenriVikDCLoad" + Node_Id)
            Cn.Close()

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
                .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                .DataSource = Nothing
                .DataSource = Ds.Tables("RenriVikDCLoad" + Node_Id)
                .Refresh()
                ' Only the first six columns are shown: DcNo, DcDate, GasName, TypeName, Qty and
                ' Re. The rest stay in the bound table for later use by index or name.
                .Columns(0).Width = 100
                .Columns(1).Width = 90
                .Columns(2).Width = 115
                .Columns(3).Width = 40
                .Columns(4).Width = 50
                .Columns(5).Width = 25
                For ij = 6 To .Columns.Count - 1
                    .Columns(ij).Visible = False
                Next
                ' A grid with one row or fewer is reported as empty. The DC number text is then
                ' selected and focused so it can be typed again at once.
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
        End With
    End Sub
#End Region
#Region "Bill Type & DC_Type & DC_No "
    Private Sub CboBillType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBillType.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' A blank bill type is rejected. Otherwise focus goes to the DC number field.
    ''' </summary>
    Private Sub CboBillType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBillType.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboBillType.Text) = "" Then
                MsgBox("Invalid Bill Type")
                Exit Sub
            End If
            TxtDcNo.Focus()
        End If
    End Sub
    Private Sub CboBillType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBillType.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboDcType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDcType.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Same check as the bill type: a blank DC type stops here, and a filled one moves focus to
    ''' TxtDcNo.
    ''' </summary>
    Private Sub CboDcType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDcType.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboDcType.Text) = "" Then
                MsgBox("Invalid DC_Type")
                Exit Sub
            End If
            TxtDcNo.Focus()
        End If
    End Sub
    Private Sub CboDcType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDcType.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboDcType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDcType.SelectedIndexChanged
    End Sub
#End Region

#End Region
End Class
