' Sets up a gas invoice form and handles its party and DC number fields. On load it sizes the
' window, fills the fixed combo lists, and loads the branch and cash counter lists for the current
' Node_Id. It then clicks CmdAdd and starts a timer that checks the dates on MainForm. Pressing F1
' in CmbParty fills it with "name`code" entries, and pressing Enter parses that code back and
' checks it against Customer. Every query reuses MainForm.StrSql and MainForm.RSS as a shared
' command and reader.
Partial Public Class FrmGas1Invoice
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdImport As System.Windows.Forms.Button

    Private Sub FrmGas1Invoice_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Runs on every activation, so the fixed size is restored whenever the form regains focus.
        ' KeyPreview lets the form see keys before its controls do.
        Me.Width = 1024 : Me.Height = 768
        Me.KeyPreview = True
    End Sub
    Private Sub FrmGas1Invoice_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmGas1Invoice = False
        MainForm.ViewSet()
    End Sub
    Private Sub FrmGas1Invoice_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = 1024 : Me.Height = 768
        Me.KeyPreview = True
        With CboTaxType
            .Items.Clear()
            .Items.Add("LOCAL GST")
            .Items.Add("OTHERSTATE")
            .Items.Add("EXEMPTED")
            .Text = .Items(0)
        End With

        ' The formatted string is converted back to a date, so the value is today with no time
        ' part.
        DtpDcDate.Value = Now.ToString("dd/MMM/yyyy")
        ' Lists only the branch whose code matches this node's active cash counter. Doubling the
        ' quotes keeps a Node_Id containing an apostrophe inside the SQL literal.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N'" & _
                                 " and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "'" & _
                                 " and isnull(active,'')<>'N')", MainCon, "")

        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter" & _
                            " where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")

        ' If either list is empty, Exit Sub skips the rest of the setup, so CmdAdd is not clicked
        ' and the timer is never started.
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0) Else MsgBox("CashCounter Empty") : CboCashCounter.Focus() : Exit Sub
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0) Else MsgBox("Branch Name Empty") : CboBranch.Focus() : Exit Sub
        With CboBillType
            .Items.Clear()
            .Items.Add("CASH")
            .Items.Add("CREDIT")
            .Text = .Items(0)
        End With
        With CboDcType
            .Items.Clear()
            .Items.Add("REGULAR")
            .Items.Add("REPLACE")
            .Text = .Items(0)
        End With
        Call CmdAdd.PerformClick()
        SkTimer.Enabled = True
    End Sub
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Stops the timer before showing the message so further ticks do not open more boxes. End
        ' then terminates the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then SkTimer.Enabled = False : MsgBox("License Expired") : End
    End Sub

#Region "EVENTS DECLARED"

#Region "EVENTS : COMBO-BOX: CmbParty"
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is the text after the first backtick, so "ACME`125" gives 125. InStr
            ' returns 0 when there is no backtick, so Mid starts at 1 and Val reads the whole
            ' text. Text without a numeric tail gives 0 and is rejected.
            If Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
            End If
            MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))), MainCon)
            ' A nonzero State means the connection is open, so it is closed first to let Open
            ' succeed.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' Only an existing Customer row lets focus move on to CboBillType.
            If MainForm.RSS.Read = False Then MainForm.RSS.Close() : MsgBox("Invalid Vendor") : Exit Sub
            MainForm.RSS.Close()
            CboBillType.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbParty
                .Items.Clear()
                ' Reads AcHeadMaster on TranCon and takes each name from the Customer table in
                ' MAINDB, skipping rows whose de is 'Y'.
                MainForm.StrSql = New SqlClient.SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                Do While MainForm.RSS.Read
                    ' Builds "name`code", the same format the Enter branch parses. Adding "" turns
                    ' null fields into empty text.
                    .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "")) & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode"))) : R = R + 1
                Loop
                MainForm.RSS.Close()
                ' R counts the rows read. The first entry is selected only when at least one row
                ' came back.
                If R > 0 Then .Text = .Items(0) : .Focus() Else MsgBox("Party Name Empty")
            End With
        End If
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

#End Region

    ''' <summary>
    ''' Str is late bound, so any control with a backcolor property works. Pattern 1 gives the aqua
    ''' focus highlight, and any other value resets it to white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

#Region "EVENTS : TEXT-BOX: TxtDcNo"
    Private Sub TxtDcNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDcNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtDcNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDcNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter loads data through DataLoad, while Escape skips ahead to TxtRemarks.
            Call DataLoad()
        ElseIf e.KeyCode = Keys.Escape Then
            TxtRemarks.Focus()
        End If
    End Sub
    Private Sub TxtDcNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDcNo.KeyPress
    End Sub
#End Region

#End Region

End Class
