' Builds two purchase-order views from the POInvoice table. RecPrint reads the order's keys from a
' five-line text file and stores the order total in words. It then copies the order's lines into a
' table named after this workstation's Node_Id and opens RepBranchIssueReport with header text and
' runs its report handler. CmdView_Click lists bills for a date range and optional filters, adds a
' closing Total row, and binds the result to the DataView grid. Both rely on shared settings:
' MAINDB holds the customer tables, TranCon or TranStr give the connection, and Node_Id names the
' per-workstation tables.
Imports System.Data.SqlClient

Partial Public Class FrmPO
    Inherits System.Windows.Forms.Form

    Private Sub RecPrint()
        ' Any runtime error jumps to Recpt, which closes file 1. The normal path also reaches
        ' Recpt, so the file is closed after the report is shown as well.
        On Error GoTo Recpt

        Dim Reader As SqlClient.SqlDataReader
        Dim Cmd, i, salno, amount, CusName, SalesType, TrackingNO, Address As String
        Dim RecNo, Refn, Recyear As Double
        Dim Recdate As Date
        Dim TotTaxAmount, TotworkInstruction, GrandTotal, Bmet As Double

        TotTaxAmount = 0
        TotworkInstruction = 0
        Bmet = 0
        Address = ""
        Dim Total, Pro, Old, ww, Servicecharge As Double
        Servicecharge = 0
        ww = 0
        Pro = 0
        Old = 0
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Dim LineNo As Integer = 0
        Dim yer As String = ""
        Do Until EOF(1)
            LineNo = LineNo + 1
            ap = LineInput(1)
            If LineNo = 1 Then
                ' The value is whatever follows the first colon. For "RefNo:125", InStr gives 6
                ' and Mid from 7 gives "125". A line with no colon gives InStr 0, so Mid starts at
                ' 1 and reads the whole line.
                Refn = Val(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf LineNo = 2 Then
                RecNo = Val(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf LineNo = 3 Then
                salno = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf LineNo = 4 Then
                yer = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf LineNo = 5 Then
                Dim d1 As Date
                d1 = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                ' Formatting to dd/MMM/yyyy and parsing it back drops any time of day. The rdate=
                ' tests below then compare against a date alone.
                Recdate = CDate(d1.ToString("dd/MMM/yyyy"))
            End If
        Loop

        FileClose(1)
        Dim Bmount, Amt As Double
        Bmount = 0
        amount = ""
        ' This WHERE clause matches the one used for the print table below, so the amount in words
        ' covers exactly the rows that get printed.
        Cmd = "select sum(Total) GrandTotal from POInvoice with (nolock) where refno=" & Val(Refn) & " and RecIssNo=" & Val(RecNo) & " and yearcontrol='" & Replace(Trim(yer), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Recdate.ToString("dd/MMM/yyyy") & "' and Entrypoint='PoInvoice' "
        Reader = SKDATA(Cmd, TranCon)
        If Reader.Read = True Then
            ' SUM over no rows returns NULL, and & "" turns that into an empty string, which Val
            ' reads as 0. If Read returns no row at all, Amt keeps its default of 0.
            Amt = Val(Reader("GrandTotal") & "")
        End If
        ' Only the size of the total goes into words, so a total of -250 is written like 250.
        If Val(Amt) < 0 Then
            amount = Trim(SKPer.NoToWord(Val(Amt) * (-1)))
        Else
            amount = Trim(SKPer.NoToWord(Val(Amt)))
        End If

        Cmd = "select "
        ' Each non-empty address part is followed by ", ", then City is added, then "-" and the
        ' pincode if present. For example, Add1 "X", City "Y" and Pincode "1" give "X, Y-1".
        Cmd = Cmd & " (Select Top 1 (case when isnull(DoorNo,'')='' then '' else isnull(DoorNo,'') + ', ' end)+"
        Cmd = Cmd & " (case when isnull(Add1,'')='' then '' else isnull(Add1,'') + ', ' end)+"
        Cmd = Cmd & " (case when isnull(Add2,'')='' then '' else isnull(Add2,'') + ', ' end)+"
        Cmd = Cmd & " (case when isnull(Add3,'')='' then '' else isnull(Add3,'') + ', ' end)+"
        Cmd = Cmd & " (case when isnull(Area,'')='' then '' else isnull(Area,'') + ', ' end)+isnull(City,'')+  "
        Cmd = Cmd & " (case when isnull(Pincode,'')='' then '' else '-' + isnull(PinCode,'') end) "
        ' These subqueries are keyed on each line's CusCode and take Top 1, so one customer value
        ' is attached to every line.
        Cmd = Cmd & " from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Addr1,Null Addr2,"
        Cmd = Cmd & " (Select Top 1 (case when isnull(Cell,'')='' then '' else 'Phone : ' + isnull(Cell,'') end)"
        Cmd = Cmd & " +(case when isnull(GSTNos,'')='' then '' else '  Gst No : ' + isnull(GSTNos,'') end)"
        Cmd = Cmd & " from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Cell,  "
        Cmd = Cmd & " RDate,PONo,0 SubCode,Particulars SubProName,"
        Cmd = Cmd & " (Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,"
        Cmd = Cmd & " Remarks,Pieces,Rate,Amount,Tax,Total,"
        Cmd = Cmd & " Discount,DiscPer,0 RoundOff,TaxPer,TaxType,Null TermsOfPayment,TrackNo SupplierRefNo,Null Despatch,Null VehicleNo,Null TermsOfDelivery,Null Frieght,Null Insurance,"
        ' The amount in words is written into every row as a literal, beside an empty AmountWords
        ' column.
        Cmd = Cmd & " Null PartQty,Null PFCharges,Null Inspection,Remarks BillRemarks,IntLineSet,Unit,'' AmountWords,'" & Trim(amount) & "' AmountWords1,Total GrandTotal,TransporterNo,LRNo  "
        Cmd = Cmd & ",DeliveryDates,DeliveryInstruction,DispatchMode,PackingForwarding,PaymentTerms,Words,ExciseDuty,Insurances,Others,Frieghts,PacingInstructions,AdvanceDetail,DiscountDetail "
        ' SELECT INTO creates the table, so it is named per Node_Id to keep workstations apart.
        Cmd = Cmd & " into POPrint" & Trim(Node_Id) & " from POInvoice D "
        Cmd = Cmd & " with (nolock) where refno=" & Val(Refn) & " and RecIssNo=" & Val(RecNo) & " and yearcontrol='" & Replace(Trim(yer), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Recdate.ToString("dd/MMM/yyyy") & "' and Entrypoint='PoInvoice' "
        Cmd = Cmd & " Order by PONo,IntLineSet "

        ' The target is cleared first with the same name, because SELECT INTO fails when its
        ' target table already exists.
        SKCLEAR("POPrint" & Trim(Node_Id), TranCon)

        ' If the copy fails, the routine leaves before the report form is touched.
        If SKCREATE(Cmd, TranCon) = False Then
            MsgBox("Create Error Kindly ReTry") : Exit Sub
        End If

        ' Closing and then showing the form starts it fresh. BranchIssueFilter and the labels are
        ' set before CmdReport_Click is called, so they are in place when that handler runs.
        RepBranchIssueReport.Close()
        RepBranchIssueReport.Show()
        BranchIssueFilter = "POINVOICE"
        RepBranchIssueReport.LblReportName.Text = "PURCHASE ORDER"
        ' Cmd is reused here only to hold label text. The label names do not match the heading
        ' text they receive in this report.
        Cmd = "GST No : 00AAAAA0000A0Z0  DL.No : XX00000000  UDAYAM Reg. XX-00-0000000"
        RepBranchIssueReport.LblHead.Text = Cmd
        Cmd = "Phone : 0000-0000000, 0000000000, Email : orders@sample.example"
        RepBranchIssueReport.LblSite.Text = Cmd
        Cmd = "1, MAIN STREET, SAMPLE TOWN - 000 000."
        RepBranchIssueReport.LblMeterial.Text = Cmd
        Cmd = "SAMPLE TRADERS"
        RepBranchIssueReport.LblVehicle.Text = Cmd
        Cmd = "For  SAMPLE TRADERS"
        RepBranchIssueReport.LblDate.Text = Cmd
        RepBranchIssueReport.Text = "PURCHASE ORDER"
        RepBranchIssueReport.LblTrans.Text = "PURCHASE ORDER"
        RepBranchIssueReport.CmdReport_Click(RepBranchIssueReport.CmdReport, E1)

Recpt:
        FileClose(1)
    End Sub

    Private Sub TxtAddress3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress3.KeyPress
        ' Each typed character is uppercased as it is entered.
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ViewShowTF = False
        DataView.DataSource = Nothing
        DataView.Refresh()
        LstAddress.Visible = False
        FrameView.Visible = True
        FrameView.Width = 1000
        FrameView.Height = 550
        FrameView.Top = 25
        FrameView.Left = 5
        FrameView.Refresh()

        ' This connection is separate from TranCon. It is opened here and closed right after the
        ' Fill.
        Dim grandcon As New SqlConnection
        grandcon.ConnectionString = TranStr
        grandcon.Open()
        Dim Samew As Boolean = False
        Dim SDate, SCmd As String
        ' The first part returns one row per bill, grouped by the nine columns listed at the GROUP
        ' BY, and marks each row with Sno 0.
        SCmd = "select (Select Top 1 Cusname from " & MAINDB & ".Dbo.Customer with (nolock) where cuscode=S.Cuscode) CusName,RecIssNo BillNo,"
        ' Style 103 gives dd/mm/yyyy. The right 7 characters of style 100 give the earliest time,
        ' such as " 9:05AM", and LTrim removes the padding before a one-digit hour.
        SCmd = SCmd & "CONVERT(VARCHAR(10), RDATE, 103) RDATE1,LTrim(Right(CONVERT(VARCHAR(20), min(UpTime), 100),7)) UpTime,Node_ID,"
        SCmd = SCmd & "count(*) Item,isnull(sum(Pieces),0) Pieces,isnull(sum(Amount),0) Amount,isnull(sum(Tax),0) Tax,isnull(sum(Total),0) Total,"
        SCmd = SCmd & "Flag [C/Q],RefNo,YearControl,S.CusCode,branch,CashCounterCode,Rdate,0 Sno,0 STmpNo from POInvoice S "
        SCmd = SCmd & " with (nolock) where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' "
        If Val(TxtSearchBillNo.Text) > 0 Then
            ' The range applies only when the "from" number is above 0. A blank "to" box is read
            ' as 0, so a search from 5 to 0 matches no bills.
            SCmd = SCmd + " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNoTo.Text) & " "
        End If
        ' The party text carries its code after a backtick, and Val reads the digits that follow
        ' it.
        If Trim(CmbParty1.Text) <> "" Then SCmd = SCmd + " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        ' Leaving the node box blank or set to ALL means no node filter.
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then SCmd = SCmd + " and node_id='" & Replace(Trim(CboNode.Text), "'", "''") & "' "
        If InStr(Trim(cbouser.Text), "`") > 0 Then SCmd = SCmd + " and upstaff=" & Val(Mid(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "

        ' CHEQUE selects flag Q and CASH selects flag C. Any other text leaves the flag
        ' unfiltered.
        If UCase(Trim(CboVType.Text)) = "CHEQUE" Then
            SCmd = SCmd & " and isnull(flag,'')='Q' "
        ElseIf UCase(Trim(CboVType.Text)) = "CASH" Then
            SCmd = SCmd & " and isnull(flag,'')='C' "
        End If

        SCmd = SCmd & " group by flag,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,CusCode,RefNo,YearControl"


        If Val(TxtFrAmt.Text) <> 0 Then
            ' HAVING tests each bill's summed Total, not single lines, and the range is used only
            ' when the "from" amount is not 0.
            SCmd = SCmd + " having isnull(sum(Total),0) between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        End If

        ' The Total row gets Sno 1, so the final ORDER BY puts it after every bill row.
        SCmd = SCmd & " union all select 'Total' CusName,Null BillNo,Null RDATE1,Null UpTime,Null Node_ID,"
        SCmd = SCmd & " count(distinct billno) Item,isnull(sum(Pieces),0) Pieces,isnull(sum(Amount),0) Amount,isnull(sum(Tax),0) Tax,"
        SCmd = SCmd & " isnull(sum(Total),0) Total,"
        SCmd = SCmd & "Null [C/Q],Null RefNo,Null YearControl,Null CusCode,Null branch,Null CashCounterCode,Null Rdate,1 Sno,0 STmpNo from (select *,isnull(sum(Total) over (partition by flag,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,CusCode,RefNo,YearControl),0) BillTotal from POInvoice "
        SCmd = SCmd & " with (nolock) where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' "
        ' These filters must stay identical to those in the first part, or the Total row will stop
        ' matching the listed bills.
        If Val(TxtSearchBillNo.Text) > 0 Then
            SCmd = SCmd + " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNoTo.Text) & " "
        End If
        If Trim(CmbParty1.Text) <> "" Then SCmd = SCmd + " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then SCmd = SCmd + " and node_id='" & Replace(Trim(CboNode.Text), "'", "''") & "' "

        If InStr(Trim(cbouser.Text), "`") > 0 Then SCmd = SCmd + " and upstaff=" & Val(Mid(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "

        If UCase(Trim(CboVType.Text)) = "CHEQUE" Then
            SCmd = SCmd & " and isnull(flag,'')='Q' "
        ElseIf UCase(Trim(CboVType.Text)) = "CASH" Then
            SCmd = SCmd & " and isnull(flag,'')='C' "
        End If


        ' Each line carries its own bill's summed Total, so the amount range keeps the same bills
        ' as the list above.
        SCmd = SCmd & ") S "
        If Val(TxtFrAmt.Text) <> 0 Then
            SCmd = SCmd + " where BillTotal between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        End If

        SCmd = SCmd & " order by Sno,RecIssNo "

        Dim SqlDatAdap As New SqlDataAdapter(SCmd, grandcon)
        Dim GridDs As New Data.DataSet
        ' The table name built from Node_Id is the same one read back when binding the grid.
        SqlDatAdap.Fill(GridDs, "SKCamaraView" & Node_Id)
        grandcon.Close()

        With DataView.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataView.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With

        With DataView
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

            .DataSource = Nothing
            .DataSource = GridDs.Tables("SKCamaraView" & Node_Id)

            .Refresh()

            ' The column indexes follow the SELECT order: 0 CusName, 3 UpTime, 4 Node_ID, 5 Item
            ' and 6 Pieces, with Amount (7) and Tax (8) hidden. Reordering the SELECT changes
            ' which columns these settings hit.
            .Columns(0).Width = 250
            .Columns(3).Width = 75
            .Columns(4).Width = 50
            .Columns(5).Width = 60
            .Columns(6).Width = 75


            If Samew = True Then
                .Columns(10).Width = 300
            End If
            .Columns(7).Visible = False
            .Columns(8).Visible = False

            ' Scrolling to the last row brings the Total row into view.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
            If ViewDate = True Then
                ' If ViewDate is set and only the Total row came back, focus returns to the start
                ' date so the search can be changed.
                If DataView.RowCount > 1 Then
                    .Focus()
                Else
                    DtpView.Focus()
                End If
            Else
                .Focus()
            End If

        End With


        ' ViewDate is reset here so the focus rule above applies only to the next view that sets
        ' it again.
        ViewDate = False

    End Sub
    Private Sub ViewShow()

    End Sub

End Class
