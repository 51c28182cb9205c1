' Prints one proforma invoice and lists saved proforma invoices for a date range. RecPrint reads
' an invoice key from a text file in the application folder. It totals that invoice's charges net
' of advance and converts the total to words. It then copies the invoice lines, with customer
' address and contact text, into a print table named per node, fills the shared report form's
' header labels and runs its report command. CmdView_Click runs a grouped query with one row per
' bill, adds a grand-total row with UNION ALL and binds the result to the grid. SameKey builds the
' null-aware matches that the total row's amount filter needs.
Option Strict Off
Option Explicit On

Partial Public Class FrmProformaInvoice
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

#Region " Print "
    ''' <summary>
    ''' Needs SupSalPrint.txt written beforehand with "label:value" lines in a fixed order:
    ''' reference number, bill number, branch, year control, date. Lines after the fifth are read
    ''' but ignored. A missing line leaves its variable at its default, and the queries then match
    ''' nothing.
    ''' </summary>
    Private Sub RecPrint()
        ' On any runtime error the message is shown and file 1 is closed, so a failure midway
        ' through parsing does not leave the file handle open.
        On Error GoTo ErrHand

        Dim RefNo As Double
        Dim slno As Double
        Dim RDate As Date
        Dim SyncCDate As Date
        Dim SQLCMD6 As String
        Dim I As Integer
        Dim DBR15 As SqlClient.SqlDataReader
        Dim PInvoice As String
        Dim Branch As String
        Dim PARAM(5) As String
        Dim RoundOff As Double
        RoundOff = 0
        Dim YearControl As String = ""

        Dim VatAmount As Double
        Dim SerTaxAmount As Double
        Dim ExciseAmount As Double
        Dim BillTotalAmount As Double
        ExciseAmount = 0
        SerTaxAmount = 0
        VatAmount = 0
        BillTotalAmount = 0

        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        I = 0
        While Not EOF(1)
            I = I + 1
            ap = LineInput(1)
            If I = 1 Then
                ' Keeps the text after the first colon, so "RefNo:125" gives 125, converted
                ' implicitly because Option Strict is Off. With no colon, InStr returns 0 and the
                ' whole line is kept.
                RefNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 2 Then
                slno = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 3 Then
                Branch = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 4 Then
                YearControl = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 5 Then
                SyncCDate = Mid(ap, InStr(1, ap, ":") + 1)
                ' Formatting to dd/MMM/yyyy and parsing back drops the time part, so the date
                ' literals in both queries compare against a whole day.
                RDate = CDate(SyncCDate.ToString("dd/MMM/yyyy"))
            End If
        End While

        FileClose(1)

        Dim SalNetAmt As Double
        SalNetAmt = 0
        Dim SalTotal As Double
        SalTotal = 0
        Dim SalAmountinWords As String = ""
        ' GrandTotal adds Total, transport, inspection certificate and other amounts, then
        ' subtracts advance paid, with each null read as 0. For example, 1000 + 50 + 0 + 20 - 300
        ' gives 770. Rows marked de='Y' are excluded.
        SQLCMD6 = "select sum((isnull(Total,0)+isnull(TransportAmt,0)+isnull(InspectionCertAmt,0)+isnull(OtherAmt,0))-isnull(AdvancePaidAmt,0)) GrandTotal from ProformaInvoice with (nolock) where refno=" & Val(RefNo) & " and RecIssNo=" & Val(slno) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' and Entrypoint='ProformaInvoice' "
        DBR15 = SKDATA(SQLCMD6, TranCon)
        If DBR15.Read Then
            ' SUM returns one row even when nothing matches, but its value is then NULL; appending
            ' "" turns DBNull into an empty string, and Val makes that 0.
            SalTotal = Val(DBR15.Item("GrandTotal") & "")
        End If
        ' NoToWord always receives the magnitude, so a negative total (advance larger than the
        ' charges) is worded with no minus sign.
        If Val(SalTotal) < 0 Then
            SalAmountinWords = Trim(SKPer.NoToWord((Val(SalTotal) * -1)))
        Else
            SalAmountinWords = Trim(SKPer.NoToWord(((Val(SalTotal)))))
        End If

        PInvoice = "select "
        ' Each non-empty address part is followed by ", ", then City, then "-" and the pincode if
        ' present. DoorNo "12", Add1 "Main Rd", City "Town" and Pincode "600001" give "12, Main
        ' Rd, Town-600001".
        PInvoice = PInvoice & " (Select Top 1 (case when isnull(DoorNo,'')='' then '' else isnull(DoorNo,'') + ', ' end)+"
        PInvoice = PInvoice & " (case when isnull(Add1,'')='' then '' else isnull(Add1,'') + ', ' end)+"
        PInvoice = PInvoice & " (case when isnull(Add2,'')='' then '' else isnull(Add2,'') + ', ' end)+"
        PInvoice = PInvoice & " (case when isnull(Add3,'')='' then '' else isnull(Add3,'') + ', ' end)+"
        PInvoice = PInvoice & " (case when isnull(Area,'')='' then '' else isnull(Area,'') + ', ' end)+isnull(City,'')+  "
        PInvoice = PInvoice & " (case when isnull(Pincode,'')='' then '' else '-' + isnull(PinCode,'') end) "
        PInvoice = PInvoice & " from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Addr1,Null Addr2,"
        PInvoice = PInvoice & " (Select Top 1 (case when isnull(Cell,'')='' then '' else 'Phone : ' + isnull(Cell,'') end)"
        PInvoice = PInvoice & " +(case when isnull(GSTNos,'')='' then '' else '  Gst No : ' + isnull(GSTNos,'') end)"
        PInvoice = PInvoice & " from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Cell,  "
        PInvoice = PInvoice & " RDate,PONo,0 SubCode,Particulars SubProName,"
        PInvoice = PInvoice & " (Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,"
        PInvoice = PInvoice & " Remarks,Pieces,Rate,Amount,Tax,Total,"
        ' Constant Null and 0 columns give the print table fields that ProformaInvoice does not
        ' supply.
        PInvoice = PInvoice & " Discount,DiscPer,0 RoundOff,TaxPer,TaxType,Null TermsOfPayment,TrackNo SupplierRefNo,Null Despatch,Null VehicleNo,Null TermsOfDelivery,Null Frieght,Null Insurance,"

        ' The amount in words and the grand total are written as literal values, so every line in
        ' the print table carries the same invoice-level figures.
        PInvoice = PInvoice & " Null PartQty,Null PFCharges,Null Inspection,Remarks BillRemarks,IntLineSet,Unit,'' AmountWords,'" & Trim(SalAmountinWords) & "' AmountWords1,"
        PInvoice = PInvoice & SalTotal & " GrandTotal,TransporterNo,LRNo  "

        PInvoice = PInvoice & ",DeliveryDates,DeliveryInstruction,DispatchMode,PackingForwarding,PaymentTerms,Words,ExciseDuty,Insurances,Others,Frieghts,PacingInstructions,AdvanceDetail,DiscountDetail,TransportAmt,InspectionCertAmt,AdvancePaidAmt,OtherAmt,OtherAmtReason,ShipName,ShipAdd1,ShipAdd2,ShipAdd3,ShipAdd4,ShipAdd5 "

        ' SELECT INTO creates a table whose name includes Node_Id, giving each node its own print
        ' table. SQL Server refuses SELECT INTO when the table already exists, and SKCLEAR is
        ' called on the same name just before.
        PInvoice = PInvoice & " into ProformaInvociePrint" & Trim(Node_Id) & " from ProformaInvoice D "
        ' This filter repeats the total query's conditions so the printed lines and the grand
        ' total cover the same rows.
        PInvoice = PInvoice & " with (nolock) where refno=" & Val(RefNo) & " and RecIssNo=" & Val(slno) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & RDate.ToString("dd/MMM/yyyy") & "' and Entrypoint='ProformaInvoice' "
        PInvoice = PInvoice & " Order by PONo,IntLineSet "

        SKCLEAR("ProformaInvociePrint" & Trim(Node_Id), TranCon)
        If SKCREATE(PInvoice, TranCon) = False Then
            MsgBox("Create Error Kindly ReTry")
            Exit Sub
        End If
        ' Closing and then showing the report form makes it start fresh. The labels are reused as
        ' header lines whatever their names; for example, LblVehicle receives the business name.
        RepBranchIssueReport.Close()
        RepBranchIssueReport.Show()
        BranchIssueFilter = "PROFORMAINVOICE"
        RepBranchIssueReport.LblReportName.Text = "PROFORMA INVOICE"
        PInvoice = "GST No : 00XXXXX0000X0Z0  DL.No : XX00000000  UDAYAM Reg. XX-00-0000000"
        RepBranchIssueReport.LblHead.Text = PInvoice
        PInvoice = "Phone : 0000-0000000, 0000000000, Email : billing@fuelsagency.example"
        RepBranchIssueReport.LblSite.Text = PInvoice
        PInvoice = "1, MAIN STREET, SAMPLE NAGAR, SAMPLE CITY - 000 000."
        RepBranchIssueReport.LblMeterial.Text = PInvoice
        PInvoice = "SAMPLE FUELS AGENCY"
        RepBranchIssueReport.LblVehicle.Text = PInvoice
        PInvoice = "For  SAMPLE FUELS AGENCY"
        RepBranchIssueReport.LblDate.Text = PInvoice
        RepBranchIssueReport.Text = "PROFORMA INVOICE"
        RepBranchIssueReport.LblTrans.Text = "PROFORMA INVOICE"
        ' Calls the report button's click handler directly, as if it were clicked. It has to come
        ' after the filter and labels are set.
        RepBranchIssueReport.CmdReport_Click(RepBranchIssueReport.CmdReport, E1)
        Exit Sub
