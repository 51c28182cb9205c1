' Shows a party's open bills in the Msf grid and lets the user spread a received amount across
' them. Choosing a party in CmbParty fills the grid from the Outstanding table through TranCon,
' sums receipts and payments into TxtTotCr, TxtTotDr and TxtTotBal, and lists the party's name and
' address from Customer through MainCon. In the grid, Enter fills or clears a row's Credit cell,
' calc1 totals those cells into RecTotal, and the keypad multiply key saves only when RecTotal
' equals TxtTotal. The remaining handlers move focus, call BackColorSk as fields gain or lose
' focus, and reset the form's combo boxes.
Imports System.Data.SqlClient
Partial Public Class FrmRentalCharges
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        Dim Str1 As String
        Dim InvDate As Date

        Dim rsDemo As SqlDataReader
        ' The party code is the number after the backtick in the combo text, so "SMITH`1023" gives
        ' 1023. With no backtick InStr returns 0, Mid starts at 1 and Val reads only leading
        ' digits, so a plain name gives 0 and is rejected.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
        End If
        TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
        ' Only rows not marked de='Y' with a nonblank BillNo are read, and only for bills whose
        ' receipts minus other entries are not zero. Ordering by BillNo, then RDate, keeps each
        ' bill's rows together with its earliest row first, which the grouping loop below relies
        ' on.
        rsDemo = SKDATA("Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillNo,RDate", TranCon)
        With Msf
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 8
            .Row = .Rows.Count - 1
            ' Row 0 is the header row, and data rows start at 1, which is why calc1 sums from row
            ' 1.
            .Item(.Row, 0) = "RDate" : .Item(.Row, 1) = "InvNo" : .Item(.Row, 3) = "Payment" : .Item(.Row, 4) = "Receipt" : .Item(.Row, 5) = "Balance" : .Item(.Row, 2) = "Days" : .Item(.Row, 6) = "Credit"
            .Item(.Row, 7) = "BillNo"
            ' Column 7 holds the BillNo at zero width, so it stays with each row without being
            ' shown.
            .Cols(7).Width = 0
            Str1 = ""
            Do While rsDemo.Read
                ' A new grid row starts only when the trimmed, upper-cased bill number changes.
                ' Because of the ordering, each bill gets one row, dated from its first (earliest)
                ' entry and carrying that entry's RecIssNo.
                If Trim(UCase(Str1)) <> Trim(UCase(rsDemo.Item("billno") & "")) Then
                    InvDate = Format(rsDemo.Item("Rdate"), "dd/MMM/yyyy")
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    InvDate = Format(rsDemo.Item("Rdate"), "dd/MMM/yyyy")
                    Str1 = CStr(rsDemo.Item("billno") & "")
                    .Item(.Row, 0) = Format(rsDemo.Item("RDate"), "dd/MMM/yyyy") : .Item(.Row, 7) = rsDemo.Item("BillNo") & "" : .Item(.Row, 1) = rsDemo.Item("RecIssNo") & ""

                End If
                ' RecIss 'R' amounts add to the Receipt column and TxtTotCr, and every other entry
                ' adds to the Payment column and TxtTotDr. For example, R 1000 followed by another
                ' entry of 400 gives Receipt 1000.00, Payment 400.00 and Balance 600.00.
                If Trim(UCase(rsDemo.Item("RecIss") & "")) = "R" Then
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(rsDemo.Item("Amount") & ""), "0.00") : TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(rsDemo.Item("Amount") & ""), "0.00")
                Else
                    .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(rsDemo.Item("Amount") & ""), "0.00") : TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(rsDemo.Item("Amount") & ""), "0.00")
                End If
                ' Days counts from the bill's first entry date to DtpTranDate. It is rewritten on
                ' every row read but stays the same within a bill.
                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00") : .Item(.Row, 2) = DateDiff(DateInterval.Day, InvDate, DtpTranDate.Value)
            Loop
        End With
        rsDemo.Close()


        Me.LstName.Items.Clear()
        Me.LstName.Clear()
        ' The same backtick-parsed code selects the customer record for the name and address list.
        rsDemo = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
        Dim Str As String
        ' R counts the customer rows read, so zero rows triggers the invalid-party message after
        ' the loop.
        R = 0
        Do While rsDemo.Read
            Me.LstName.Clear()
            ' The customer name becomes the single 500-wide column header, and each nonblank field
            ' after it becomes a list item, trimmed.
            Me.LstName.Columns.Add(IIf(rsDemo.Item("cusname") & "" = "", "", rsDemo.Item("cusname")), 500, HorizontalAlignment.Left)
            Str = ""
            Str = IIf(rsDemo.Item("sof") & "" = "", "", rsDemo.Item("sof"))
            If Trim(Str) <> "" Then Me.LstName.Items.Add(Trim(Str))
            Str = ""
            Str = IIf(rsDemo.Item("cof") & "" = "", "", rsDemo.Item("cof"))
            If Trim(Str) <> "" Then Me.LstName.Items.Add(Trim(Str))
            Str = ""
            Str = IIf(rsDemo.Item("doorno") & "" = "", "", rsDemo.Item("doorno"))
            If Trim(Str) <> "" Then Me.LstName.Items.Add(Trim(Str))
            Str = ""
            Str = IIf(rsDemo.Item("add1") & "" = "", "", rsDemo.Item("add1"))
            If Trim(Str) <> "" Then Me.LstName.Items.Add(Trim(Str))
            Str = ""
            Str = IIf(rsDemo.Item("add2") & "" = "", "", rsDemo.Item("add2"))
            If Trim(Str) <> "" Then Me.LstName.Items.Add(Trim(Str))
            Str = ""
            Str = IIf(rsDemo.Item("add3") & "" = "", "", rsDemo.Item("add3"))
            If Trim(Str) <> "" Then Me.LstName.Items.Add(Trim(Str))
            Str = ""
            Str = IIf(rsDemo.Item("area") & "" = "", "", rsDemo.Item("area"))
            If Trim(Str) <> "" Then Me.LstName.Items.Add(Trim(Str))
            Str = ""
            ' City and pincode share one line, separated by three spaces. If both are blank, Trim
            ' leaves an empty string and the line is skipped.
            Str = IIf(rsDemo.Item("city") & "" = "", "", rsDemo.Item("city")) & "   " & IIf(rsDemo.Item("pincode") & "" = "", "", rsDemo.Item("pincode"))
            If Trim(Str) <> "" Then Me.LstName.Items.Add(Trim(Str))
            Str = ""
            Str = IIf(rsDemo.Item("phone") & "" = "", "", rsDemo.Item("phone"))
            If Trim(Str) <> "" Then Me.LstName.Items.Add(Trim(Str))
            Str = ""
            Str = IIf(rsDemo.Item("cell") & "" = "", "", rsDemo.Item("cell"))
            If Trim(Str) <> "" Then Me.LstName.Items.Add(Trim(Str))
            R = R + 1
        Loop
        If R = 0 Then MsgBox("Party Name Invalid")
        rsDemo.Close()
        ' The balance is total receipts minus total payments from the grid loop.
        TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        With Msf
            If e.KeyCode = 13 Then
                ' Enter on a row that already has a Credit amount clears it and recomputes
                ' RecTotal, so pressing Enter toggles the row's allocation.
                If Val(.Item(.Row, 6)) <> 0 Then .Item(.Row, 6) = "" : calc1() : Exit Sub
                ' The current row's Credit is zero here, so RecTotal covers only the other rows.
                Call calc1()
                ' The amount the row needs is its negated Balance, and it is capped so that
                ' allocations never exceed TxtTotal. For example, with TxtTotal 1000, RecTotal 700
                ' and Balance -500, 700 + 500 = 1200 exceeds 1000, so Credit becomes 300.00.
                If Val((Val(RecTotal) + (Val(.Item(.Row, 5)) * -1))) > Val(TxtTotal.Text) Then
                    .Item(.Row, 6) = Format(Val(TxtTotal.Text) - Val(RecTotal), "0.00")
                Else
                    .Item(.Row, 6) = Format(Val(.Item(.Row, 5)) * -1, "0.00")
                End If
            ElseIf e.KeyCode = 106 Then
                Call calc1()
                If Val(TxtTotal.Text) <> Val(RecTotal) Then MsgBox("Amount Not Tally") : Exit Sub
                Call SAVE()
            ElseIf e.KeyCode = Keys.P Then
                Call OutPrint()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Sums the Credit column (6) into RecTotal over data rows 1 to Rows.Count - 1, skipping the
    ''' header. Blank cells count as 0 through Val.
    ''' </summary>
    Private Sub calc1()
        RecTotal = 0
        Dim R As Integer
        With Msf
            For R = 1 To .Rows.Count - 1
                RecTotal = RecTotal + Val(.Item(R, 6))
            Next
        End With
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub
    ''' <summary>
    ''' Controls call BackColorSk with 1 when entered and 0 when left.
    ''' </summary>
    Private Sub CboColl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboColl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboColl.SelectedIndexChanged
    End Sub
    Private Sub TxtDiscount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscount.KeyDown
        ' On Enter, the discount is added to TxtTotal after calc runs. Saving is skipped when the
        ' total is zero or LstAdd has no items.
        If e.KeyCode = 13 Then
            Call calc()
            TxtTotal.Text = Format(Val(TxtDiscount.Text) + Val(TxtTotal.Text), "0.00")
            If Val(TxtTotal.Text) = 0 Then Exit Sub
            If LstAdd.Items.Count < 1 Then Exit Sub
            Call SAVE()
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
        If e.KeyCode = 13 Then
            ' CASH and CREDIT BALANCE collections go straight to remarks, while any other
            ' collection mode goes to the bank field first.
            If Trim(CboColl.Text) = "CASH" Or Trim(CboColl.Text) = "CREDIT BALANCE" Then
                TxtRemarks.Focus()
            Else
                CboBank.Focus()
            End If
        End If
    End Sub
    Private Sub DtpTranDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpTranDate.ValueChanged
    End Sub
    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboCashCounter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCashCounter.SelectedIndexChanged
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged
    End Sub
    Private Sub LinkLblClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Resets the form through CmdAdd_Click, then clears the grid and reloads the branch, cash
        ' counter and project lists.
        Call CmdAdd_Click(CmdAdd, SKClick)
        Msf.Clear()
        CboPBranch.Items.Clear() : CboPBranch.Items.Add("ALL") : CboPBranch.Text = CboPBranch.Items(0)
        Me.cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(active,'')<>'N' Order By ProjectCode", MainCon, "")
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If
        Dim ToolT As New ToolTip
        ToolT.SetToolTip(Me.CboCashCounter, "Cash Counter Name")
        ' The branch is the one tied to this node's active cash counter. Single quotes in Node_Id
        ' are doubled so the value stays inside the SQL string literal.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
        ' An empty branch or cash-counter list stops the reset here, so the later steps, including
        ' checking DtpTranDate, run only when both lists have entries.
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0) Else : MsgBox("Branch Name Empty") : CboBranch.Focus() : Exit Sub
        DtpTranDate.Checked = True
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0) Else : MsgBox("CashCounter Empty") : CboCashCounter.Focus() : Exit Sub
        ' With exactly one project it is selected and its KeyDown handler runs at once. Otherwise
        ' the user must choose one.
        If Me.cboProject.Items.Count = 1 Then
            Me.cboProject.Text = Me.cboProject.Items.Item(0)
            Call cboProject_KeyDown(Me.cboProject, E1)
        Else
            Me.cboProject.Focus() : CmdAdd.Focus()
        End If
    End Sub
    Private Sub DtpChqdate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpChqdate.ValueChanged
    End Sub
    Private Sub cboPayRec_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPayRec.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub cboPayRec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPayRec.SelectedIndexChanged
    End Sub
    Private Sub TxtBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBal.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Enter
        Call BackColorSk(sender, 1)
    End Sub

End Class
