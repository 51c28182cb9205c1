' Builds one collection line for the repair-charges form and drives keyboard navigation through
' the branch, party-branch and project pickers. Pressing Enter in the remarks box checks the tax
' rate against a GST category, looks up the ledger account for the chosen collection mode, writes
' a single row into LstAdd and then calls calc and SAVE. The combo boxes hold items shaped as a
' display name, a backtick, then a numeric code, and the handlers read that code back by parsing
' the text after the backtick. F1 refills a picker from the database, and Enter moves focus on to
' the next field.
Imports System.Math
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class FrmRepairCharges
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' LstAdd is cleared and its columns rebuilt on every Enter, so calc and SAVE always see at
    ''' most one collection row. Every validation failure exits with only the empty headers left in
    ''' the list.
    ''' </summary>
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            With LstAdd
                .Clear()
                .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                .Columns.Add("PartyCode", 0, HorizontalAlignment.Right)
                .Columns.Add("Amount", 105, HorizontalAlignment.Right)
                .Columns.Add("Flag", 0, HorizontalAlignment.Right)
                .Columns.Add("R/I", 0, HorizontalAlignment.Right)
                .Columns.Add("Name", 100, HorizontalAlignment.Left)
                .Columns.Add("Remarks", 300, HorizontalAlignment.Left)
                .Columns.Add("ChqNo", 100, HorizontalAlignment.Left)
                ' Zero-width columns such as PartyCode, Flag and R/I are hidden from the user but
                ' still carry values for later code that reads the row.
                .Columns.Add("ChqDate", 100, HorizontalAlignment.Left)

                ' A blank or non-numeric amount gives Val 0, so nothing is added and nothing is
                ' saved.
                If Val(TxtAmount.Text) = 0 Then Exit Sub
                Dim BankCode As Double = 0
                ' These shared codes are reset first, so a failed lookup cannot reuse values left
                ' over from an earlier entry.
                CategoryCode = "" : SALESACCODE = 0 : CGSTCODE = 0 : SGSTCODE = 0 : IGSTCODE = 0
                ' Only the rates 0, 5, 12, 18 and 28 map to a category. Any other rate, such as
                ' 10, stops with a message.
                If Val(TxtTaxPer.Text) = 0 Then
                    CategoryCode = "GSTEX"
                ElseIf Val(TxtTaxPer.Text) = 5 Then
                    CategoryCode = "GST5P"
                ElseIf Val(TxtTaxPer.Text) = 12 Then
                    CategoryCode = "GST12"
                ElseIf Val(TxtTaxPer.Text) = 18 Then
                    CategoryCode = "GST18"
                ElseIf Val(TxtTaxPer.Text) = 28 Then
                    CategoryCode = "GST28"
                Else
                    MsgBox("Tax Not Map in Category") : Exit Sub
                End If
                Dim RSTGACat As SqlDataReader
                RSTGACat = conset.SKDATA("select * from Category where CategoryCode='" & Trim(CategoryCode) & "' and isnull(active,'')<>'N'", MainCon)
                ' When no active category row matches, the codes stay 0 and the checks below
                ' reject the entry.
                If RSTGACat.Read Then
                    SALESACCODE = Val(RSTGACat!SalesCode & "")
                    CGSTCODE = Val(RSTGACat!SalTaxCGSTCode & "")
                    SGSTCODE = Val(RSTGACat!SalTaxSGSTCode & "")
                    IGSTCODE = Val(RSTGACat!SalTaxIGSTCode & "")

                End If
                RSTGACat.Close()
                ' All three GST tax accounts must be set, even though a row holds no tax amount.
                ' This check runs before the collection mode is looked at.
                If Val(CGSTCODE) = 0 Then
                    MsgBox("CGSTCODE NOT MAP IN CATEGORY")
                    Exit Sub
                End If
                If Val(SGSTCODE) = 0 Then
                    MsgBox("SGSTCODE NOT MAP IN CATEGORY")
                    Exit Sub
                End If
                If Val(IGSTCODE) = 0 Then
                    MsgBox("IGSTCODE NOT MAP IN CATEGORY")
                    Exit Sub
                End If
                ' Each branch adds one row. Its Flag is C for cash or petty cash, CR for credit
                ' balance, R for credit card and Q for cheque or online. R/I is always I. The Name
                ' column holds the collection mode text. Any other mode adds no row, but calc and
                ' SAVE still run.
                If Trim(CboColl.Text) = "CASH" Or Trim(CboColl.Text) = "PETTYCASH" Then

                    Dim strSQL As String = "select * from paramcontrol where paramcode='CASHCODE'"
                    Dim ParamRs As SqlDataReader
                    ParamRs = conset.SKDATA(strSQL, MainCon)
                    If ParamRs.Read Then
                        ' A NULL ParamLong leaves BankCode at 0, which produces the message below.
                        If Not ParamRs!paramlong Is DBNull.Value Then BankCode = ParamRs!ParamLong
                    End If
                    ParamRs.Close()
                    If Val(BankCode) = 0 Then
                        MsgBox("Please Fill ParamControl Set Cash Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If

                    .Items.Add(.Items.Count + 1)
                    ' The number passed to SubItems.Add is only the new subitem's starting text.
                    ' Setting .Text replaces it at once, so column order comes from the order of
                    ' the Add calls.
                    .Items.Item(.Items.Count - 1).SubItems.Add(0).Text = Val(BankCode)
                    .Items.Item(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    .Items.Item(.Items.Count - 1).SubItems.Add(2).Text = "C"
                    .Items.Item(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items.Item(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items.Item(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items.Item(.Items.Count - 1).SubItems.Add(6).Text = ""
                    .Items.Item(.Items.Count - 1).SubItems.Add(7).Text = ""
                ElseIf Trim(CboColl.Text) = "CREDIT BALANCE" Then


                    .Items.Add(.Items.Count + 1)
                    ' The party code is the text after the backtick in CmbParty. For example,
                    ' "Sharma Traders`1045" gives 1045. If there is no backtick, InStr returns 0,
                    ' Mid takes the whole text, and Val usually yields 0.
                    .Items.Item(.Items.Count - 1).SubItems.Add(0).Text = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))
                    .Items.Item(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    .Items.Item(.Items.Count - 1).SubItems.Add(2).Text = "CR"
                    .Items.Item(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items.Item(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items.Item(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items.Item(.Items.Count - 1).SubItems.Add(6).Text = ""
                    .Items.Item(.Items.Count - 1).SubItems.Add(7).Text = ""

                ElseIf Trim(CboColl.Text) = "CREDITCARD" Then

                    ' BankCode is reset so that the cash branch's value cannot carry over. Each
                    ' mode needs its own paramcontrol entry.
                    BankCode = 0
                    Dim strSQL As String = "select * from paramcontrol where paramcode='CREDITCARDCODE'"
                    Dim ParamRs As SqlDataReader
                    ParamRs = conset.SKDATA(strSQL, MainCon)
                    If ParamRs.Read Then
                        If Not ParamRs!paramlong Is DBNull.Value Then BankCode = ParamRs!ParamLong
                    End If
                    ParamRs.Close()
                    If Val(BankCode) = 0 Then
                        MsgBox("Please Fill ParamControl Set CREDIT CARD Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If

                    .Items.Add(.Items.Count + 1)
                    .Items.Item(.Items.Count - 1).SubItems.Add(0).Text = Val(BankCode)
                    .Items.Item(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    .Items.Item(.Items.Count - 1).SubItems.Add(2).Text = "R"
                    .Items.Item(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items.Item(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items.Item(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items.Item(.Items.Count - 1).SubItems.Add(6).Text = Trim(TxtChqNo.Text)
                    ' Credit card and cheque rows store the cheque number and date. Cash and
                    ' credit-balance rows leave both columns empty.
                    .Items.Item(.Items.Count - 1).SubItems.Add(7).Text = Format(DtpChqdate.Value, "dd/MMM/yyyy")

                ElseIf Trim(CboColl.Text) = "CHEQUE" Or Trim(CboColl.Text) = "ONLINE" Then

                    BankCode = 0
                    Dim strSQL As String = "select * from paramcontrol where paramcode='BANKCODE'"
                    Dim ParamRs As SqlDataReader
                    ParamRs = conset.SKDATA(strSQL, MainCon)
                    If ParamRs.Read Then
                        If Not ParamRs!paramlong Is DBNull.Value Then BankCode = ParamRs!ParamLong
                    End If
                    ParamRs.Close()
                    ' The paramcontrol BANKCODE must be nonzero even when the bank combo supplies
                    ' its own code, because this check runs before that override.
                    If Val(BankCode) = 0 Then
                        MsgBox("Please Fill ParamControl Set BANK Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If

                    .Items.Add(.Items.Count + 1)
                    ' If the bank combo item carries a backtick code, that code replaces the
                    ' default bank account for this row.
                    If InStr(Trim(CboBank.Text), "`") > 0 Then BankCode = Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                    .Items.Item(.Items.Count - 1).SubItems.Add(0).Text = Val(BankCode)
                    .Items.Item(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    .Items.Item(.Items.Count - 1).SubItems.Add(2).Text = "Q"
                    .Items.Item(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items.Item(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items.Item(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items.Item(.Items.Count - 1).SubItems.Add(6).Text = Trim(TxtChqNo.Text)
                    .Items.Item(.Items.Count - 1).SubItems.Add(7).Text = Format(DtpChqdate.Value, "dd/MMM/yyyy")
                End If
                ' calc is called before SAVE, so totals are worked out from the single row just
                ' added.
                calc()
                SAVE()
            End With
        End If
    End Sub


    Private Sub TxtWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Enter in the weight box jumps to remarks, where a further Enter builds and saves the
        ' line.
        If e.KeyCode = Keys.Enter Then TxtRemarks.Focus()
    End Sub


    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter is passed to the party-branch handler's Enter case, which moves focus to the
            ' project box.
            Call CboPBranch_KeyDown(CboPBranch, E1)
        ElseIf e.KeyCode = Keys.F1 Then
            ' When DEFAULTBRANCHCODE is nonzero, the union gives that branch rank 1 and all others
            ' rank 2. For example, with default 3, branch 3 sorts first and becomes the selected
            ' item. When it is 0, branches are simply sorted by name.
            CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
            If CboBranch.Items.Count > 0 Then
                CboBranch.Text = CboBranch.Items.Item(0)
            Else
                MsgBox("Branch Name Empty") : CboBranch.Focus()
            End If
        Else
        End If
    End Sub

    Private Sub CboPBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboPBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            cboProject.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CboPBranch
                .Items.Clear()
                ' "ALL" with code 0 is always the first choice, padded like the database items so
                ' the backtick code parses the same way.
                .Items.Add(LSet("ALL", 100) & "`" & 0)
                MainForm.StrSql = New SqlCommand("select issBRANCH AS CUSNAME,code as cuscode from PARAMS where ISNULL(issBRANCH,'')<>''  and isnull(Active,'')<>'N' Order By issBRANCH", MainCon)
                ' A nonzero connection state means the connection is already open, so it is closed
                ' before being reopened.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' Rows are counted here because the choice between selecting the first item and
                ' showing a warning depends on the count.
                R = 0
                Do While MainForm.RSS.Read
                    ' Each item is the trimmed name padded to 100 characters, then a backtick and
                    ' the code. A NULL name or code becomes empty text.
                    .Items.Add(LSet(IIf(MainForm.RSS.Item("CusName") & "" = "", "", Trim(MainForm.RSS.Item("CusName"))), 100) & "`" & IIf(MainForm.RSS.Item("CusCode") & "" = "", "", MainForm.RSS.Item("CusCode")))
                    R = R + 1
                Loop
                MainForm.RSS.Close()
                ' The count excludes the "ALL" entry, so the warning appears when no database rows
                ' exist, even though the list is not empty.
                If R > 0 Then
                    .Text = .Items.Item(0)
                    .Focus()
                Else
                    MsgBox("Party Branch Name Empty")
                End If
            End With
        End If
    End Sub

    Private Sub LblAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The label forwards its click to the Add button handler, passing that button as the
        ' sender.
        CmdAdd_Click(CmdAdd, e)
    End Sub

    Private Sub LblDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub LblEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub LblExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The label forwards its click to the Exit button handler.
        CmdExit_Click(CmdExit, e)
    End Sub

    Private Sub cboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub cboProject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.GotFocus
        ' On focus the first project is preselected and the F4 keystroke opens the dropdown. With
        ' an empty list only the warning is shown, but F4 is still sent.
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items.Item(0)
        Else
            MsgBox("Project Name Empty")
        End If
        SendKeys.Send("{f4}")
    End Sub

    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 reloads active projects ordered by code and selects the first one.
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N'  Order By ProjectCode", MainCon, "")
            If cboProject.Items.Count > 0 Then
                cboProject.Text = cboProject.Items.Item(0)
            Else
                MsgBox("Project Name Empty")
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter moves on only when the text after the backtick is a nonzero number. For
            ' example, "Workshop`2" proceeds, while text without a backtick is read whole by Val
            ' and usually gives 0.
            If Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) = 0 Then
                MsgBox("Project Name Empty")
            Else
                CmbParty.Focus()
            End If
        End If
    End Sub

    Private Sub CmbParty1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Enter
        ' Only highlights the second party combo when it gains focus.
        BackColorSk(sender, 1)
    End Sub
End Class