ErrHand:
        MsgBox(Err.Description)
        FileClose(1)
        Exit Sub
    End Sub
    Private Sub TxtAddress3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress3.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

#End Region

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Resets the view flag and unbinds the grid before the new query, so stale rows are not
        ' shown if the query fails.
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
        Dim con As New SqlClient.SqlConnection
        con.ConnectionString = TranStr
        ' The connection is disposed in the Finally block after Fill, whether or not the fill
        ' succeeds.
        con.Open()
        Dim ViewPT As Boolean = False
        Dim SSQL As String
        Dim da As SqlClient.SqlDataAdapter
        Dim ds As DataSet
        ' Groups by bill, giving one row per bill. UpTime takes the earliest upload time; the last
        ' seven characters of style 100 are the clock time, so " 9:05AM" is trimmed to "9:05AM".
        ' Sno 0 marks bill rows.
        SSQL = "select (Select Top 1 Cusname from " & MAINDB & ".Dbo.Customer with (nolock) where cuscode=S.Cuscode) CusName,RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) RDATE1,LTrim(Right(CONVERT(VARCHAR(20), min(UpTime), 100),7)) UpTime,Node_ID,count(*) Item,isnull(sum(Pieces),0) Pieces,isnull(sum(Amount),0) Amount,isnull(sum(Tax),0) Tax,isnull(sum(Total),0) Total,"
        SSQL = SSQL & "Flag [C/Q],RefNo,YearControl,S.CusCode,branch,CashCounterCode,Rdate,0 Sno,0 STmpNo from ProformaInvoice S  with (nolock) where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' "
        If Val(TxtSearchBillNo.Text) > 0 Then
            ' Applies only when the start number is above 0. If the end box is empty, Val gives 0,
            ' and the range then matches nothing.
            SSQL = SSQL & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNoTo.Text) & " "
        End If
        If Trim(CmbParty1.Text) <> "" Then
            ' Party text is expected as "name`code". The number after the backtick is the customer
            ' code; with no backtick, Val reads the whole text from its start.
            SSQL = SSQL & " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        End If

        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then
            ' The node filter is passed as @NodeId. The parameter is always added before Fill,
            ' even when the query does not use it.
            SSQL = SSQL & " and node_id=@NodeId "
        End If
        If InStr(Trim(cbouser.Text), "`") > 0 Then
            SSQL = SSQL & " and upstaff=" & Val(Mid(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "
        End If

        If UCase(Trim(CboVType.Text)) = "CHEQUE" Then
            SSQL = SSQL & " and isnull(flag,'')='Q' "
        ElseIf UCase(Trim(CboVType.Text)) = "CASH" Then
            SSQL = SSQL & " and isnull(flag,'')='C' "
        End If


        SSQL = SSQL & " group by flag,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,CusCode,RefNo,YearControl"
        ' The amount range applies only when the From amount is non-zero, and it tests each bill's
        ' summed Total.
        If Val(TxtFrAmt.Text) <> 0 Then
            SSQL = SSQL & " having isnull(sum(Total),0) between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        End If
        ' The total row repeats every bill-row filter, so the two blocks must be changed together.
        ' Sno 1 sorts it after all bills.
        SSQL = SSQL & " union all select 'Total' CusName,Null BillNo,Null RDATE1,Null UpTime,Null Node_ID,count(distinct billno) Item,isnull(sum(Pieces),0) Pieces,isnull(sum(Amount),0) Amount,isnull(sum(Tax),0) Tax,isnull(sum(Total),0) Total,"
        SSQL = SSQL & "Null [C/Q],Null RefNo,Null YearControl,Null CusCode,Null branch,Null CashCounterCode,Null Rdate,1 Sno,0 STmpNo from ProformaInvoice S  with (nolock) where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' "
        If Val(TxtSearchBillNo.Text) > 0 Then
            SSQL = SSQL & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNoTo.Text) & " "
        End If
        If Trim(CmbParty1.Text) <> "" Then
            SSQL = SSQL & " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        End If

        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then
            SSQL = SSQL & " and node_id=@NodeId "
        End If
        If InStr(Trim(cbouser.Text), "`") > 0 Then
            SSQL = SSQL & " and upstaff=" & Val(Mid(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "
        End If

        If UCase(Trim(CboVType.Text)) = "CHEQUE" Then
            SSQL = SSQL & " and isnull(flag,'')='Q' "
        ElseIf UCase(Trim(CboVType.Text)) = "CASH" Then
            SSQL = SSQL & " and isnull(flag,'')='C' "
        End If

        If Val(TxtFrAmt.Text) <> 0 Then
            ' The total row is not grouped, so HAVING cannot filter it per bill. This correlated
            ' subquery sums Total over the rows that share row S's nine grouping keys. Only rows
            ' of bills whose total falls in range are counted in the grand total.
            SSQL = SSQL & " and (select isnull(sum(T.Total),0) from ProformaInvoice T with (nolock) where isnull(T.de,'')<>'Y'" & SameKey("flag") & SameKey("CashCounterCode") & SameKey("branch") & SameKey("RecIssNo") & SameKey("Rdate") & SameKey("Node_ID") & SameKey("CusCode") & SameKey("RefNo") & SameKey("YearControl")
            If InStr(Trim(cbouser.Text), "`") > 0 Then
                SSQL = SSQL & " and T.upstaff=S.upstaff"
            End If
            SSQL = SSQL & ") between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        End If
        ' Ordering by Sno first puts the total row last; RecIssNo orders the bills.
        SSQL = SSQL & " order by Sno,RecIssNo "
        da = New SqlClient.SqlDataAdapter(SSQL, con)
        da.SelectCommand.Parameters.AddWithValue("@NodeId", Trim(CboNode.Text))
        ds = New DataSet
        Try
            da.Fill(ds, "SKCamaraView" & Node_Id)
        Finally
            con.Dispose()
        End Try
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
            .DataSource = ds.Tables("SKCamaraView" & Node_Id)
            .Refresh()

            ' Indexes follow the select list: 0 CusName, 3 UpTime, 4 Node_ID, 5 Item, 6 Pieces.
            ' Amount (7) and Tax (8) are hidden. ViewPT stays False in this method, so the width
            ' for column 10 is never applied.
            .Columns(0).Width = 250
            .Columns(3).Width = 75

            .Columns(4).Width = 50
            .Columns(5).Width = 60
            .Columns(6).Width = 75
            If ViewPT = True Then
                .Columns(10).Width = 300
            End If
            .Columns(7).Visible = False
            .Columns(8).Visible = False
            ' Scrolls to the last row, the grand total.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1

            If ViewDate = True Then
                ' When ViewDate is set and only the total row came back, focus returns to the date
                ' picker so the range can be changed.
                If DataView.RowCount > 1 Then
                    .Focus()
                Else
                    DtpView.Focus()
                End If
            Else
                .Focus()
            End If
        End With
        ViewDate = False
    End Sub
    Private Function SameKey(ByVal Col As String) As String
        ' A plain equality treats NULL = NULL as not true; the extra null branch counts two null
        ' keys as a match. For "flag" this gives " and (T.flag=S.flag or (T.flag is null and
        ' S.flag is null))".
        Return " and (T." & Col & "=S." & Col & " or (T." & Col & " is null and S." & Col & " is null))"
    End Function
    Private Sub ViewShow()

    End Sub

End Class
