' Sets up a bulk invoice entry form: on load it fills the branch and cash-counter combos for this
' node, fixed tax, bill and DC type lists, and starts a timer that ends the application once the
' main form's from date passes its to date. The party combo holds "name`code" items listed by F1,
' and Enter checks the code against Customer before focus moves to bill type. Enter, Escape and
' focus handlers chain the fields in order: date, party, bill type, then DC number, whose Enter
' runs DataLoad.
Imports System.Data.SqlClient
Partial Public Class FrmBulkInvoice
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button

    Private Sub FrmBulkInvoice_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Runs on every activation, so the fixed 1024x768 size and key preview are re-applied even
        ' if the form was resized meanwhile.
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
    End Sub

    Private Sub FrmBulkInvoice_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing shows the main form's picture again, clears the flag VFrmBulkInvoice and calls
        ' ViewSet.
        MainForm.Picture1.Visible = True : VFrmBulkInvoice = False : MainForm.ViewSet()
    End Sub

    Private Sub FrmBulkInvoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024 : Me.Height = 768 : SkTimer.Enabled = True : Me.KeyPreview = True
        DtpDcDate.Value = Now.ToString("dd/MMM/yyyy")
        ' Only the branch tied to this node's active cash counter is listed; isnull treats a null
        ' Active as active, so only an explicit 'N' hides a row.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        With CboTaxType
            .Items.Clear()
            .Items.Add("LOCAL GST")
            .Items.Add("OTHERSTATE")
            .Items.Add("EXEMPTED")
            .Text = .Items(0)
        End With
        ' Runs the Add button's Click handler before the cash counter and branch combos get their
        ' defaults.
        CmdAdd.PerformClick()
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")
        ' With no cash counter the handler exits here, leaving branch, bill type and DC type
        ' without defaults.
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items.Item(0) Else MsgBox("CashCounter Empty") : CboCashCounter.Focus() : Exit Sub
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items.Item(0) Else MsgBox("Branch Name Empty") : CboBranch.Focus() : Exit Sub
        With CboBillType
            .Items.Clear()
            .Items.Add("CASH")
            .Items.Add("CREDIT")
            .Text = .Items.Item(0)
        End With
        With CboDcType
            .Items.Clear()
            .Items.Add("REGULAR")
            .Text = .Items.Item(0)
        End With
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then SkTimer.Enabled = False : MsgBox("License Expired") : End
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is the text after the backtick: "ACME`125" gives 125. With no backtick
            ' InStr returns 0, Mid starts at 1 and Val reads the whole text, so "ACME" gives 0 and
            ' is rejected.
            If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
            MainForm.StrSql = New SqlCommand("select * from Customer" & " where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
            ' Closing an already open shared connection first keeps the Open below from failing.
            If MainForm.StrSql.Connection.State = ConnectionState.Closed Then Else MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' An unknown code keeps focus in the party combo; a match moves on to bill type.
            If MainForm.RSS.Read = False Then MsgBox("Invalid Vendor") : Exit Sub
            CboBillType.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbParty
                .Items.Clear()

                ' F1 lists account heads not marked de='Y', taking each name from the customer
                ' table in MAINDB through the TranCon connection.
                MainForm.StrSql = New SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
                If MainForm.StrSql.Connection.State = ConnectionState.Closed Then Else MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                While MainForm.RSS.Read
                    ' Items are built as name`code, the same shape the Enter branch parses; a
                    ' missing name still yields "`125".
                    .Items.Add(IIf(Trim(MainForm.RSS!CusName & "") = "", "", Trim(MainForm.RSS!CusName & "")) & "`" & IIf(MainForm.RSS!CusCode & "" = "", "", MainForm.RSS!CusCode))
                    R = R + 1
                End While
                ' R counts the rows read, so an empty result shows a message instead of selecting
                ' the first item.
                If R > 0 Then .Text = .Items.Item(0) : .Focus() : Exit Sub Else MsgBox("Party Name Empty") : Exit Sub
            End With
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        ' Pattern 1 highlights in aqua and any other value restores white; BackColor is set
        ' late-bound, so any control passed as Object works.
        If Pattern = 1 Then Str.backcolor = Color.Aqua Else Str.backcolor = Color.White
    End Sub
    Private Sub TxtDcNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDcNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDcNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDcNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter loads data for the DC number; Escape skips ahead to the discount field.
            DataLoad()
        ElseIf e.KeyCode = Keys.Escape Then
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

    Private Sub DtpDcDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDcDate.KeyDown
        ' Enter moves from the date to the party combo, the next field in the entry order.
        If e.KeyCode = Keys.Enter Then CmbParty.Focus()
    End Sub

    Private Sub DtpDcDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpDcDate.ValueChanged
    End Sub
End Class
