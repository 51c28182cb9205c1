' Builds the empty-cylinder report for delivery challans and handles the keyboard flow of the
' new-cylinder entry frame. The report first stages one row per challan into a per-node work table
' named SKDCVI plus the node id, then reads that table back as a union of header, opening, detail,
' balance and grand-total rows, shows it in MsfView and colours the rows by kind. The entry flow
' goes from CboDcType to TxtSLNo, and then inside FrameNewCylinder from CboProduct to CboTagType.
' Return on CboTagType appends a row to Msf. Combo texts are read as "Name`Code" pairs split at
' the backtick.
Imports C1.Win.C1FlexGrid

Partial Public Class FrmGasDC
    Inherits System.Windows.Forms.Form

    Private Sub cmdEmptyReport_Click(sender As System.Object, e As System.EventArgs) Handles cmdEmptyReport.Click
        ViewShowTF = False
        ' This connection is used only for the final read of the staged table and is closed on
        ' both the failure path and the success path.
        Dim SCnL As New SqlClient.SqlConnection
        SCnL.ConnectionString = TranStr
        SCnL.Open()

        ' Called with the same table name that the select-into below creates, so each rebuild
        ' starts from that name.
        SKCLEAR("SKDCVI" & Trim(Node_Id), TranCon)
        Dim SQry1 As String
        ' One row per challan: the grouping below collapses GasDc rows, and DcQty and EmptyQty
        ' take their maximum in the group. For DcQty 10 and EmptyQty 7, BalanceQty is 3. Only rows
        ' not flagged De='Y' and with zero or null Weight are kept.
        SQry1 = "select convert(varchar, Rdate, 103) RecDate,DCNo,Null SerialNo,Null TypeName,Null GasName,(select Top 1 cusname from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,cast(Max(DcQty) as int) DCQTY,cast(Max(EmptyQty) as int) EmptyQTY,cast(isnull(Max(DcQty),0)-isnull(Max(EmptyQty),0) as int) BalanceQty,Null Vehicle,Null ReferNo,BillNo,RecIssNo,RefNo,YearControl,Branch,Null SubCode,Null TagType,Null ProCode,CusCode,RDate,0 Sno into SKDCVI" & Trim(Node_Id) & " from GasDc D where ISNULL(De,'')<>'Y'  and isnull(Weight,0)=0 "
        ' Only an upper date bound is applied here because the opening row needs every challan
        ' before the from date.
        SQry1 = SQry1 & " and Rdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ' Reads the code after the backtick, so "Name`25" filters on cusCode 25. Without a
        ' backtick InStr gives 0, Mid starts at 1, and Val of a text name is usually 0, so no
        ' party filter is added.
        If Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) <> 0 Then SQry1 = SQry1 & " and cusCode =" & Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) & " "

        ' Each optional filter is added only when its box is non-blank, and embedded quotes are
        ' doubled to fit the quoted literal.
        If Trim(TxtVDCNo.Text) <> "" Then
            SQry1 = SQry1 & " and DCNo ='" & Replace(Trim(TxtVDCNo.Text), "'", "''") & "' "
        End If
        If Trim(TxtVRefNo.Text) <> "" Then
            SQry1 = SQry1 & " and ReferNo ='" & Replace(Trim(TxtVRefNo.Text), "'", "''") & "' "
        End If
        If Trim(TxtVSLNo.Text) <> "" Then
            SQry1 = SQry1 & " and SerialNo ='" & Replace(Trim(TxtVSLNo.Text), "'", "''") & "' "
        End If
        If Trim(TxtVVehicle.Text) <> "" Then
            SQry1 = SQry1 & " and Vehicle ='" & Replace(Trim(TxtVVehicle.Text), "'", "''") & "' "
        End If
        SQry1 = SQry1 & " group by RDate,DcNo,CusCode,BillNo,RecIssNo,RefNo,YearControl,Branch "

        ' A False result from SKCREATE abandons the report before the staged table is read.
        If SKCREATE(SQry1, TranCon) = False Then
            MsgBox("Create Error Kindly ReTry")
            SCnL.Close()
            Exit Sub
        End If

        ' Sno 0 gives one header row per customer. A union takes its column names from this first
        ' select, so the later 'OPENING' and challan numbers land in the Details column.
        SQry1 = "select 0 Sno,CusName,Null RecDate,Null DcNo,CusName Details,Null DcQty,Null EmptyQty,Null BalanceQty,Null BillNo,Null RecIssNo,Null RefNo,Null YearControl,Null Branch,CusCode,min(RDate) RDate from SKDCVI" & Trim(Node_Id) & " "
        SQry1 = SQry1 & " group by CusName,CusCode"

        SQry1 = SQry1 & " union all"
        ' Sno 1 is the net of issued minus returned for challans before the from date. A customer
        ' with no earlier challans gets no opening row.
        SQry1 = SQry1 & " select 1 Sno,CusName,Null RecDate,Null DcNo,'OPENING' CusName,Null DcQty,Null EmptyQty,sum(isnull(DcQty,0)-isnull(EmptyQty,0)) BalanceQty,Null BillNo,Null RecIssNo,Null RefNo,Null YearControl,Null Branch,CusCode,min(RDate) RDate from SKDCVI" & Trim(Node_Id) & " "
        SQry1 = SQry1 & " where RDate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'"
        SQry1 = SQry1 & " group by CusName,CusCode"

        SQry1 = SQry1 & " union all"
        ' Sno 2 gives one detail row for each challan inside the date range, with its own balance.
        SQry1 = SQry1 & " select 2 Sno,CusName,RecDate,DcNo,DCNo CusName,DcQty,EmptyQty,isnull(DcQty,0)-isnull(EmptyQty,0) BalanceQty,BillNo,RecIssNo,RefNo,YearControl,Branch,CusCode,RDate from SKDCVI" & Trim(Node_Id) & ""
        SQry1 = SQry1 & " where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"

        SQry1 = SQry1 & " union all"
        ' Sno 3 is the closing balance per customer up to the to date. It equals the opening row
        ' plus the detail rows.
        SQry1 = SQry1 & " select 3 Sno,CusName,Null RecDate,Null DcNo,'BALANCE' DETAILS,Null DcQty,Null EmptyQty,sum(isnull(DcQty,0)-isnull(EmptyQty,0)) BalanceQty,Null BillNo,Null RecIssNo,Null RefNo,Null YearControl,Null Branch,CusCode,max(RDate) RDate from SKDCVI" & Trim(Node_Id) & " "
        SQry1 = SQry1 & " where RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
        SQry1 = SQry1 & " group by CusName,CusCode"

        SQry1 = SQry1 & " union all"
        ' The repeated Z name sorts this single all-customer total after every real customer name
        ' in the ORDER BY below.
        SQry1 = SQry1 & " select 4 Sno,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' CusName,Null RecDate,Null DcNo,'GRAND TOTAL' DETAILS,Null DcQty,Null EmptyQty,sum(isnull(DcQty,0)-isnull(EmptyQty,0)) BalanceQty,Null BillNo,Null RecIssNo,Null RefNo,Null YearControl,Null Branch,Null CusCode,max(RDate) RDate from SKDCVI" & Trim(Node_Id) & " "
        SQry1 = SQry1 & " where RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"

        ' The sort groups each customer's rows together, and Sno keeps the order header, opening,
        ' details, balance.
        SQry1 = SQry1 & " Order by CusName,CusCode,Sno,RDate,DcNo"

        Dim SKDA As New SqlClient.SqlDataAdapter(SQry1, SCnL)

        Dim ErrorD As New DataSet

        SKDA.Fill(ErrorD, "SKGASDCView1" & Node_Id)
        SCnL.Close()
        With MsfView
            .DataSource = Nothing

            .DataSource = Nothing
            .DataSource = ErrorD.Tables("SKGASDCView1" & Node_Id)
            .Refresh()

            ' Columns follow the select order. Sno and CusName are hidden, so RecDate, DcNo,
            ' Details, DcQty, EmptyQty and BalanceQty stay visible, and column 8 onward is hidden
            ' by the loop below.
            .Cols(0).Visible = False
            .Cols(1).Visible = False

            .Cols(2).Width = 100
            .Cols(3).Width = 125
            .Cols(4).Width = 400
            .Cols(5).Width = 100
            .Cols(6).Width = 100
            .Cols(7).Width = 100

            Dim i As Integer
            For i = 8 To .Cols.Count - 1
                .Cols(i).Visible = False
            Next

            Dim style1 As CellStyle
            style1 = Nothing
            style1 = MsfView.Styles.Add("Yellow")
            style1.BackColor = Color.Yellow

            Dim style2 As CellStyle
            style2 = Nothing
            style2 = MsfView.Styles.Add("Cyan")
            style2.BackColor = Color.Cyan

            Dim styleW As CellStyle
            styleW = Nothing
            styleW = MsfView.Styles.Add("White")
            styleW.BackColor = Color.White

            Dim style3 As CellStyle
            style3 = Nothing
            style3 = MsfView.Styles.Add("Blue")
            style3.BackColor = Color.MediumPurple

            Dim style4 As CellStyle
            style4 = Nothing
            style4 = MsfView.Styles.Add("Green")
            style4.BackColor = Color.LightGreen

            Dim style5 As CellStyle
            style5 = Nothing
            style5 = MsfView.Styles.Add("Rose")
            style5.BackColor = Color.LightPink

            Dim style6 As CellStyle
            style6 = Nothing
            style6 = MsfView.Styles.Add("Gray")
            style6.BackColor = Color.LightGray


            Dim style7 As CellStyle
            style7 = Nothing
            style7 = MsfView.Styles.Add("Orange")
            style7.BackColor = Color.Orange

            Dim Shrnk As Integer
            Shrnk = 0
            ' Starts at 1 because row 0 holds the column headings. Header rows are painted green,
            ' balance rows yellow and the grand total cyan, while opening and detail rows keep the
            ' default style.
            For i = 1 To .Rows.Count - 1
                If Val(.Item(i, "Sno")) = 0 Then
                    For j As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, style4)
                    Next
                ElseIf Val(.Item(i, "Sno")) = 3 Then
                    For j As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, style1)
                    Next
                ElseIf Val(.Item(i, "Sno")) = 4 Then
                    For j As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, style2)
                    Next
                End If
            Next
            .Refresh()
        End With
    End Sub

    Private Sub CboProduct_Enter(sender As Object, e As System.EventArgs) Handles CboProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboProduct_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboProduct.KeyDown
        Dim SKDA As SqlClient.SqlDataReader
        If e.KeyCode = Keys.Return Then

            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) <= 0 Then
                MsgBox("Invalid TYPE")
                Exit Sub
            Else
                ' Accepts the code only when an active Product row has that ProCode. On success
                ' focus moves to CboTagType and F4 opens its drop-down.
                SKDA = SKDATA("select * from Product where isnull(Active,'')<>'N' and ProCode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) & "", MainCon)
                If SKDA.Read = False Then
                    MsgBox("INVALID TYPE")
                    Exit Sub
                End If
            End If
            CboTagType.Focus()
            SendKeys.Send("{F4}")

        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            ' F1 refills the list with active products in name order and drops it open.
            CboProduct = FillComboBox1(CboProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N' order by ProName", MainCon, "", 1)
            CboProduct.Focus()
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape closes the entry frame without adding anything and returns to the serial
            ' number box.
            FrameNewCylinder.Visible = False
            TxtSLNo.Focus()
        End If
    End Sub

    Private Sub CboProduct_Leave(sender As Object, e As System.EventArgs) Handles CboProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboProduct_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboProduct.SelectedIndexChanged

    End Sub

    Private Sub CboTagType_Enter(sender As Object, e As System.EventArgs) Handles CboTagType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTagType_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboTagType.KeyDown
        Dim SKDA As SqlClient.SqlDataReader
        If e.KeyCode = Keys.Return Then
            If Trim(TxtSLNo.Text) = "" Then
                MsgBox("Invalid Cylinder No")
                TxtSLNo.Focus()
                Exit Sub
            End If

            ' With one heading row, a count above 30 means 30 item rows already exist, so no 31st
            ' item is accepted.
            If Msf.Rows.Count > 30 Then
                MsgBox("Maximum DC Item Over")
                Exit Sub
            End If

            SKDA = SKDATA("Select  (Select ProName from Product where Procode=D.ProCode) TypeName,(Select Type from TagType where TagTypeCode=D.TagType) GasName,* from SubProduct D where SubProName='" & Replace(Trim(TxtSLNo.Text), "'", "''") & "' and isnull(Active,'')<>'N' AND ISNULL(TAGED,'')='N' ", MainCon)
            ' Both combos must hold a "Name`Code" text. The name parts below are cut at the
            ' backtick, so "Oxygen`12" stores "Oxygen".
            If InStr(Trim(CboProduct.Text), "`") = 0 Or InStr(Trim(CboTagType.Text), "`") = 0 Then
                MsgBox("Invalid TYPE")
                Exit Sub
            End If


            With Msf

                ' The duplicate check on column 1 ignores case and surrounding spaces. On a match
                ' it selects the typed serial number so it can be overwritten.
                For i As Integer = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(i, 1))) = UCase(Trim(TxtSLNo.Text)) Then
                        MsgBox("This Serial_No Already Exist at Line " & i & "")
                        TxtSLNo.SelectionStart = 0
                        TxtSLNo.SelectionLength = Len(TxtSLNo.Text)
                        Exit Sub
                    End If

                Next

                ' Appends the row and makes it current. Column 0 is the line number, and the three
                ' quantity columns start at zero. TopRow scrolls the new line into view.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(TxtSLNo.Text)
                .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                .Item(.Row, 2) = Trim(Mid(Trim(CboProduct.Text), 1, InStr(Trim(CboProduct.Text), "`") - 1))
                .Cols(2).TextAlign = TextAlignEnum.LeftCenter
                .Item(.Row, 3) = Trim(Mid(Trim(CboTagType.Text), 1, InStr(Trim(CboTagType.Text), "`") - 1))
                .Cols(3).TextAlign = TextAlignEnum.LeftCenter

                .Item(.Row, 4) = 0
                .Item(.Row, 5) = 0
                .Item(.Row, 6) = 0
                .TopRow = .Row

                ' After a successful add the frame closes and the serial box is cleared for the
                ' next cylinder.
                FrameNewCylinder.Visible = False
                TxtSLNo.Text = ""
                TxtSLNo.Focus()
            End With

        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            ' F1 refills the tag types with active entries in type order.
            CboTagType = FillComboBox1(CboTagType, "select Type Name,TagTypecode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "", 1)
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.Escape Then
            FrameNewCylinder.Visible = False
            TxtSLNo.Focus()
        End If
    End Sub

    Private Sub CboTagType_Leave(sender As Object, e As System.EventArgs) Handles CboTagType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDcType_Enter(sender As Object, e As System.EventArgs) Handles CboDcType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDcType_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboDcType.KeyDown
        ' A DC type is required, but only non-blank text is checked, not a match in the list,
        ' before moving to the serial number.
        If e.KeyCode = Keys.Return Then
            If Trim(CboDcType.Text) = "" Then
                MsgBox("Invalid DC_Type")
                Exit Sub
            End If
            TxtSLNo.Focus()
        End If
    End Sub

    Private Sub CboDcType_Leave(sender As Object, e As System.EventArgs) Handles CboDcType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboTagType_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CboTagType.SelectedIndexChanged

    End Sub


    Private Sub MSFEmpty_GetRowErrorInfo(sender As Object, e As C1.Win.C1FlexGrid.GetErrorInfoEventArgs) Handles MSFEmpty.GetRowErrorInfo

    End Sub

End Class
