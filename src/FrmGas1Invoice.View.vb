' Lists the gas sales saved through invoice entry in a grid, and prints an invoice header to a
' dot-matrix printer. CmdView_Click builds one SQL union from the filters on the form. It returns
' one grouped row per bill plus a closing TOTAL row, fills a DataSet and binds that table to
' MsfView. CompanyHead writes ESC/P-formatted company and customer details and column headings to
' file number 1, which must already be open. It then zeroes IntLineSet for the printing that
' follows.
Imports System.Data.SqlClient
Partial Public Class FrmGas1Invoice
    Inherits System.Windows.Forms.Form

    Private Sub TxtRefNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRefNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        With FrameView
            .Visible = True
            .Left = 4
            .Top = 66
            .Height = 917
            .Width = 994
            .Refresh()
        End With
        Dim SqlStr As String
        Dim StrCode As String = ""
        Dim MCon As SqlConnection
        Dim MDa As SqlDataAdapter
        Dim MDs As DataSet
        Dim I As Integer

        ' An empty branch box means every listed branch. Each item holds its code after a
        ' backtick, e.g. "Main`3": InStr gives 5, Mid from 6 gives "3", and Val gives 3. This
        ' produces " and Branch in(3,...) ".
        If Trim(CboBranchV.Text) = "" Then
            With CboBranchV
                For I = 0 To .Items.Count - 1
                    If Trim(StrCode) <> "" Then StrCode = StrCode & ","
                    StrCode = StrCode & Val(Mid(Trim(CboBranchV.Items(I)), InStr(Trim(CboBranchV.Items(I)), "`") + 1))
                Next
            End With
            StrCode = " and Branch in(" & StrCode & ") "
        Else
            StrCode = " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
        End If

        MCon = New SqlConnection
        MCon.ConnectionString = TranStr
        MCon.Open()

        ' Detail rows are grouped per bill. Total is the sum of line totals, minus Max(Discount),
        ' plus Max(RoundOff), so each of those is counted once per group. Sno 0 marks detail rows
        ' for the final ordering.
        SqlStr = "select (select Top 1 cusname from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode and ISNULL(de,'')<>'Y') CusName,convert(varchar, Rdate, 103) RecDate,sum(Pieces) Pieces,Sum(Amount) Amount,sum(Tax) Tax,Max(Discount) Discount,Max(Roundoff) Rnd,(Sum(isnull(Total,0))-isnull(Max(Discount),0))+isnull(Max(RoundOff),0) Total,BillNo,RecIssNo,RefNo,YearControl,Branch,Null ProCode,CusCode,RDate,0 Sno from GasSales D where ISNULL(De,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and EntryPoint='INVOICE1 ENTRY' "

        ' Val yields 0 when no party code follows a backtick, and then no customer filter is
        ' added.
        If Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) = 0 Then
        Else
            SqlStr = SqlStr & " and cusCode =" & Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) & " "
        End If

        SqlStr = SqlStr & StrCode

        If Trim(TxtVDCNo.Text) <> "" Then
            SqlStr = SqlStr & " and DCNo =@DCNo "
        End If

        SqlStr = SqlStr & " group by CusCode,RDate,BillNo,RecIssNo,RefNo,YearControl,Branch "
        ' The TOTAL row sums the per-bill totals from a derived table. That table is a separate
        ' select, so the date, party, branch and DC filters must be appended again below, or the
        ' total would not match the rows above it. Its Sno is 1.
        SqlStr = SqlStr & " union all select 'TOTAL' CusName,Null RecDate,sum(Pieces) Pieces,Sum(Amount) Amount,sum(Tax) Tax,Null Discount,Null Rnd,Sum(Total) Total,Null BillNo,Null RecIssNo,Null RefNo,Null YearControl,Null Branch,Null ProCode,Null CusCode,Null RDate,1 Sno from (select sum(Pieces) Pieces,Sum(Amount) Amount,sum(Tax) Tax,(Sum(isnull(Total,0))-isnull(Max(Discount),0))+isnull(Max(RoundOff),0) Total from GasSales D where ISNULL(De,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and EntryPoint='INVOICE1 ENTRY' "

        If Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) = 0 Then
        Else
            SqlStr = SqlStr & " and cusCode =" & Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) & " "
        End If

        SqlStr = SqlStr & StrCode

        If Trim(TxtVDCNo.Text) <> "" Then
            SqlStr = SqlStr & " and DCNo =@DCNo "
        End If

        SqlStr = SqlStr & " group by CusCode,RDate,BillNo,RecIssNo,RefNo,YearControl,Branch) T "

        ' This ORDER BY applies to the whole union. Sno keeps the TOTAL row last.
        SqlStr = SqlStr & " order by Sno,Rdate,CusName,CusCode,RecIssNo "

        MDa = New SqlDataAdapter(SqlStr, MCon)
        If Trim(TxtVDCNo.Text) <> "" Then
            ' The DC number is passed as a parameter rather than joined into the text. Both uses
            ' of @DCNo in the union share this one value.
            MDa.SelectCommand.Parameters.AddWithValue("@DCNo", Trim(TxtVDCNo.Text))
        End If
        MDs = New DataSet
        MDa.Fill(MDs, "SKGASSALESView" & Node_Id)
        MCon.Close()
        ' The column indexes follow the select list: 0 CusName through 7 Total, 8 BillNo hidden, 9
        ' RecIssNo. RefNo and every later column stay in the bound table but are hidden.
        With MsfView
            .DataSource = Nothing
            .DataSource = Nothing
            .DataSource = MDs.Tables("SKGASSALESView" & Node_Id)
            .Refresh()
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
            For I = 10 To .Cols.Count - 1
                .Cols(I).Visible = False
            Next
        End With
    End Sub

    Private Sub CompanyHead()

        ' ESC C 35 sets the page length to 35 lines. ESC j n reverses the paper by n/180 inch,
        ' here 90 then 180 twice.
        PrintLine(1, Chr(27) & Chr(67) & Chr(35))
        PrintLine(1, Chr(27) & Chr(18))
        PrintLine(1, Chr(27) & Chr(106) & Chr(90))
        PrintLine(1, Chr(27) & Chr(106) & Chr(180))
        PrintLine(1, Chr(27) & Chr(106) & Chr(180))

        Dim TypeHead As String = StrHead
        ' This centres the heading in 40 columns, since ESC ! with a space below prints double
        ' width. For example, a 20-character heading gets (40-20)/2 = 10 leading spaces.
        TypeHead = Space(Format(((40 - Len(TypeHead)) / 2), "0")) & TypeHead
        PrintLine(1, Chr(27) & "!" & " " & TypeHead & Chr(27) & "!" & Chr(1))

        Dim Lname(10) As String
        Lname(0) = LSet(Trim(COM), 20)
        Lname(1) = LSet(CusName, 40)

        ' ESC SO widens the company name and ESC G bolds it. Chr(15) switches to condensed for the
        ' customer name. ESC H and the ESC ! pair restore normal printing.
        PrintLine(1, Chr(27) & Chr(14) & Chr(27) & "G" & Lname(0) & Chr(15) & Space(4) & Lname(1) & Chr(27) & "H" & Chr(27) & "!" & " " & Chr(27) & "!" & Chr(1))

        Dim Lad1 As String
        ' Each address line pairs a 44-column company part and a 51-column customer part with one
        ' space between, giving 96 columns.
        Lad1 = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        Lname(0) = LSet(Lad1, 44)
        Lname(1) = LSet(IIf(Trim(CDoorno) = "", "", Trim(CDoorno) & " ") & Trim(CAdd1), 51)
        PrintLine(1, Lname(0) & Space(1) & Lname(1))

        Lad1 = Trim(area)
        Lname(0) = LSet(Lad1, 44)
        Lname(1) = LSet(Trim(CAdd2), 51)
        PrintLine(1, Lname(0) & Space(1) & Lname(1))

        Lad1 = Trim(city)
        Lname(0) = LSet(Lad1, 44)
        Lname(1) = LSet(Trim(CArea), 51)
        PrintLine(1, Lname(0) & Space(1) & Lname(1))

        Lad1 = "Phone : " & Trim(phone)
        Lname(0) = LSet(Lad1, 44)
        Dim lat2 As String = Trim(CCity) & IIf(Trim(CPincode) = "", "", "-" & CPincode)
        Lname(1) = LSet(Trim(lat2), 51)
        PrintLine(1, Lname(0) & Space(1) & Lname(1))

        Lname(0) = LSet("GST No : 99ABCDE1234F1Z5", 44)
        Lname(1) = LSet(IIf(Trim(CTinNo) = "", "", "Tin No. " & Trim(CTinNo)), 51)
        PrintLine(1, Lname(0) & Space(1) & Lname(1))

        Lname(0) = LSet("UDAYAM Reg. XX-00-0000000", 44)
        PrintLine(1, Lname(0))

        Lname(0) = LSet("DL.No : XX00000000", 44)
        Dim l7 As String = "Ph: " & CPhone & CCell
        Lname(1) = LSet(l7, 51)
        PrintLine(1, Lname(0) & Space(1) & Lname(1))

        Dim lineone As String

        lineone = "------------------------------------------------------------------------------------------------"

        PrintLine(1, lineone)

        Lname(0) = LSet("Inv.No: " & Trim(CBillNo), 20)

        Lname(1) = RSet("Date  : " & CBillDate, 28)

        ' Lname(5) has not been set yet in this call, so it adds nothing between the invoice
        ' number and the date.
        PrintLine(1, Chr(27) & Chr(14) & Chr(27) & "G" & Lname(0) & Lname(5) & Lname(1) & Chr(27) & "H")

        lineone = "------------------------------------------------------------------------------------------------"

        PrintLine(1, lineone)

        ' Heading widths add up to 11+11+35+8+8+8+15 = 96 columns. CupeMeter only changes the
        ' quantity caption.
        Lname(0) = LSet("D.C No", 11)
        Lname(1) = LSet("D.C Date", 11)
        Lname(2) = LSet("Description", 35)
        If CupeMeter Then
            Lname(3) = RSet("Cu.M", 8)
        Else
            Lname(3) = RSet("Qty", 8)
        End If
        Lname(4) = RSet("Rate", 8)
        Lname(5) = RSet("Vat %", 8)
        Lname(6) = RSet("Amount", 15)
        PrintLine(1, Lname(0) & Lname(1) & Lname(2) & Lname(3) & Lname(4) & Lname(5) & Lname(6))

        lineone = "------------------------------------------------------------------------------------------------"

        PrintLine(1, lineone)

        IntLineSet = 0
    End Sub

End Class
