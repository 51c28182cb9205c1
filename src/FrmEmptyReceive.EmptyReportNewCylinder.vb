' Builds a per-customer cylinder balance report and handles keyboard entry in the product, tag
' type and DC type combos, where pressing Enter on the tag type adds a serial number to the Msf
' grid. The report is built in two steps. First a SELECT INTO over TranCon fills a work table
' named SKDCVI plus Node_Id from GASDC and GASEMPTYDC. Then a query over Acon reads that table
' back with subtotal and total rows, and the result is bound to MsfView. In each combo, F1 reloads
' the list, Enter checks the entry and moves focus on, and Escape either calls Save or closes
' FrameNewCylinder.
Partial Public Class FrmEmptyReceive
    Inherits System.Windows.Forms.Form

    Private Sub cmdEmptyReport_Click(sender As System.Object, e As System.EventArgs) Handles cmdEmptyReport.Click
        Dim Acon As New SqlClient.SqlConnection
        Dim IRow As Integer
        Dim ICol As Integer
        Dim Adapter As SqlClient.SqlDataAdapter
        Dim Dset As DataSet

        ' Acon is used only to read the work table back; creating and clearing that table go
        ' through TranCon.
        Acon.ConnectionString = TranStr
        Acon.Open()

        ' Same table name that the SELECT INTO below creates, so this call must come before
        ' SKCREATE.
        SKCLEAR("SKDCVI" & Trim(Node_Id), TranCon)
        Dim Str As String

        ' Both UNION ALL branches have one column list, and the INTO in this first branch sends
        ' the whole union into the table. GASDC rows give DcQty as a count with EmptyQty 0, and
        ' GASEMPTYDC rows give EmptyQty as a sum with DcQty 0. The later sums then set the two
        ' sides against each other.
        Str = "select convert(varchar, Rdate, 103) RecDate,DCNo,count(*) DcQty,TypeName,0 EmptyQty,"
        Str = Str & "(select Top 1 cusname from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode ) CusName,"
        Str = Str & "Vehicle,ReferNo,BillNo,RecIssNo,isnull(DcType,'') DcType,"
        Str = Str & "RefNo,YearControl,Branch,0 SubCode,TagType,ProCode,CusCode,RDate,0 Sno into SKDCVI" & Trim(Node_Id)
        ' Rows marked De='Y' or carrying a nonzero Weight are left out, and the date bounds are
        ' sent with the month as a name.
        Str = Str & " from GASDC D where ISNULL(De,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'"
        Str = Str & " and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 "
        ' The party code is the number after the backtick: "Agency`125" has its backtick at
        ' position 7, so Mid from 8 gives 125. With no backtick, InStr gives 0 and the whole text
        ' is parsed, so a plain name gives 0 and no customer filter is added.
        If Val(Trim(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1))) <> 0 Then
            Str = Str & " and cusCode =" & Val(Trim(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1))) & " "
        End If
        If Trim(TxtVDCNo.Text) <> "" Then
            ' Quotes are doubled so a value like AB'12 is sent as 'AB''12'.
            Str = Str & " and DCNo ='" & Replace(Trim(TxtVDCNo.Text), "'", "''") & "' "
        End If
        If Trim(TxtVRefNo.Text) <> "" Then
            Str = Str & " and ReferNo ='" & Replace(Trim(TxtVRefNo.Text), "'", "''") & "' "
        End If
        If Trim(TxtVSLNo.Text) <> "" Then
            Str = Str & " and SerialNo ='" & Replace(Trim(TxtVSLNo.Text), "'", "''") & "' "
        End If
        If Trim(TxtVVehicle.Text) <> "" Then
            Str = Str & " and Vehicle ='" & Replace(Trim(TxtVVehicle.Text), "'", "''") & "' "
        End If
        Str = Str & " Group by TypeName,RDate,DCNo,CusCode,Vehicle,ReferNo,BillNo,RecIssNo,DCType,RefNo,YearControl,Branch,TagType,Procode "

        ' This branch repeats every filter of the first one; if one branch's filters change
        ' without the other, DC and empty quantities will cover different rows.
        Str = Str & " union all select convert(varchar, Rdate, 103) RecDate,DCNo,0 DcQty,TypeName,cast(sum(EmptyQty) as int) EmptyQty,(select Top 1 cusname from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode ) CusName,Vehicle,ReferNo,BillNo,RecIssNo,isnull(DcType,'') DcType,RefNo,YearControl,Branch,0 SubCode,TagType,ProCode,CusCode,RDate,0 Sno from GASEMPTYDC D where ISNULL(De,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 "
        If Val(Trim(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1))) <> 0 Then
            Str = Str & " and cusCode =" & Val(Trim(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1))) & " "
        End If
        If Trim(TxtVDCNo.Text) <> "" Then
            Str = Str & " and DCNo ='" & Replace(Trim(TxtVDCNo.Text), "'", "''") & "' "
        End If
        If Trim(TxtVRefNo.Text) <> "" Then
            Str = Str & " and ReferNo ='" & Replace(Trim(TxtVRefNo.Text), "'", "''") & "' "
        End If
        If Trim(TxtVSLNo.Text) <> "" Then
            Str = Str & " and SerialNo ='" & Replace(Trim(TxtVSLNo.Text), "'", "''") & "' "
        End If
        If Trim(TxtVVehicle.Text) <> "" Then
            Str = Str & " and Vehicle ='" & Replace(Trim(TxtVVehicle.Text), "'", "''") & "' "
        End If
        Str = Str & " Group by TypeName,RDate,DCNo,CusCode,Vehicle,ReferNo,BillNo,RecIssNo,DCType,RefNo,YearControl,Branch,TagType,Procode "

        ' On failure the connection is closed and the grid keeps whatever it showed before.
        If SKCREATE(Str, TranCon) = False Then
            MsgBox("Create Error Kindly ReTry")
            Acon.Close()
            Exit Sub
        End If

        ' Sno sets each row's kind: 1 for a DC detail row with BalQty 0, 3 for a per customer and
        ' type subtotal, and 4 for a per customer 'Total'.
        Str = "Select 1 Sno,CusCode,CusName,TypeName,convert(varchar,RDate,103) DcDate,DCNo,RDate,DCQty,EmptyQty,0 BalQty from SKDCVI" & Trim(Node_Id)
        Str = Str & " union all"

        ' BalQty is DCQty minus EmptyQty; for example, 10 issued and 7 returned leave 3.
        Str = Str & " Select 3 Sno,CusCode,CusName,TypeName,Null DcDate,Null DCNo,Null RDate,sum(DCQty) DCQty,sum(EmptyQty) EmptyQty,sum(DCQty-EmptyQty) BalQty from SKDCVI" & Trim(Node_Id)
        Str = Str & " group by cuscode,cusname,TypeName"
        Str = Str & " union all"

        Str = Str & " Select 4 Sno,CusCode,CusName,'Total' TypeName,Null DcDate,Null DCNo,Null RDate,sum(DCQty) DCQty,sum(EmptyQty) EmptyQty,sum(DCQty-EmptyQty) BalQty from SKDCVI" & Trim(Node_Id)
        Str = Str & " group by cuscode,cusname"

        ' Sorting by Sno inside each customer puts the detail rows first, by date and DC number,
        ' then the type subtotals, then the Total row.
        Str = Str & " order by CusName,CusCode,Sno,RDate,DcNo"
        Adapter = New SqlClient.SqlDataAdapter(Str, Acon)
        Dset = New DataSet
        Adapter.Fill(Dset, "SKGASEMPTYDCView1" & Node_Id)
        Acon.Close()

        ' Clearing DataSource before binding the new table drops the old columns and rows, so
        ' nothing from a previous run is kept.
        With MsfView
            .DataSource = Nothing

            .DataSource = Nothing

            .DataSource = Dset.Tables("SKGASEMPTYDCView1" & Node_Id)
            .Refresh()

            ' Column widths and visibility are set by position, so any change to the select list
            ' above shifts which column each setting hits.
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Width = 400
            .Cols(3).Width = 100
            .Cols(4).Width = 90
            .Cols(5).Width = 100
            .Cols(6).Visible = False
            .Cols(7).Width = 90
            .Cols(8).Width = 90
            .Cols(9).Width = 90

            ' Eight named background styles are added, and the loop below applies only Grstyle,
            ' Ystyle and Cstyle.
            Dim Ystyle As C1.Win.C1FlexGrid.CellStyle
            Ystyle = Nothing
            Ystyle = .Styles.Add("Yellow")
            Ystyle.BackColor = Color.Yellow

            Dim Cstyle As C1.Win.C1FlexGrid.CellStyle
            Cstyle = Nothing
            Cstyle = .Styles.Add("Cyan")
            Cstyle.BackColor = Color.Cyan

            Dim Wstyle As C1.Win.C1FlexGrid.CellStyle
            Wstyle = Nothing
            Wstyle = .Styles.Add("White")
            Wstyle.BackColor = Color.White

            Dim Blstyle As C1.Win.C1FlexGrid.CellStyle
            Blstyle = Nothing
            Blstyle = .Styles.Add("Blue")
            Blstyle.BackColor = Color.MediumPurple

            Dim Grstyle As C1.Win.C1FlexGrid.CellStyle
            Grstyle = Nothing
            Grstyle = .Styles.Add("Green")
            Grstyle.BackColor = Color.LightGreen

            Dim Rstyle As C1.Win.C1FlexGrid.CellStyle
            Rstyle = Nothing
            Rstyle = .Styles.Add("Rose")
            Rstyle.BackColor = Color.LightPink

            Dim Gstyle As C1.Win.C1FlexGrid.CellStyle
            Gstyle = Nothing
            Gstyle = .Styles.Add("Gray")
            Gstyle.BackColor = Color.LightGray

            Dim Ostyle As C1.Win.C1FlexGrid.CellStyle
            Ostyle = Nothing
            Ostyle = .Styles.Add("Orange")
            Ostyle.BackColor = Color.Orange
            Dim J As Integer
            J = 0
            ' Starts at row 1 to skip the header. Sno is read by column name, so hidden columns
            ' still decide each row's colour. Subtotal rows turn yellow and Total rows cyan.
            For IRow = 1 To .Rows.Count - 1
                If Val(.Item(IRow, "Sno")) = 0 Then

                    For ICol = 0 To .Cols.Count - 1
                        .SetCellStyle(IRow, ICol, Grstyle)
                    Next

                ElseIf Val(.Item(IRow, "Sno")) = 3 Then
                    For ICol = 0 To .Cols.Count - 1
                        .SetCellStyle(IRow, ICol, Ystyle)
                    Next

                ElseIf Val(.Item(IRow, "Sno")) = 4 Then
                    For ICol = 0 To .Cols.Count - 1
                        .SetCellStyle(IRow, ICol, Cstyle)
                    Next

                End If
            Next
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Passes 1 on Enter, and the matching Leave handler passes 0.
    ''' </summary>
    Private Sub CboProduct_Enter(sender As Object, e As System.EventArgs) Handles CboProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboProduct_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboProduct.KeyDown

        Dim Ds As SqlClient.SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' Product code is parsed the same way as the party code; text with no backtick and no
            ' leading number parses to 0 and is rejected.
            If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) <= 0 Then
                MsgBox("Invalid TYPE")
                Exit Sub
            End If
            ' A code whose product is inactive (Active='N') is treated as invalid, like one that
            ' does not exist.
            Ds = SKDATA("select * from Product where isnull(Active,'')<>'N' and ProCode=" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))), MainCon)
            If Ds.Read() = False Then
                MsgBox("INVALID TYPE")
                Exit Sub
            End If
            TxtEmptyCylinder.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the product list, and sending F4 opens its drop-down.
            CboProduct = FillComboBox1(CboProduct, "select ProName Name,ProCode Code from Product where isnull(Active,'')<>'N' order by ProName", MainCon, "", 1)
            CboProduct.Focus()
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape in the product combo calls Save.
            Save()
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

        Dim Ds As SqlClient.SqlDataReader
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtSLNo.Text) = "" Then
                MsgBox("Invalid Cylinder No")
                TxtSLNo.Focus()
                Exit Sub
            End If
            ' With row 0 as the header, as the duplicate loop treats it, this blocks the add once
            ' 30 item rows exist.
            If Msf.Rows.Count > 30 Then
                MsgBox("Maximum DC Item Over")
                Exit Sub
            End If
            Ds = SKDATA("Select  (Select ProName from Product where Procode=D.ProCode) TypeName,(Select Type from TagType where TagTypeCode=D.TagType) GasName,* from SubProduct D where SubProName='" & Replace(Trim(TxtSLNo.Text), "'", "''") & "' and isnull(Active,'')<>'N' AND ISNULL(TAGED,'')='N' ", MainCon)
            ' The name extraction below takes the text before the backtick, so both combos must
            ' contain one or Mid would get a negative length.
            If InStr(Trim(CboProduct.Text), "`") = 0 Or InStr(Trim(CboTagType.Text), "`") = 0 Then
                MsgBox("Invalid TYPE")
                Exit Sub
            End If


            With Msf
                Dim IRow As Integer
                For IRow = 1 To .Rows.Count - 1
                    ' Serial numbers are compared trimmed and ignoring case, so "ab12 " matches
                    ' "AB12"; the text is then selected so it can be typed over.
                    If UCase(Trim(.Item(IRow, 1))) = UCase(Trim(TxtSLNo.Text)) Then
                        MsgBox("This Serial_No Already Exist at Line " & IRow)
                        TxtSLNo.SelectionStart = 0
                        TxtSLNo.SelectionLength = Len(TxtSLNo.Text)
                        Exit Sub
                    End If
                Next
                ' The new row goes at the end, with its row number in column 0 as the line number
                ' shown by the duplicate message.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(TxtSLNo.Text)
                .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                ' The names shown are the product and tag type texts before their backticks.
                .Item(.Row, 2) = Trim(Mid(Trim(CboProduct.Text), 1, InStr(Trim(CboProduct.Text), "`") - 1))
                .Cols(2).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Item(.Row, 3) = Trim(Mid(Trim(CboTagType.Text), 1, InStr(Trim(CboTagType.Text), "`") - 1))
                .Cols(3).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                ' Columns 4 to 6 start at zero for each added cylinder.
                .Item(.Row, 4) = 0
                .Item(.Row, 5) = 0
                .Item(.Row, 6) = 0
                ' Scrolls the new row into view, then clears and refocuses the serial box so the
                ' next number can be entered straight away.
                .TopRow = .Row
                FrameNewCylinder.Visible = False
                TxtSLNo.Text = ""
                TxtSLNo.Focus()
            End With

        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 loads the active tag types and opens the drop-down.
            CboTagType = FillComboBox1(CboTagType, "select Type Name,TagTypecode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "", 1)
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape closes the frame without adding a row.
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

        If e.KeyCode = Keys.Enter Then
            ' Any non-blank DC type passes; it is not checked against a list.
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
    Private Sub CboTagType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboTagType.SelectedIndexChanged
    End Sub

    Private Sub MSFEmpty_GetRowErrorInfo(sender As System.Object, e As C1.Win.C1FlexGrid.GetErrorInfoEventArgs) Handles MSFEmpty.GetRowErrorInfo

    End Sub
End Class
