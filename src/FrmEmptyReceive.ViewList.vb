' Lists GASEMPTYDC entries in a date range that are not marked deleted and have no weight, in the
' MsfView grid, with per-TypeName subtotals and a grand total of EmptyQty, and acts on that list
' from the keyboard. cmdOK_Click builds and runs the query and colours the total rows.
' MsfView_KeyDown reads the hidden key columns of the selected row to mark that row deleted and to
' clear the Recd fields of rows that point to it, or it prints or exports the grid. Delete works
' on whatever the grid last loaded, so the view must be run first. CmdExit_Click minimizes the
' form rather than closing it.
Partial Public Class FrmEmptyReceive
    Inherits System.Windows.Forms.Form

#Region "OK button click"
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' The connection is scoped to this handler and closed by Using; TranStr gives the
        ' connection string and MAINDB names the database that holds Customer.
        Using Con As New SqlClient.SqlConnection
        Con.ConnectionString = TranStr
        Con.Open()
        Dim Adp As SqlClient.SqlDataAdapter
        Dim DS As DataSet
        Dim strsql As String
        ' Detail part (Sno 0) returns one row per undeleted, unweighed entry in the range. The
        ' customer name comes from a correlated Top 1 lookup, so a missing customer gives Null
        ' instead of dropping the row. Dates are sent as dd/MMM/yyyy text.
        strsql = "select convert(varchar, Rdate, 103) RecDate,DCNo,SerialNo,TypeName,EmptyQty,(select Top 1 cusname from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode ) CusName,Vehicle,ReferNo,BillNo,RecIssNo,isnull(DcType,'') DcType,RefNo,YearControl,Branch,SubCode,TagType,ProCode,CusCode,RDate,0 Sno from GASEMPTYDC D where ISNULL(De,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 "
        ' The party combo text ends in a backtick and a code. For "ABC`12", InStr gives 4, Mid
        ' from 5 yields "12", and Val gives 12, which adds cusCode=12. With no backtick, InStr is
        ' 0, Mid returns the whole text, and a non-numeric start gives Val 0, so no party filter
        ' is added.
        If Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) <> 0 Then strsql = strsql & " and cusCode =" & Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) & " "
        ' Each optional filter is appended only when its box is not blank. The same set is
        ' repeated in every union branch, so the totals cover exactly the listed rows.
        If Trim(TxtVDCNo.Text) <> "" Then strsql = strsql & " and DCNo =@DCNo "
        If Trim(TxtVRefNo.Text) <> "" Then strsql = strsql & " and ReferNo =@ReferNo "
        If Trim(TxtVSLNo.Text) <> "" Then strsql = strsql & " and SerialNo =@SerialNo "
        If Trim(TxtVVehicle.Text) <> "" Then strsql = strsql & " and Vehicle =@Vehicle "
        ' Subtotal part (Sno 1) returns one row per TypeName with summed EmptyQty. In a union the
        ' first branch sets the column names, so the GasName alias lands in the EmptyQty column
        ' and 'TYPE TOTAL' lands in CusName.
        strsql = strsql & " union all select Null RecDate,Null DCNo,Null SerialNo,TypeName,sum(EmptyQty) GasName,'TYPE TOTAL' CusName,Null Vehicle,Null ReferNo,Null BillNo,Null RecIssNo,Null DcType,Null RefNo,Null YearControl,Null Branch,Null SubCode,Null TagType,Null ProCode,Null CusCode,Null RDate,1 Sno from GASEMPTYDC D where ISNULL(De,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 "
        If Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) <> 0 Then strsql = strsql & " and cusCode =" & Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) & " "
        If Trim(TxtVDCNo.Text) <> "" Then strsql = strsql & " and DCNo =@DCNo "
        If Trim(TxtVRefNo.Text) <> "" Then strsql = strsql & " and ReferNo =@ReferNo "
        If Trim(TxtVSLNo.Text) <> "" Then strsql = strsql & " and SerialNo =@SerialNo "
        If Trim(TxtVVehicle.Text) <> "" Then strsql = strsql & " and Vehicle =@Vehicle "
        strsql = strsql & " group by TypeName"
        ' Grand total part (Sno 2) is a single row, labelled TOTAL, that sums EmptyQty over the
        ' same filters.
        strsql = strsql & " union all select Null RecDate,Null DCNo,Null SerialNo,Null TypeName,sum(EmptyQty) GasName,'TOTAL' CusName,Null Vehicle,Null ReferNo,Null BillNo,Null RecIssNo,Null DcType,Null RefNo,Null YearControl,Null Branch,Null SubCode,Null TagType,Null ProCode,Null CusCode,Null RDate,2 Sno from GASEMPTYDC D where ISNULL(De,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 "
        If Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) <> 0 Then strsql = strsql & " and cusCode =" & Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) & " "
        If Trim(TxtVDCNo.Text) <> "" Then strsql = strsql & " and DCNo =@DCNo "
        If Trim(TxtVRefNo.Text) <> "" Then strsql = strsql & " and ReferNo =@ReferNo "
        If Trim(TxtVSLNo.Text) <> "" Then strsql = strsql & " and SerialNo =@SerialNo "
        If Trim(TxtVVehicle.Text) <> "" Then strsql = strsql & " and Vehicle =@Vehicle "

        ' Sorting on Sno first puts all detail rows ahead of the type subtotals, with the grand
        ' total last. Within the details, rows are ordered by date and then by customer.
        strsql = strsql & " order by Sno,Rdate,CusName,CusCode,SerialNo,RecIssNo,TypeName "

        Adp = New SqlClient.SqlDataAdapter(strsql, Con)
        ' All four parameters are always supplied, but the text refers only to those whose
        ' placeholders were appended above.
        Adp.SelectCommand.Parameters.AddWithValue("@DCNo", Trim(TxtVDCNo.Text))
        Adp.SelectCommand.Parameters.AddWithValue("@ReferNo", Trim(TxtVRefNo.Text))
        Adp.SelectCommand.Parameters.AddWithValue("@SerialNo", Trim(TxtVSLNo.Text))
        Adp.SelectCommand.Parameters.AddWithValue("@Vehicle", Trim(TxtVVehicle.Text))
        DS = New DataSet
        ' The table name carries Node_Id, and the grid is bound to a table of that same name
        ' below.
        Adp.Fill(DS, "SKGASEMPTYDCViews" & Node_Id)
        With MsfView
            ' Clearing DataSource first makes the grid rebuild its columns from the new table.
            .DataSource = Nothing
            .DataSource = DS.Tables("SKGASEMPTYDCViews" & Node_Id)
            .Refresh()
            .Cols(0).Width = 100
            .Cols(1).Width = 100
            .Cols(2).Visible = False
            .Cols(3).Width = 150
            .Cols(4).Width = 150
            .Cols(5).Width = 250
            .Cols(6).Width = 150
            .Cols(7).Width = 150
            .Cols(8).Visible = False
            .Cols(9).Width = 100
            ' Columns from 11 on stay bound but are hidden. The delete handler still reads RefNo,
            ' Branch, CusCode and the other keys from them by name.
            For RCnt As Integer = 11 To .Cols.Count - 1
                .Cols(RCnt).Visible = False
            Next
            Dim Yellow, Cyan, White, Blue, Green, Rose, Gray, Orange As C1.Win.C1FlexGrid.CellStyle
            Yellow = Nothing
            Yellow = .Styles.Add("Yellow")
            Yellow.BackColor = Color.Yellow
            Cyan = Nothing
            Cyan = .Styles.Add("Cyan")
            Cyan.BackColor = Color.Cyan
            White = Nothing
            White = .Styles.Add("White")
            White.BackColor = Color.White
            Blue = Nothing
            Blue = .Styles.Add("Blue")
            Blue.BackColor = Color.MediumPurple
            Green = Nothing
            Green = .Styles.Add("Green")
            Green.BackColor = Color.LightGreen
            Rose = Nothing
            Rose = .Styles.Add("Rose")
            Rose.BackColor = Color.LightPink
            Gray = Nothing
            Gray = .Styles.Add("Gray")
            Gray.BackColor = Color.LightGray
            Orange = Nothing
            Orange = .Styles.Add("Orange")
            Orange.BackColor = Color.Orange
            ' Row 0 is the header, so the scan starts at 1. Sno 1 rows are painted yellow and Sno
            ' 2 rows cyan across every column; detail rows keep the default style.
            For I As Integer = 1 To .Rows.Count - 1
                If Val(.Item(I, "Sno")) = 1 Then
                    For J As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, Yellow)
                    Next
                ElseIf Val(.Item(I, "Sno")) = 2 Then
                    For J As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, Cyan)
                    Next
                End If
            Next
            .Refresh()
        End With
        End Using
    End Sub
