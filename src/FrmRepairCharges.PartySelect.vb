' Selecting a party loads its unsettled bills from the Outstanding table into the Msf grid, one
' row per bill, with receipt and payment sums, the balance and the age in days; it also lists the
' party's name and address lines from the Customer table in LstName. Pressing Enter in the grid
' fills the Credit column of the current row from its balance, capped by TxtTotal. calc1
' recomputes the shared RecTotal from that column. The multiply key saves only when RecTotal
' equals TxtTotal. The other handlers move focus, set highlight colours through BackColorSk and
' reset the form's combo boxes.
Imports System.Data.SqlClient
Partial Public Class FrmRepairCharges
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        Dim RS As SqlDataReader
        Dim RSSTR As String
        Dim SS As String
        ' The party code is the numeric value of the text after the first backtick, for example
        ' "ABC ` 125" gives 125. With no backtick, InStr returns 0 and Mid takes the whole text,
        ' so a plain name gives Val 0 and is rejected.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Party Name Invalid")
            CmbParty.Focus()
            Exit Sub
        End If

        ' These totals are cleared here because the grid loop below adds into them.
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""
        ' Only rows with a non-blank BillNo and de other than 'Y' are taken, and only for bills
        ' whose net (receipts plus, everything else minus) is not zero. Ordering by BillNo then
        ' RDate keeps each bill's rows together, which the grouping loop relies on.
        RSSTR = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillNo,RDate"

        RS = SKDATA(RSSTR, TranCon)

        With Msf
            .Clear()
            ' Resets the grid to the single header row before data rows are appended.
            .Rows.Count = 1
            .Cols.Count = 8
            .Row = .Rows.Count - 1

            .Item(.Row, 0) = "RDate"
            .Item(.Row, 1) = "InvNo"
            .Item(.Row, 3) = "Payment"
            .Item(.Row, 4) = "Receipt"
            .Item(.Row, 5) = "Balance"
            .Item(.Row, 2) = "Days"
            .Item(.Row, 6) = "Credit"
            .Item(.Row, 7) = "BillNo"
            ' BillNo is hidden by giving it zero width, but it still holds the bill key for each
            ' row.
            .Cols(7).Width = 0
            Dim RCTDT As Date, BN As String = ""
            While RS.Read
                ' A new grid row starts only when the trimmed, upper-cased bill number changes, so
                ' each bill gets one row. Its RDate and RCTDT come from the bill's first record,
                ' which is its earliest because of the sort.
                If Trim(UCase(BN)) <> Trim(UCase(RS!billno & "")) Then
                    RCTDT = Format(RS!Rdate, "dd/MMM/yyyy")
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    RCTDT = Format(RS!Rdate, "dd/MMM/yyyy")
                    BN = RS!billno & ""

                    .Item(.Row, 0) = Format(RS!RDate, "dd/MMM/yyyy")
                    .Item(.Row, 7) = RS!BillNo & ""
                    .Item(.Row, 1) = RS!RecIssNo & ""
                End If
                ' Records with RecIss "R" add to the Receipt column and TxtTotCr. Any other value
                ' adds to Payment and TxtTotDr.
                If Trim(UCase(RS!RecIss & "")) = "R" Then
                    .Item(.Row, 4) = Format((Val(.Item(.Row, 4)) + Val(RS!Amount & "")), "0.00")
                    TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(RS!Amount & ""), "0.00")
                Else
                    .Item(.Row, 3) = Format((Val(.Item(.Row, 3)) + Val(RS!Amount & "")), "0.00")
                    TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(RS!Amount & ""), "0.00")
                End If
                ' Balance is recomputed after every record, so it is final after the bill's last
                ' one. For example, receipts of 1000 and payments of 400 give 600.00.
                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                ' Days counts from the bill's first date to the selected transaction date.
                .Item(.Row, 2) = DateDiff(DateInterval.Day, RCTDT, DtpTranDate.Value)
            End While
        End With
        RS.Close()
        With LstName
            .Items.Clear()
            .Clear()
        End With
        ' The customer details come from MainCon, while the outstanding rows above were read
        ' through TranCon.
        RS = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
        ' R counts the matching customer rows, and a count of zero is reported as an invalid
        ' party.
        R = 0
        While RS.Read
            With LstName
                ' Clearing inside the loop means only the last matching customer is shown. The
                ' list's single column header carries the customer name.
                .Clear()
                .Columns.Add(IIf(RS!cusname & "" = "", "", RS!cusname), 500, HorizontalAlignment.Left)
                ' Each address field is trimmed and added as its own line, and blank fields are
                ' skipped.
                SS = ""
                SS = IIf(RS!sof & "" = "", "", RS!sof)
                If Trim(SS) <> "" Then .Items.Add(Trim(SS))
                SS = ""
                SS = IIf(RS!cof & "" = "", "", RS!cof)
                If Trim(SS) <> "" Then .Items.Add(Trim(SS))
                SS = ""
                SS = IIf(RS!doorno & "" = "", "", RS!doorno)
                If Trim(SS) <> "" Then .Items.Add(Trim(SS))
                SS = ""
                SS = IIf(RS!add1 & "" = "", "", RS!add1)
                If Trim(SS) <> "" Then .Items.Add(Trim(SS))
                SS = ""
                SS = IIf(RS!add2 & "" = "", "", RS!add2)
                If Trim(SS) <> "" Then .Items.Add(Trim(SS))
                SS = ""
                SS = IIf(RS!add3 & "" = "", "", RS!add3)
                If Trim(SS) <> "" Then .Items.Add(Trim(SS))
                SS = ""
                SS = IIf(RS!area & "" = "", "", RS!area)
                If Trim(SS) <> "" Then .Items.Add(Trim(SS))
                SS = ""
                ' City and pincode share one line, separated by three spaces. Trimming still shows
                ' one when the other is blank.
                SS = IIf(RS!city & "" = "", "", RS!city) & "   " & IIf(RS!pincode & "" = "", "", RS!pincode)
                If Trim(SS) <> "" Then .Items.Add(Trim(SS))
                SS = ""
                SS = IIf(RS!phone & "" = "", "", RS!phone)
                If Trim(SS) <> "" Then .Items.Add(Trim(SS))
                SS = ""
                SS = IIf(RS!cell & "" = "", "", RS!cell)
                If Trim(SS) <> "" Then .Items.Add(Trim(SS))
            End With
            R = R + 1
        End While
        If R = 0 Then MsgBox("Party Name Invalid")
        RS.Close()

        ' The overall balance is total receipts minus total payments.
        TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        With Msf
            If e.KeyCode = Keys.Enter Then
                ' Enter works as a toggle: a row that already has a credit amount is cleared and
                ' the total recomputed instead of being refilled.
                If Val(.Item(.Row, 6)) <> 0 Then
                    .Item(.Row, 6) = ""
                    calc1()
                    Exit Sub
                End If

                ' RecTotal must be current before the cap below, so that it holds the amounts
                ' already allocated to other rows.
                Call calc1()
                ' The fill amount is the Balance column negated, capped so the allocated sum never
                ' passes the entered total. With a total of 1000, 700 already allocated and a row
                ' amount of 500, only 300 is assigned.
                If Val(Val(RecTotal) + Val(.Item(.Row, 5)) * -1) > Val(TxtTotal.Text) Then
                    .Item(.Row, 6) = Format(Val(TxtTotal.Text) - Val(RecTotal), "0.00")
                Else
                    .Item(.Row, 6) = Format(Val(.Item(.Row, 5)) * -1, "0.00")
                End If
            ElseIf e.KeyCode = Keys.Multiply Then
                ' Saving is allowed only when the allocated Credit column adds up exactly to the
                ' entered total.
                calc1()
                If Val(TxtTotal.Text) <> Val(RecTotal) Then
                    MsgBox("Amount Not Tally")
                    Exit Sub
                Else
                    Call SAVE()
                End If
            ElseIf e.KeyCode = Keys.P Then
                ' The P key prints from the grid.
                OutPrint()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Sums the Credit column from row 1, skipping the header, into the shared RecTotal that
    ''' Msf_KeyDown compares with TxtTotal.
    ''' </summary>
    Private Sub calc1()
        Dim I As Integer
        RecTotal = 0
        With Msf
            For I = 1 To .Rows.Count - 1
                RecTotal = RecTotal + Val(.Item(I, 6))
            Next
        End With
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

    Private Sub CboColl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.Leave
        ' Leave handlers pass 0 and Enter handlers pass 1 to BackColorSk, so each control's
        ' highlight is set on entry and reset on exit.
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboColl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.SelectedIndexChanged

    End Sub

    Private Sub TxtDiscount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscount.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' After calc, the discount is added into TxtTotal. The save runs only when the total
            ' is not zero and LstAdd holds at least one item.
            calc()
            TxtTotal.Text = Format(Val(TxtDiscount.Text) + Val(TxtTotal.Text), "0.00")
            If Val(TxtTotal.Text) = 0 Then Exit Sub
            If LstAdd.Items.Count < 1 Then Exit Sub
            SAVE()
        End If
    End Sub

    Private Sub TxtAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged

    End Sub

    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged

    End Sub

    Private Sub TxtDiscount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDiscount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscount.TextChanged

    End Sub

    Private Sub cboPayRec_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPayRec.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub cboPayRec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboPayRec.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' CASH and CREDIT BALANCE need no bank, so focus skips the bank box and goes to
            ' remarks.
            If Trim(CboColl.Text) = "CASH" Or Trim(CboColl.Text) = "CREDIT BALANCE" Then
                TxtRemarks.Focus()
            Else
                CboBank.Focus()
            End If
        End If
    End Sub

    Private Sub DtpTranDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpTranDate.ValueChanged

    End Sub

    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboCashCounter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.SelectedIndexChanged

    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub LinkLblClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The form is reset through CmdAdd's click handler first. The grid, branch filter and
        ' lookup lists are then rebuilt.
        Call CmdAdd_Click(CmdAdd, SKClick)

        Msf.Clear()
        CboPBranch.Items.Clear()
        CboPBranch.Items.Add("ALL")
        CboPBranch.Text = CboPBranch.Items(0)
        ' Only projects whose active flag is not 'N' are loaded, ordered by code.
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(active,'')<>'N' Order By ProjectCode", MainCon, "")
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If
        Dim t As New ToolTip
        t.SetToolTip(CboCashCounter, "Cash Counter Name")

        ' The branch list is limited to the branch of this node's active cash counter. Single
        ' quotes in Node_Id are doubled so that they stay inside the SQL string literal.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            ' Exiting here also skips the date check and the cash counter and project steps that
            ' follow.
            Exit Sub
        End If

        DtpTranDate.Checked = True

        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If

        ' With exactly one project, it is selected and its KeyDown handler runs with E1 as if a
        ' key had been pressed. Otherwise focus ends on CmdAdd, because the second Focus call
        ' overrides the first.
        If cboProject.Items.Count = 1 Then
            cboProject.Text = cboProject.Items(0)
            cboProject_KeyDown(cboProject, E1)
        Else
            cboProject.Focus()
            CmdAdd.Focus()
        End If
    End Sub

    Private Sub DtpChqdate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpChqdate.ValueChanged

    End Sub

    Private Sub cboPayRec_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPayRec.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub cboPayRec_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPayRec.SelectedIndexChanged

    End Sub

    Private Sub TxtBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBal.Enter
        ' Balance and credit boxes are highlighted on entry in the same way as the other inputs.
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Enter
        Call BackColorSk(sender, 1)
    End Sub

End Class
