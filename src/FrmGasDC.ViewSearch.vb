' Drives the view-and-search panel of a gas DC form and resets the entry grid for a new record.
' CmdView shows FrameView and puts focus in the party combo; pressing Enter then moves focus
' through party, serial no, from date, to date, DC no, vehicle, ref no and finally the OK button.
' F1 in the party combo fills it with "name`code" items, and both the Enter check and cmdOK read
' the number after the backtick. cmdOK builds a UNION query of matching rows plus per-type count
' rows, binds it to MsfView and colours the count rows yellow. The party lookups share
' MainForm.StrSql and MainForm.RSS as their command and reader.
Imports System.Data.SqlClient
Imports System.Management
Imports System.Drawing.Color

Partial Public Class FrmGasDC
    Inherits System.Windows.Forms.Form

    Private Sub TxtRefNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRefNo.Leave
        ' Every Enter handler calls BackColorSk with 1 and every Leave handler calls it with 0, so
        ' new controls added to the chain should keep that pairing.
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        With FrameView
            .Visible = True
            .Left = 4
            .Top = 66
            ' The product is 917.215; assigning it to the Integer Height rounds it to 917.
            .Height = (25.75 * 35.62)
            .Width = 994
            .Refresh()

            cmdOK.Width = 69
            cmdOK.Height = 26
            cmdOK.Refresh()

            cmdEmptyReport.Width = 76
            cmdEmptyReport.Height = 26
            cmdEmptyReport.Refresh()
        End With
        ' The party combo is the first stop of the Enter-key chain that ends at cmdOK.
        CmbEParty.Focus()
    End Sub

    Private Sub CmbEParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbEParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbEParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbEParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is read from after the backtick. For "Acme`42", InStr gives 5, Mid from 6
            ' gives "42" and Val gives 42. With no backtick, InStr gives 0 and Mid reads the whole
            ' text, so a plain name gives 0. A code of 0 or blank skips the lookup, and focus
            ' moves on.
            If Val(Trim(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1))) = 0 Then
            Else
                ' The code reaches the SQL only as the number produced by Val, so the WHERE clause
                ' always compares cuscode with a number.
                MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1))) & "", MainCon)
                ' An open connection is closed first, because Open throws on a connection that is
                ' already open.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' An unknown code shows a message and leaves focus in the combo. The reader stays
                ' open on MainForm.RSS until the next lookup closes the connection.
                If MainForm.RSS.Read = False Then
                    MsgBox("Invalid Vendor")
                    Exit Sub
                End If
            End If
            TxtVSLNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbEParty
                .Items.Clear()
                ' Names come from the customer table in the MAINDB database through a correlated
                ' subquery. Only AcHeadMaster rows whose de is not 'Y' are listed. The query runs
                ' on TranCon, while the Enter check above uses MainCon.
                MainForm.StrSql = New SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                Do While MainForm.RSS.Read
                    ' Each item is stored as "name`code" so the backtick parsing elsewhere can
                    ' recover the code. A null name gives an item such as "`42".
                    .Items.Add(IIf(Trim(MainForm.RSS!CusName & "") = "", "", Trim(MainForm.RSS!CusName & "")) & "`" & IIf(MainForm.RSS!CusCode & "" = "", "", MainForm.RSS!CusCode))
                    R = R + 1
                Loop
                ' The first party is preselected when any rows loaded; an empty result only shows
                ' a message.
                If R > 0 Then .Text = .Items(0) : .Focus() Else MsgBox("Party Name Empty")
            End With
        End If
    End Sub

    Private Sub CmbEParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbEParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtVRefNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVRefNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtVRefNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVRefNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdOK.Focus()
        End If
    End Sub

    Private Sub TxtVRefNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVRefNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtVSLNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVSLNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtVSLNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVSLNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub

    Private Sub TxtVSLNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVSLNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtVVehicle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVVehicle.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtVVehicle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVVehicle.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtVRefNo.Focus()
        End If
    End Sub

    Private Sub TxtVVehicle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVVehicle.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtVDCNo.Focus()
        End If
    End Sub

    Private Sub TxtVDCNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVDCNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtVDCNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVDCNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtVVehicle.Focus()
        End If
    End Sub

    Private Sub TxtVDCNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVDCNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' Entmode is set before the early exits below, so it is 1 even when a combo turns out
        ' empty.
        Entmode = 1

        TxtDcNo.Text = ""
        TxtSLNo.Text = ""
        TxtVehicle.Text = ""
        TxtEmptyCylinder.Text = ""
        TxtRefNo.Text = ""

        FrameView.Visible = False

        ' Msf is reduced to a single header row (row 0) with seven columns. The three code columns
        ' (4 to 6) are hidden but still hold values for other code to read.
        With Msf
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 7
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "RNo"
            .Item(.Row, 1) = "Serial_No"
            .Item(.Row, 2) = "Type"
            .Item(.Row, 3) = "Gas"
            .Item(.Row, 4) = "SubCode"
            .Item(.Row, 5) = "TypeCode"
            .Item(.Row, 6) = "GasCode"
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(0).Width = 50
            .Cols(1).Width = 400
            .Cols(2).Width = 250
            .Cols(3).Width = 250
        End With

        ' The branch list is limited to the branch of the cash counter whose node_id equals the
        ' trimmed Node_Id. Both queries skip rows whose Active is 'N'.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")

        ' The cash counter is checked before the branch. An empty list stops the method before
        ' TxtDcNo gets focus.
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If

        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If

        TxtDcNo.Focus()
    End Sub

    Private Sub DataLoad()

    End Sub
    Private Sub TxtRefNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRefNo.TextChanged

    End Sub

    Private Sub TxtVehicle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtVehicle.TextChanged

    End Sub
    Private Sub TxtEmptyCylinder_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEmptyCylinder.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtEmptyCylinder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEmptyCylinder.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRefNo.Focus()
        End If
    End Sub

    Private Sub TxtEmptyCylinder_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEmptyCylinder.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim StrView As String
        Dim Adp As SqlDataAdapter
        Dim I As Integer
        Dim DS As DataSet
        ' ViewShowTF is cleared first and set again only after the grid is bound and styled, so an
        ' exception partway through leaves it False.
        ViewShowTF = False
        PhotoPictureV.Visible = False
        Using Main_Con As New SqlConnection
        Main_Con.ConnectionString = TranStr
        Main_Con.Open()
        ' This first SELECT returns the detail rows, tagged Sno 0. It includes only rows where De
        ' is not 'Y' and Weight is null or 0, within the picker range written as day, abbreviated
        ' month and four-digit year. Convert style 103 turns RecDate into dd/mm/yyyy text for
        ' display, while the raw RDate column is kept for sorting.
        StrView = "select convert(varchar, Rdate, 103) RecDate,DCNo,SerialNo,TypeName,GasName,(select Top 1 cusname from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode ) CusName,Vehicle,ReferNo,BillNo,RecIssNo,isnull(DcType,'') DcType,RefNo,YearControl,Branch,SubCode,TagType,ProCode,CusCode,RDate,0 Sno from GasDc D where ISNULL(De,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 "
        If Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) = 0 Then Else StrView = StrView & " and cusCode =" & Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) & " "
        ' Each text filter adds its clause only when its box is non-blank, and the value goes in
        ' as a named parameter.
        If Trim(TxtVDCNo.Text) = "" Then Else StrView = StrView & " and DCNo =@DCNo "
        If Trim(TxtVRefNo.Text) = "" Then Else StrView = StrView & " and ReferNo =@ReferNo "
        If Trim(TxtVSLNo.Text) = "" Then Else StrView = StrView & " and SerialNo =@SerialNo "
        If Trim(TxtVVehicle.Text) = "" Then Else StrView = StrView & " and Vehicle =@Vehicle "

        ' This second SELECT adds one row per TypeName with the count in CusName; 12 matching rows
        ' of "Type A" give "Type A TOTAL [ 12 ]". It is tagged Sno 1. Its 20 columns must stay in
        ' step with the first SELECT for the UNION to work.
        StrView += " union all select Null RecDate,Null DCNo,Null SerialNo,TypeName,Null GasName,cast(TypeName as varchar(50)) + ' TOTAL [ ' + cast(count(*) as varchar(30)) +' ]' CusName,Null Vehicle,Null ReferNo,Null BillNo,Null RecIssNo,Null DcType,Null RefNo,Null YearControl,Null Branch,Null SubCode,Null TagType,Null ProCode,Null CusCode,Null RDate,1 Sno from GasDc D where ISNULL(De,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Weight,0)=0 "
        ' The same filters are repeated so each total counts exactly the detail rows shown above
        ' it.
        If Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) = 0 Then Else StrView = StrView & " and cusCode =" & Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) & " "
        If Trim(TxtVDCNo.Text) = "" Then Else StrView = StrView & " and DCNo =@DCNo "
        If Trim(TxtVRefNo.Text) = "" Then Else StrView = StrView & " and ReferNo =@ReferNo "
        If Trim(TxtVSLNo.Text) = "" Then Else StrView = StrView & " and SerialNo =@SerialNo "
        If Trim(TxtVVehicle.Text) = "" Then Else StrView = StrView & " and Vehicle =@Vehicle "
        ' GROUP BY applies only to the second SELECT.
        StrView &= " group by TypeName"

        ' ORDER BY sorts the whole UNION. Sorting on Sno first places every detail row before all
        ' the total rows.
        StrView += " order by Sno,Rdate,CusName,CusCode,SerialNo,RecIssNo,TypeName "

        Adp = New SqlDataAdapter(StrView, Main_Con)
        ' All four parameters are always added, so any optional clause that was appended finds its
        ' value. Parameters not named in the text are passed but not used.
        Adp.SelectCommand.Parameters.AddWithValue("@DCNo", Trim(TxtVDCNo.Text))
        Adp.SelectCommand.Parameters.AddWithValue("@ReferNo", Trim(TxtVRefNo.Text))
        Adp.SelectCommand.Parameters.AddWithValue("@SerialNo", Trim(TxtVSLNo.Text))
        Adp.SelectCommand.Parameters.AddWithValue("@Vehicle", Trim(TxtVVehicle.Text))
        DS = New DataSet
        Adp.Fill(DS, "SKGASDCViews" & Node_Id)

        With MsfView

            ' Clearing DataSource before rebinding makes the grid rebuild its columns from the new
            ' table.
            .DataSource = Nothing
            .DataSource = DS.Tables("SKGASDCViews" & Node_Id)
            .Refresh()


            ' The widths are set by column index, so they depend on the order of columns in the
            ' SELECT list.
            .Cols(0).Width = 100
            .Cols(1).Width = 100
            .Cols(2).Width = 200
            .Cols(3).Width = 150
            .Cols(4).Width = 150
            .Cols(5).Width = 250
            .Cols(6).Width = 150
            .Cols(7).Width = 150
            .Cols(8).Visible = False
            .Cols(9).Width = 100

            ' Every column from index 11 on is hidden, which covers the key and sort columns at
            ' the end of the select list, Sno among them.
            For I = 11 To .Cols.Count - 1
                .Cols(I).Visible = False
            Next I

            Dim CS0 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim CS As C1.Win.C1FlexGrid.CellStyle = Nothing

            Dim CS1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim CS2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim CS3 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Dim CS4 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim CS5 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Dim CS6 As C1.Win.C1FlexGrid.CellStyle = Nothing

            ' Eight named styles are created, but only CS0 (yellow) is applied by this method.
            CS0 = .Styles.Add("Yellow")
            CS0.BackColor = System.Drawing.Color.Yellow

            CS = .Styles.Add("Cyan")
            CS.BackColor = System.Drawing.Color.Cyan

            CS1 = .Styles.Add("White")
            CS1.BackColor = System.Drawing.Color.White

            CS2 = .Styles.Add("Blue")
            CS2.BackColor = System.Drawing.Color.MediumPurple

            CS3 = .Styles.Add("Green")
            CS3.BackColor = System.Drawing.Color.LightGreen


            CS4 = .Styles.Add("Rose")
            CS4.BackColor = System.Drawing.Color.LightPink

            CS5 = .Styles.Add("Gray")
            CS5.BackColor = System.Drawing.Color.LightGray

            CS6 = .Styles.Add("Orange")
            CS6.BackColor = System.Drawing.Color.Orange

            ' The loop starts at 1 to skip the header row. A row whose Sno is 1 is a total row and
            ' is painted yellow in every column.
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, "Sno")) = 1 Then
                    For C = 0 To .Cols.Count - 1
                        .SetCellStyle(I, C, CS0)
                    Next C
                End If
            Next I

            .Refresh()
            ViewShowTF = True
        End With
        End Using


    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Exit only minimizes the form, so its controls and their values remain when the form is
        ' shown again.
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub CmbEParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbEParty.SelectedIndexChanged

    End Sub

    Private Sub TxtVSLNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtVSLNo.TextChanged

    End Sub

    Private Sub DtpFrDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

    End Sub
End Class
