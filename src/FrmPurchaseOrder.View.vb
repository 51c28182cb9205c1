' Lists non-deleted purchase orders in a grid and acts on the selected row to soft-delete, print,
' or export it. For printing, the D key writes the row's keys to SupSalPrint.txt under SKCurDir.
' RecPrint reads them back by line position, rebuilds the POPrint table with SELECT INTO and
' drives RepBranchIssueReport. CmdView_Click loads the grid and runs again after a delete. The key
' handlers read grid cells by column name (RefNo, RecIssNo, Branch, YearControl, RDate, PONo,
' CusCode), so those aliases in the view query must stay in step with them.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Printing.PrintDocument
Imports VB = Microsoft.VisualBasic
Partial Public Class FrmPurchaseOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects SupSalPrint.txt to have just been written by the D key handler. Any runtime error
    ''' jumps to ext and the routine ends without a message.
    ''' </summary>
    Private Sub RecPrint()
        On Error GoTo ext
        Dim RFile As String

        Dim strSearch As String

        Dim Np As String
        Dim Dr As SqlDataReader

        Dim NpBalance As Double = 0
        Dim RefNo As Double
        Dim CrBalance As Double = 0
        Dim AmtBt As Double = 0
        Dim Debit As Double = 0
        Dim Credit As Double = 0
        Dim OpClBal As Double = 0
        Dim CurBal As Double = 0
        Dim ChkSno As Integer
        Dim PurchaseDate As Date

        Dim IDate As Date
        Dim RecIssNo As Double
        Dim YearControl As String

        ' Values are taken by line position: 1 RefNo, 2 RecIssNo, 3 into RFile (the writer puts
        ' BillType there), 4 YearControl, 5 the date. Each value is the text after the first
        ' colon, so "RefNo       :42" gives "42". Lines after the fifth are read but ignored.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))

        ChkSno = 0
        Do While Not EOF(1)
            ChkSno = ChkSno + 1
            ap = LineInput(1)

            If ChkSno = 1 Then
                RefNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf ChkSno = 2 Then
                RecIssNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf ChkSno = 3 Then
                RFile = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf ChkSno = 4 Then
                YearControl = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf ChkSno = 5 Then
                IDate = Mid(ap, InStr(1, ap, ":") + 1)
                ' Formatting as dd/MMM/yyyy and parsing back drops any time part, so the date
                ' compares as midnight in the rdate filters below.
                PurchaseDate = CDate(IDate.ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)
        NpBalance = 0
        CurBal = 0
        Np = ""
        ' Uses the same key filter as the POPrint query, so the amount in words matches the
        ' printed rows. If nothing matches, CurBal stays 0.
        strSearch = "select top 1 max(GrandTotal) GrandTotal from PurchaseOrder with (nolock) where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PurchaseDate.ToString("dd/MMM/yyyy") & "' and Entrypoint='PURCHASE ORDER' "
        Dr = SKDATA(strSearch, TranCon)
        If Dr.Read Then
            CurBal = Val(Dr("GrandTotal") & "")
        End If
        ' NoToWord always receives the absolute value, so a total of -150 is written in words as
        ' 150 and the sign is not shown.
        If Val(CurBal) < 0 Then
            Np = Trim(SKPer.NoToWord(Val(CurBal) * -1))
        Else
            Np = Trim(SKPer.NoToWord(Val(CurBal)))
        End If

        ' Builds a one-line address in which each non-empty part gets a trailing ", " and the
        ' pincode gets a leading "-". For example, DoorNo "5", Area "East", City "Town" and
        ' Pincode "600" give "5, East, Town-600". The Cell column joins the phone and GST labels
        ' in the same way.
        strSearch = "select "
        strSearch = strSearch & " (Select Top 1 (case when isnull(DoorNo,'')='' then '' else isnull(DoorNo,'') + ', ' end)+"
        strSearch = strSearch & " (case when isnull(Add1,'')='' then '' else isnull(Add1,'') + ', ' end)+"
        strSearch = strSearch & " (case when isnull(Add2,'')='' then '' else isnull(Add2,'') + ', ' end)+"
        strSearch = strSearch & " (case when isnull(Add3,'')='' then '' else isnull(Add3,'') + ', ' end)+"
        strSearch = strSearch & " (case when isnull(Area,'')='' then '' else isnull(Area,'') + ', ' end)+isnull(City,'')+  "
        strSearch = strSearch & " (case when isnull(Pincode,'')='' then '' else '-' + isnull(PinCode,'') end) "
        strSearch = strSearch & " from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Addr1,Null Addr2,"
        strSearch = strSearch & " (Select Top 1 (case when isnull(Cell,'')='' then '' else 'Phone : ' + isnull(Cell,'') end)"
        strSearch = strSearch & " +(case when isnull(GSTNos,'')='' then '' else '  Gst No : ' + isnull(GSTNos,'') end)"
        strSearch = strSearch & " from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Cell,  "
        strSearch = strSearch & " RDate,PONo,SubCode,(Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,"
        strSearch = strSearch & " (Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,"
        strSearch = strSearch & " Remarks,Pieces,Rate,Amount,Tax,Total,"
        strSearch = strSearch & " Discount,DiscPer,RoundOff,TaxPer,TaxType,TermsOfPayment,SupplierRefNo,Despatch,VehicleNo,TermsOfDelivery,Frieght,Insurance,"
        ' AmountWords1 carries the words computed above as a literal for every row, and
        ' AmountWords is left empty.
        strSearch = strSearch & " PartQty,PFCharges,Inspection,BillRemarks,IntLineSet,Unit,'' AmountWords,'" & Trim(Np) & "' AmountWords1,GrandTotal  "
        ' SELECT INTO creates POPrint as a new table, so SKCLEAR is called on that name first. If
        ' SKCREATE returns False, the report is not opened.
        strSearch = strSearch & " into POPrint  from PurchaseOrder D "
        strSearch = strSearch & " with (nolock) where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PurchaseDate.ToString("dd/MMM/yyyy") & "' and Entrypoint='PURCHASE ORDER' "
        ' PONo and then IntLineSet set the order of the printed lines.
        strSearch = strSearch + " Order by PONo,IntLineSet "

        SKCLEAR("POPrint", TranCon)
        If SKCREATE(strSearch, TranCon) = False Then
            MsgBox("Create Error Kindly ReTry") : Exit Sub
        End If
        ' Closing and then showing the report form gives a fresh instance. Its labels carry the
        ' letterhead lines whatever their names suggest, and CmdReport_Click is called directly to
        ' render the report.
        RepBranchIssueReport.Close()
        RepBranchIssueReport.Show()
        BranchIssueFilter = "PURCHASEORDER"
        RepBranchIssueReport.LblReportName.Text = "PURCHASE ORDER"
        Dim Head As String
        Head = "GST No : 00AAAAA0000A0Z0  DL.No : XX00000000  UDAYAM Reg. XX-00-0000000"
        RepBranchIssueReport.LblHead.Text = Head
        Head = "Phone : 0000-0000000, 0000000000, Email : info@northwind.example"
        RepBranchIssueReport.LblSite.Text = Head
        Head = "12-A, MAIN STREET, SAMPLE NAGAR, SAMPLE CITY - 600 000."
        RepBranchIssueReport.LblMeterial.Text = Head
        Head = "NORTHWIND FUELS"
        RepBranchIssueReport.LblVehicle.Text = Head
        Head = "For  NORTHWIND FUELS"
        RepBranchIssueReport.LblDate.Text = Head
        RepBranchIssueReport.Text = "PURCHASE ORDER"
        RepBranchIssueReport.LblTrans.Text = "PURCHASE ORDER"
        RepBranchIssueReport.CmdReport_Click(RepBranchIssueReport.CmdReport, E1)
