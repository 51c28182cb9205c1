' Lists rental-charge receipts from the collection table for a date range and optional filters,
' and shows the chosen party's name and address. Choosing a party rebuilds the address list and
' then runs the same query as the View button, so the grid follows the selected party. Combo
' entries carry a numeric code after a backtick, which is parsed out for the customer lookup and
' the filters. Keys on the grid either mark a row deleted through a flag update and refresh the
' view, or write a small key-value file and hand it to a print routine.
Option Strict Off
Option Explicit On
Partial Public Class FrmRentalCharges
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parses the party code from the combo text: for "ACME`42" the backtick is at position 5, Mid
    ''' from 6 gives "42", and Val gives 42. With no backtick, InStr returns 0, Mid takes the whole
    ''' text, and Val of a name gives 0, which matches no customer.
    ''' </summary>
    Private Sub CmbParty1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty1.SelectedIndexChanged
        Dim ExistDr As SqlClient.SqlDataReader
        Dim TestStr As String
        Dim ControlItems As ListView
        ControlItems = LstName
        ControlItems.Items.Clear()
        ' Items.Clear removes only rows; Clear also drops the column, so the header can be rebuilt
        ' from the customer name.
        ControlItems.Clear()
        ExistDr = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1))), MainCon)
        R = 0
        While ExistDr.Read
            ' Clearing inside the loop means only the last matching customer row stays on display.
            ControlItems.Clear()
            ControlItems.Columns.Add(IIf(ExistDr.Item("cusname") & "" = "", "", ExistDr.Item("cusname")), 500, HorizontalAlignment.Left)
            TestStr = ""
            ' Appending "" turns a DBNull field into an empty string so the comparison works, and
            ' blank fields are skipped so the card has no empty lines.
            TestStr = IIf(ExistDr.Item("sof") & "" = "", "", ExistDr.Item("sof"))
            If Trim(TestStr) <> "" Then
                ControlItems.Items.Add(Trim(TestStr))
            End If
            TestStr = ""
            TestStr = IIf(ExistDr.Item("cof") & "" = "", "", ExistDr.Item("cof"))
            If Trim(TestStr) <> "" Then
                ControlItems.Items.Add(Trim(TestStr))
            End If
            TestStr = ""
            TestStr = IIf(ExistDr.Item("doorno") & "" = "", "", ExistDr.Item("doorno"))
            If Trim(TestStr) <> "" Then
                ControlItems.Items.Add(Trim(TestStr))
            End If
            TestStr = ""
            TestStr = IIf(ExistDr.Item("add1") & "" = "", "", ExistDr.Item("add1"))
            If Trim(TestStr) <> "" Then
                ControlItems.Items.Add(Trim(TestStr))
            End If
            TestStr = ""
            TestStr = IIf(ExistDr.Item("add2") & "" = "", "", ExistDr.Item("add2"))
            If Trim(TestStr) <> "" Then
                ControlItems.Items.Add(Trim(TestStr))
            End If
            TestStr = ""
            TestStr = IIf(ExistDr.Item("add3") & "" = "", "", ExistDr.Item("add3"))
            If Trim(TestStr) <> "" Then
                ControlItems.Items.Add(Trim(TestStr))
            End If
            TestStr = ""
            TestStr = IIf(ExistDr.Item("area") & "" = "", "", ExistDr.Item("area"))
            If Trim(TestStr) <> "" Then
                ControlItems.Items.Add(Trim(TestStr))
            End If
            TestStr = ""
            ' City and pincode share one line, split by three spaces; if both are empty, Trim
            ' leaves "" and the line is skipped.
            TestStr = IIf(ExistDr.Item("city") & "" = "", "", ExistDr.Item("city")) & "   " & _
                      IIf(ExistDr.Item("pincode") & "" = "", "", ExistDr.Item("pincode"))
            If Trim(TestStr) <> "" Then
                ControlItems.Items.Add(Trim(TestStr))
            End If
            TestStr = ""
            TestStr = IIf(ExistDr.Item("phone") & "" = "", "", ExistDr.Item("phone"))
            If Trim(TestStr) <> "" Then
                ControlItems.Items.Add(Trim(TestStr))
            End If
            TestStr = ""
            TestStr = IIf(ExistDr.Item("cell") & "" = "", "", ExistDr.Item("cell"))
            If Trim(TestStr) <> "" Then
                ControlItems.Items.Add(Trim(TestStr))
            End If

            R = R + 1
        End While
        ExistDr.Close()
        ControlItems = Nothing
        ' Re-runs the receipt query so the grid is filtered by the newly chosen party.
        CmdView_Click(CmdView, SKClick)
    End Sub
    ''' <summary>
    ''' Builds the query in steps, adding each optional filter only when its control holds a value,
    ''' then binds the result to DataView.
    ''' </summary>
    Private Sub CmdView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdView.Click
        Dim Da As SqlClient.SqlDataAdapter
        Dim DsFindCusView As DataSet
        Dim QrStr As String
        FrameView.Visible = True
        FrameView.Width = 981
        FrameView.Height = 480
        FrameView.Top = 190
        FrameView.Left = 15
        FrameView.Refresh()
        DataView.Height = 380
        DataView.Refresh()
        ' Uses its own connection from TranStr, disposed right after Fill.
        Dim TransportCon As New SqlClient.SqlConnection
        TransportCon.ConnectionString = TranStr
        TransportCon.Open()
        ' Only rows not flagged de='Y', with type RENC from the rental-charges entry point, are
        ' listed; Top 1 keeps the name subquery to a single value.
        QrStr = "Select Cuscode,RDate,convert(varchar, Rdate, 103) RecDate,convert(varchar, Billdate, 103) BillDate," & _
                "Amount,RecIss,(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=o.tcuscode) CusName,RecIssno," & _
                "ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Null Remark1" & _
                " from collection O where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "'" & _
                " and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and BType='RENC' and EntryPoint='RENTAL CHARGES'"
        If Val(TxtSearchBillNo.Text) > 0 Then
            ' Applies only when the From number is positive; Val turns a blank To box into 0.
            QrStr = QrStr & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNoTo.Text) & " "
        End If
        If Trim(TxtProName.Text) <> "" Then
            ' The product name goes in as a parameter and is matched as a substring of SubProname.
            QrStr = QrStr & " and SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where SubProname like '%' + @ProName + '%') "
        End If
        ' Uses the same backtick parse as the party handler; a code of 0 means no party filter.
        If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then
            QrStr = QrStr & " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        End If
        ' "ALL" or a blank node means no node filter.
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then
            QrStr = QrStr & " and node_id=@NodeId "
        End If
        ' The staff filter is added only when the entry contains a backtick.
        If InStr(Trim(cbouser.Text), "`") > 0 Then
            QrStr = QrStr & " and upstaff=" & Val(Mid(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "
        End If
        If Val(TxtFrAmt.Text) <> 0 Then
            QrStr = QrStr & " and amount between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        End If
        ' Oldest first, so scrolling to the last row later shows the most recent receipt.
        QrStr = QrStr & " order by Rdate,RecIssNo "
        Da = New SqlClient.SqlDataAdapter(QrStr, TransportCon)
        ' Parameters are added under the same tests that added @ProName and @NodeId to the text,
        ' so each placeholder gets a value; change both places together.
        If Trim(TxtProName.Text) <> "" Then
            Da.SelectCommand.Parameters.AddWithValue("@ProName", TxtProName.Text)
        End If
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then
            Da.SelectCommand.Parameters.AddWithValue("@NodeId", Trim(CboNode.Text))
        End If
        DsFindCusView = New DataSet
        Da.Fill(DsFindCusView, "SKSuperOutView" & Node_Id)
        Da.Dispose()
        TransportCon.Dispose()
        Dim ColumnCount As DataGridViewCellStyle
        ColumnCount = DataView.ColumnHeadersDefaultCellStyle
        ColumnCount.Alignment = DataGridViewContentAlignment.TopLeft
        ' Header and cell fonts become 10-point bold, keeping the existing font family.
        ColumnCount.Font = New Font(ColumnCount.Font.FontFamily, _
             10, ColumnCount.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        ColumnCount = Nothing
        ColumnCount = DataView.DefaultCellStyle
        ColumnCount.Font = New Font(ColumnCount.Font.FontFamily, _
             10, ColumnCount.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        ColumnCount = Nothing
        With DataView
            ' Setting DataSource to Nothing before rebinding makes the grid regenerate its columns
            ' for the new table.
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = DsFindCusView.Tables("SKSuperOutView" & Node_Id)
            .Refresh()
            ' Indexes follow the SELECT order: 0 Cuscode, 1 RDate, 5 RecIss, 10 YearControl, 11
            ' RefNo are hidden. Reordering the query shifts these.
            .Columns.Item(0).Visible = False
            .Columns.Item(1).Visible = False
            .Columns.Item(2).Width = 100
            .Columns.Item(3).Width = 100
            .Columns.Item(4).Width = 100
            .Columns.Item(5).Visible = False
            .Columns.Item(6).Width = 250
            .Columns.Item(7).Width = 75
            .Columns.Item(8).Width = 100
            .Columns.Item(9).Width = 100
            .Columns.Item(10).Visible = False
            .Columns.Item(11).Visible = False
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Escape sets EntMode to 1 and hides the grid, D flags the current row deleted, Enter does
    ''' nothing, and P prints the current row.
    ''' </summary>
    Private Sub DataGrid_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            EntMode = 1
            DataGrid.Visible = False
        ElseIf KeyCode = System.Windows.Forms.Keys.D Then
            If MsgBox("Do You Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' A zero user code is rejected before the SK20 access check runs.
                If Val(UserCode) = 0 Then
                    MsgBox("Invalid User")
                    Exit Sub
                End If
                If SKAccess("SK20", Val(UserCode)) = False Then
                    MsgBox("You are not Authorised")
                    Exit Sub
                End If

                With DataGrid
                    If Trim(UCase(.Item("De", .CurrentRow.Index).Value)) = "Y" Then
                        MsgBox("Already Delete")
                        Exit Sub
                    End If
                    ' Soft delete: sets de='Y' with staff code, date and time, keyed by the
                    ' current row's RecIssNo, RefNo, YearControl and date. The time is not
                    ' zero-padded, so 9:05:03 is written as 9:5:3.
                    If SKCREATE("Update Dpurchase set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & _
                                ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & _
                                "' where RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & _
                                " and YearControl =" & Trim(.Item("YearControl", .CurrentRow.Index).Value) & " and Rdate='" & Trim(.Item("REDate", .CurrentRow.Index).Value) & "'", TranCon) = True Then
                        MsgBox("Delete Over")
                    Else
                        MsgBox("Failure")
                    End If
                    ' Re-running the view drops the flagged row, because the query excludes
                    ' de='Y'.
                    CmdView_Click(CmdView, E1)
                End With
            End If
        ElseIf KeyCode = System.Windows.Forms.Keys.Enter Then
        ElseIf KeyCode = System.Windows.Forms.Keys.P Then
            ' File number 1 is opened for output and overwritten each time. The labels are padded
            ' to 12 characters, for example "RefNo" plus 7 spaces, so every colon falls in column
            ' 13.
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(DataGrid.Item("RefNo", DataGrid.CurrentRow.Index).Value))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(DataGrid.Item("RecIssNo", DataGrid.CurrentRow.Index).Value))
            PrintLine(1, "BillType" & Space(4) & ":J")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(DataGrid.Item("YearControl", DataGrid.CurrentRow.Index).Value))
            ' The row's date goes through DtpTranDate so it can be written in the dd/MMM/yyyy
            ' format.
            DtpTranDate.Value = Trim(DataGrid.Item("REDate", DataGrid.CurrentRow.Index).Value)
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
            ' The file is closed before RecPrint so its contents are complete when printing
            ' starts.
            FileClose(1)
            RecPrint()
        End If
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only if it is attached to an event by other means.
    ''' </summary>
    Private Sub LblView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        CmdView_Click(CmdView, eventArgs)
    End Sub
    Private Sub CboTranNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboTranNo.Enter
        ' Passes the focused control and 1 to BackColorSk.
        BackColorSk(eventSender, 1)
    End Sub
End Class
