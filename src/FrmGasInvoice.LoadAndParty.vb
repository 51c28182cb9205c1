' Sets up and runs the gas invoice entry form. On load it fixes the form size, fills the fixed
' tax, bill and DC type lists, loads the branch and cash counter for this node, then starts a new
' entry and a licence timer. For the party box, F1 fills a Name`Code list and Enter checks the
' code against Customer before moving to the bill type. Entering or leaving the party and DC
' number boxes toggles their highlight through BackColorSk, and Enter on the DC number runs
' DataLoad. Queries share MainForm.StrSql and MainForm.RSS, so each use closes the connection and
' reader before the next one.
Imports System.Data.SqlClient

Partial Class FrmGasInvoice
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdImport As System.Windows.Forms.Button

    ''' <summary>
    ''' Size and KeyPreview are applied again each time the form is activated. KeyPreview lets
    ''' form-level key events see keys before the focused control.
    ''' </summary>
    Private Sub FrmGasInvoice_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Shows the main form's picture again and clears the VFrmGasInvoice flag before calling
    ''' MainForm.ViewSet.
    ''' </summary>
    Private Sub FrmGasInvoice_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmGasInvoice = False
        MainForm.ViewSet()

    End Sub

    Private Sub FrmGasInvoice_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True

        'CboTaxType Loading


        With CboTaxType
            .Items.Clear()
            .Items.Add("LOCAL GST")
            .Items.Add("OTHERSTATE")
            .Items.Add("EXEMPTED")
            ' Item 0 makes LOCAL GST the default tax type. The bill and DC type lists below also
            ' default to their first entry.
            .Text = .Items.Item(0)

        End With
        DtpDcDate.Value = Now.ToString("dd/MMM/yyyy")
        ' The branch list is limited to the branch of the active cash counter whose node_id
        ' matches Node_Id.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_Id) & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_Id) & "'", MainCon, "")


        ' An empty cash counter or branch list ends the load early. The bill and DC type lists
        ' then stay unfilled, and neither the new entry nor the timer is started. The cash counter
        ' is checked first.
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If


        With CboBillType
            .Items.Clear()
            .Items.Add("CASH")
            .Items.Add("CREDIT")
            .Text = .Items.Item(0)

        End With

        With CboDcType
            .Items.Clear()
            .Items.Add("REGULAR")
            .Items.Add("REPLACE")
            .Text = .Items.Item(0)

        End With
        ' Runs CmdAdd's click handler as if the button were clicked.
        CmdAdd.PerformClick()
        SkTimer.Enabled = True


    End Sub

    Private Sub SkTimer_Tick(sender As Object, e As EventArgs) Handles SkTimer.Tick
        ' When the main form's from date is later than its to date, the timer stops, a message is
        ' shown and End terminates the application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub CmbParty_Enter(sender As Object, e As EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(sender As Object, e As KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The party text has the form Name`Code, and the code is read after the first
            ' backtick. For "ABC`105", InStr gives 4 and Mid from 5 gives "105". With no backtick
            ' the whole text is the code, and with no number Val gives 0 and the entry is rejected.
            If Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub
            Else
                ' The query uses the same parsed code as the check above, so "ABC`105" looks up
                ' cuscode 105.
                MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) & "", MainCon)
                ' An already open connection is closed first, because Open fails on an open
                ' connection.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader

                ' The reader is closed on both paths, so the shared connection can be reused.
                If MainForm.RSS.Read = False Then
                    MainForm.RSS.Close()
                    MsgBox("Invalid Vendor")
                    Exit Sub
                End If
                MainForm.RSS.Close()
                CboBillType.Focus()
            End If

        ElseIf e.KeyCode = Keys.F1 Then
            With CmbParty
                .Items.Clear()
                'Fill Cp Name and Cp Code
                MainForm.StrSql = New SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)

                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader

                ' R counts the rows added. Zero rows shows the empty message and leaves the list
                ' cleared.
                R = 0
                While MainForm.RSS.Read
                    ' Each item is built as Name`Code, the form that the Enter branch parses. A
                    ' blank name still gives a usable item such as "`105".
                    .Items.Add(IIf(Trim(MainForm.RSS!CusName & "") = "", "", Trim(MainForm.RSS!CusName & "")) & "`" & IIf(MainForm.RSS!CusCode & "" = "", "", MainForm.RSS!CusCode))
                    R = R + 1
                End While
                MainForm.RSS.Close()
                If R > 0 Then
                    .Text = .Items.Item(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub

    Private Sub CmbParty_Leave(sender As Object, e As EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Pattern 1 sets aqua and any other value sets white. Str is late-bound, so any control with a
    ''' BackColor property can be passed.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub TxtDcNo_Enter(sender As Object, e As EventArgs) Handles TxtDcNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDcNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtDcNo.KeyDown
        ' Enter loads data for the typed DC number, and Escape moves focus to the remarks box.
        If e.KeyCode = Keys.Enter Then
            DataLoad()

        ElseIf e.KeyCode = Keys.Escape Then
            TxtRemarks.Focus()
        End If
    End Sub

    Private Sub TxtDcNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDcNo.KeyPress
    End Sub

    Private Sub TxtDcNo_Leave(sender As Object, e As EventArgs) Handles TxtDcNo.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
