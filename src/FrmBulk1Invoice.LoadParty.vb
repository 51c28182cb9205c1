' Sets up a fixed-size invoice entry screen and walks the user through it by keyboard, from the
' date to the party and then to the bill type. On load it fills the branch, cash counter, tax
' type, bill type and DC type choices, and clicks CmdAdd. A party is picked from an F1 list whose
' items read "name`code". The code after the backtick is checked against Customer on MainCon.
' BackColorSk highlights whichever field has focus. Closing the form clears VFrmBulk1Invoice and
' restores MainForm's view, while SkTimer can end the whole application once MainForm's from date
' passes its to date.
Partial Public Class FrmBulk1Invoice
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button

    ''' <summary>
    ''' The size and KeyPreview are set again on every activation, so the form keeps 1024x768 and
    ''' gets keys first each time it regains focus.
    ''' </summary>
    Private Sub FrmBulk1Invoice_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        KeyPreview = True
    End Sub

    Private Sub FrmBulk1Invoice_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmBulk1Invoice = False
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Tax types are filled before CmdAdd is clicked, but the cash counter and branch are selected
    ''' only after it.
    ''' </summary>
    Private Sub FrmBulk1Invoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        SkTimer.Enabled = True
        KeyPreview = True
        ' The date is formatted to a string and converted back to a Date, which drops the time of
        ' day.
        DtpDcDate.Value = Now.ToString("dd/MMM/yyyy")
        ' Only the branch of the active cash counter registered for this Node_Id is listed.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        With CboTaxType
            .Items.Clear()
            .Items.Add("LOCAL GST")
            .Items.Add("OTHERSTATE")
            .Items.Add("EXEMPTED")
            .Text = .Items(0)
        End With
        Me.CmdAdd.PerformClick()
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")
        ' If either list is empty, Exit Sub returns before CboBillType and CboDcType are filled,
        ' so both stay empty.
        If Me.CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items.Item(0) Else MsgBox("CashCounter Empty") : CboCashCounter.Focus() : Exit Sub
        If Me.CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items.Item(0) Else MsgBox("Branch Name Empty") : CboBranch.Focus() : Exit Sub
        With Me.CboBillType
            .Items.Clear()
            .Items.Add("CASH")
            .Items.Add("CREDIT")
            .Text = .Items(0)
        End With
        With Me.CboDcType
            .Items.Clear()
            .Items.Add("REGULAR")
            .Text = .Items(0)
        End With
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' End stops the whole application, not just this form, once the from date is later than
        ' the to date.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        ' The code is the text after the backtick. For "ABC`17", InStr gives 4 and Mid from 5
        ' gives "17", so Val returns 17. With no backtick, InStr gives 0 and the whole name is
        ' read, so Val gives 0 and the party is rejected.
        If (e.KeyCode = Windows.Forms.Keys.Enter) Then
            If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
            MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
            If Not MainForm.StrSql.Connection.State = ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' Focus moves on to CboBillType only when a Customer row matches the code.
            If Not MainForm.RSS.Read Then MsgBox("Invalid Vendor") : Exit Sub
            CboBillType.Focus()
        ElseIf (e.KeyCode = Windows.Forms.Keys.F1) Then
            With CmbParty
                .Items.Clear()
                ' The party list comes from AcHeadMaster on TranCon, skipping rows with de='Y',
                ' with each name looked up in the customer table of the MAINDB database.
                MainForm.StrSql = New SqlClient.SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
                If Not MainForm.StrSql.Connection.State = ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' R counts the rows added, so the first item is selected only when the list is not
                ' empty.
                R = 0
                While (MainForm.RSS.Read)
                    .Items.Add(IIf(Trim(MainForm.RSS.Item("CusName") & "") = "", "", Trim(MainForm.RSS.Item("CusName") & "")) & "`" & IIf(MainForm.RSS.Item("CusCode") & "" = "", "", MainForm.RSS.Item("CusCode")))
                    R += 1
                End While : MainForm.RSS.Close()
                If R > 0 Then .Text = .Items.Item(0) : .Focus() Else MsgBox("Party Name Empty")
            End With
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Str is late-bound, so any control with a backcolor property works. Pattern 1 gives the Aqua
    ''' focus colour and any other value restores White; the Enter and Leave handlers pass 1 and 0.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub TxtDcNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDcNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDcNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDcNo.KeyDown
        ' Enter calls DataLoad, and Escape skips ahead to TxtDiscount.
        If (e.KeyCode = Windows.Forms.Keys.Enter) Then
            DataLoad()
        ElseIf (e.KeyCode = Windows.Forms.Keys.Escape) Then
            TxtDiscount.Focus()
        End If
    End Sub

    Private Sub TxtDcNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDcNo.KeyPress

    End Sub

    Private Sub TxtDcNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDcNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDcNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDcNo.TextChanged

    End Sub

    Private Sub DtpDcDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDcDate.KeyDown
        ' Enter moves to the party combo, the first step of the date, party, bill type chain.
        If (e.KeyCode = Windows.Forms.Keys.Enter) Then
            CmbParty.Focus()
        End If
    End Sub

    Private Sub DtpDcDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpDcDate.ValueChanged

    End Sub

End Class
