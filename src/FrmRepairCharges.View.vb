' Lists repair-charge collection receipts for a date range and optional filters, and lets the user
' mark a receipt deleted or print it from the grid. CmdView_Click builds and runs the query and
' binds the result to DataView. DataGrid_KeyDown handles Escape, D and P on the current row, and
' calls CmdView_Click again after a delete. LblView_Click re-runs the same query. All of this
' relies on form-level state: TranStr, MAINDB, Node_Id, UserCode and TranCon.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Management
Partial Public Class FrmRepairCharges
    Inherits System.Windows.Forms.Form


    Private Sub CmdView_Click(sender As System.Object, e As System.EventArgs) Handles CmdView.Click
        FrameView.Visible = True
        ' The frame is given a fixed position and size in pixels each time the view opens.
        FrameView.Width = 981
        FrameView.Height = 480
        FrameView.Top = 190
        FrameView.Left = 15
        FrameView.Refresh()
        DataView.Height = 380

        DataView.Refresh()


        Dim cn As New SqlConnection
        Dim DS As DataSet
        Dim DAP As SqlDataAdapter

        Dim Sql As String

        cn.ConnectionString = TranStr
        cn.Open()
        ' Finally disposes the connection after the fill, even when the query throws.
        Try

        ' Rows whose de is 'Y' are left out, and isnull keeps rows with a null de. Dates are sent
        ' as dd/MMM/yyyy text. The order of the SELECT list sets the column indexes used further
        ' down.
        Sql = "Select Cuscode,RDate,convert(varchar, Rdate, 103) RecDate,convert(varchar, Billdate, 103) BillDate,Amount,RecIss,(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=o.tcuscode) CusName,RecIssno,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Null Remark1 from Collection O where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and BType='REPC' and EntryPoint='REPAIR CHARGES'"


        ' Val turns non-numeric text into 0, so the receipt-number range applies only when the
        ' From box holds a positive number.
        If Val(TxtSearchBillNo.Text) > 0 Then
            Sql = Sql & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNoTo.Text) & " "
        End If

        If Trim(TxtProName.Text) <> "" Then
            Sql = Sql & " and SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where SubProname like '%' + @ProName + '%') "
        End If

        ' The combo text carries a code after a backtick, so "ABC`125" gives 125. With no
        ' backtick, InStr returns 0 and Mid takes the whole text; Val of a plain name is 0, so no
        ' filter is added.
        If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then
            Sql = Sql & " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        End If
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then
            Sql = Sql & " and node_id=@NodeId "
        End If
        ' The staff filter is added only when the user combo text contains a backtick.
        If InStr(Trim(cbouser.Text), "`") > 0 Then
            Sql = Sql & " and upstaff=" & Val(Mid(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "
        End If
        If Val(TxtFrAmt.Text) <> 0 Then
            Sql = Sql & " and amount between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        End If


        ' Sorting by date and then receipt number puts the latest receipt last, which the scroll
        ' further down relies on.
        Sql = Sql & " order by Rdate,RecIssNo "

        DAP = New SqlDataAdapter(Sql, cn)
        ' These parameters are added under the same conditions as their placeholders in the query
        ' text, so every placeholder gets a value.
        If Trim(TxtProName.Text) <> "" Then DAP.SelectCommand.Parameters.AddWithValue("@ProName", TxtProName.Text)
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then DAP.SelectCommand.Parameters.AddWithValue("@NodeId", Trim(CboNode.Text))
        DS = New DataSet
        ' The table name ends in Node_Id, and the same name is used when binding the grid.
        DAP.Fill(DS, "SKSuperOutView" & Node_Id)
        Finally
            cn.Dispose()
        End Try

        With DataView.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataView.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With

        With DataView
            ' Clearing DataSource before rebinding drops the columns from the previous result.
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

            .DataSource = DS.Tables("SKSuperOutView" & Node_Id)
            .Refresh()

            ' Cuscode, RDate, RecIss, YearControl and RefNo are hidden. They stay in the grid
            ' and can still be read by name.
            .Columns(0).Visible = False
            .Columns(1).Visible = False
            ' The indexes follow the SELECT list: 2 RecDate, 3 BillDate, 4 Amount, 6 CusName, 7
            ' RecIssno, 8 ChqNo, 9 ChqDate.
            .Columns(2).Width = 100
            .Columns(3).Width = 100
            .Columns(4).Width = 100
            .Columns(5).Visible = False
            .Columns(6).Width = 250
            .Columns(7).Width = 75
            .Columns(8).Width = 100
            .Columns(9).Width = 100
            .Columns(10).Visible = False
            .Columns(11).Visible = False

            ' Scrolls to the last row, which is the latest receipt.
            If .RowCount > 0 Then .FirstDisplayedScrollingRowIndex = .RowCount - 1
            .Refresh()

        End With


    End Sub
    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        If e.KeyCode = Keys.Escape Then
            EntMode = 1
            DataGrid.Visible = False

        ElseIf e.KeyCode = Keys.D Then
            ' A delete needs a confirmation, a non-zero UserCode and the SK20 right. A row whose
            ' De is already Y is refused.
            If MsgBox("Do You Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If Val(UserCode) = 0 Then MsgBox("Invalid User") : Exit Sub
                If SKAccess("SK20", Val(UserCode)) = False Then
                    MsgBox("You are not Authorised") : Exit Sub
                End If


                With DataGrid
                    If Trim(UCase(.Item("De", .CurrentRow.Index).Value)) = "Y" Then
                        MsgBox("Already Delete") : Exit Sub
                    End If
                    ' The row is marked rather than removed: de, staff, date and time are set. The
                    ' time is not padded, so it can read like 9:5:3. The row is matched on
                    ' RecIssNo, RefNo, YearControl and Rdate.
                    If SKCREATE("Update Dpurchase set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl =" & Trim(.Item("YearControl", .CurrentRow.Index).Value) & " and Rdate='" & Trim(.Item("REDate", .CurrentRow.Index).Value) & "'", TranCon) Then
                        MsgBox("Delete Over")
                    Else
                        MsgBox("Failure")
                    End If
                    ' Re-running the view refreshes the list after the update.
                    CmdView_Click(CmdView, E1)
                End With

            End If
        ElseIf e.KeyCode = Keys.Enter Then
        ElseIf e.KeyCode = Keys.P Then
            ' Each label is padded to 12 characters, so the colons line up, for example "RefNo"
            ' plus 7 spaces. The file is closed before RecPrint is called.
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(DataGrid.Item("RefNo", DataGrid.CurrentRow.Index).Value))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(DataGrid.Item("RecIssNo", DataGrid.CurrentRow.Index).Value))
            PrintLine(1, "BillType" & Space(4) & ":J")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(DataGrid.Item("YearControl", DataGrid.CurrentRow.Index).Value))
            ' The date goes through DtpTranDate so it can be written as dd/MMM/yyyy.
            DtpTranDate.Value = Trim(DataGrid.Item("REDate", DataGrid.CurrentRow.Index).Value)
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
            FileClose(1)
            RecPrint()

        End If
    End Sub

    Private Sub LblView_Click(sender As System.Object, e As System.EventArgs)
        CmdView_Click(CmdView, e)
    End Sub

    Private Sub CboTranNo_Enter(sender As Object, e As EventArgs) Handles CboTranNo.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
