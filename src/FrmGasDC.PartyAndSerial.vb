' Handles keyboard entry on a gas delivery-challan form. Enter moves focus from the DC number to
' the date and then to the party combo. Enter on the party combo checks the customer and fills
' MSFEmpty with that party's open GasDc rows up to the chosen date, plus one total row per type.
' F1 reloads the combo with "name`code" items; every party lookup here reads the code after the
' backquote. Enter on the serial box adds the matching SubProduct to Msf, or offers to open the
' new-cylinder frame, and BackColorSk tints the box that has focus.
Partial Public Class FrmGasDC
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is the text after the first backquote. For "ABC`125", InStr gives 4, so Mid
            ' starts at 5 and yields 125. With no backquote, InStr gives 0 and Mid starts at 1, so
            ' a plain name gives Val 0 and is rejected here.
            If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
            Else

                ' Checks that the code exists in Customer before the grid is touched. Closing the
                ' shared command's connection first lets it be opened whatever state it was left
                ' in.
                MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' No row means an unknown code, so the sub leaves with the grid unchanged.
                If MainForm.RSS.Read = False Then
                    MainForm.RSS.Close() : MsgBox("Invalid Vendor") : Exit Sub
                End If
                MainForm.RSS.Close()
                Dim Str As String
                Dim cn As New SqlClient.SqlConnection
                Dim da As SqlClient.SqlDataAdapter
                Dim ds As DataSet
                Dim i As Integer, j As Integer
                ' The listing runs on its own connection built from TranStr. Customer names come
                ' from the Customer table in the database named by MAINDB, through a three-part
                ' name.
                cn.ConnectionString = TranStr
                cn.Open()

                ' First half of a UNION ALL gives one detail row per open challan. Open means De
                ' is not 'Y', no weight is recorded, no received date is set, and Rdate is on or
                ' before the picker. Sno 0 marks detail rows.
                Str = "select ' ' Sele,convert(varchar, Rdate, 103) RecDate,DCNo,SerialNo,TypeName,GasName,(select Top 1 cusname from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode ) " & _
                       "CusName,Vehicle,ReferNo,BillNo,RecIssNo,isnull(DcType,'') DcType,RefNo,YearControl,Branch,SubCode,TagType,ProCode,CusCode,RDate,0 Sno " & _
                       "from GasDc D where ISNULL(De,'')<>'Y' and Rdate <='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 and isnull(RecdDate,'')='' "

                ' The same party filter is added to both halves, so the counts in the total rows
                ' cover exactly the detail rows shown.
                If Val(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)) <> 0 Then Str = Str & " and cusCode =" & Val(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)) & " "
                ' Second half gives one row per TypeName counting the same challans, with its
                ' label in the CusName column, for example "Oxygen TOTAL [ 4 ]", and Sno 1. Its
                ' select list must match the first half position by position for the UNION to
                ' work.
                Str = Str & " union all select Null Sele,Null RecDate,Null DCNo,Null SerialNo,TypeName,Null GasName,cast(TypeName as varchar(50)) + ' TOTAL [ ' + cast(count(*) as varchar(30)) +' ]' CusName,Null Vehicle,Null ReferNo,Null BillNo,Null RecIssNo,Null DcType,Null RefNo,Null YearControl,Null Branch,Null SubCode,Null TagType,Null ProCode,Null CusCode,Null RDate,1 Sno " & _
                        "from GasDc D where ISNULL(De,'')<>'Y' and Rdate <='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0  and isnull(RecdDate,'')='' "
                If Val(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)) <> 0 Then Str = Str & " and cusCode =" & Val(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)) & " "
                Str = Str & " group by TypeName"
                ' This ORDER BY applies to the whole union. Sorting on Sno first puts every detail
                ' row before the total rows.
                Str = Str & " order by Sno,Rdate,CusName,CusCode,SerialNo,RecIssNo,TypeName "
                da = New SqlClient.SqlDataAdapter(Str, cn)
                ds = New DataSet
                ' The table name includes Node_Id, and the same name is used to bind the grid
                ' below.
                da.Fill(ds, "SKGASDCViews1" & Node_Id)
                cn.Close()
                With MSFEmpty
                    ' Setting DataSource to Nothing first makes the grid rebuild its columns from
                    ' the new table.
                    .DataSource = Nothing
                    .DataSource = ds.Tables("SKGASDCViews1" & Node_Id)
                    .Refresh()
                    ' Widths and visibility are set by column index, so they depend on the order
                    ' of the select list above. Adding or moving a selected column shifts which
                    ' column each setting hits.
                    .Cols(0).Width = 30 : .Cols(1).Width = 100 : .Cols(2).Width = 100 : .Cols(3).Width = 200 : .Cols(4).Width = 150 : .Cols(5).Width = 150 : .Cols(6).Width = 250
                    .Cols(7).Width = 150 : .Cols(8).Width = 150 : .Cols(9).Visible = False : .Cols(10).Width = 100
                    ' Every column from index 12 to the end is hidden, so the key fields at the
                    ' end of the select list stay in the table but out of view.
                    For j = 12 To .Cols.Count - 1
                        .Cols(j).Visible = False
                    Next

                    Dim ClYellow As C1.Win.C1FlexGrid.CellStyle = Nothing
                    ClYellow = .Styles.Add("Yellow")
                    ClYellow.BackColor = Color.Yellow
                    Dim ClCyan As C1.Win.C1FlexGrid.CellStyle = Nothing
                    ClCyan = .Styles.Add("Cyan")
                    ClCyan.BackColor = Color.Cyan
                    Dim ClWhite As C1.Win.C1FlexGrid.CellStyle = Nothing
                    ClWhite = .Styles.Add("White")
                    ClWhite.BackColor = Color.White
                    Dim ClBlue As C1.Win.C1FlexGrid.CellStyle = Nothing
                    ClBlue = .Styles.Add("Blue")
                    ClBlue.BackColor = Color.MediumPurple
                    Dim ClGreen As C1.Win.C1FlexGrid.CellStyle = Nothing
                    ClGreen = .Styles.Add("Green")
                    ClGreen.BackColor = Color.LightGreen
                    Dim ClRose As C1.Win.C1FlexGrid.CellStyle = Nothing
                    ClRose = .Styles.Add("Rose")
                    ClRose.BackColor = Color.LightPink
                    Dim ClGray As C1.Win.C1FlexGrid.CellStyle = Nothing
                    ClGray = .Styles.Add("Gray")
                    ClGray.BackColor = Color.LightGray
                    Dim ClOrange As C1.Win.C1FlexGrid.CellStyle = Nothing
                    ClOrange = .Styles.Add("Orange")
                    ClOrange.BackColor = Color.Orange

                    ' Row 0 is the header, so the scan starts at 1. Each total row, marked Sno =
                    ' 1, is painted cyan across all its columns.
                    For i = 1 To .Rows.Count - 1
                        If Val(.Item(i, "Sno")) = 1 Then
                            For j = 0 To .Cols.Count - 1
                                .SetCellStyle(i, j, ClCyan)
                            Next
                        End If
                    Next
                    .Refresh()
                End With
                ' After a good load, focus moves on to the DC type.
                CboDcType.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbParty
                .Items.Clear()
                ' F1 lists every AcHeadMaster entry not flagged De='Y', ordered by a name looked
                ' up in the main database, on the TranCon connection.
                MainForm.StrSql = New SqlClient.SqlCommand("select (select CusName from " & conset.MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", conset.TranCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                Do While MainForm.RSS.Read
                    ' Concatenating with "" turns DBNull into an empty string. Each item is
                    ' written as "name`code" so the Enter branch can read the code after the
                    ' backquote.
                    .Items.Add(IIf(Trim(MainForm.RSS.Item("CusName") & "") = "", "", Trim(MainForm.RSS.Item("CusName") & "")) & "`" & IIf(MainForm.RSS.Item("CusCode") & "" = "", "", MainForm.RSS.Item("CusCode")))
                    R = R + 1
                Loop
                ' When at least one row was read, the first item is preselected; otherwise the
                ' user is told the list is empty.
                If R > 0 Then
                    .Text = .Items.Item(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Sets backcolor through late binding on whatever object is passed in. Pattern 1 gives the
    ''' aqua focus tint and any other value restores white. The object needs a backcolor member, or
    ''' the call fails at run time.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub TxtDcNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDcNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDcNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDcNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus from the DC number to the date.
            DtpDcDate.Focus()
        End If
    End Sub

    Private Sub TxtDcNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDcNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDcNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDcNo.TextChanged

    End Sub

    Private Sub DtpDcDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDcDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus from the date to the party combo.
            CmbParty.Focus()
        End If
    End Sub

    Private Sub DtpDcDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpDcDate.ValueChanged

    End Sub

    Private Sub TxtSLNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSLNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSLNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSLNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank serial ends serial entry and moves focus to the challan grid.
            If Trim(TxtSLNo.Text) = "" Then
                MSFEmpty.Focus() : Exit Sub

            ElseIf Msf.Rows.Count > 30 Then
                MsgBox("Maximum DC Item Over") : Exit Sub
            End If
            Dim RSS As SqlClient.SqlDataReader, i As Integer
            ' Only active cylinders with TAGED = 'N' match. Single quotes in the serial are
            ' doubled before it goes into the SQL text.
            RSS = SKDATA("Select  (Select ProName from Product where Procode=D.ProCode) TypeName,(Select Type from TagType where TagTypeCode=D.TagType) GasName,* from SubProduct D where SubProName='" & Replace(Trim(TxtSLNo.Text), "'", "''") & "' and isnull(Active,'')<>'N' AND ISNULL(TAGED,'')='N' ", MainCon)
            If RSS.Read Then
                With Msf
                    For i = 1 To .Rows.Count - 1
                        ' Column 4 holds each row's SubCode, written below, so a repeat is caught
                        ' by code even if the typed serial differs in spacing.
                        If Val(Trim(.Item(i, 4))) = Val(Trim(RSS("SubCode") & "")) Then
                            ' The reader is closed before the message, and the serial text is
                            ' selected so the user can retype it.
                            RSS.Close() : MsgBox("This Serial_No Already Exist at Line " & i) : TxtSLNo.SelectionStart = 0 : TxtSLNo.SelectionLength = Len(TxtSLNo.Text) : Exit Sub
                        End If
                    Next
                    ' The row is added at the end and its index is written into column 0 as its
                    ' line number. Columns 4 to 6 keep the numeric codes that the duplicate check
                    ' reads.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = .Row
                    .Item(.Row, 1) = Trim(RSS("SubProName") & "") : .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .Item(.Row, 2) = Trim(RSS("TypeName") & "") : .Cols(2).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .Item(.Row, 3) = Trim(RSS("GasName") & "") : .Cols(3).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

                    .Item(.Row, 4) = Val(Trim(RSS("SubCode") & ""))
                    .Item(.Row, 5) = Val(Trim(RSS("ProCode") & ""))
                    .Item(.Row, 6) = Val(Trim(RSS("TagType") & ""))
                    RSS.Close()
                    ' Scrolls so the new row is at the top of the visible area.
                    .TopRow = .Row
                    TxtSLNo.Text = "" : TxtSLNo.Focus()
                End With

            ElseIf MsgBox("Invalid Serial_No Are You Allow New Cylinder", vbQuestion + vbYesNo + vbDefaultButton2, "T.Anderson") = vbNo Then
                RSS.Close() : TxtSLNo.SelectionStart = 0 : TxtSLNo.SelectionLength = Len(TxtSLNo.Text) : Exit Sub
            Else
                RSS.Close()
                FrameNewCylinder.Visible = True
                FrameNewCylinder.Refresh()
                CboProduct.Focus()
                ' F4 drops down the product list that now has focus, so the user can pick a
                ' product for the new cylinder.
                SendKeys.Send("{F4}")
            End If
        End If
    End Sub

    Private Sub TxtSLNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSLNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSLNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSLNo.TextChanged

    End Sub

End Class
