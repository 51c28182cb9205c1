' Lists the bulk invoice bills saved in GasSales and lets the user delete or print one from the
' grid. CmdView builds one query from the date range, the branch combo, the optional customer and
' the optional DC number. The query returns one row per bill, plus a TOTAL row, and binds it to
' DataProduct inside the FrameView panel. DataProduct_KeyDown reads the current row's key columns
' by name, so the grid must be filled by CmdView first. After a successful delete the grid is
' reloaded by calling CmdView_Click again. The read uses a new connection from conset.TranStr,
' while deletes use the shared conset.TranCon and the shared TRANS.
Imports System.Data.SqlClient
Partial Public Class FrmBulk1Invoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passes 0 here, while CmbEParty_Enter passes 1; BackColorSk decides what each value means.
    ''' </summary>
    Private Sub TxtRefNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRefNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim con As SqlConnection
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Dim qur As String
        Dim strbulk1 As String
        ' The panel is shown and repainted before the query runs, because the database work below
        ' holds the UI thread until it finishes.
        With FrameView
            .Visible = True
            .Left = 4
            .Top = 66
            .Height = 917
            .Width = 994
            .Refresh()
        End With
        ' Each branch entry carries its code after a backtick. Mid from InStr+1 takes the text
        ' after the first backtick, and Val reads its leading number, so "Main`3" gives 3. With
        ' the combo blank, every listed code is joined, for example " and Branch in(1,2,5) ", so
        ' all branches are shown.
        strbulk1 = ""
        If Trim(CboBranchV.Text) = "" Then
            With CboBranchV
                For i = 0 To .Items.Count - 1
                    If Trim(strbulk1) <> "" Then strbulk1 = strbulk1 & ","
                    strbulk1 = strbulk1 & Val(Mid(Trim(CboBranchV.Items(i)), InStr(Trim(CboBranchV.Items(i)), "`") + 1))
                Next
            End With
            strbulk1 = " and Branch in(" & strbulk1 & ") "
        Else
            strbulk1 = " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
        End If
        con = New SqlConnection
        con.ConnectionString = conset.TranStr
        con.Open()
        ' Groups lines by bill key. Total is summed across the bill's lines, while Discount and
        ' RoundOff are taken once with Max. For example, lines totalling 100 and 50 with Discount
        ' 10 and RoundOff 0.4 give 150-10+0.4=140.4. CusName takes the first non-deleted customer
        ' with that code. Rows marked De='Y' are excluded, which is how deleted bills drop out.
        ' Sno 0 marks a bill row.
        qur = "select (select Top 1 cusname from " & conset.MAINDB & ".Dbo.Customer where CusCode=D.CusCode and ISNULL(de,'')<>'Y') CusName,convert(varchar, Rdate, 103) RecDate," &
        "sum(Pieces) QTY,Sum(Amount) Amount,sum(Tax) Tax,Max(Discount) Discount,Max(Roundoff) Rnd," &
        "(Sum(isnull(Total,0))-isnull(Max(Discount),0))+isnull(Max(RoundOff),0) Total," &
        "BillNo,RecIssNo,RefNo,YearControl,Branch,Null ProCode,CusCode,RDate,0 Sno from GasSales D" &
         " where ISNULL(De,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") &
         "'  and EntryPoint='BULK1 INVOICE ENTRY' "
        ' Uses the same backtick parsing as the branch combo. A result of 0, as from a blank box,
        ' leaves out the customer filter so all customers are listed.
        If Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) <> 0 Then
            qur = qur & " and cusCode =" & Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) & " "
        End If
        qur = qur & strbulk1
        ' The DC number goes in as a parameter rather than as text. The same name @DCNo is used in
        ' both halves of the union, so the single value added later serves both.
        If Trim(TxtVDCNo.Text) <> "" Then
            qur = qur & " and DCNo =@DCNo "
        End If
        qur = qur & " group by CusCode,RDate,BillNo,RecIssNo,RefNo,YearControl,Branch "
        ' The TOTAL row repeats every filter and the grouping in a derived table. Each bill's net
        ' total is worked out first and then summed, so the grand Total equals the sum of the bill
        ' rows' Total values. Sno 1 marks this row, and all its key columns are Null.
        qur = qur & " union all select 'TOTAL' CusName,Null RecDate," &
        "sum(Pieces) QTY,Sum(Amount) Amount,sum(Tax) Tax,Null Discount,Null Rnd," &
        "Sum(Total) Total," &
        "Null BillNo,Null RecIssNo,Null RefNo,Null YearControl,Null Branch,Null ProCode,Null CusCode,Null RDate,1 Sno from (select " &
        "sum(Pieces) Pieces,Sum(Amount) Amount,sum(Tax) Tax," &
        "(Sum(isnull(Total,0))-isnull(Max(Discount),0))+isnull(Max(RoundOff),0) Total from GasSales D" &
        " where ISNULL(De,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") &
        "'  and EntryPoint='BULK1 INVOICE ENTRY' "
        If Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) <> 0 Then
            qur = qur & " and cusCode =" & Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) & " "
        End If
        qur = qur & strbulk1
        If Trim(TxtVDCNo.Text) <> "" Then
            qur = qur & " and DCNo =@DCNo "
        End If
        qur = qur & " group by CusCode,RDate,BillNo,RecIssNo,RefNo,YearControl,Branch) D "
        ' Sno sorts first, so all bill rows (0) come before the single TOTAL row (1).
        qur = qur & " order by Sno,Rdate,CusName,CusCode,RecIssNo "
        da = New SqlDataAdapter(qur, con)
        If Trim(TxtVDCNo.Text) <> "" Then
            da.SelectCommand.Parameters.AddWithValue("@DCNo", Trim(TxtVDCNo.Text))
        End If
        ds = New DataSet
        ' The table name carries Node_Id, and the grid binds to that same name below, so both
        ' places must stay in step.
        da.Fill(ds, "RENRIVIKBulkSALESView" & conset.Node_Id)
        con.Close()
        With DataProduct.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataProduct.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataProduct
            ' The binding is cleared before the new table is attached, so the grid rebuilds its
            ' columns from the new result.
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Nothing
            .DataSource = ds.Tables("RENRIVIKBulkSALESView" & conset.Node_Id)
            .Refresh()
            ' Widths are set by position and follow the SELECT order: CusName, RecDate, QTY,
            ' Amount, Tax, Discount, Rnd, Total, BillNo (hidden), RecIssNo. The key columns from
            ' index 10 on are hidden but still read by name in KeyDown, so reordering the SELECT
            ' breaks both.
            .Columns(0).Width = 250
            .Columns(1).Width = 100
            .Columns(2).Width = 75
            .Columns(3).Width = 100
            .Columns(4).Width = 75
            .Columns(5).Width = 75
            .Columns(6).Width = 50
            .Columns(7).Width = 100
            .Columns(8).Visible = False
            .Columns(9).Width = 90
            For c = 10 To .ColumnCount - 1
                .Columns(c).Visible = False
            Next
        End With
    End Sub
    ''' <summary>
    ''' Escape hides the view panel, Delete removes the current bill after confirmation, and D
    ''' writes the current bill's keys to a file for printing.
    ''' </summary>
    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        Dim ch As String
        Dim ans As Boolean
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.Delete Then
            ' Sno 1 is the TOTAL row, which has no bill keys, so Delete does nothing there.
            If Val(DataProduct.Item("Sno", DataProduct.CurrentRow.Index).Value & "") = 1 Then Exit Sub
            ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
            ans = MsgBox("Confirm Delete", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "A.Sample") = MsgBoxResult.Yes
            If ans = True Then
                ch = InputBox("Delete Reason", "A.Sample")
                ' A trimmed reason shorter than 10 characters stops here, before any transaction
                ' is opened.
                If Len(Trim(ch)) < 10 Then
                    MsgBox("Reason Minimum 10 Letters")
                    Exit Sub
                End If
                ' Deleting a bill runs five updates in this order: release the delivery notes,
                ' then OutStanding, then Collection, then SubProduct, then GasSales. Each step
                ' runs only if the previous one returned True. The SubProduct step finds its
                ' SubCodes through the GasDC Adjt keys, and the first update leaves those keys in
                ' place, so the subquery still matches. All run in one transaction on TranCon,
                ' reopened first to close any reader left on it, and are kept only when all five
                ' succeed; else rolled back below.
                conset.TranCon.Close() : conset.TranCon.Open() : TRANS = conset.TranCon.BeginTransaction
                ' Every statement identifies the bill by the selected row's RefNo, RecIssNo,
                ' Branch, YearControl, date and BillNo. Text keys have single quotes doubled and
                ' dates are formatted dd/MMM/yyyy.
                ans = conset.SKCREATE("Update GasDC set Transfered='',Adjt='' where Adjtrefno=" & Val(DataProduct.Item("RefNo", DataProduct.CurrentRow.Index).Value) & " and AdjtRecIssNo=" & Val(DataProduct.Item("RecIssNo", DataProduct.CurrentRow.Index).Value) &
                " and AdjtBranch=" & Val(DataProduct.Item("Branch", DataProduct.CurrentRow.Index).Value) & " and AdjtYearControl='" & Replace(Trim(DataProduct.Item("YearControl", DataProduct.CurrentRow.Index).Value), "'", "''") &
                "' and AdjtDate='" & Format(DataProduct.Item("RDate", DataProduct.CurrentRow.Index).Value, "dd/MMM/yyyy") &
                "' and AdjtBillNo='" & Replace(Trim(DataProduct.Item("BillNo", DataProduct.CurrentRow.Index).Value), "'", "''") & "' and CusCode=" & Val(DataProduct.Item("CusCode", DataProduct.CurrentRow.Index).Value) & " ", conset.TranCon, TRANS)
                If ans = True Then
                    ' Deleted rows are only marked: de='Y' with the reason, the user code from
                    ' frmSKSUNMAIN, the date, and a time built without zero padding (9:05:07
                    ' becomes "9:5:7"). This update does not match on CusCode, whereas the GasDC,
                    ' SubProduct and GasSales updates do.
                    ans = conset.SKCREATE("Update OutStanding set Transfered='',DelReason='" & Replace(Trim(ch), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") &
                    "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataProduct.Item("RefNo", DataProduct.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataProduct.Item("RecIssNo", DataProduct.CurrentRow.Index).Value) & " and Branch=" & Val(DataProduct.Item("Branch", DataProduct.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataProduct.Item("YearControl", DataProduct.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataProduct.Item("RDate", DataProduct.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and BillNo='" & Replace(Trim(DataProduct.Item("BillNo", DataProduct.CurrentRow.Index).Value), "'", "''") & "'  ", conset.TranCon, TRANS)
                    If ans = True Then
                        If conset.SKCREATE("Update Collection set Transfered='',DelReason='" & Replace(Trim(ch), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") &
                        "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataProduct.Item("RefNo", DataProduct.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataProduct.Item("RecIssNo", DataProduct.CurrentRow.Index).Value) & " and Branch=" & Val(DataProduct.Item("Branch", DataProduct.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataProduct.Item("YearControl", DataProduct.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataProduct.Item("RDate", DataProduct.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and BillNo='" & Replace(Trim(DataProduct.Item("BillNo", DataProduct.CurrentRow.Index).Value), "'", "''") & "' ", conset.TranCon, TRANS) Then
                            ans = conset.SKCREATE("Update " & conset.MAINDB & ".Dbo.SubProduct set Transfered='',LBillDate=Null where SubCode in(select SubCode from GasDC where Adjtrefno=" & Val(DataProduct.Item("RefNo", DataProduct.CurrentRow.Index).Value) & " and AdjtRecIssNo=" & Val(DataProduct.Item("RecIssNo", DataProduct.CurrentRow.Index).Value) &
                            " and AdjtBranch=" & Val(DataProduct.Item("Branch", DataProduct.CurrentRow.Index).Value) & " and AdjtYearControl='" & Replace(Trim(DataProduct.Item("YearControl", DataProduct.CurrentRow.Index).Value), "'", "''") &
                            "' and AdjtDate='" & Format(DataProduct.Item("RDate", DataProduct.CurrentRow.Index).Value, "dd/MMM/yyyy") &
                            "' and AdjtBillNo='" & Replace(Trim(DataProduct.Item("BillNo", DataProduct.CurrentRow.Index).Value), "'", "''") & "' and CusCode=" & Val(DataProduct.Item("CusCode", DataProduct.CurrentRow.Index).Value) & ") ", conset.TranCon, TRANS)
                            If ans = True Then
                                ' Marking GasSales de='Y' is what removes the bill from the list,
                                ' since CmdView skips those rows.
                                ans = conset.SKCREATE("Update GasSales set Transfered='',DelReason='" & Replace(Trim(ch), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") &
                                "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataProduct.Item("RefNo", DataProduct.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataProduct.Item("RecIssNo", DataProduct.CurrentRow.Index).Value) & " and Branch=" & Val(DataProduct.Item("Branch", DataProduct.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataProduct.Item("YearControl", DataProduct.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataProduct.Item("RDate", DataProduct.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and BillNo='" & Replace(Trim(DataProduct.Item("BillNo", DataProduct.CurrentRow.Index).Value), "'", "''") & "' and CusCode=" & Val(DataProduct.Item("CusCode", DataProduct.CurrentRow.Index).Value) & " ", conset.TranCon, TRANS)
                                If ans = True Then
                                    ' After the commit the grid is refilled, so the deleted bill
                                    ' disappears and the TOTAL row is recalculated.
                                    TRANS.Commit()
                                    MsgBox("Delete Success")
                                    CmdView_Click(CmdView, conset.SKClick)
                                Else
                                    MsgBox("Fail Kindly ReTry")
                                End If
                            Else
                                MsgBox("Fail Kindly ReTry")
                            End If
                        Else
                            MsgBox("Fail Kindly ReTry")
                        End If
                    Else
                        MsgBox("Fail Kindly ReTry")
                    End If
                Else
                    MsgBox("Fail Kindly ReTry")
                End If
                ' This line runs after every path, including after a commit. For an ADO.NET
                ' transaction, Connection becomes Nothing once it has been committed or rolled
                ' back, so only the failure paths are rolled back here.
                If TRANS.Connection IsNot Nothing Then TRANS.Rollback()
            End If
        ElseIf e.KeyCode = Keys.D Then
            With DataProduct
                ' The TOTAL row has a Null RefNo, which Val turns into 0, so D does nothing there.
                If Val(DataProduct.Item("RefNo", DataProduct.CurrentRow.Index).Value & "") <= 0 Then Exit Sub
                ' Overwrites SupSalPrint.txt in SKCurDir using file number 1. Each label is padded
                ' to 12 characters so the colons line up, for example "RefNo" plus 7 spaces and
                ' "YearControl" plus 1. BillType is always J.
                FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(DataProduct.Item("RefNo", DataProduct.CurrentRow.Index).Value & ""))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(DataProduct.Item("RecIssNo", DataProduct.CurrentRow.Index).Value & ""))
                PrintLine(1, "BillType" & Space(4) & ":J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(DataProduct.Item("YearControl", DataProduct.CurrentRow.Index).Value & ""))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DataProduct.Item("RDate", DataProduct.CurrentRow.Index).Value, "dd/MMM/yyyy"))
                FileClose(1)
                ' RecPrint is called only after FileClose, so the file is complete on disk when it
                ' runs.
                RecPrint()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Passes 1 on entering the customer combo, as the counterpart of the 0 passed when leaving
    ''' TxtRefNo.
    ''' </summary>
    Private Sub CmbEParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbEParty.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