' Both the normal path and the error path end here.
ext:
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Recalculates through calc each time the current cell of Msf changes.
    ''' </summary>
    Private Sub Msf_RowColChange(sender As Object, e As EventArgs) Handles Msf.RowColChange
        calc()
    End Sub
    ''' <summary>
    ''' Paired with the Leave handler, which calls BackColorSk with 0.
    ''' </summary>
    Private Sub CboSubProduct_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter looks up the typed name among active sub-products and writes Procode and Subcode into
    ''' columns 11 and 12 of the current Msf row. When there is no match, those cells are left
    ''' unchanged. F1 reloads the combo with the distinct active names.
    ''' </summary>
    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Dr As SqlDataReader
            With Msf
                Dr = SKDATA("Select * from SubProduct where SubProName='" & Replace(Trim(CboSubProduct.Text), "'", "''") & "' and isnull(active,'')<>'N' ", MainCon)
                If Dr.Read Then
                    .Item(.Row, 11) = Val(Dr("Procode") & "")
                    .Item(.Row, 12) = Val(Dr("Subcode") & "")
                End If
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select Distinct SubProName Name from SubProduct where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        End If
    End Sub
    Private Sub CboSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub MsfView_Click(sender As Object, e As EventArgs) Handles MsfView.Click

    End Sub
    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfView.Visible = False
        ElseIf e.KeyCode = Keys.Delete Then

            ' Delete needs a Yes answer and a reason of at least 10 characters after trimming, so
            ' "wrong qty" (9 characters) is rejected.
            If MsgBox("Confirm Delete", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "R.Anand") = MsgBoxResult.Yes Then
                Dim Reason As String
                Reason = InputBox("Delete Reason", "R.Anand")
                If Len(Trim(Reason)) < 10 Then MsgBox("Reason Minimum 10 Letters") : Exit Sub
                With MsfView
                    ' Soft delete: every line of the order that matches the seven key columns from
                    ' the selected row gets de='Y', the reason, the staff code, the date and the
                    ' time, and Transfered is cleared. The time is not zero-padded, so it reads
                    ' like 9:5:7.
                    If SKCREATE("Update PurchaseOrder set Transfered='',DelReason='" & Replace(Trim(Reason), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and Branch=" & Val(.Item(.Row, "Branch") & "") & " and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and PONo='" & Replace(Trim(.Item(.Row, "PONo") & ""), "'", "''") & "' and CusCode=" & Val(.Item(.Row, "CusCode") & "") & " ", TranCon) Then
                        MsgBox("Delete Success")
                        ' Reloading drops the order from the grid because the view query excludes
                        ' de='Y'.
                        CmdView_Click(CmdView, SKClick)
                    Else
                        MsgBox("Fail Kindly ReTry")
                    End If
                End With
            End If
        ElseIf e.KeyCode = Keys.D Then
            With MsfView
                ' The TOTAL row has a null RefNo, which Val turns into 0, so nothing is printed
                ' for it.
                If Val(.Item(.Row, "RefNo") & "") <= 0 Then Exit Sub
                ' Writes the five lines in the exact order RecPrint reads them. The space padding
                ' only lines up the colons, since the reader looks only after the first colon.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item(.Row, "RefNo") & ""))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item(.Row, "RecIssNo") & ""))
                PrintLine(1, "BillType" & Space(4) & ":J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item(.Row, "YearControl") & ""))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy"))
                FileClose(1)
                RecPrint()
            End With

        ElseIf e.KeyCode = Keys.P Then
            ' Limits the page range to page 1 before PrintGrid fits the grid to page width and
            ' shows the setup, print and preview dialogs. The footer reads "Page {0} of {1}".
            Dim pd As System.Drawing.Printing.PrintDocument = MsfView.PrintParameters.PrintDocument
            Dim ps As System.Drawing.Printing.PageSettings
            ps = pd.DefaultPageSettings
            ps.Landscape = False
            ps.PrinterSettings.MinimumPage = 1
            ps.PrinterSettings.MaximumPage = 1
            ps.PrinterSettings.FromPage = 1
            ps.PrinterSettings.ToPage = 1
            ps = Nothing
            Dim Head$ = ""
            Head$ = "PURCHASE ORDER"
            MsfView.PrintGrid("POREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, Head$, " " & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 saves the grid, fixed cells included, as an .xls file and then opens it through
            ' late-bound Excel automation. If Excel cannot be created, only a message is shown,
            ' and the saved file remains.
            Dim saveFileDialog As New SaveFileDialog
            Dim fileName As String = ""
            saveFileDialog.Filter = "(*.xls)|*.xls"
            If saveFileDialog.ShowDialog() = DialogResult.OK Then
                fileName = saveFileDialog.FileName
                saveFileDialog.Dispose()
            End If
            If Trim(fileName) = "" Then MsgBox("InValid File") : Exit Sub
            MsfView.SaveExcel(fileName, "POREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim oExcel As Object
            Try
                oExcel = CreateObject("Excel.Application")
            Catch
                oExcel = Nothing
            End Try
            If oExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            Else
                oExcel.Workbooks.Open(fileName) 'To open the file in excel format
                oExcel.Visible = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the grid with one row per order, grouped on customer, date, PONo, RecIssNo, RefNo,
    ''' YearControl and Branch, followed by a single TOTAL row.
    ''' </summary>
    Private Sub CmdView_Click(sender As Object, e As EventArgs) Handles CmdView.Click
        With MsfView
            .Visible = True
            .Width = 1217
            .Height = 597
            Dim sqlconn As SqlConnection
            Dim dtadapter As SqlDataAdapter
            Dim dtset As DataSet
            sqlconn = New SqlConnection
            sqlconn.ConnectionString = TranStr
            sqlconn.Open()
            Dim SqlStr As String
            ' For each order, Total is the largest GrandTotal and RndOff the largest RoundOff
            ' among its lines. CusName comes out null when the customer is marked deleted.
            SqlStr = "select (select Top 1 cusname from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode and ISNULL(de,'')<>'Y') CusName,convert(varchar, Rdate, 103) PODate,sum(Pieces) Pieces,Sum(Amount) Amount,sum(Tax) Tax,Sum(Discount) Discount,Max(Roundoff) RndOff,max(GrandTotal) Total,PONo,RecIssNo,RefNo,YearControl,Branch,Null ProCode,CusCode,RDate,0 Sno from PurchaseOrder D where ISNULL(De,'')<>'Y' and EntryPoint='PURCHASE ORDER' "
            SqlStr = SqlStr + " group by CusCode,RDate,PONo,RecIssNo,RefNo,YearControl,Branch "
            ' The TOTAL row's Total is the sum of Total minus Discount over all lines, less only
            ' the single largest RoundOff. For example, lines with totals 100 and 200, discounts
            ' 10 and 0 and a top RoundOff of 0.5 give 290 - 0.5 = 289.5.
            SqlStr = SqlStr + " union all select 'TOTAL' CusName,Null PODate,sum(Pieces) Pieces,Sum(Amount) Amount,sum(Tax) Tax,sum(Discount) Discount,Null RndOff,(Sum(isnull(Total,0)-isnull(Discount,0)))-isnull(Max(RoundOff),0) Total,Null BillNo,Null RecIssNo,Null RefNo,Null YearControl,Null Branch,Null ProCode,Null CusCode,Null RDate,1 Sno from PurchaseOrder D where ISNULL(De,'')<>'Y' and EntryPoint='PURCHASE ORDER' "
            ' Sno is 0 for order rows and 1 for the TOTAL row, so TOTAL always sorts last.
            SqlStr = SqlStr + " order by Sno,Rdate,CusName,CusCode,RecIssNo "

            dtadapter = New SqlDataAdapter(SqlStr, sqlconn)
            dtset = New DataSet
            ' The connection is disposed even if Fill throws.
            Try
                dtadapter.Fill(dtset, "SKGASPOView" & Node_Id)
            Finally
                sqlconn.Dispose()
            End Try
            With MsfView
                .DataSource = Nothing
                .DataSource = Nothing
                .DataSource = dtset.Tables("SKGASPOView" & Node_Id)
                .Refresh()
                ' Widths are set by column position, so reordering the query's columns changes
                ' which ones are sized or hidden. Columns from 10 onward are hidden but can still
                ' be read by name in the key handlers.
                .Cols(0).Width = 250
                .Cols(1).Width = 100
                .Cols(2).Width = 75
                .Cols(3).Width = 100
                .Cols(4).Width = 75
                .Cols(5).Width = 75
                .Cols(6).Width = 50
                .Cols(7).Width = 100
                .Cols(8).Visible = False
                .Cols(9).Width = 90

                For I As Integer = 10 To .Cols.Count - 1
                    .Cols(I).Visible = False
                Next
            End With
        End With


    End Sub
End Class
