' Handles a search filter (date range, bill-number range, amount range, node, operator, party and
' voucher type) and the tax arithmetic of the Msf item grid. Pressing Enter moves focus along a
' fixed chain: from-date, to-date, bill numbers, amounts, operator. Enter on the operator or
' voucher-type box then runs CmdView_Click. The party combo and TxtVCusCode feed each other: a
' typed code reloads the combo with that one customer, and a chosen party fills the code and lists
' its address in LstAddress. Customer lookups share MainCon with MainForm's StrSql and RSS fields,
' and each Enter/Leave handler pair calls BackColorSk with 1 and 0.
Partial Public Class FrmProformaInvoice
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CmbParty1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The customer code is the number after the first backtick in the combo text, so "RAJ
            ' TRADERS `125" gives 125; a text with no backtick is parsed whole and gives 0 unless
            ' it starts with digits.
            If Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1))) = 0 Then
                TxtVCusCode.Text = 0
            Else
                TxtVCusCode.Text = Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1)))
            End If
            LstAddress.Visible = False
            CboVType.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads every customer whose de flag is not 'Y', sorted by name; isnull makes a
            ' null flag count as not 'Y'.
            CmbParty1 = FillComboBox1(CmbParty1, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y'  Order by Name", MainCon, "", 1)
        End If
    End Sub
    Private Sub CmbParty1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmbParty1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.SelectedIndexChanged
        Dim CusCode As Double = 0
        Dim TmpStr As String = ""
        With LstAddress
            ' A zero code clears TxtVCusCode and keeps focus on the combo, so no address is looked
            ' up.
            If Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1))) = 0 Then
                TxtVCusCode.Text = 0
                CmbParty1.Focus()
            Else
                TxtVCusCode.Text = Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1)))

                MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty1.Text, InStr(Trim(CmbParty1.Text), "`") + 1))), MainCon)
                ' The shared connection is closed first if it is still open, because Open on an
                ' already open connection throws.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                ' The reader is kept in MainForm.RSS rather than a local variable.
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                .Visible = True
                .Items.Clear()
                ' On a ListView, Clear removes the columns as well as the items, so the previous
                ' party's name header goes too.
                .Clear()
                R = 0
                Do While MainForm.RSS.Read
                    ' Each row read clears the view again, so only the last matching row is
                    ' displayed, while R still counts every row.
                    .Clear()
                    ' The single column header carries the customer name, 500 pixels wide, and the
                    ' address lines follow as items.
                    .Columns.Add(IIf(MainForm.RSS.Item("cusname") & "" = "", "", MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)
                    TmpStr = ""
                    ' Appending "" turns a null column into an empty string; blank or all-space
                    ' fields are skipped, so the list has no empty lines.
                    TmpStr = IIf(MainForm.RSS.Item("sof") & "" = "", "", MainForm.RSS.Item("sof"))
                    If Trim(TmpStr) <> "" Then .Items.Add(Trim(TmpStr))
                    TmpStr = ""
                    TmpStr = IIf(MainForm.RSS.Item("cof") & "" = "", "", MainForm.RSS.Item("cof"))
                    If Trim(TmpStr) <> "" Then .Items.Add(Trim(TmpStr))
                    TmpStr = ""
                    TmpStr = IIf(MainForm.RSS.Item("doorno") & "" = "", "", MainForm.RSS.Item("doorno"))
                    If Trim(TmpStr) <> "" Then .Items.Add(Trim(TmpStr))
                    TmpStr = ""
                    TmpStr = IIf(MainForm.RSS.Item("add1") & "" = "", "", MainForm.RSS.Item("add1"))
                    If Trim(TmpStr) <> "" Then .Items.Add(Trim(TmpStr))
                    TmpStr = ""
                    TmpStr = IIf(MainForm.RSS.Item("add2") & "" = "", "", MainForm.RSS.Item("add2"))
                    If Trim(TmpStr) <> "" Then .Items.Add(Trim(TmpStr))
                    TmpStr = ""
                    TmpStr = IIf(MainForm.RSS.Item("add3") & "" = "", "", MainForm.RSS.Item("add3"))
                    If Trim(TmpStr) <> "" Then .Items.Add(Trim(TmpStr))
                    TmpStr = ""
                    TmpStr = IIf(MainForm.RSS.Item("area") & "" = "", "", MainForm.RSS.Item("area"))
                    If Trim(TmpStr) <> "" Then .Items.Add(Trim(TmpStr))
                    TmpStr = ""
                    ' City and pincode share one line, joined by three spaces. If both are blank,
                    ' the trimmed result is empty and the line is skipped; if only the pincode is
                    ' set, trimming leaves just the pincode.
                    TmpStr = IIf(MainForm.RSS.Item("city") & "" = "", "", MainForm.RSS.Item("city")) & "   " & IIf(MainForm.RSS.Item("pincode") & "" = "", "", MainForm.RSS.Item("pincode"))
                    If Trim(TmpStr) <> "" Then .Items.Add(Trim(TmpStr))
                    TmpStr = ""
                    TmpStr = IIf(MainForm.RSS.Item("phone") & "" = "", "", MainForm.RSS.Item("phone"))
                    If Trim(TmpStr) <> "" Then .Items.Add(Trim(TmpStr))
                    TmpStr = ""
                    TmpStr = IIf(MainForm.RSS.Item("cell") & "" = "", "", MainForm.RSS.Item("cell"))
                    If Trim(TmpStr) <> "" Then .Items.Add(Trim(TmpStr))
                    R = R + 1
                Loop
                ' R stays 0 when no Customer row has this code, for instance a code that was never
                ' saved.
                If R = 0 Then
                    MsgBox("Party Name Invalid")
                End If
            End If
        End With
    End Sub
    Private Sub LstAddress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAddress.KeyDown
        If e.KeyCode = Keys.Escape Then LstAddress.Visible = False
    End Sub
    Private Sub TxtVCusCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVCusCode.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter with a zero or non-numeric code does nothing, leaving focus in the code box.
            If Val(TxtVCusCode.Text) <> 0 Then
                ' The list is narrowed to the single non-deleted customer with this code.
                CmbParty1 = FillComboBox1(CmbParty1, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and cuscode=" & Val(TxtVCusCode.Text) & " Order by Name", MainCon, "", 1)
                CmbParty1.Text = ""
                ' The first (and normally only) match becomes the combo text; with no match the
                ' text stays empty.
                If CmbParty1.Items.Count >= 1 Then CmbParty1.Text = CmbParty1.Items(0)
                ' The handler is called directly rather than relying on an index change. An empty
                ' text parses to 0, which resets TxtVCusCode to 0 and returns focus to the combo.
                CmbParty1_SelectedIndexChanged(CmbParty1, e)
                CmbParty1.Focus()
            End If
        End If
    End Sub
    Private Sub TxtSearchBillNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtSearchBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Copying the start number makes the default a one-bill range, e.g. typing 45 sets the
            ' end to 45 until it is edited.
            TxtSearchBillNoTo.Text = TxtSearchBillNo.Text
            TxtSearchBillNoTo.Focus()
        End If
    End Sub

    Private Sub TxtFrAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtFrAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Like the bill numbers, the amount range defaults to a single value equal to the
            ' from-amount.
            TxtToAmt.Text = TxtFrAmt.Text
            TxtToAmt.Focus()
        End If
    End Sub
    Private Sub TxtToAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtToAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The operator list is loaded before focus reaches it: operators whose active flag is
            ' not 'N', with an extra "ALL" entry.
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
        If e.KeyCode = Keys.Enter Then
            TxtFrAmt.Focus()
        End If
    End Sub

    Private Sub DtpView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpView.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpViewTo.Focus()
        End If
    End Sub

    Private Sub DtpViewTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpViewTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Confirming the to-date sets the form field ViewDate before focus moves on to the
            ' bill numbers.
            ViewDate = True
            TxtSearchBillNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape here is forwarded to DataView_KeyDown with the same key arguments.
            DataView_KeyDown(DataView, e)
        End If
    End Sub
    Private Sub CboNode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboNode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNode.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 fills the node box with each distinct Node_ID from Cashcounter plus an "ALL"
            ' entry.
            CboNode = FillComboBoxNormal(CboNode, "select distinct Node_ID from Cashcounter order by Node_Id", MainCon, "ALL")
        ElseIf e.KeyCode = Keys.Enter Then
            TxtSearchBillNo.Focus()
        End If
    End Sub

    Private Sub cbouser_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub cbouser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyDown
        If e.KeyCode = Keys.F1 Then
            cbouser = FillComboBox1(cbouser, "select OperName Name,Oper_Code code from Operator where isnull(active,'')<>'N' order by OperName", MainCon, "ALL", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter on the operator box ends the chain by running CmdView_Click with SKClick as
            ' its event arguments.
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub
    Private Sub cbouser_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboNode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboVType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVType.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboVType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboVType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The voucher-type box, reached from the party combo, also runs the view on Enter.
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub
    Private Sub CboVType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.SelectedIndexChanged

    End Sub

    Private Sub TxtCellNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCellNo.TextChanged

    End Sub

    Private Sub TxtGstNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGstNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtGstNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGstNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPanNo.Focus()
        End If
    End Sub
    Private Sub TxtGstNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGstNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtGstNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGstNo.TextChanged

    End Sub
    Private Sub TxtChqNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The calculation always uses the grid's current row (.Row), not the row carried in e, and
    ''' rewrites columns 6 to 8 from columns 2, 4 and 5.
    ''' </summary>
    Private Sub MsfSA_CellChanged(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles Msf.CellChanged
        With Msf
            ' With at most one row there is no item row to compute.
            If .Rows.Count <= 1 Then Exit Sub

            ' The amount (column 6) is column 2 times column 4, for example 2 × 450 = 900.00. If
            ' either value is zero, the amount is cleared.
            If Val(.Item(.Row, 2)) <> 0 And Val(.Item(.Row, 4)) <> 0 Then
                .Item(.Row, 6) = Format(Val(.Item(.Row, 2)) * Val(.Item(.Row, 4)), "0.00")
            Else
                .Item(.Row, 6) = ""
            End If
            ' The tax is the amount times the column 5 rate over 100, e.g. 900 at 18 gives 162.00,
            ' making the total 1062.00.
            If Val(.Item(.Row, 5)) <> 0 And Val(.Item(.Row, 6)) <> 0 Then
                .Item(.Row, 7) = Format(Val(.Item(.Row, 6)) * Val(.Item(.Row, 5)) / 100, "0.00")
                .Item(.Row, 8) = Format(Val(.Item(.Row, 6)) + Val(.Item(.Row, 7)), "0.00")
            Else
                ' With no tax rate or no amount, the tax is zero and the total equals the amount.
                .Item(.Row, 7) = Format(0, "0.00")
                ' The total copies the amount as it stands, so a blank amount leaves the total
                ' blank while the tax shows 0.00.
                .Item(.Row, 8) = .Item(.Row, 6)
            End If
        End With
    End Sub
End Class
