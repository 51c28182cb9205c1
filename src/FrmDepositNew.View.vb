' Lets the user filter deposit outstanding entries and show them in a grid, and lets them pick a
' party from a list of entries written as name, a backtick, then customer code. The view click
' builds one SQL text from the date range, amount range, party code, entry type and a nil-balance
' checkbox, fills a DataSet and binds its table to the grid. The party combo's key handler fills
' the list on F1 and, on Enter, checks the code against the Customer table before moving focus to
' the from-date.
Imports System.Data.SqlClient

Partial Public Class FrmDepositNew
    Inherits System.Windows.Forms.Form

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim StrSql As New SqlClient.SqlConnection
        StrSql.ConnectionString = TranStr
        StrSql.Open()

        Dim Adp As SqlDataAdapter
        Dim Ds As DataSet
        Dim SqlStr As String = ""

        SqlStr = "Select Cuscode,RDate,(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=o.cuscode) CusName,convert(varchar, Rdate, 103) RecDate,Amount,RecIss,RecIssno,Remarks,Remarks1,Remarks2 IDProof,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id from DEPOSITOUTSTANDINGS O where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        If Val(TxtFrAmt.Text) > 0 Then
            SqlStr = SqlStr & " and Amount between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        End If

        ' The party code is whatever follows the backtick; "ABC`105" gives InStr 4, Mid from 5, so
        ' Val is 105. With no backtick InStr is 0, the whole text is read, and a plain name gives
        ' Val 0, so no party filter is added.
        If Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) <> 0 Then
            SqlStr = SqlStr & " and cusCode =" & Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) & " "
        End If

        ' Any type text other than PAYMENT or RECEIPT adds no filter, so both 'I' and 'R' entries
        ' are listed.
        If Trim(CboEType.Text) = "PAYMENT" Then
            SqlStr = SqlStr & " and RecIss='I' "
        ElseIf Trim(CboEType.Text) = "RECEIPT" Then
            SqlStr = SqlStr & " and RecIss='R' "
        End If

        If Val(TxtFrAmt.Text) <> 0 Then
            SqlStr = SqlStr & " and amount between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        End If

        If ChkNil.Checked = False Then
            ' With the box unchecked, only customers whose receipts minus issues are nonzero are
            ' kept; R 500 and I 500 nets to 0 and drops that customer entirely.
            SqlStr = SqlStr & " and cusCode in(select Cuscode from DEPOSITOUTSTANDINGS where isnull(de,'')<>'Y' group by CusCode having isnull(sum(case when RecIss='R' then Amount else -Amount end),0)<>0) "
        End If

        SqlStr = SqlStr & " order by CusName,CusCode,Rdate,RecIssNo "

        Adp = New SqlClient.SqlDataAdapter(SqlStr, StrSql)
        Ds = New DataSet
        Try
            ' The table name carries Node_Id, and the same name is used below to bind the grid;
            ' the connection is disposed whether or not the fill succeeds.
            Adp.Fill(Ds, "SKSuperOutDepView" & Node_Id)
        Finally
            StrSql.Dispose()
        End Try

        With DataProduct.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataProduct.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With

        With Me.DataProduct
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

            .DataSource = Nothing
            .DataSource = Ds.Tables("SKSuperOutDepView" & Node_Id)
            .Refresh()
            ' Indexes follow the SELECT order: 0 Cuscode, 1 RDate, 2 CusName, 3 RecDate, 4 Amount,
            ' 5 RecIss, 6 RecIssno, then the remarks, IDProof and from 10 ChqNo onward, which the
            ' loop hides.
            .Columns(0).Visible = False
            .Columns(1).Visible = False
            .Columns(2).Width = 400
            .Columns(3).Width = 100
            .Columns(4).Width = 100
            .Columns(5).Width = 50
            .Columns(6).Visible = False
            For i As Integer = 10 To .ColumnCount - 1
                .Columns(i).Visible = False
            Next
            ' Scrolls to the last row so the latest date for the last customer is in view.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
            .Refresh()
        End With
    End Sub

    Private Sub CmbEParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbEParty.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CmbEParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbEParty.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmbEParty_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbEParty.KeyDown
        Dim CmbP As ComboBox
        If e.KeyCode = Keys.Enter Then
            ' A zero code skips the lookup, and focus moves on with no party filter.
            If Val(Trim(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1))) = 0 Then

            Else
                ' The code is checked against Customer on HeadMainCon; a missing row shows a
                ' message and keeps focus here.
                MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1))), HeadMainCon)
                ' Closing first keeps Open from failing when the shared connection was left open.
                If Not MainForm.StrSql.Connection.State = ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If Not MainForm.RSS.Read Then
                    MsgBox("Invalid Vendor")
                    Exit Sub
                End If

            End If
            DtpFrDate.Focus()

        ElseIf e.KeyCode = Keys.F1 Then
            CmbP = CmbEParty
            CmbP.Items.Clear()

            ' Names come from the customer table in MAINDB, while the codes come from AcHeadMaster
            ' on TranCon.
            MainForm.StrSql = New SqlClient.SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)

            If Not MainForm.StrSql.Connection.State = ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            R = 0
            Do While MainForm.RSS.Read
                ' Each item is written as name, backtick, code, the format the code parsing above
                ' reads back.
                CmbP.Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "")) & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode")))
                R = R + 1
            Loop
            If R > 0 Then
                ' The first item is selected only when at least one row was read.
                CmbP.Text = CmbP.Items(0)
                CmbP.Focus()
            Else
                MsgBox("Party Name Empty")

            End If
            CmbP = Nothing
        End If
    End Sub

    Private Sub HoConChk()
        On Error GoTo ErrorHand
        ' HoCon stays False unless Open succeeds; on an error the message is shown and the flag is
        ' left False.
        HoCon = False
        If Not HeadMainCon.State = ConnectionState.Closed Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        HoCon = True
        Exit Sub
ErrorHand:
        MsgBox(Err.Description)
    End Sub

End Class
