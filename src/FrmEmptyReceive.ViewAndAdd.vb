' Handles the view panel, the add-mode reset and the entry of empty-cylinder lines on the receive
' form. Enter handlers call BackColorSk with 1 and Leave handlers call it with 0, and Enter keys
' pass focus along a fixed chain of filter fields. Party, product and customer values are kept as
' "Name`Code" strings, and the numeric code after the backtick is parsed back out wherever a code
' is needed. Queries run through the shared MainForm.StrSql and MainForm.RSS. Lines added to the
' Msf grid are keyed by the type code in its hidden column 5.
Imports System.Data.SqlClient
Partial Public Class FrmEmptyReceive
    Inherits System.Windows.Forms.Form

    Private Sub TxtRefNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRefNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click

        ' Places the view panel at fixed coordinates over the form and resizes its OK and report
        ' buttons before the first filter field takes focus.
        With FrameView
            .Visible = True
            .Left = -35
            .Top = 66
            .Height = 917
            .Width = 1034
            .Refresh()
            cmdOK.Width = 69
            cmdOK.Height = 26
            cmdOK.Refresh()
            cmdEmptyReport.Width = 76
            cmdEmptyReport.Height = 26
            cmdEmptyReport.Refresh()
        End With
        CmbEParty.Focus()

    End Sub
    Private Sub CmbEParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbEParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbEParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbEParty.KeyDown
        Dim Cb As ComboBox
        If e.KeyCode = Keys.Enter Then
            ' Takes the code after the backtick, for example "Acme`42" gives "42" and then 42.
            ' With no backtick, InStr is 0 and Mid takes the whole text, so Val of a name gives 0
            ' and the lookup is skipped.
            If Not Val(Trim(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1))) = 0 Then
                MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1))), MainCon)
                ' State 0 is Closed, so an open connection is closed first because Open throws on
                ' an already-open connection.
                If Not MainForm.StrSql.Connection.State = 0 Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' If no customer row exists for the parsed code, the user sees a message and focus
                ' stays on the combo.
                If Not MainForm.RSS.Read Then
                    MsgBox("Invalid Vendor")
                    Exit Sub
                End If
            End If
            ' Reached both for a verified code and for text with no usable code.
            TxtVSLNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the party list from scratch.
            Cb = CmbEParty
            Cb.Items.Clear()
            ' Codes come from AcHeadMaster on TranCon, skipping rows whose de is 'Y'. Each name is
            ' looked up in the customer table of the database named by MAINDB, and the list is
            ' ordered by that name.
            MainForm.StrSql = New SqlClient.SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
            If Not MainForm.StrSql.Connection.State = 0 Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            R = 0
            Do While MainForm.RSS.Read
                ' Builds "Name`Code", the same format parsed by the Enter branch above.
                ' Concatenating with "" turns null columns into empty text.
                Cb.Items.Add("" & IIf(Trim("" & MainForm.RSS("CusName") & "") = "", "", Trim("" & MainForm.RSS("CusName") & "")) & "`" & IIf(("" & MainForm.RSS("CusCode") & "") = "", "", MainForm.RSS("CusCode")) & "")
                R = R + 1
            Loop
            ' The reader must be closed before TranCon can run another command.
            MainForm.RSS.Close() ' frees TranCon for the save's transaction

            ' R counts the loaded rows, and when there is at least one the first entry is
            ' preselected.
            If R > 0 Then
                Cb.Text = Cb.Items(0)
                Cb.Focus()
            Else
                MsgBox("Party Name Empty")
            End If
            Cb = Nothing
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

        Entmode = 1
        TxtDcNo.Text = ""
        TxtSLNo.Text = ""
        TxtVehicle.Text = ""
        TxtEmptyCylinder.Text = ""
        TxtRefNo.Text = ""
        FrameView.Visible = False

        ' Resets the grid to a single header row with seven columns. Only row number, type name
        ' and empty quantity stay visible. Column 5 holds the type code used for duplicate checks.
        With Msf
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 7
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "RNo"
            .Item(.Row, 1) = "Serial_No"
            .Cols(1).Visible = False
            .Item(.Row, 2) = "Type"
            .Item(.Row, 3) = "Empty"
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


        ' The branch is limited to the one tied to the active cash counter for this Node_Id.
        ' Quotes are doubled so the node id stays a single SQL literal.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
        ' The cash counter is checked before the branch, so an empty counter list exits before the
        ' branch check and before focus reaches TxtDcNo.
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
        Dim RS As SqlDataReader
        Dim i As Integer
        If e.KeyCode = Keys.Enter Then
            ' Val returns 0 for blank or non-numeric text as well as for zero, so all three are
            ' rejected.
            If Val(TxtEmptyCylinder.Text) = 0 Then
                MsgBox("Invalid EmptyCylinder Qty")
                TxtEmptyCylinder.Focus()
                Exit Sub
            End If
            ' The product text must hold a backtick, because the name and code are split at it
            ' below.
            If InStr(Trim(CboProduct.Text), "`") = 0 Then MsgBox("Invalid TYPE") : CboProduct.Focus() : Exit Sub

            ' Looks up an active SubProduct whose name matches the serial text and whose TAGED is
            ' 'N'. The reader is closed before the grid is touched.
            RS = SKDATA("Select  (Select ProName from Product where Procode=D.ProCode) TypeName,(Select Type from TagType where TagTypeCode=D.TagType) GasName,* from SubProduct D where SubProName='" & Replace(Trim(TxtSLNo.Text), "'", "''") & "' and isnull(Active,'')<>'N' AND ISNULL(TAGED,'')='N' ", MainCon)
            If Not RS Is Nothing Then RS.Close()
            With Msf
                For i = 1 To .Rows.Count - 1
                    If Val(Trim(.Item(i, 5))) = Val(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1)) Then
                        MsgBox("This TYPE Already Exist at Line " & i)
                        CboProduct.Focus()
                        Exit Sub
                    End If
                Next


                ' Appends one row, and column 0 gets the row index, so the displayed number
                ' matches the line number in the duplicate message.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = ""
                .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                ' Takes the text before the backtick as the type name. The backtick check above
                ' guarantees InStr is at least 1.
                .Item(.Row, 2) = Trim(Mid(Trim(CboProduct.Text), 1, InStr(Trim(CboProduct.Text), "`") - 1))
                .Cols(2).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Item(.Row, 3) = Val(TxtEmptyCylinder.Text)
                .Cols(3).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                ' SubCode and GasCode are stored as 0, and only the type code is filled from the
                ' selection.
                .Item(.Row, 4) = 0
                .Item(.Row, 5) = Val(Mid(Trim(CboProduct.Text), InStr(Trim(CboProduct.Text), "`") + 1))
                .Item(.Row, 6) = 0
                ' Scrolls the grid so the new row is visible.
                .TopRow = .Row

                ' Clears the serial and quantity fields and returns focus to the product combo so
                ' the next type can be entered.
                FrameNewCylinder.Visible = False
                TxtSLNo.Text = ""
                TxtEmptyCylinder.Text = ""
                CboProduct.Focus()
            End With
        End If
    End Sub

    Private Sub TxtEmptyCylinder_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEmptyCylinder.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