#End Region
#Region "Exit button click"
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Shows the main form's picture and minimizes this form instead of closing it, so the
        ' filters and results stay in place.
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()

    End Sub
#End Region
#Region "KEY DOWN EVENT"
    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        ' Escape only hides FrameView; the grid data is kept.
        If e.KeyCode = Keys.Escape Then
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.Delete Then
            ' No is the default answer. The handler ends before any transaction opens if the
            ' answer is not Yes or if the trimmed reason is under 10 characters, which includes a
            ' cancelled InputBox.
            If MsgBox("Confirm Delete", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.Yes Then
                Dim Reason As String
                Reason = InputBox("Delete Reason", "J.Doe")
                If Len(Trim(Reason)) < 10 Then
                    MsgBox("Reason Minimum 10 Letters")
                    Exit Sub
                End If
                With MsfView
                    ' This is a soft delete. Setting de='Y' hides the row from the list. The row
                    ' is found by the hidden key columns RefNo, RecIssNo, Branch, YearControl,
                    ' RDate, BillNo and CusCode. On a total row these are empty, so the match uses
                    ' 0 and empty strings. The time is not zero-padded; for example, 9:05:07 is
                    ' stored as 9:5:7. Both updates run in one transaction on TranCon, reopened first
                    ' to close any reader left on it, and are kept only when both succeed; else
                    ' rolled back below.
                    TranCon.Close() : TranCon.Open() : TRANS = TranCon.BeginTransaction
                    ' The first update marks the selected row, and its SKCREATE result decides
                    ' whether the second update runs. Quotes in the reason, YearControl and BillNo
                    ' are doubled so they stay inside the SQL literals.
                    If SKCREATE("Update GASEMPTYDC set Transfered='',DelReason='" & Replace(Trim(Reason), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and Branch=" & Val(.Item(.Row, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and BillNo='" & Replace(Trim(.Item(.Row, "BillNo") & ""), "'", "''") & "' and CusCode=" & Val(Trim(.Item(.Row, "CusCode") & "")) & " ", TranCon, TRANS) Then
                        ' The second update clears every Recd field on rows whose Recd keys equal
                        ' this row's keys. This detaches any entry that recorded this one. It does
                        ' not filter by customer.
                        If SKCREATE("Update GASEMPTYDC set Transfered='',RecdNode_Id=Null,RecdCashCounterCode=Null,RecdUpStaff=Null,RecdBillNo=Null,RecdDcNo=Null,RecdBranch=Null,RecdRefNo=Null,RecdDate=Null,RecdUpDated=Null,RecdUpTime=Null,RecdRecIssNo=Null,RecdYearControl=Null where Recdrefno=" & Val(.Item(.Row, "RefNo") & "") & " and RecdRecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and RecdBranch=" & Val(.Item(.Row, "Branch") & "") & " and RecdYearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and RecdDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and RecdBillNo='" & Replace(Trim(.Item(.Row, "BillNo") & ""), "'", "''") & "' ", TranCon, TRANS) Then
                            ' Commit happens only when both updates report success; after that,
                            ' CmdView_Click is called with SKClick.
                            TRANS.Commit()
                            MsgBox("Delete Success")
                            CmdView_Click(CmdView, SKClick)
                        Else
                            MsgBox("Fail Kindly ReTry")
                        End If
                    Else
                        MsgBox("Fail Kindly ReTry")
                    End If
                    ' After Commit the transaction's Connection is Nothing, so this rolls back
                    ' only on the failure paths.
                    If TRANS.Connection IsNot Nothing Then TRANS.Rollback()
                End With
            End If
        ElseIf e.KeyCode = Keys.P Then
            ' Printing is preset to portrait and page 1 only; the dialogs that PrintGrid shows can
            ' still change this.
            With MsfView.PrintParameters.PrintDocument.DefaultPageSettings
                .Landscape = False
                .PrinterSettings.MinimumPage = 1
                .PrinterSettings.MaximumPage = 1
                .PrinterSettings.FromPage = 1
                .PrinterSettings.ToPage = 1
            End With
            Dim PHead As String = ""
            PHead = "DC REPORT " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The header carries the viewed date range. The grid fills {0} and {1} in the footer
            ' with the page number and the page count.
            MsfView.PrintGrid("DCREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, PHead, " " + ControlChars.Tab + "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim fd As SaveFileDialog = New SaveFileDialog()
            Dim strFileName As String = ""
            fd.Filter = "(*.xls)|*.xls"
            If fd.ShowDialog() = DialogResult.OK Then
                strFileName = fd.FileName
            End If
            fd.Dispose()
            ' A cancelled dialog leaves strFileName empty, so the export stops here.
            If Trim(strFileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' IncludeFixedCells also writes the header row into the sheet.
            MsfView.SaveExcel(strFileName, "DCREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            Dim objApp As Object
            Try
                ' CreateObject throws when Excel is not registered for COM. The catch turns that
                ' into Nothing, which is reported below.
                objApp = CreateObject("Excel.Application")
            Catch ex As Exception
                objApp = Nothing
            End Try
            If objApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' Opens the saved file in a visible Excel instance and leaves it for the user to
            ' close.
            objApp.Workbooks.Open(strFileName)
            objApp.Visible = True
        End If
    End Sub
#End Region
#Region "EmpTy View selected Index Changed"
    ''' <summary>
    ''' A party change does nothing here; the party filter is read only when OK is pressed.
    ''' </summary>
    Private Sub CmbEParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbEParty.SelectedIndexChanged
    End Sub
#End Region
#Region "Recv View Serial No Text Change Event"
    ''' <summary>
    ''' Typing a serial number does not re-query; the list changes only on OK.
    ''' </summary>
    Private Sub TxtVSLNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtVSLNo.TextChanged
    End Sub
#End Region
#Region "Recv View DateTimePicker ValueChanged Event"
    ''' <summary>
    ''' Changing the from-date does not reload the list; the new range applies on the next OK.
    ''' </summary>
    Private Sub DtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

    End Sub
#End Region
End Class
