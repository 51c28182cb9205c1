' Handles the form for receiving empty cylinders. On load it fixes the window size, fills the
' branch and cash counter lists for this machine's node and starts a date-check timer. The user
' then moves by Enter from DC number to DC date to party to vehicle. Serial numbers typed into
' TxtSLNo are looked up and added as rows to the Msf grid. An unknown serial can open the
' new-cylinder frame. Fields are highlighted in aqua while they hold focus.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmEmptyReceive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every activation, so the form is resized to 1024x768 at the top-left corner again
    ''' each time it regains focus.
    ''' </summary>
    Private Sub FrmEmptyReceive_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Puts the main form back in view and clears VFrmEmptyReceive, so the main form knows this
    ''' form is no longer open.
    ''' </summary>
    Private Sub FrmEmptyReceive_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmEmptyReceive = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmEmptyReceive_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        SkTimer.Enabled = True
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        ' Turning Now into a date-only string and back sets the DC date to today with no time
        ' part.
        DtpDcDate.Value = CDate(Now.ToString("dd/MMM/yyyy"))

        ' The branch list holds only the branch whose code matches the active cash counter for
        ' this Node_Id. Quotes in the node id are doubled.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_Id), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_Id), "'", "''") & "'", MainCon, "")

        ' The cash counter is checked before the branch, so when no counter exists the branch
        ' check never runs.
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
    End Sub

    ''' <summary>
    ''' Compares the two dates on the main form on each tick. If the from-date is later than the
    ''' to-date, it stops the timer, shows a message and ends the application.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The party text is expected as "Name`Code", the format built by the F1 branch below. Enter
    ''' checks that code, and F1 reloads the list.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Takes the text after the backtick as the code. For example, "ABC`42" gives InStr 4,
            ' Mid from 5, "42", Val 42. With no backtick InStr is 0, so the whole name goes to Val
            ' and gives 0, which counts as invalid.
            If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
            Else
                MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), (InStr(Trim(CmbParty.Text), "`") + 1)))) & "", MainCon)
                ' State is nonzero for any state other than Closed, so an open shared connection
                ' is closed first and Open does not fail.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.Read() = False Then
                    MainForm.RSS.Close()
                    MsgBox("Invalid Vendor")
                    Exit Sub
                End If
                MainForm.RSS.Close()
                ' A valid customer code moves focus to the vehicle field, the next step in the
                ' Enter chain.
                TxtVehicle.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbParty
                .Items.Clear()
                ' Party codes come from AcHeadMaster on TranCon, skipping rows where de is 'Y'.
                ' Names are looked up in the customer table of MAINDB.
                MainForm.StrSql = New SqlCommand("select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", TranCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                Do While MainForm.RSS.Read
                    ' Each item is built as name, backtick, code, matching the parse used on
                    ' Enter. A null name or code becomes an empty piece.
                    .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "")) & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode")))
                    R = R + 1
                Loop
                MainForm.RSS.Close() ' frees TranCon for the save's transaction
                If R > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' Str is late-bound, so any control with a BackColor property works. Pattern 1 gives aqua and
    ''' any other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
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
        If e.KeyCode = Keys.Enter Then
            DtpDcDate.Focus()
        End If
    End Sub

    Private Sub TxtDcNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDcNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDcNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDcNo.TextChanged

    End Sub


    Private Sub DtpDcDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDcDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbParty.Focus()
        End If
    End Sub

    Private Sub DtpDcDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpDcDate.ValueChanged


    End Sub
    Private Sub TxtSLNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSLNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSLNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSLNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty serial means entry is finished, so focus moves on to MSFEmpty.
            If Trim(TxtSLNo.Text) = "" Then MSFEmpty.Focus() : Exit Sub
            ' Row 0 is the header, because the duplicate scan starts at 1. A count of 31 therefore
            ' means 30 items are already listed.
            If Msf.Rows.Count > 30 Then MsgBox("Maximum DC Item Over") : Exit Sub
            Dim RsD As SqlDataReader
            ' Only active sub-products whose TAGED is 'N' and whose name equals the typed serial
            ' are found. Product and tag type names come from subqueries.
            RsD = SKDATA("Select  (Select ProName from Product where Procode=D.ProCode) TypeName,(Select Type from TagType where TagTypeCode=D.TagType) GasName,* from SubProduct D where SubProName='" & Replace(Trim(TxtSLNo.Text), "'", "''") & "' and isnull(Active,'')<>'N' AND ISNULL(TAGED,'')='N' ", MainCon)
            If RsD.Read Then
                With Msf
                    For I As Integer = 1 To .Rows.Count - 1
                        ' Duplicates are matched on SubCode in column 4, not on the serial text.
                        If Val(Trim(.Item(I, 4))) = Val(Trim(RsD("SubCode") & "")) Then
                            RsD.Close()
                            MsgBox("This Serial_No Already Exist at Line " & I)
                            TxtSLNo.SelectionStart = 0
                            TxtSLNo.SelectionLength = Len(TxtSLNo.Text)
                            Exit Sub
                        End If
                    Next
                    ' Columns hold line number, serial, product name, tag type name, SubCode,
                    ' ProCode and TagType.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = .Row
                    .Item(.Row, 1) = Trim(RsD("SubProName") & "")
                    .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                    .Item(.Row, 2) = Trim(RsD("TypeName") & "")
                    .Cols(2).TextAlign = TextAlignEnum.LeftCenter
                    .Item(.Row, 3) = Trim(RsD("GasName") & "")
                    .Cols(3).TextAlign = TextAlignEnum.LeftCenter
                    .Item(.Row, 4) = Val(Trim(RsD("SubCode") & ""))
                    .Item(.Row, 5) = Val(Trim(RsD("ProCode") & ""))
                    .Item(.Row, 6) = Val(Trim(RsD("TagType") & ""))
                    RsD.Close()
                    .TopRow = .Row
                    TxtSLNo.Text = ""
                    TxtSLNo.Focus()
                End With
            Else
                ' The default button is No, so pressing Enter at this prompt declines adding a new
                ' cylinder.
                If MsgBox("Invalid Serial_No Are You Allow New Cylinder", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "M.Ravi") = MsgBoxResult.No Then
                    RsD.Close()
                    TxtSLNo.SelectionStart = 0
                    TxtSLNo.SelectionLength = Len(TxtSLNo.Text)
                    Exit Sub
                Else
                    RsD.Close()
                    FrameNewCylinder.Visible = True
                    FrameNewCylinder.Refresh()
                    CboProduct.Focus()
                    ' Sends F4 to CboProduct so its dropdown opens at once.
                    SendKeys.Send("{F4}")
                End If
            End If
        End If
    End Sub
    Private Sub TxtSLNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSLNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtSLNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSLNo.TextChanged

    End Sub
End Class
