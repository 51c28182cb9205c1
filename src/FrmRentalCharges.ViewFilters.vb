' Drives keyboard entry for the rental-charges view filters: branch, party branch, project, party,
' date range, node, user, bill-number range and amount range. Pressing F1 on a combo fills it from
' the database, and each item is display text followed by a backtick and a numeric code, which
' later handlers pull back out with InStr and Mid. Pressing Enter moves focus along a fixed chain:
' party branch, project, CmbParty; then CmbParty1, dates, node, user, bill numbers and amounts.
' From the party onward, most Enter steps call CmdView_Click with SKClick so the view is refreshed
' with the filters entered so far. The party-branch and customer lists go through MainForm's
' shared StrSql command and RSS reader on MainCon, which is closed first if it is not already
' closed and then reopened before each load.
Partial Public Class FrmRentalCharges
    Inherits System.Windows.Forms.Form

    Private Sub CboBranch_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter does not move focus directly: it forwards to the party-branch handler with
                ' E1, so what happens next depends on E1's KeyCode, not on the key pressed here.
                CboPBranch_KeyDown(CboPBranch, E1)
            Case Keys.F1
                ' IIf picks the query from the DEFAULTBRANCHCODE parameter. Val of a blank or
                ' non-numeric value gives 0, and then all active branches are listed
                ' alphabetically. Otherwise a union tags the default branch with Rno 1 and the
                ' rest with Rno 2 and sorts by Rno. For example, a parameter of "5" puts branch 5
                ' first, so Items(0) below selects it. IIf builds both strings whichever one is
                ' used.
                CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
                ' An empty result leaves focus on the branch combo so the user can try F1 again.
                If CboBranch.Items.Count > 0 Then
                    CboBranch.Text = CboBranch.Items(0)
                Else
                    MsgBox("Branch Name Empty")
                    CboBranch.Focus()
                End If
            Case Else
        End Select
    End Sub

    Private Sub CboPBranch_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboPBranch_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPBranch.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                cboProject.Focus()
            Case Keys.F1
                With CboPBranch
                    .Items.Clear()
                    ' LSet pads or cuts the name to 100 characters, which lines the codes up after
                    ' the backtick. The ALL entry carries code 0 and is always added first.
                    .Items.Add(LSet("ALL", 100) & "`0")
                    My.Forms.MainForm.StrSql = New SqlClient.SqlCommand("select issBRANCH AS CUSNAME,code as cuscode from PARAMS where ISNULL(issBRANCH,'')<>''  and isnull(Active,'')<>'N' Order By issBRANCH", MainCon)
                    ' Calling SqlConnection.Open on a connection that is not closed throws, so the
                    ' shared connection is closed before it is reopened.
                    If My.Forms.MainForm.StrSql.Connection.State <> ConnectionState.Closed Then My.Forms.MainForm.StrSql.Connection.Close()
                    My.Forms.MainForm.StrSql.Connection.Open()
                    My.Forms.MainForm.StrSql.ExecuteNonQuery()
                    My.Forms.MainForm.RSS = My.Forms.MainForm.StrSql.ExecuteReader
                    R = 0
                    While My.Forms.MainForm.RSS.Read
                        ' Concatenating with "" turns a DBNull column into an empty string before
                        ' the test, so null names or codes become blanks instead of raising
                        ' errors.
                        .Items.Add(LSet(IIf(My.Forms.MainForm.RSS("CusName") & "" = "", "", Trim(My.Forms.MainForm.RSS("CusName"))), 100) & "`" & IIf(My.Forms.MainForm.RSS("CusCode") & "" = "", "", My.Forms.MainForm.RSS("CusCode")))
                        R = R + 1
                    End While
                    ' R counts only database rows, so the message appears when PARAMS has no
                    ' active issuing branch even though the ALL entry is present. Otherwise
                    ' Items(0), which is always ALL, becomes the text.
                    If R > 0 Then
                        .Text = .Items(0)
                        .Focus()
                    Else
                        MsgBox("Party Branch Name Empty")
                    End If
                End With
            Case Else
        End Select
    End Sub

    Private Sub LblAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CmdAdd_Click(CmdAdd, e)
    End Sub

    Private Sub LblDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub LblEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub LblExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CmdExit_Click(CmdExit, e)
    End Sub

    Private Sub cboProject_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboProject.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Every time the combo gains focus it resets to the first project, then sends F4, which opens
    ''' a ComboBox's drop-down list.
    ''' </summary>
    Private Sub cboProject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.GotFocus
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If
        SendKeys.Send("{f4}")
    End Sub

    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                ' Projects are sorted by code, not by name, so Items(0) is the active project with
                ' the lowest code.
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project where isnull(Active,'')<>'N' " & " Order By ProjectCode", MainCon, "")
                If cboProject.Items.Count > 0 Then
                    cboProject.Text = cboProject.Items(0)
                Else
                    MsgBox("Project Name Empty")
                End If
            Case Keys.Enter
                ' The code is read after the backtick. For "Site A`12", Val gives 12 and focus
                ' moves on. If there is no backtick, InStr returns 0 and Mid starts at 1, so for
                ' "Site A" Val gives 0, the message shows and focus stays here.
                If Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) = 0 Then
                    MsgBox("Project Name Empty")
                    Exit Sub
                End If
                CmbParty.Focus()
            Case Else
        End Select
    End Sub

    Private Sub CmbParty1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty1.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty1.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter shows the chosen customer's name and address in LstName, then refreshes
                ' the view and moves to the start date.
                With LstName
                    .Items.Clear()
                    .Clear()
                    Dim VMREAD As SqlClient.SqlDataReader
                    ' The customer code is parsed the same way as the project code. For "Acme`37"
                    ' the query uses cuscode=37; text without a code usually yields cuscode=0.
                    VMREAD = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1))) & "", MainCon)
                    R = 0
                    While VMREAD.Read
                        ' Clear removes the ListView's columns as well as its items, so each row
                        ' starts fresh and only the last row read stays on screen.
                        .Clear()
                        ' The customer name becomes the single 500-pixel column header, and the
                        ' address parts below become its rows.
                        .Columns.Add(IIf(VMREAD("cusname") & "" = "", "", VMREAD("cusname")), 500, HorizontalAlignment.Left)
                        Dim k As String
                        k = ""
                        k = IIf(VMREAD("sof") & "" = "", "", VMREAD("sof"))
                        If Trim(k) <> "" Then
                            .Items.Add(Trim(k))
                        End If
                        k = ""
                        k = IIf(VMREAD("cof") & "" = "", "", VMREAD("cof"))
                        If Trim(k) <> "" Then
                            .Items.Add(Trim(k))
                        End If
                        k = ""
                        k = IIf(VMREAD("doorno") & "" = "", "", VMREAD("doorno"))
                        If Trim(k) <> "" Then
                            .Items.Add(Trim(k))
                        End If
                        k = ""
                        k = IIf(VMREAD("add1") & "" = "", "", VMREAD("add1"))
                        If Trim(k) <> "" Then
                            .Items.Add(Trim(k))
                        End If
                        k = ""
                        k = IIf(VMREAD("add2") & "" = "", "", VMREAD("add2"))
                        If Trim(k) <> "" Then
                            .Items.Add(Trim(k))
                        End If
                        k = ""
                        k = IIf(VMREAD("add3") & "" = "", "", VMREAD("add3"))
                        If Trim(k) <> "" Then
                            .Items.Add(Trim(k))
                        End If
                        k = ""
                        k = IIf(VMREAD("area") & "" = "", "", VMREAD("area"))
                        If Trim(k) <> "" Then
                            .Items.Add(Trim(k))
                        End If
                        k = ""
                        ' City and pincode share one line, separated by three spaces. Trim drops
                        ' those spaces when either part is blank, and drops the whole line when
                        ' both are blank.
                        k = IIf(VMREAD("city") & "" = "", "", VMREAD("city")) & "   " & IIf(VMREAD("pincode") & "" = "", "", VMREAD("pincode"))
                        If Trim(k) <> "" Then
                            .Items.Add(Trim(k))
                        End If
                        k = ""
                        k = IIf(VMREAD("phone") & "" = "", "", VMREAD("phone"))
                        If Trim(k) <> "" Then
                            .Items.Add(Trim(k))
                        End If
                        k = ""
                        k = IIf(VMREAD("cell") & "" = "", "", VMREAD("cell"))
                        If Trim(k) <> "" Then
                            .Items.Add(Trim(k))
                        End If
                        R = R + 1
                    End While
                    ' The reader is closed before CmdView_Click runs, so the refresh can use
                    ' MainCon.
                    VMREAD.Close()
                End With
                CmdView_Click(CmdView, SKClick)
                DtpView.Focus()
            Case Keys.F1
                With CmbParty1
                    .Items.Clear()
                    ' Only customers whose de flag is not 'Y' are listed. Unlike the branch list,
                    ' these items are not padded.
                    My.Forms.MainForm.StrSql = New SqlClient.SqlCommand("select CusName,CusCode from customer where isnull(de,'')<>'Y' Order By CusName", MainCon)
                    If My.Forms.MainForm.StrSql.Connection.State <> ConnectionState.Closed Then My.Forms.MainForm.StrSql.Connection.Close()
                    My.Forms.MainForm.StrSql.Connection.Open()
                    My.Forms.MainForm.StrSql.ExecuteNonQuery()
                    My.Forms.MainForm.RSS = My.Forms.MainForm.StrSql.ExecuteReader
                    R = 0
                    While My.Forms.MainForm.RSS.Read
                        ' Each item is the trimmed name, a backtick and the code, which is the
                        ' format the Enter branch above parses.
                        .Items.Add(IIf(Trim(My.Forms.MainForm.RSS("CusName") & "") = "", "", Trim(My.Forms.MainForm.RSS("CusName") & "")) & "`" & IIf(My.Forms.MainForm.RSS("CusCode") & "" = "", "", My.Forms.MainForm.RSS("CusCode")))
                        R = R + 1
                    End While
                    ' With at least one customer, the first alphabetically is selected and the
                    ' combo keeps focus for the user to change it.
                    If R > 0 Then
                        .Text = .Items(0)
                        .Focus()
                    Else
                        MsgBox("Party Name Empty")
                    End If
                End With
            Case Else
        End Select
    End Sub


    Private Sub DtpView_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpView.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                DtpViewTo.Focus()
            Case Else
        End Select
    End Sub

    Private Sub DtpViewTo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpViewTo.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' From the end date onward, each Enter reruns the view before moving on, so
                ' results narrow step by step as filters are filled in.
                CmdView_Click(CmdView, SKClick)
                CboNode.Focus()
        End Select
    End Sub

    Private Sub CboNode_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboNode.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboNode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNode.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                CmdView_Click(CmdView, SKClick)
                cbouser.Focus()
            Case Else
        End Select
    End Sub

    Private Sub cbouser_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbouser.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub cbouser_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                CmdView_Click(CmdView, SKClick)
                TxtSearchBillNo.Focus()
            Case Else
        End Select
    End Sub

    Private Sub CboNode_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboNode.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboNode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboNode.SelectedIndexChanged

    End Sub

    Private Sub TxtSearchBillNo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSearchBillNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNo.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' The end bill number is copied from the start before refreshing, so a single
                ' Enter searches for one bill. The user can still widen the range in the next box.
                TxtSearchBillNoTo.Text = TxtSearchBillNo.Text
                CmdView_Click(CmdView, SKClick)
                TxtSearchBillNoTo.Focus()
            Case Else
        End Select
    End Sub

    Private Sub TxtSearchBillNoTo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSearchBillNoTo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSearchBillNoTo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNoTo.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                CmdView_Click(CmdView, SKClick)
                TxtFrAmt.Focus()
            Case Else
        End Select
    End Sub

    Private Sub TxtFrAmt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtFrAmt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrAmt.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' As with bill numbers, the upper amount starts equal to the lower one, which
                ' makes the first refresh an exact-amount match.
                TxtToAmt.Text = TxtFrAmt.Text
                CmdView_Click(CmdView, SKClick)
                TxtToAmt.Focus()
            Case Else
        End Select
    End Sub

    Private Sub TxtToAmt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtToAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtToAmt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToAmt.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' This is the last field in the chain: Enter only refreshes the view and leaves
                ' focus here.
                CmdView_Click(CmdView, SKClick)
            Case Else
        End Select
    End Sub

    Private Sub CmbParty1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty1.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
