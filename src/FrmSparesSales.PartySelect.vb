' Loads a chosen party's open bills into the Msf grid and shows the party's name and address in
' LstName. Each bill gets one grid row with its payments, receipts, balance and age in days.
' Pressing Enter on a row fills its Credit column. calc1 adds that column into RecTotal, and '*'
' calls SAVE only when RecTotal equals TxtTotal. The other handlers set control colours on focus
' and move focus between fields, and LinkLblClear_Click resets the form and refills the branch,
' cash counter and project lists.
Imports System.Data.SqlClient

Partial Public Class FrmSparesSales
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        Dim Dd As SqlDataReader, St As String, RDate As Date, BillNo As String, Message As String
        Dim Msf1 As C1.Win.C1FlexGrid.C1FlexGrid
        ' The party code is the number after the backtick in CmbParty.Text, so "RAM`125" gives
        ' 125. With no backtick the whole text is read, so a name that does not start with digits
        ' gives 0 and is rejected.
        If Val(Trim(Mid$(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
        TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
        ' Keeps only bills whose receipts ('R') minus all other rows do not net to zero. It skips
        ' rows marked de='Y' and blank bill numbers. Ordering by BillNo keeps each bill's rows
        ' together, and the grouping loop below depends on that.
        St = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid$(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid$(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by  BillNo,RDate"
        Dd = SKDATA(St, TranCon)
        ' Resets the grid to a single header row with 8 columns. Column 7 holds the BillNo hidden
        ' at zero width.
        Msf1 = Msf : Msf1.Clear() : Msf1.Rows.Count = 1 : Msf1.Cols.Count = 8 : Msf1.Row = Msf1.Rows.Count - 1
        Msf1(Msf1.Row, 0) = "RDate" : Msf1(Msf1.Row, 1) = "InvNo" : Msf1(Msf1.Row, 3) = "Payment" : Msf1(Msf1.Row, 4) = "Receipt" : Msf1(Msf1.Row, 5) = "Balance" : Msf1(Msf1.Row, 2) = "Days"
        Msf1(Msf1.Row, 6) = "Credit" : Msf1(Msf1.Row, 7) = "BillNo" : Msf1.Cols(7).Width = 0
        BillNo = ""
        While Dd.Read
            ' A new grid row starts only when the bill number changes, compared without regard to
            ' case or outer spaces. RDate stays at the first, earliest date of that bill and is
            ' used for Days.
            If Trim(UCase(BillNo)) <> Trim(UCase(Dd!billno & "")) Then
                RDate = Format(Dd!Rdate, "dd/MMM/yyyy") : Msf1.Rows.Count = Msf1.Rows.Count + 1 : Msf1.Row = Msf1.Rows.Count - 1 : RDate = Format(Dd!Rdate, "dd/MMM/yyyy") : BillNo = Dd!billno & "" : Msf1(Msf1.Row, 0) = Format(Dd!RDate, "dd/MMM/yyyy") : Msf1(Msf1.Row, 7) = Dd!BillNo & "" : Msf1(Msf1.Row, 1) = Dd!RecIssNo & ""
            End If
            ' 'R' rows add to Receipt (column 4) and TxtTotCr. Every other row adds to Payment
            ' (column 3) and TxtTotDr.
            If Trim(UCase(Dd!RecIss & "")) = "R" Then
                Msf1(Msf1.Row, 4) = Format(Val(Msf1(Msf1.Row, 4)) + Val(Dd!Amount & ""), "0.00") : TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(Dd!Amount & ""), "0.00")
            Else
                Msf1(Msf1.Row, 3) = Format(Val(Msf1(Msf1.Row, 3)) + Val(Dd!Amount & ""), "0.00") : TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(Dd!Amount & ""), "0.00")
            End If
            ' Recomputed after every row, so the last row of a bill holds its final figures. A
            ' receipt of 1000 and a payment of 600 give a Balance of 400. Days counts from the
            ' bill's first date to DtpTranDate.
            Msf1(Msf1.Row, 5) = Format(Val(Msf1(Msf1.Row, 4)) - Val(Msf1(Msf1.Row, 3)), "0.00") : Msf1(Msf1.Row, 2) = DateDiff(DateInterval.Day, RDate, DtpTranDate.Value)
        End While : Dd.Close() : Msf1 = Nothing : LstName.Items.Clear() : LstName.Clear()
        ' R counts the customer rows found, and zero rows produce the invalid-party message.
        Dd = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid$(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon) : R = 0
        While Dd.Read
            ' Each customer row clears the list and uses the name as the only column header. Blank
            ' fields below are skipped, so no empty lines appear.
            LstName.Clear() : LstName.Columns.Add(IIf(Dd!cusname & "" = "", "", Dd!cusname), 500, HorizontalAlignment.Left) : Message = ""
            Message = IIf(Dd!sof & "" = "", "", Dd!sof) : If Trim(Message) <> "" Then LstName.Items.Add(Trim(Message))
            Message = "" : Message = IIf(Dd!cof & "" = "", "", Dd!cof) : If Trim(Message) <> "" Then LstName.Items.Add(Trim(Message))
            Message = "" : Message = IIf(Dd!doorno & "" = "", "", Dd!doorno) : If Trim(Message) <> "" Then LstName.Items.Add(Trim(Message))
            Message = "" : Message = IIf(Dd!add1 & "" = "", "", Dd!add1) : If Trim(Message) <> "" Then LstName.Items.Add(Trim(Message))
            Message = "" : Message = IIf(Dd!add2 & "" = "", "", Dd!add2) : If Trim(Message) <> "" Then LstName.Items.Add(Trim(Message))
            Message = "" : Message = IIf(Dd!add3 & "" = "", "", Dd!add3) : If Trim(Message) <> "" Then LstName.Items.Add(Trim(Message))
            Message = "" : Message = IIf(Dd!area & "" = "", "", Dd!area) : If Trim(Message) <> "" Then LstName.Items.Add(Trim(Message))
            ' City and pincode share one line with three spaces between them. Trim removes the gap
            ' when either one is blank.
            Message = "" : Message = IIf(Dd!city & "" = "", "", Dd!city) & "   " & IIf(Dd!pincode & "" = "", "", Dd!pincode) : If Trim(Message) <> "" Then LstName.Items.Add(Trim(Message))
            Message = "" : Message = IIf(Dd!phone & "" = "", "", Dd!phone) : If Trim(Message) <> "" Then LstName.Items.Add(Trim(Message))
            Message = "" : Message = IIf(Dd!cell & "" = "", "", Dd!cell) : If Trim(Message) <> "" Then LstName.Items.Add(Trim(Message))
            R = R + 1
        End While : If R = 0 Then MsgBox("Party Name Invalid")
        ' Net balance is total receipts minus total payments, so 1500 minus 400 gives 1100.
        Dd.Close() : TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
    End Sub
    ''' <summary>
    ''' Handles keys on the grid: Enter sets or clears a row's Credit, the numeric keypad '*' saves,
    ''' and P prints.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        With Msf
            If e.KeyCode = Keys.Enter Then
                ' Enter toggles the row. A non-zero Credit is cleared. Otherwise the row's
                ' Balance, negated, is offered, capped so the credits do not pass TxtTotal. The
                ' Credit is zero here, so RecTotal covers only the other rows. With Total 1000 and
                ' RecTotal 300, a Balance of -400 gives 400, and a Balance of -900 gives 700.
                If Val(.Item(.Row, 6)) <> 0 Then
                    .Item(.Row, 6) = "" : calc1()
                Else
                    calc1()
                    If Val(Val(RecTotal) + Val(.Item(.Row, 5)) * -1) > Val(TxtTotal.Text) Then
                        .Item(.Row, 6) = Format(Val(TxtTotal.Text) - Val(RecTotal), "0.00")
                    Else
                        .Item(.Row, 6) = Format(Val(.Item(.Row, 5)) * -1, "0.00")
                    End If
                End If
            ElseIf e.KeyCode = Keys.Multiply Then
                ' Saves only when the Credit column adds up exactly to TxtTotal. A total of 1000
                ' with credits of 400 and 500 shows the mismatch message instead.
                calc1() : If Val(TxtTotal.Text) <> Val(RecTotal) Then MsgBox("Amount Not Tally") : Exit Sub Else SAVE()
            ElseIf e.KeyCode = Keys.P Then
                OutPrint()
            End If
        End With
    End Sub
    ''' <summary>
    ''' RecTotal is the sum of the Credit column from row 1, which skips the header. Blank cells
    ''' count as 0 through Val.
    ''' </summary>
    Private Sub calc1()
        Dim i As Integer
        RecTotal = 0
        With Msf
            For i = 1 To .Rows.Count - 1
                RecTotal = RecTotal + Val(.Item(i, 6))
            Next
        End With
    End Sub
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
    End Sub
    Private Sub CboColl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.Leave
        ' Leave handlers pass 0 to BackColorSk and Enter handlers pass 1, so the two are called in
        ' pairs.
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboColl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.SelectedIndexChanged
    End Sub
    Private Sub TxtDiscount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscount.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' calc runs first, then the discount is added to TxtTotal, so a total of 950 with a
            ' discount of 50 becomes 1000. SAVE is skipped when that total is zero or LstAdd has
            ' no items.
            calc() : TxtTotal.Text = Format(Val(TxtDiscount.Text) + Val(TxtTotal.Text), "0.00") : If Val(TxtTotal.Text) = 0 Then Exit Sub
            If LstAdd.Items.Count < 1 Then Exit Sub
            SAVE()
        End If
    End Sub
    Private Sub TxtAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged
    End Sub
    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRemarks_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged
    End Sub
    Private Sub TxtDiscount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtDiscount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.TextChanged
    End Sub
    Private Sub cboPayRec_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPayRec.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub cboPayRec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboPayRec.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' CASH and CREDIT BALANCE collections skip the bank field and go straight to remarks.
            ' Any other collection mode moves focus to CboBank.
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
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboCashCounter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.SelectedIndexChanged
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged
    End Sub
    Private Sub LinkLblClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Resets the entry through CmdAdd_Click and clears the grid. The payment-branch list is
        ' left with only "ALL", which is then selected.
        CmdAdd_Click(CmdAdd, SKClick) : Msf.Clear() : CboPBranch.Items.Clear() : CboPBranch.Items.Add("ALL") : CboPBranch.Text = CboPBranch.Items(0)
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(active,'')<>'N' Order By ProjectCode", MainCon, "")
        If cboProject.Items.Count > 0 Then cboProject.Text = cboProject.Items(0) Else MsgBox("Project Name Empty")
        Dim tip As New ToolTip : tip.SetToolTip(CboCashCounter, "Cash Counter Name")
        ' Lists only the branch of this node's active cash counter. Single quotes in Node_Id are
        ' doubled for the SQL literal.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")
        ' An empty branch or cash-counter list stops the reset here with focus on that list, so
        ' the later steps do not run.
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0) Else MsgBox("Branch Name Empty") : CboBranch.Focus() : Exit Sub
        DtpTranDate.Checked = True
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0) Else MsgBox("CashCounter Empty") : CboCashCounter.Focus() : Exit Sub
        ' A single project is selected and its KeyDown handler runs with E1. Otherwise focus
        ' passes through cboProject and ends on CmdAdd.
        If cboProject.Items.Count = 1 Then cboProject.Text = cboProject.Items(0) : cboProject_KeyDown(cboProject, E1) : Else : cboProject.Focus() : CmdAdd.Focus()
    End Sub
    Private Sub DtpChqdate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpChqdate.ValueChanged
    End Sub
    Private Sub cboPayRec_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPayRec.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub cboPayRec_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPayRec.SelectedIndexChanged
    End Sub
    Private Sub TxtBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBal.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
