' Drives the filter panel of the form and its item grid. Pressing Enter moves focus along a fixed
' chain: date from, date to, bill number from and to, amount from and to, operator, and finally
' the view command. Key code 112 (F1) reloads a combo's list from the database through MainCon.
' The party combo reads the customer code that follows a backtick in its text, writes it to
' TxtVCusCode and lists that customer's address lines in LstAddress, using the form-wide
' MainForm.StrSql, MainForm.RSS and R. Editing a grid cell recalculates the amount columns of the
' current row.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class FrmPO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each Enter handler calls BackColorSk with 1 and the matching Leave handler calls it with 0,
    ''' so a control's colour changes only while it has focus; keep these pairs together when adding
    ''' controls.
    ''' </summary>
    Private Sub CmbParty1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub CmbParty1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is the text after the first backtick, trimmed and passed to Val: "ABC
            ' Traders ` 105" gives 105. With no backtick, InStr returns 0, so Mid starts at 1 and
            ' Val reads the whole name, which gives 0 for a name that starts with a letter.
            If Val(Trim(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1))) = 0 Then
                TxtVCusCode.Text = 0
            Else
                TxtVCusCode.Text = Val(Trim(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)))
            End If
            LstAddress.Visible = False
            CboVType.Focus()
        ElseIf e.KeyCode = 112 Then
            ' F1 reloads the combo with every customer whose de flag is not 'Y', sorted by name.
            CmbParty1 = FillComboBox1(CmbParty1, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by Name", MainCon, "", 1)
        End If
    End Sub

    Private Sub CmbParty1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.SelectedIndexChanged
        Dim S As Double = 0
        Dim S1 As String = ""
        ' A zero code means no customer was picked, so the code box is set to 0, focus stays on
        ' the combo and no lookup is made.
        If Val(Trim(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1))) = 0 Then
            TxtVCusCode.Text = 0
            CmbParty1.Focus()
            Exit Sub
        Else
            TxtVCusCode.Text = Val(Trim(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)))
        End If
        ' Only the Val result is concatenated, so the SQL text receives a number and never the
        ' typed name.
        MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1))), MainCon)
        ' State 0 is ConnectionState.Closed. The shared connection is closed first when open,
        ' because Open on a connection that is already open throws.
        If MainForm.StrSql.Connection.State <> 0 Then
            MainForm.StrSql.Connection.Close()
        End If
        MainForm.StrSql.Connection.Open()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        With LstAddress
            .Visible = True
            .Items.Clear()
            .Clear()
            ' R counts the customer rows read, so it is still 0 afterwards when no customer has
            ' this code.
            R = 0
            While MainForm.RSS.Read
                ' Clearing inside the loop removes the columns and items of any earlier row, so
                ' only the last row read is shown, headed by the customer name in a 500-pixel
                ' column.
                .Clear()
                .Columns.Add(IIf(MainForm.RSS.Item("cusname") & "" = "", "", MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)
                S1 = ""
                ' Each field becomes its own list line only when its trimmed text is not empty.
                ' Appending "" turns a DBNull into an empty string for the test, so null fields
                ' are skipped.
                S1 = IIf(MainForm.RSS.Item("sof") & "" = "", "", MainForm.RSS.Item("sof"))
                If Not Trim(S1) = "" Then .Items.Add(Trim(S1))
                S1 = ""
                S1 = IIf(MainForm.RSS.Item("cof") & "" = "", "", MainForm.RSS.Item("cof"))
                If Not Trim(S1) = "" Then .Items.Add(Trim(S1))
                S1 = ""
                S1 = IIf(MainForm.RSS.Item("doorno") & "" = "", "", MainForm.RSS.Item("doorno"))
                If Not Trim(S1) = "" Then .Items.Add(Trim(S1))
                S1 = ""
                S1 = IIf(MainForm.RSS.Item("add1") & "" = "", "", MainForm.RSS.Item("add1"))
                If Not Trim(S1) = "" Then .Items.Add(Trim(S1))
                S1 = ""
                S1 = IIf(MainForm.RSS.Item("add2") & "" = "", "", MainForm.RSS.Item("add2"))
                If Not Trim(S1) = "" Then .Items.Add(Trim(S1))
                S1 = ""
                S1 = IIf(MainForm.RSS.Item("add3") & "" = "", "", MainForm.RSS.Item("add3"))
                If Not Trim(S1) = "" Then .Items.Add(Trim(S1))
                S1 = ""
                S1 = IIf(MainForm.RSS.Item("area") & "" = "", "", MainForm.RSS.Item("area"))
                If Not Trim(S1) = "" Then .Items.Add(Trim(S1))
                S1 = ""
                ' City and pincode share one line, three spaces apart. Trim drops the gap when one
                ' of them is blank, and the line is skipped when both are blank.
                S1 = IIf(MainForm.RSS.Item("city") & "" = "", "", MainForm.RSS.Item("city")) & "   " & IIf(MainForm.RSS.Item("pincode") & "" = "", "", MainForm.RSS.Item("pincode"))
                If Not Trim(S1) = "" Then .Items.Add(Trim(S1))
                S1 = ""
                S1 = IIf(MainForm.RSS.Item("phone") & "" = "", "", MainForm.RSS.Item("phone"))
                If Not Trim(S1) = "" Then .Items.Add(Trim(S1))
                S1 = ""
                S1 = IIf(MainForm.RSS.Item("cell") & "" = "", "", MainForm.RSS.Item("cell"))
                If Not Trim(S1) = "" Then .Items.Add(Trim(S1))
                R = R + 1
            End While
            If R = 0 Then MsgBox("Party Name Invalid")
        End With

    End Sub

    Private Sub LstAddress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAddress.KeyDown
        ' Key code 27 is Escape, and it only hides the address list.
        If e.KeyCode = 27 Then LstAddress.Visible = False
    End Sub

    Private Sub TxtVCusCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVCusCode.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtVCusCode.Text) <> 0 Then
                ' The combo is refilled with just the customer that has this code and is not
                ' flagged 'Y'. The first match becomes its text; with no match the text stays
                ' empty.
                CmbParty1 = FillComboBox1(CmbParty1, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and cuscode=" & Val(TxtVCusCode.Text) & " Order by Name", MainCon, "", 1)
                CmbParty1.Text = ""
                If CmbParty1.Items.Count >= 1 Then CmbParty1.Text = CmbParty1.Items(0)
                ' The selection handler is called directly, so the code box and the address list
                ' are refreshed whether or not the Text assignment raised the event. With an empty
                ' text the handler sets the code back to 0.
                Call CmbParty1_SelectedIndexChanged(CmbParty1, e)
                CmbParty1.Focus()
            End If
        End If
    End Sub

    Private Sub TxtSearchBillNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSearchBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNo.KeyDown
        If e.KeyCode = 13 Then
            ' Enter copies the start bill number into the end box, so a single bill needs only one
            ' entry; the end box can still be overwritten.
            TxtSearchBillNoTo.Text = TxtSearchBillNo.Text
            TxtSearchBillNoTo.Focus()
        End If
    End Sub
    Private Sub TxtFrAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtFrAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrAmt.KeyDown
        If e.KeyCode = 13 Then
            ' The upper amount starts equal to the lower one, the same way as the bill number
            ' range.
            TxtToAmt.Text = TxtFrAmt.Text
            TxtToAmt.Focus()
        End If
    End Sub
    Private Sub TxtToAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtToAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToAmt.KeyDown
        If e.KeyCode = 13 Then
            ' The operator list is loaded only here, on leaving the amount range. It holds
            ' operators whose active flag is not 'N' and passes "ALL" to FillComboBox1.
            cbouser = FillComboBox1(cbouser, "select OperName Name,Oper_Code code from Operator where isnull(active,'')<>'N' order by OperName", MainCon, "ALL", 1)
            cbouser.Focus()
        End If
    End Sub

    Private Sub TxtToAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtFrAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSearchBillNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSearchBillNoTo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNoTo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSearchBillNoTo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNoTo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSearchBillNoTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNoTo.KeyDown
        If e.KeyCode = 13 Then
            TxtFrAmt.Focus()
        End If
    End Sub

    Private Sub DtpView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpView.KeyDown
        If e.KeyCode = 13 Then
            DtpViewTo.Focus()
        End If
    End Sub

    Private Sub DtpViewTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpViewTo.KeyDown
        If e.KeyCode = 13 Then
            ' ViewDate is set only when Enter confirms the end date, not on every date change.
            ' Escape hands the same key event to DataView_KeyDown.
            ViewDate = True
            TxtSearchBillNo.Focus()
        ElseIf e.KeyCode = 27 Then
            Call DataView_KeyDown(DataView, e)
        End If
    End Sub

    Private Sub CboNode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboNode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNode.KeyDown
        If e.KeyCode = 112 Then
            ' F1 loads the distinct Node_ID values from Cashcounter, passing "ALL" to
            ' FillComboBoxNormal.
            CboNode = FillComboBoxNormal(CboNode, "select distinct Node_ID from Cashcounter order by Node_Id", MainCon, "ALL")
        ElseIf e.KeyCode = 13 Then
            TxtSearchBillNo.Focus()
        End If
    End Sub

    Private Sub cbouser_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub cbouser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyDown
        If e.KeyCode = 112 Then
            cbouser = FillComboBox1(cbouser, "select OperName Name,Oper_Code code from Operator where isnull(active,'')<>'N' order by OperName", MainCon, "ALL", 1)
        ElseIf e.KeyCode = 13 Then
            ' Enter on the operator combo runs the view command with SKClick as its event
            ' arguments, ending the Enter chain.
            Call CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    Private Sub cbouser_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboNode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboVType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVType.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboVType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboVType.KeyDown
        If e.KeyCode = 13 Then
            ' The voucher type combo also ends its chain by running the view command.
            Call CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    Private Sub CboVType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVType.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.SelectedIndexChanged
    End Sub

    Private Sub TxtCellNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCellNo.TextChanged
    End Sub

    Private Sub TxtGstNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGstNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtGstNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGstNo.KeyDown
        If e.KeyCode = 13 Then TxtPanNo.Focus()
    End Sub

    Private Sub TxtGstNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGstNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtGstNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGstNo.TextChanged
    End Sub

    Private Sub TxtChqNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' The calculation works on the grid's current row (.Row), not on a row taken from e, so it
    ''' relies on the edited cell's row being current.
    ''' </summary>
    Private Sub MsfSA_CellChanged(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles Msf.CellChanged
        With Msf
            ' A grid with one row or fewer is skipped.
            If .Rows.Count <= 1 Then Exit Sub
            ' Column 6 = column 2 × column 4, for example 3 × 150 = 450.00, and 0.00 once either
            ' of them is changed to 0. Only while both are blank or 0 is column 6 left as it is.
            If Val(.Item(.Row, 2)) <> 0 Or Val(.Item(.Row, 4)) <> 0 Then
                .Item(.Row, 6) = Format(Val(.Item(.Row, 2)) * Val(.Item(.Row, 4)), "0.00")
            End If
            ' Example: column 6 = 450.00 and column 5 = 18 give column 7 = 450 × 18 / 100 = 81.00
            ' and column 8 = 450 + 81 = 531.00.
            If Val(.Item(.Row, 5)) <> 0 And Val(.Item(.Row, 6)) <> 0 Then
                .Item(.Row, 7) = Format(Val(.Item(.Row, 6)) * Val(.Item(.Row, 5)) / 100, "0.00")
                .Item(.Row, 8) = Format(Val(.Item(.Row, 6)) + Val(.Item(.Row, 7)), "0.00")
            Else
                ' With no percentage or no amount, column 8 copies column 6 as it stands, and
                ' column 7 is set to zero.
                .Item(.Row, 7) = Format(0, "0.00")
                .Item(.Row, 8) = .Item(.Row, 6)
            End If
        End With
    End Sub

End Class
