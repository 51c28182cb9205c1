Imports System.Data.SqlClient
Partial Public Class FrmGasInvoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Restores the reference-number box's look on leaving it by calling BackColorSk with 0; what
    ''' that value selects is decided inside BackColorSk.
    ''' </summary>
    Private Sub TxtRefNo_Leave(sender As Object, e As EventArgs) Handles TxtRefNo.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Builds one query that lists invoice-entry gas sales as one row per bill in the chosen date
    ''' range, with a single TOTAL row after them, and binds the result to MsfView.
    ''' </summary>
    Private Sub CmdView_Click(sender As Object, e As EventArgs) Handles CmdView.Click
        Dim SqlCon As SqlConnection
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Dim SqlStr As String
        ' The results frame is placed at a fixed position and size over the form before the query
        ' runs.
        With FrameView
            .Visible = True
            .Left = 4
            .Top = 66
            .Height = 917
            .Width = 994
            .Refresh()
        End With

        Dim strBranch As String = ""
        Dim j, i As Integer
        ' An empty branch box means every branch in CboBranchV. Each item's branch code is the
        ' number after its first backtick, so items "A`1" and "B`4" give " and Branch in(1,4) ".
        If Trim(CboBranchV.Text) = "" Then
            For i = 0 To CboBranchV.Items.Count - 1
                If Trim(strBranch) <> "" Then
                    strBranch = strBranch & ","
                End If
                strBranch = strBranch & Val(Mid(Trim(CboBranchV.Items(i)), InStr(Trim(CboBranchV.Items(i)), "`") + 1))
            Next
            strBranch = " and Branch in(" & strBranch & ") "
        Else
            ' With a branch chosen, only that branch's code is matched, read the same way from the
            ' text after the backtick.
            strBranch = " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
        End If


        ' TranStr supplies the connection. MAINDB names the database that holds Customer, so both
        ' must be set before viewing.
        SqlCon = New SqlClient.SqlConnection
        SqlCon.ConnectionString = TranStr
        SqlCon.Open()
        ' Detail part of the union, one row per bill, with lines marked De='Y' left out. Discount
        ' and round-off repeat on each line of a bill, so Max takes them once: lines totalling
        ' 1000 with discount 20 and round-off 0.5 give Total 980.5. Sno 0 marks detail rows.
        SqlStr = "select (select Top 1 cusname from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode and ISNULL(de,'')<>'Y') CusName,convert(varchar, Rdate, 103) RecDate,sum(Pieces) Pieces,Sum(Amount) Amount,sum(Tax) Tax,Max(Discount) Discount,Max(Roundoff) Rnd,(Sum(isnull(Total,0))-isnull(Max(Discount),0))+isnull(Max(RoundOff),0) Total,BillNo,RecIssNo,RefNo,YearControl,Branch,Null ProCode,CusCode,RDate,0 Sno from GasSales D where ISNULL(De,'')<>'Y' and Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and EntryPoint='INVOICE ENTRY' "
        ' The party filter applies only when the number after the backtick in CmbEParty is
        ' nonzero, so a blank or zero party shows all customers.
        If Val(Mid(Trim(Me.CmbEParty.Text), InStr(Trim(Me.CmbEParty.Text), "`") + 1)) <> 0 Then SqlStr = SqlStr & " and cusCode =" & Val(Mid(Trim(Me.CmbEParty.Text), InStr(Trim(Me.CmbEParty.Text), "`") + 1)) & " "

        SqlStr = SqlStr & strBranch
        ' The DC number goes in as @DCNo. The parameter is added further down whether or not this
        ' clause is present.
        If Trim(TxtVDCNo.Text) <> "" Then SqlStr = SqlStr & " and DCNo =@DCNo "
        SqlStr = SqlStr & " group by CusCode,RDate,BillNo,RecIssNo,RefNo,YearControl,Branch "

        ' The TOTAL part rebuilds the same per-bill totals in derived table T and sums them, so
        ' each bill's discount and round-off count in the grand total. Its filters must match the
        ' detail part exactly, or TOTAL will not equal the sum of the rows above it.
        SqlStr = SqlStr & " union all select 'TOTAL' CusName,Null RecDate,sum(Pieces) Pieces,Sum(Amount) Amount,sum(Tax) Tax,Null Discount,Null Rnd,Sum(isnull(Total,0)) Total,Null BillNo,Null RecIssNo,Null RefNo,Null YearControl,Null Branch,Null ProCode,Null CusCode,Null RDate,1 Sno from (select sum(Pieces) Pieces,Sum(Amount) Amount,sum(Tax) Tax,(Sum(isnull(Total,0))-isnull(Max(Discount),0))+isnull(Max(RoundOff),0) Total from GasSales D where ISNULL(De,'')<>'Y' and Rdate between '" & Format(Me.DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "' and EntryPoint='INVOICE ENTRY' "
        If Val(Mid(Trim(Me.CmbEParty.Text), InStr(Trim(Me.CmbEParty.Text), "`") + 1)) <> 0 Then SqlStr = SqlStr & " and cusCode =" & Val(Mid(Trim(Me.CmbEParty.Text), InStr(Trim(Me.CmbEParty.Text), "`") + 1)) & " "
        SqlStr = SqlStr & strBranch
        If Trim(TxtVDCNo.Text) <> "" Then SqlStr = SqlStr & " and DCNo =@DCNo "
        SqlStr = SqlStr & " group by CusCode,RDate,BillNo,RecIssNo,RefNo,YearControl,Branch) T "
        ' Sorting by Sno first puts the TOTAL row (Sno 1) after every detail row (Sno 0).
        SqlStr = SqlStr & " order by Sno,Rdate,CusName,CusCode,RecIssNo "
        da = New SqlClient.SqlDataAdapter(SqlStr, SqlCon)
        da.SelectCommand.Parameters.AddWithValue("@DCNo", Trim(TxtVDCNo.Text))
        ds = New DataSet
        ' The connection is disposed even if Fill throws. The filled DataSet stays usable after
        ' that.
        Try
            da.Fill(ds, "SKGASSALESView" & Node_Id)
        Finally
            SqlCon.Dispose()
        End Try
        With MsfView
            ' The grid is unbound before the new table is bound to it.
            .DataSource = Nothing
            .DataSource = Nothing
            .DataSource = ds.Tables("SKGASSALESView" & Node_Id)
            .Refresh()
            ' Column indexes follow the SELECT order: CusName through Total are sized, BillNo is
            ' hidden, RecIssNo is shown, and every column from RefNo on is hidden but kept in the
            ' table.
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
            For j = 10 To .Cols.Count - 1
                .Cols(j).Visible = False
            Next
        End With

    End Sub

    ''' <summary>
    ''' Writes the invoice header to file number 1, which must already be open. Seller details fill
    ''' a 44-character left column and customer details a 51-character right column, so with the
    ''' one-space gap each line is 96 characters. Bill number and date follow, then the item column
    ''' headings.
    ''' </summary>
    Private Sub CompanyHead()
        Dim StrTitle(10) As String
        ' Printer control sequences are sent before any text.
        PrintLine(1, Chr(27) & "C#")
        PrintLine(1, Chr(27) & Chr(18))
        PrintLine(1, Chr(27) & "jZ")
        PrintLine(1, Chr(27) & "j" & Chr(180))
        PrintLine(1, Chr(27) & "j" & Chr(180))
        StrTitle(0) = StrHead
        ' Centres StrHead in 40 characters; a 20-character heading gets (40-20)/2 = 10 leading
        ' spaces.
        StrTitle(0) = Space(CInt(Format((40 - Len(StrTitle(0))) / 2, "0"))) & StrTitle(0)

        PrintLine(1, Chr(27) & "! " & StrTitle(0) & Chr(27) & "!" & Chr(1))

        ' LSet pads or cuts each part to an exact width, so the right column always starts at the
        ' same place.
        StrTitle(0) = Microsoft.VisualBasic.LSet(Trim(COM), 20)
        StrTitle(1) = Microsoft.VisualBasic.LSet(CusName, 40)
        PrintLine(1, Chr(27) & Chr(14) & Chr(27) & "G" & StrTitle(0) & Chr(15) & Space(4) & StrTitle(1) & Chr(27) & "H" & Chr(27) & "! " & Chr(27) & "!" & Chr(1))

        ' Joins add1 and add2 with commas, leaving out whichever is blank.
        StrTitle(0) = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        StrTitle(0) = Microsoft.VisualBasic.LSet(StrTitle(0), 44)
        StrTitle(1) = Microsoft.VisualBasic.LSet(IIf(Trim(CDoorno) = "", "", Trim(CDoorno) & " ") & Trim(CAdd1), 51)
        PrintLine(1, StrTitle(0) & Space(1) & StrTitle(1))

        StrTitle(0) = Trim(area)
        StrTitle(0) = Microsoft.VisualBasic.LSet(StrTitle(0), 44)
        StrTitle(1) = Trim(CAdd2)
        StrTitle(1) = Microsoft.VisualBasic.LSet(StrTitle(1), 51)
        PrintLine(1, StrTitle(0) & Space(1) & StrTitle(1))

        StrTitle(0) = Trim(city)
        StrTitle(0) = Microsoft.VisualBasic.LSet(StrTitle(0), 44)
        StrTitle(1) = Trim(CArea)
        StrTitle(1) = Microsoft.VisualBasic.LSet(StrTitle(1), 51)
        PrintLine(1, StrTitle(0) & Space(1) & StrTitle(1))

        StrTitle(0) = "Phone : " & Trim(phone)
        StrTitle(0) = Microsoft.VisualBasic.LSet(StrTitle(0), 44)
        ' The hyphen and pincode are added only when a pincode exists.
        StrTitle(1) = Trim(CCity) & IIf(Trim(CPincode) = "", "", "-" & CPincode)
        StrTitle(1) = Microsoft.VisualBasic.LSet(StrTitle(1), 51)
        PrintLine(1, StrTitle(0) & Space(1) & StrTitle(1))

        StrTitle(0) = Microsoft.VisualBasic.LSet("GST No : 33AAAAA0000A1Z5", 44)
        StrTitle(1) = Microsoft.VisualBasic.LSet(IIf(Trim(CTinNo) = "", "", "Tin No. " & Trim(CTinNo)), 51)
        PrintLine(1, StrTitle(0) & Space(1) & StrTitle(1))

        StrTitle(0) = Microsoft.VisualBasic.LSet("UDAYAM Reg. TN-00-0000000", 44)
        PrintLine(1, StrTitle(0))

        StrTitle(0) = Microsoft.VisualBasic.LSet("DL.No : TN00000000", 44)
        StrTitle(1) = "Ph: " & CPhone & CCell
        StrTitle(1) = Microsoft.VisualBasic.LSet((StrTitle(1)), 51)
        PrintLine(1, (StrTitle(0) & Space(1) & StrTitle(1)))


        StrTitle(0) = "------------------------------------------------------------------------------------------------"
        PrintLine(1, StrTitle(0))

        StrTitle(0) = Microsoft.VisualBasic.LSet("Inv.No: " & Trim(CBillNo), 20)
        StrTitle(1) = Microsoft.VisualBasic.RSet("Date  : " & CBillDate, 28)
        ' StrTitle(5) is not yet assigned in this call, so nothing is printed between the number
        ' and the date.
        PrintLine(1, Chr(27) & Chr(14) & Chr(27) & "G" & StrTitle(0) & StrTitle(5) & StrTitle(1) & Chr(27) & "H")
        StrTitle(0) = "------------------------------------------------------------------------------------------------"
        PrintLine(1, StrTitle(0))
        StrTitle(0) = Microsoft.VisualBasic.LSet("D.C No", 11)
        StrTitle(1) = Microsoft.VisualBasic.LSet("D.C Date", 11)
        StrTitle(2) = Microsoft.VisualBasic.LSet("Description", 35)
        ' CupeMeter chooses whether the quantity column is headed in cubic metres or as a plain
        ' quantity.
        If CupeMeter = True Then
            StrTitle(3) = Microsoft.VisualBasic.RSet("Cu.M", 8)
        Else
            StrTitle(3) = Microsoft.VisualBasic.RSet("Qty", 8)
        End If
        StrTitle(4) = Microsoft.VisualBasic.RSet("Rate", 8)
        StrTitle(5) = Microsoft.VisualBasic.RSet("Vat %", 8)
        StrTitle(6) = Microsoft.VisualBasic.RSet("Amount", 15)
        ' Heading widths are 11+11+35+8+8+8+15 = 96, the same as the header line width.
        PrintLine(1, StrTitle(0) & StrTitle(1) & StrTitle(2) & StrTitle(3) & StrTitle(4) & StrTitle(5) & StrTitle(6))

        StrTitle(0) = "------------------------------------------------------------------------------------------------"

        PrintLine(1, StrTitle(0))

        ' IntLineSet restarts at 0, so line counting for the page begins after the header.
        IntLineSet = 0
    End Sub


End Class
