' Selecting a customer in the party combo lists that customer's name and non-empty address and
' contact lines, then reruns the spares-sales view. The view builds a query over collection rows
' tagged SPAR and SPARES SALES between two dates, narrowed by optional filters, and binds the
' result to a grid. A second grid handles keys: Escape hides it, D soft-deletes a Dpurchase row
' after user and access checks and then reloads the view, and P writes a small key file before
' calling RecPrint. The customer code travels in CmbParty1's text after a backtick and is read the
' same way here and by the view's filter.
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class FrmSparesSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The code is taken from the text after the backtick: for "RAVI`125", InStr gives 5, Mid from
    ''' 6 gives "125" and Val gives 125. Without a backtick, Mid starts at position 1, and Val of a
    ''' name gives 0.
    ''' </summary>
    Private Sub CmbParty1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty1.SelectedIndexChanged
        Dim G As SqlDataReader
        Dim MStr As String
        Dim Lst As ListView
        Lst = LstName
        Lst.Items.Clear()
        ' Items.Clear leaves the columns, while Clear also removes them, so the header from an
        ' earlier customer does not linger.
        Lst.Clear()
        G = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1))), MainCon)
        R = 0
        Do While G.Read() = True
            ' Clearing inside the loop means that, if several rows share the code, only the last
            ' one read stays listed. R counts the rows read.
            Lst.Clear()
            ' The customer name becomes the single 500-wide column header, and every later field
            ' is added as a row beneath it.
            Lst.Columns.Add(IIf((G("cusname") & "") = "", "", G("cusname")), 500, HorizontalAlignment.Left)
            MStr = ""
            ' Appending "" turns a DBNull into an empty string, so null and blank fields are both
            ' skipped by the Trim test.
            MStr = IIf((G("sof") & "") = "", "", G("sof"))
            If Trim(MStr) <> "" Then
                Lst.Items.Add(Trim(MStr))
            End If
            MStr = ""
            MStr = IIf((G("cof") & "") = "", "", G("cof"))
            If Trim(MStr) <> "" Then
                Lst.Items.Add(Trim(MStr))
            End If

            MStr = ""
            MStr = IIf((G("doorno") & "") = "", "", G("doorno"))
            If Trim(MStr) <> "" Then
                Lst.Items.Add(Trim(MStr))
            End If
            MStr = ""
            MStr = IIf((G("add1") & "") = "", "", G("add1"))
            If Trim(MStr) <> "" Then
                Lst.Items.Add(Trim(MStr))
            End If
            MStr = ""
            MStr = IIf((G("add2") & "") = "", "", G("add2"))
            If Trim(MStr) <> "" Then
                Lst.Items.Add(Trim(MStr))
            End If
            MStr = ""
            MStr = IIf((G("add3") & "") = "", "", G("add3"))
            If Trim(MStr) <> "" Then
                Lst.Items.Add(Trim(MStr))
            End If
            MStr = ""
            MStr = IIf((G("area") & "") = "", "", G("area"))
            If Trim(MStr) <> "" Then
                Lst.Items.Add(Trim(MStr))
            End If
            MStr = ""
            ' City and pincode share one line separated by three spaces. If both are empty, Trim
            ' gives "" and the line is skipped. If only the pincode is present, Trim drops the
            ' leading spaces.
            MStr = IIf((G("city") & "") = "", "", G("city")) & "   " & IIf((G("pincode") & "") = "", "", G("pincode"))
            If Trim(MStr) <> "" Then
                Lst.Items.Add(Trim(MStr))
            End If
            MStr = ""
            MStr = IIf((G("phone") & "") = "", "", G("phone"))
            If Trim(MStr) <> "" Then
                Lst.Items.Add(Trim(MStr))
            End If
            MStr = ""
            MStr = IIf((G("cell") & "") = "", "", G("cell"))
            If Trim(MStr) <> "" Then
                Lst.Items.Add(Trim(MStr))
            End If
            R = R + 1
        Loop
        G.Close()
        Lst = Nothing
        ' Reloads the view, which picks up this same customer code as one of its filters.
        CmdView_Click(CmdView, SKClick)
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        FrameView.Visible = True
        FrameView.Width = 981
        FrameView.Height = 480
        FrameView.Top = 190
        FrameView.Left = 15
        FrameView.Refresh()
        DataView.Height = 380
        DataView.Refresh()
        ' A fresh connection on TranStr serves only this fill and is disposed in the Finally, even
        ' if Fill throws.
        Dim Cn As New SqlClient.SqlConnection
        Cn.ConnectionString = TranStr
        Cn.Open()
        Dim Da As SqlClient.SqlDataAdapter
        Dim Ds As DataSet
        Dim MainStr As String
        ' Rows marked de='Y' are excluded, so soft-deleted entries vanish. CusName comes from a
        ' correlated lookup on tcuscode in MAINDB's Customer table.
        MainStr = "Select Cuscode,RDate,convert(varchar, Rdate, 103) RecDate,convert(varchar, Billdate, 103) BillDate," & _
                 "Amount,RecIss," & _
                 "(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=o.tcuscode) CusName," & _
                 "RecIssno,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Null Remark1 from collection O" & _
                 " where isnull(de,'')<>'Y' and " & _
                 "Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "'" & _
                 " and BType='SPAR' and EntryPoint='SPARES SALES'"
        ' The bill range applies only when the From number is above zero. An empty To becomes 0,
        ' and BETWEEN with low above high matches no rows.
        If Val(TxtSearchBillNo.Text) > 0 Then
            MainStr = MainStr & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNoTo.Text) & " "
        End If
        If Trim(TxtProName.Text) <> "" Then
            ' The product name goes in as a parameter and is matched anywhere within SubProname.
            MainStr = MainStr & " and SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where SubProname like '%' + @ProName + '%') "
        End If
        If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then
            MainStr = MainStr & " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        End If
        ' Node filtering is skipped for "ALL" or a blank choice.
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then
            MainStr = MainStr & " and node_id=@NodeId "
        End If
        ' The user filter applies only when the combo text holds a backtick, taking the staff code
        ' after it.
        If InStr(Trim(cbouser.Text), "`") > 0 Then
            MainStr = MainStr & " and upstaff=" & Val(Mid(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "
        End If
        If Val(TxtFrAmt.Text) <> 0 Then
            MainStr = MainStr & " and amount between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        End If
        MainStr = MainStr & " order by Rdate,RecIssNo "
        Da = New SqlDataAdapter(MainStr, Cn)
        ' Both parameters are added every time, and the query text decides whether either is
        ' referenced.
        Da.SelectCommand.Parameters.AddWithValue("@ProName", TxtProName.Text)
        Da.SelectCommand.Parameters.AddWithValue("@NodeId", Trim(CboNode.Text))
        Ds = New DataSet
        Try
            ' The table name carries Node_Id, and the binding below must use the same name.
            Da.Fill(Ds, "SKSuperSparesView" & Node_Id)
        Finally
            Cn.Dispose()
        End Try
        With DataView.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataView.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataView
            ' Clearing DataSource first forces the grid to rebuild its columns from the new table.
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Ds.Tables("SKSuperSparesView" & Node_Id)
            .Refresh()
            ' Column indexes follow the select list order, so moving a select column shifts these
            ' widths. Cuscode, RDate, RecIss, YearControl and RefNo are hidden (a width below
            ' MinimumWidth is refused).
            .Columns(0).Visible = False
            .Columns(1).Visible = False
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
            ' Scrolls to the last row, which is the latest receipt under the date-then-number
            ' ordering.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
            .Refresh()
        End With
    End Sub

    Private Sub DataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape sets EntMode to 1 and hides the grid.
            EntMode = 1
            DataGrid.Visible = False
        ElseIf e.KeyCode = Keys.D Then
            If MsgBox("Do You Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Deletion needs a nonzero user code and then the SK20 right, checked in that
                ' order.
                If Val(UserCode) = 0 Then
                    MsgBox("Invalid User", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                If SKAccess("SK20", Val(UserCode)) = False Then
                    MsgBox("You are not Authorised", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                With DataGrid
                    ' A row whose De is already "Y" is refused before any update is sent.
                    If Trim(UCase(.Item("De", .CurrentRow.Index).Value)) = "Y" Then
                        MsgBox("Already Delete", MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If

                    ' This is a soft delete: it sets de='Y', clears Transfered and stamps the
                    ' staff, date and time. Time parts are unpadded, so 9:05:03 is written as
                    ' 9:5:3. The row is matched on RecIssNo, RefNo, YearControl and the REDate
                    ' value, with its quotes doubled.
                    If SKCREATE("Update Dpurchase set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & _
                              ",dedated='" & Now.ToString("dd/MMM/yyyy") & _
                              "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" & _
                              " where RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & _
                              " and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & _
                              " and YearControl =" & Trim(.Item("YearControl", .CurrentRow.Index).Value) & _
                              " and Rdate='" & Replace(Trim(.Item("REDate", .CurrentRow.Index).Value), "'", "''") & "'", TranCon) = True Then
                        MsgBox("Delete Over", MsgBoxStyle.OkOnly)
                    Else
                        MsgBox("Failure", MsgBoxStyle.OkOnly)
                    End If
                    ' The view reloads whether or not the update succeeded.
                    CmdView_Click(CmdView, E1)
                End With
            End If
        ElseIf e.KeyCode = Keys.Enter Then

        ElseIf e.KeyCode = Keys.P Then
            ' The P key writes the key fields of the current row to SupSalPrint.txt on file number
            ' 1, and the Finally frees that number even if a read fails.
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            Try
            '1RefNo
            '0123456789
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(DataGrid.Item("RefNo", DataGrid.CurrentRow.Index).Value))
            '1RecIssNo
            '0123456789
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(DataGrid.Item("RecIssNo", DataGrid.CurrentRow.Index).Value))
            '1BillTYpe
            '0123456789
            PrintLine(1, "BillType" & Space(4) & ":J")
            ' Label and padding always total 12 characters, so every colon lands in column 13; for
            ' example, "RefNo" plus 7 spaces is 12.
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(DataGrid.Item("YearControl", DataGrid.CurrentRow.Index).Value))
            ' REDate passes through DtpTranDate so that it prints in dd/MMM/yyyy form whatever its
            ' stored text looks like.
            DtpTranDate.Value = Trim(DataGrid.Item("REDate", DataGrid.CurrentRow.Index).Value)
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
            Finally
                FileClose(1)
            End Try
            ' RecPrint runs only after the file has been closed.
            RecPrint()
        End If
    End Sub

    Private Sub LblView_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        CmdView_Click(CmdView, e)
    End Sub

    ''' <summary>
    ''' Entering the transaction-number combo passes it to BackColorSk with mode 1.
    ''' </summary>
    Private Sub CboTranNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
