' Keyboard handlers that drive the filter bar of the spares-sales view and fill its lookup combos
' from the database. F1 on a combo reloads its list, and Enter moves focus to the next filter
' field, running CmdView_Click on the way for most fields so the view refreshes as the user tabs
' along. Combo entries are "name`code" strings, and later code reads the number after the backtick
' with Val. Lookups share the MainForm.StrSql command, the MainForm.RSS reader and the row counter
' R.
Imports System
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.Marshal
Imports System.Windows.Forms.SendKeys
Imports System.Net.Mail
Imports C1.Win.C1BarCode
Partial Public Class FrmSparesSales
    Inherits System.Windows.Forms.Form

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        With CboBranch
            If e.KeyCode = Keys.Enter Then
                CboPBranch_KeyDown(CboPBranch, E1) : Exit Sub
            ElseIf e.KeyCode = Keys.F1 Then
                ' When the DEFAULTBRANCHCODE parameter is 0, branches are listed in name order.
                ' Otherwise a union tags the default branch with Rno 1 and the rest with Rno 2, so
                ' ordering by rno puts it first. For example, a parameter of 5 makes branch 5 the
                ' first item, and the next line then selects it.
                CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
                ' Selects the first loaded branch. An empty result leaves the combo blank, shows a
                ' message and keeps focus here.
                If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0) Else MsgBox("Branch Name Empty") : CboBranch.Focus()
            End If
        End With
    End Sub
    Private Sub CboPBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPBranch.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboPBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPBranch.KeyDown
        With CboPBranch
            If e.KeyCode = Keys.Enter Then cboProject.Focus() : Exit Sub
            If e.KeyCode = Keys.F1 Then
                .Items.Clear()
                ' Each entry is the name padded by LSet to 100 characters, then a backtick and the
                ' code, so codes sit past a fixed width. "ALL" with code 0 is always the first
                ' item.
                .Items.Add(LSet("ALL", 100) & "`0")
                MainForm.StrSql = New SqlCommand("select issBRANCH AS CUSNAME,code as cuscode from PARAMS where ISNULL(issBRANCH,'')<>''  and isnull(Active,'')<>'N' Order By issBRANCH", MainCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                ' Closes the shared connection if it is open and opens it again, so the command
                ' starts from a known state. R then counts only the rows read from the database.
                MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader : R = 0
                Do While MainForm.RSS.Read
                    .Items.Add(LSet(IIf(MainForm.RSS("CusName") & "" = "", "", Trim(MainForm.RSS("CusName"))), 100) & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode"))) : R += 1
                Loop
                MainForm.RSS.Close()
                ' The "ALL" item is not counted in R, so the message appears when no issuing
                ' branch is found even though the combo still holds "ALL".
                If R > 0 Then .Text = .Items(0) : .Focus() Else MsgBox("Party Branch Name Empty")
            End If
        End With
    End Sub

    Private Sub LblAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Forwards the label click to the Add button's handler, so both run the same code.
        Call CmdAdd_Click(CmdAdd, e)
    End Sub

    Private Sub LblDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub LblEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub LblExit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Forwards the label click to the Exit button's handler.
        Call CmdExit_Click(CmdExit, e)
    End Sub
    
    Private Sub cboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Enter
        Call BackColorSk(sender, 1)
      
    End Sub

    Private Sub cboProject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.GotFocus
        ' Static, so it keeps its value between focus events. The "empty" message is then shown
        ' once per empty spell instead of on every focus, and it resets as soon as items exist.
        Static EmptyShown As Boolean
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0) : EmptyShown = False
        ElseIf Not EmptyShown Then
            EmptyShown = True : MsgBox("Project Name Empty")
        End If
        ' Sends F4 to open the combo's drop-down as soon as it gets focus.
        SendKeys.Send("{f4}")
    End Sub

    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' Active projects in code order, loaded as "name`code" pairs by FillComboBox.
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N'  Order By ProjectCode", MainCon, "")
            If cboProject.Items.Count > 0 Then cboProject.Text = cboProject.Items(0) Else MsgBox("Project Name Empty")
        ElseIf e.KeyCode = Keys.Enter Then
            ' Reads the number after the backtick. "Main`12" gives 12 and passes. "ALL`0", or text
            ' with no backtick (InStr 0, so Mid starts at 1 and Val usually reads 0), stops here
            ' with a message.
            If Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) = 0 Then MsgBox("Project Name Empty") : Exit Sub
            CmbParty.Focus()
        End If
    End Sub

    Private Sub CmbParty1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty1.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Rs As SqlDataReader
            ' LstName has columns, so it is a list view: it is rebuilt as an address card for the
            ' chosen customer.
            With LstName
                .Items.Clear() : .Clear()
                ' The customer code is the number after the backtick in the party text. A missing
                ' or non-numeric code becomes 0.
                Rs = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1))) & "", MainCon)
                R = 0
                Do While Rs.Read
                    ' Clearing inside the loop means only the last row returned is shown.
                    .Clear()
                    ' The customer name becomes the single 500-pixel column header, and each
                    ' non-blank address field below becomes one line.
                    .Columns.Add(IIf(Rs("cusname") & "" = "", "", Rs("cusname")), 500, HorizontalAlignment.Left)
                    Dim S As String = "" : S = IIf(Rs("sof") & "" = "", "", Rs("sof"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = "" : S = IIf(Rs("cof") & "" = "", "", Rs("cof"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = "" : S = IIf(Rs("doorno") & "" = "", "", Rs("doorno"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = "" : S = IIf(Rs("add1") & "" = "", "", Rs("add1"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = "" : S = IIf(Rs("add2") & "" = "", "", Rs("add2"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = "" : S = IIf(Rs("add3") & "" = "", "", Rs("add3"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = "" : S = IIf(Rs("area") & "" = "", "", Rs("area"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    ' City and pincode share one line, separated by three spaces. Trim drops the
                    ' line when both are blank.
                    S = "" : S = IIf(Rs("city") & "" = "", "", Rs("city")) & "   " & IIf(Rs("pincode") & "" = "", "", Rs("pincode"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = "" : S = IIf(Rs("phone") & "" = "", "", Rs("phone"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = "" : S = IIf(Rs("cell") & "" = "", "", Rs("cell"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    R += 1
                Loop
                Rs.Close()
                ' Refreshes the view for the chosen party, then starts the date-range fields.
                CmdView_Click(CmdView, SKClick)
                DtpView.Focus()
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbParty1
                .Items.Clear()
                ' Lists customers whose de flag is not 'Y', as "name`code" without padding, unlike
                ' the branch lists.
                MainForm.StrSql = New SqlCommand("select CusName,CusCode from customer where isnull(de,'')<>'Y' Order By CusName", MainCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader : R = 0
                Do While MainForm.RSS.Read
                    .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "")) & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode"))) : R += 1
                Loop
                ' R counts customers read. If none are found, the combo stays empty and a message
                ' is shown.
                If R > 0 Then .Text = .Items(0) : .Focus() Else MsgBox("Party Name Empty")
            End With
        End If
    End Sub
    Private Sub DtpView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpView.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Moves on to the end date. The view is refreshed only after the range is complete.
            DtpViewTo.Focus() : Exit Sub
        End If
    End Sub

    Private Sub DtpViewTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpViewTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Refreshes with the completed date range before moving to the node filter.
            CmdView_Click(CmdView, SKClick)
            CboNode.Focus() : Exit Sub
        End If
    End Sub

    Private Sub CboNode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Enter
        ' BackColorSk is called with 1 on Enter and 0 on Leave for this combo.
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboNode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNode.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
            cbouser.Focus() : Exit Sub
        End If
    End Sub

    Private Sub cbouser_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub cbouser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
            TxtSearchBillNo.Focus() : Exit Sub
        End If
    End Sub

    Private Sub CboNode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboNode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.SelectedIndexChanged
    End Sub

    Private Sub TxtSearchBillNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSearchBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Copies the start bill number into the end field, so Enter alone searches a single
            ' bill. The user can then widen the range in the next field.
            TxtSearchBillNoTo.Text = TxtSearchBillNo.Text
            CmdView_Click(CmdView, SKClick)
            TxtSearchBillNoTo.Focus() : Exit Sub
        End If
    End Sub

    Private Sub TxtSearchBillNoTo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNoTo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSearchBillNoTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNoTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
            ' Refreshes with the final bill range, then moves on to the amount range.
            TxtFrAmt.Focus() : Exit Sub
        End If
    End Sub

    Private Sub TxtFrAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtFrAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Copies the start amount into the end field, so one value searches an exact amount
            ' until the upper limit is edited.
            TxtToAmt.Text = TxtFrAmt.Text
            CmdView_Click(CmdView, SKClick)
            TxtToAmt.Focus() : Exit Sub
        End If
    End Sub

    Private Sub TxtToAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtToAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' TxtToAmt is the last field in the Enter chain: it refreshes the view and leaves
            ' focus where it is.
            CmdView_Click(CmdView, SKClick) : Exit Sub
        End If
    End Sub

    Private Sub CmbParty1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Leave
        ' Resets the party combo with BackColorSk(sender, 0), matching the call with 1 in its
        ' Enter handler.
        Call BackColorSk(sender, 0)
    End Sub
 
End Class
