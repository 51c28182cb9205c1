' A Windows form for entering and viewing delivery challans ("DC"). The user picks a party and
' types serial numbers and quantities. Each serial is checked against SubProduct and added as a
' row in the Msf grid. Pressing Enter on the reference number calls Save. Save waits for the
' BControl counter row to be unlocked, opens a SqlClient transaction and an ADO transaction, and
' reserves the next numbers under an update lock. It then inserts one GASDC row per grid line,
' commits, and writes a small print file. A separate view panel lists GasDc rows by date range and
' optional filters, and lets the user soft-delete a challan after giving a reason.
Imports System.Data.SqlClient
Public Class FrmBulkDC
    ''' <summary>
    ''' Entmode is set to 1 by CmdAdd_Click. Save asks "Save" when it is 1 and "Edit" when it is 2.
    ''' With any other value, such as 0 before Add has run, no prompt appears and Save reports that
    ''' nothing was saved. StrColumn and StrInsert are rebuilt for each grid row inside Save.
    ''' </summary>
    Dim Entmode As Integer, StrColumn As String
    ''' <summary>
    ''' R counts the items loaded into a party combo by the F1 handlers. Save declares its own local
    ''' R, which hides this field inside Save.
    ''' </summary>
    Dim StrInsert As String, skcon As String, R As Integer
    ''' <summary>
    ''' TRANS is opened on TranCon in Save and is committed or rolled back at label L1 in the same
    ''' method.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    ''' <summary>
    ''' Runs every time the form gains focus, so the fixed 1024x768 size is restored even after the
    ''' user resizes or minimizes the form.
    ''' </summary>
    Private Sub FrmBulkDC_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1024
        Me.Height = 768
        KeyPreview = True
    End Sub
    ''' <summary>
    ''' Runs only on a real close. It shows the main form's picture again, clears the
    ''' conset.VFrmBulkDC flag and refreshes the main form's view.
    ''' </summary>
    Private Sub FrmBulkDC_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
        conset.VFrmBulkDC = False
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Loads only the branch that owns this Node_Id's active cash counter, and only that node's
    ''' cash counters, then selects the first entry of each. If either list is empty, the handler
    ''' shows a message and stops early.
    ''' </summary>
    Private Sub FrmBulkDC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        SkTimer.Enabled = True
        KeyPreview = True
        ' The formatted string is converted back to a Date, so the picker starts at today with no
        ' time part.
        DtpDcDate.Value = Now.ToString("dd/MMM/yyyy")
        CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" + Trim(Node_Id) + "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = conset.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" + Trim(Node_Id) + "'", MainCon, "")
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty") : CboCashCounter.Focus() : Exit Sub
        End If
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty") : CboBranch.Focus() : Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' On every tick, the whole application ends with a message when the main form's from-date is
    ''' later than its to-date. The End statement stops the process at once, so FormClosed does not
    ''' run.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired") : End
        End If
    End Sub
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' A party entry has the form "Name`Code", and the code is the part after the backtick.
    ''' Example: for "ABC TRADERS`125", InStr finds the backtick and Mid returns "125", so Val gives
    ''' 125. If there is no backtick, InStr returns 0 and Mid returns the whole text, so
    ''' Val("ABC...") is 0 and the entry is rejected.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Return Then
            If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & "", conset.MainCon)

            ' The connection is closed before it is reopened, because the previous reader stored
            ' in MainForm.RSS may still hold it open. The new reader is kept in MainForm.RSS for
            ' the next caller to close.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' On an unknown code, focus stays on the party box. On a match, entry moves on to the
            ' serial number.
            If Not MainForm.RSS.Read Then MsgBox("Invalid Vendor") : Exit Sub
            TxtSLNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbParty
                .Items.Clear()
                MainForm.StrSql = New SqlCommand("select (select CusName from " & conset.MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", conset.TranCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader : R = 0
                While MainForm.RSS.Read
                    ' Builds the same "Name`Code" text that the Enter branch and Save parse. A
                    ' blank name gives "`125".
                    .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "")) & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode")))
                    R += 1
                End While
                ' R is reset before the loop, so it counts only this load. When at least one party
                ' was found, the first one is shown.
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
    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Paints the control Aqua when Pattern is 1 and White for any other value. The late-bound
    ''' BackColor call lets every Enter and Leave handler pass its sender straight through.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then Str.backcolor = Color.Aqua Else Str.backcolor = Color.White
    End Sub
    Private Sub TxtDcNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDcNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtDcNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDcNo.KeyDown
        ' Enter moves focus through the header fields in this order: DC number, date, party,
        ' serial number.
        If e.KeyCode = Keys.Return Then DtpDcDate.Focus()
    End Sub
    Private Sub TxtDcNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDcNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtDcNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDcNo.TextChanged

    End Sub
    Private Sub DtpDcDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDcDate.KeyDown
        If e.KeyCode = Keys.Return Then CmbParty.Focus()
    End Sub
    Private Sub DtpDcDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpDcDate.ValueChanged

    End Sub

    Private Sub TxtSLNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSLNo.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' A blank serial number ends item entry and moves on to the vehicle field. Rows.Count includes
    ''' the header row, so a value above 30 means 30 items are already in the grid.
    ''' </summary>
    Private Sub TxtSLNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSLNo.KeyDown
        Dim RSS As SqlClient.SqlDataReader
        If e.KeyCode = Keys.Return Then
            If Trim(TxtSLNo.Text) = "" Then TxtVehicle.Focus() : Exit Sub
            If Msf.Rows.Count > 30 Then MsgBox("Maximum DC Item Over") : Exit Sub
            ' This check only validates the serial. The product must be active and tagged
            ' (TAGED='Y'). The grid row itself is added by TxtQty_KeyDown after the quantity is
            ' entered, and that handler repeats this same lookup.
            RSS = SKDATA("Select  (Select ProName from Product where Procode=D.ProCode) TypeName,(Select Type from TagType where TagTypeCode=D.TagType) GasName,* from SubProduct D where SubProName='" & Replace(Trim(TxtSLNo.Text), "'", "''") & "' and isnull(Active,'')<>'N' AND ISNULL(TAGED,'')='Y' ", conset.MainCon)
            If RSS.Read Then
                TxtQty.Focus()
            Else
                ' Selects the whole text so the user can retype the serial over it.
                MsgBox("Invalid Liquid") : RSS.Close() : TxtSLNo.SelectionStart = 0 : TxtSLNo.SelectionLength = Len(TxtSLNo.Text)
            End If
        ElseIf e.KeyCode = Keys.F1 Then

        End If
    End Sub
    Private Sub TxtSLNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSLNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtSLNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSLNo.TextChanged

    End Sub
    ''' <summary>
    ''' Grid keys: E replaces the serial on the current row, Delete removes the current row and
    ''' renumbers the rest, and Escape returns to serial entry.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim i As Integer, RSS As SqlClient.SqlDataReader
        If e.KeyCode = Keys.E Then
            If MsgBox("Confirm Edit", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro") = MsgBoxResult.Yes Then
                With Msf
                    ' Unlike the add path, this lookup does not require TAGED='Y'. The InputBox
                    ' text is trimmed and its quotes are doubled before it goes into the query.
                    RSS = SKDATA("Select  (Select ProName from Product where Procode=D.ProCode) TypeName,(Select Type from TagType where TagTypeCode=D.TagType) GasName,* from SubProduct D where SubProName='" & Replace(Trim(InputBox("Enter The SerialNo")), "'", "''") & "' and isnull(Active,'')<>'N'", conset.MainCon)
                    If RSS.Read Then
                        ' The duplicate check covers every data row, including the row being
                        ' edited. Typing that row's own serial again is therefore reported as
                        ' already existing.
                        For i = 1 To .Rows.Count - 1
                            If Val(Trim(.Item(i, 4))) = Val(Trim(RSS("SubCode") & "")) Then
                                MsgBox("This Serial_No Already Exist at Line " & i) : Exit Sub
                            End If
                        Next
                        ' Columns 0 to 6 of the current row are overwritten. The quantity in
                        ' column 7 is kept.
                        .Row = .Row
                        .Item(.Row, 0) = .Row
                        .Item(.Row, 1) = Trim(RSS("SubProName") & "")
                        .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        .Item(.Row, 2) = Trim(RSS("TypeName") & "")
                        .Cols(2).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        .Item(.Row, 3) = Trim(RSS("GasName") & "")
                        .Cols(3).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        .Item(.Row, 4) = Val(Trim(RSS("SubCode") & ""))
                        .Item(.Row, 5) = Val(Trim(RSS("ProCode") & ""))
                        .Item(.Row, 6) = Val(Trim(RSS("TagType") & ""))
                    Else
                        MsgBox("Invalid Serial_No")
                        RSS.Close()
                    End If
                End With
            End If
        ElseIf e.KeyCode = Keys.Delete Then
            If MsgBox("Confirm Delete", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro") = MsgBoxResult.Yes Then
                ' After the row is removed, calc renumbers column 0, so the line numbers saved as
                ' IntLineSet stay consecutive.
                Msf.Rows.Remove((Msf.Row))
                Call calc()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            TxtSLNo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Writes 1..n into column 0 of the data rows and skips header row 0. Example: after row 2 of 3
    ''' is deleted, the remaining rows are numbered 1 and 2.
    ''' </summary>
    Private Sub calc()
        Dim intI As Integer
        With Msf
            For intI = 1 To .Rows.Count - 1
                .Item(intI, 0) = intI
            Next
        End With
    End Sub

    Private Sub TxtVehicle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVehicle.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtVehicle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVehicle.KeyDown
        ' Enter moves from vehicle to reference number, and Enter on the reference number starts
        ' Save.
        If e.KeyCode = Keys.Return Then TxtRefNo.Focus()
    End Sub
    Private Sub TxtVehicle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVehicle.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRefNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRefNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRefNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRefNo.KeyDown
        If e.KeyCode = Keys.Return Then Save()
    End Sub
    ''' <summary>
    ''' Validates the input, confirms with the user, and reserves numbers from BControl. It then
    ''' inserts one GASDC row per grid line inside TRANS and the ADO transaction, and on success
    ''' commits both, writes the print file and resets the form. Any runtime error goes to L1, where
    ''' the user can retry from L0 or roll back.
    ''' </summary>
    Private Sub Save()
        Dim i As Integer, ii As Integer, RecIssNo As Long, RefNo As Double, RSS1 As SqlClient.SqlDataReader, Lok As String
        Dim StrSql1 As SqlCommand, YearControl As String, R As String, Lok1 As Integer, L As Integer
        Dim MyRecordSet As New ADODB.Recordset
        ' The party must parse to a nonzero code, using the same backtick rule as
        ' CmbParty_KeyDown.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Invalid Party Name") : Exit Sub
        ' The challan date may not be later than the server date held on the main form.
        If DtpDcDate.Value > MainForm.DtpServerDate.Value Then MsgBox("Not Accept Future Date ") : DtpDcDate.Focus() : Exit Sub
        ' A single row means only the header is present, so there are no items.
        If Msf.Rows.Count = 1 Then MsgBox("Invalid DC Items") : Exit Sub
        Lok = ""
        ' The MsgBoxResult is stored in a String, so Yes becomes "6" (MsgBoxResult.Yes is 6). This
        ' is why the check below uses Val(Lok) = 6.
        If Entmode = 1 Then Lok = MsgBox("Do You Want Save", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "S.SOLSATRO")
        If Entmode = 2 Then Lok = MsgBox("Do You Want Edit", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "S.SOLSATRO")
        If Val(Lok) = 6 Then
            ' Every runtime error from here until both commits jumps to L1. L1 is also reached
            ' normally, and an empty Err.Description there means success.
            On Error GoTo L1
            StrSql1 = New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl", conset.MainCon)
' Label L0 is the retry target used by the error handler. L = 0 tells the handler that no
' transaction has been started yet.
L0:
            L = 0
            Lok1 = 0
            ' Polls BControl until a row with Lok not equal to 'Y' appears. Another station sets
            ' Lok='Y' while it saves. After 1000 failed polls, each further failed poll asks the
            ' user; Yes keeps polling and No abandons the save.
            Do
                RSS1 = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", conset.TranCon)
                If RSS1.Read Then
                    ' The RefNo and YearControl read here are replaced inside the transaction
                    ' below, so this read only acts as the wait gate.
                    If Not RSS1("RefNo") Is DBNull.Value Then RefNo = RSS1("RefNo")
                    YearControl = IIf(RSS1("YearControl") & "" = "", "", RSS1("YearControl"))
                    If Not RSS1.IsClosed Then RSS1.Close()
                    Exit Do
                Else
                    If Not RSS1.IsClosed Then RSS1.Close()
                    Lok1 += 1
                    If Lok1 < 1000 Then
                    Else
                        R = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
                        If R = 6 Then
                        Else
                            MsgBox("Sorry this Record Not Save") : Exit Sub
                        End If
                    End If
                End If
            Loop
            ' Both transactions start together and must end together. L = 1 lets the handler at L1
            ' know that they need rolling back.
            TRANS = TranCon.BeginTransaction() : ADOMainCon.BeginTrans()
            L = 1
            If StrSql1.Connection.State <> ConnectionState.Closed Then StrSql1.Connection.Close()
            ' Counters are read from TRANDB's BControl inside TRANS with an update lock, so a second
            ' station waits here until this one commits.
            StrSql1 = New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl", conset.MainCon)
            ' New numbers are the stored values plus one. Example: DCNO 41 and RefNo 99 give
            ' RecIssNo 42 and RefNo 100. With no row or NULL values, the defaults are RecIssNo 1
            ' and RefNo 0.
            StrSql1.Connection.Open() : StrSql1.ExecuteNonQuery() : MainForm.RSS = New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl with (updlock)", conset.TranCon, TRANS).ExecuteReader
            RecIssNo = 1 : RefNo = 0 : YearControl = ""
            If MainForm.RSS.Read Then
                If Not MainForm.RSS("DCNO") Is DBNull.Value Then RecIssNo = MainForm.RSS("DCNO") + 1
                If Not MainForm.RSS("RefNo") Is DBNull.Value Then RefNo = MainForm.RSS("RefNo") + 1
                YearControl = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
            End If : If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
            ' Every statement sent through StrSqlT is bound to TRANS, so the counter update and
            ' the inserts commit or roll back as one unit.
            MainForm.StrSqlT = New SqlCommand("select * from BControl", conset.TranCon)
            MainForm.StrSqlT.Transaction = TRANS

            ' In edit mode (Entmode 2) the counters and the lock flag are not written back.
            If Entmode = 2 Then GoTo 1
            ' Marks BControl as busy, which makes other stations' polling loops wait. It also
            ' stores the numbers reserved for this save.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & RefNo & ",DCNO=" & RecIssNo
            MainForm.StrSqlT.ExecuteNonQuery()
1:
            With Msf
                ' Rows whose hidden SubCode column is 0 or blank are skipped.
                For i = 1 To .Rows.Count - 1
                    If Val(Trim(.Item(i, 4) & "")) > 0 Then
                        ' The column list and the value list are built in parallel. Each added
                        ' column needs its value in the same position, and only the last pair
                        ' (RecIss) is written without a trailing comma.
                        StrColumn = "CusCode," : StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))
                        StrColumn += "RDate," : StrInsert += ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn += "DCNO," : StrInsert += "'" & Replace(Trim(TxtDcNo.Text), "'", "''") & "',"
                        ' BillNo is "DC" + the cash counter code + RecIssNo + "-" + YearControl +
                        ' the branch code. Example: counter code 3, RecIssNo 42, YearControl "A"
                        ' and branch 2 give "DC342-A2".
                        StrColumn += "BillNo," : StrInsert += "'DC" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RecIssNo) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                        StrColumn += "BType," : StrInsert += "'DC',"
                        StrColumn += "flag," : StrInsert += "'DC',"
                        StrColumn += "RefNo," : StrInsert += RefNo & ","
                        StrColumn += "RecIssNo," : StrInsert += RecIssNo & ","
                        StrColumn += "YearControl," : StrInsert += "'" & YearControl & "',"
                        StrColumn += "Vehicle," : StrInsert += "'" & Replace(Trim(TxtVehicle.Text), "'", "''") & "',"
                        StrColumn += "ReferNo," : StrInsert += "'" & Replace(Trim(TxtRefNo.Text), "'", "''") & "',"
                        ' The serial, type and gas names are stored in upper case, with quotes
                        ' doubled.
                        StrColumn += "SerialNo," : StrInsert += "'" & UCase(Replace(Trim(.Item(i, 1) & ""), "'", "''")) & "',"
                        StrColumn += "TypeName," : StrInsert += "'" & UCase(Replace(Trim(.Item(i, 2) & ""), "'", "''")) & "',"
                        StrColumn += "GasName," : StrInsert += "'" & UCase(Replace(Trim(.Item(i, 3) & ""), "'", "''")) & "',"
                        StrColumn += "SubCode," : StrInsert += Val(Trim(.Item(i, 4) & "")) & ","
                        StrColumn += "ProCode," : StrInsert += Val(Trim(.Item(i, 5) & "")) & ","
                        StrColumn += "TagType," : StrInsert += Val(Trim(.Item(i, 6) & "")) & ","
                        ' IntLineSet is the row number from column 0, which calc keeps
                        ' consecutive.
                        StrColumn += "IntLineSet," : StrInsert += Val(Trim(.Item(i, 0) & "")) & ","
                        ' The quantity from column 7 is stored with three decimals. Example: 12.5
                        ' becomes 12.500.
                        StrColumn += "Weight," : StrInsert += Format(Val(Trim(.Item(i, 7) & "")), "0.000") & ","
                        StrColumn += "Node_Id," : StrInsert += "'" & Node_Id & "',"
                        StrColumn += "CashCounterCode," : StrInsert += "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"
                        StrColumn += "Branch," : StrInsert += Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                        StrColumn += "updated," : StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn += "upstaff," : StrInsert += Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                        StrColumn += "uptime," : StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn += "edi," : StrInsert += "'N',"
                        StrColumn += "de," : StrInsert += "'N',"
                        StrColumn += "ProjectCode," : StrInsert += 16 & ","
                        StrColumn += "EntryPoint," : StrInsert += "'DCENTRY',"
                        StrColumn += "RecIss" : StrInsert += "'I'"

                        MainForm.StrSqlT.CommandText = "insert into GASDC(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()
                        ' The Lok reset is part of TRANS, so it becomes visible to other stations
                        ' only when this save commits, and it is undone on rollback.
                        MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If
                Next
            End With
' Reached both after an error and at the normal end of the loop. An empty Err.Description means no
' error occurred.
L1:
            If Trim(Err.Description) <> "" Then
                ' Yes rolls back any open transactions and retries from L0, which reserves fresh
                ' numbers. No rolls back and leaves the form as it is.
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Err.Description = ""
                    If L = 1 Then
                        TRANS.Rollback() : ADOMainCon.RollbackTrans()
                    End If
                    Err.Description = "" : GoTo L0
                Else
                    Err.Description = "" : TRANS.Rollback() : ADOMainCon.RollbackTrans()
                End If
            Else
                ' The SqlClient transaction is committed before the ADO one. The error handler is
                ' then switched off, so a failure while printing cannot jump back to L1.
                TRANS.Commit() : ADOMainCon.CommitTrans()
                On Error GoTo 0
                MsgBox("DC IssueNo : " & RecIssNo, MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "S.Solsatro")
                ' OpenMode.Output replaces the file on each save. Each label is padded to 12
                ' characters so the colons line up: "RefNo" + 7 spaces, "RecIssNo" + 4,
                ' "YearControl" + 1.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNo))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(RecIssNo))
                PrintLine(1, "BillType" & Space(4) & ":" & "J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YearControl))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpDcDate.Value, "dd/MMM/yyyy"))
                FileClose(1)
                ' Resets the form for the next challan and sets Entmode back to 1.
                CmdAdd_Click(CmdAdd, SKClick)
            End If
        Else
            MsgBox("No Record Save")
        End If
    End Sub


    Private Sub TxtRefNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRefNo.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Shows the view panel over the entry area and queries GasDc on its own connection to TranStr.
    ''' Only rows not marked deleted, inside the chosen date range and with a nonzero weight are
    ''' listed.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        With FrameView
            .Visible = True : .Left = 4 : .Top = 66 : .Height = 917 : .Width = 994 : .Refresh()
        End With
        Dim SCON As New SqlClient.SqlConnection : SCON.ConnectionString = TranStr : SCON.Open()
        Dim SDA As SqlClient.SqlDataAdapter, DS As DataSet, STR As String, i As Integer
        STR = "select convert(varchar, Rdate, 103) RecDate,DCNo,SerialNo LiquidName,Weight QTY,GasName,(select Top 1 cusname from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode and ISNULL(de,'')<>'Y') CusName,Vehicle,ReferNo,BillNo,RecIssNo,RefNo,YearControl,Branch,SubCode,TagType,ProCode,CusCode,RDate from GasDc D where ISNULL(De,'')<>'Y' and Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(Weight,0)<>0 "
        ' Each filter is added only when it is filled in. A party code of 0, or text with no
        ' backtick, means all parties.
        If Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) <> 0 Then STR += " and cusCode =" & Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) & " "
        If Trim(TxtVDCNo.Text) <> "" Then STR += " and DCNo ='" & Replace(Trim(TxtVDCNo.Text), "'", "''") & "' "
        If Trim(TxtVRefNo.Text) <> "" Then STR += " and ReferNo ='" & Replace(Trim(TxtVRefNo.Text), "'", "''") & "' "
        If Trim(TxtVSLNo.Text) <> "" Then STR += " and SerialNo ='" & Replace(Trim(TxtVSLNo.Text), "'", "''") & "' "
        If Trim(TxtVVehicle.Text) <> "" Then STR += " and Vehicle ='" & Replace(Trim(TxtVVehicle.Text), "'", "''") & "' "
        STR += " order by Rdate,CusName,CusCode,SerialNo,RecIssNo "
        ' The table name includes Node_Id.
        SDA = New SqlClient.SqlDataAdapter(STR, SCON) : DS = New DataSet : SDA.Fill(DS, "RENRIVIKBulkDCView" & Node_Id)

        With DataProduct.ColumnHeadersDefaultCellStyle : .Alignment = DataGridViewContentAlignment.TopLeft : .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point) : End With
        With DataProduct.DefaultCellStyle : .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point) : End With

        ' Column 8 (BillNo) and the columns from 10 onward (RefNo through RDate) are hidden. They
        ' stay in the data because the delete handler reads them by name.
        With DataProduct : .DataSource = Nothing : .RowsDefaultCellStyle.BackColor = Color.PowderBlue : .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige : .DataSource = Nothing : .DataSource = DS.Tables("RENRIVIKBulkDCView" & Node_Id) : .Refresh()
            .Columns(0).Width = 100
            .Columns(1).Width = 100
            .Columns(2).Width = 200
            .Columns(3).Width = 150
            .Columns(4).Width = 150
            .Columns(5).Width = 250
            .Columns(6).Width = 150
            .Columns(7).Width = 150
            .Columns(8).Visible = False
            .Columns(9).Width = 100
            For i = 10 To .ColumnCount - 1
                .Columns(i).Visible = False
            Next
        End With
    End Sub
    ''' <summary>
    ''' Escape hides the view panel. Delete soft-deletes the challan of the selected row once a
    ''' reason is given.
    ''' </summary>
    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        Dim Reason As String, Lok As Integer
        If e.KeyCode = Keys.Escape Then FrameView.Visible = False : Exit Sub
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Confirm Delete", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro") = MsgBoxResult.Yes Then
                Reason = InputBox("Delete Reason", "S.Solsatro")
                ' The trimmed reason must be at least 10 characters long.
                If Len(Trim(Reason)) < 10 Then MsgBox("Reason Minimum 10 Letters") : Exit Sub

                ' Rows are matched on RefNo, RecIssNo, Branch, YearControl, RDate, BillNo and
                ' CusCode. Every line saved in one Save shares these values, so every line of that
                ' challan is marked de='Y', not just the selected row.
                Lok = SKCREATE("Update GasDC set Transfered='',DelReason='" & Replace(Trim(Reason), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataProduct.Item("RefNo", DataProduct.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataProduct.Item("RecIssNo", DataProduct.CurrentRow.Index).Value) & " and Branch=" & Val(DataProduct.Item("Branch", DataProduct.CurrentRow.Index).Value) & " and YearControl='" & Trim(DataProduct.Item("YearControl", DataProduct.CurrentRow.Index).Value) & "' and RDate='" & Format(DataProduct.Item("RDate", DataProduct.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and BillNo='" & Trim(DataProduct.Item("BillNo", DataProduct.CurrentRow.Index).Value) & "' and CusCode=" & Trim(DataProduct.Item("CusCode", DataProduct.CurrentRow.Index).Value) & " ", conset.TranCon)
                ' The result of SKCREATE is stored as an Integer and compared with True. On
                ' success, the list is reloaded so the deleted rows disappear.
                If Lok = True Then
                    MsgBox("Delete Success") : CmdView_Click(CmdView, SKClick)
                Else : MsgBox("Fail Kindly ReTry") : End If
            End If
        End If
    End Sub
    Private Sub CmbEParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbEParty.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Uses the same "Name`Code" parsing as CmbParty. A zero code here means "no party filter" and
    ''' simply moves on to the serial filter.
    ''' </summary>
    Private Sub CmbEParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbEParty.KeyDown
        If e.KeyCode = Keys.Return Then
            If Val(Trim(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1))) = 0 Then TxtVSLNo.Focus() : Exit Sub
            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1))) & "", conset.MainCon)

            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader
            If Not MainForm.RSS.Read Then MsgBox("Invalid Vendor") : Exit Sub
            TxtVSLNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbEParty
                .Items.Clear()
                ' F1 fills the filter combo from the same AcHeadMaster query used by CmbParty.
                MainForm.StrSql = New SqlCommand("select (select CusName from " & conset.MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", conset.TranCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader : R = 0
                While MainForm.RSS.Read
                    .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "")) & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode")))
                    R += 1
                End While
                If R > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub
    Private Sub CmbEParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbEParty.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtVRefNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVRefNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtVRefNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVRefNo.KeyDown
        ' Enter on the reference filter runs the view. The filter fields chain in this order:
        ' party, serial, from-date, to-date, DC number, vehicle, reference number.
        If e.KeyCode = Keys.Return Then CmdView_Click(CmdView, SKClick)
    End Sub
    Private Sub TxtVRefNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVRefNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtVSLNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVSLNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtVSLNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVSLNo.KeyDown
        If e.KeyCode = Keys.Return Then DtpFrDate.Focus()
    End Sub
    Private Sub TxtVSLNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVSLNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtVVehicle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVVehicle.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtVVehicle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVVehicle.KeyDown
        If e.KeyCode = Keys.Return Then TxtVRefNo.Focus()
    End Sub
    Private Sub TxtVVehicle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVVehicle.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Return Then DtpToDate.Focus()
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Return Then TxtVDCNo.Focus()
    End Sub
    Private Sub TxtVDCNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVDCNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtVDCNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVDCNo.KeyDown
        If e.KeyCode = Keys.Return Then TxtVVehicle.Focus()
    End Sub
    Private Sub TxtVDCNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVDCNo.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Starts a new challan. It sets Entmode to 1, clears the inputs and rebuilds the grid with a
    ''' header row and 8 columns. Columns 4 to 6 hold the hidden codes used for the duplicate check
    ''' and the insert.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Entmode = 1
        TxtDcNo.Text = "" : TxtSLNo.Text = "" : TxtVehicle.Text = "" : TxtRefNo.Text = "" : TxtQty.Text = ""
        ' Leaving only the header row is what makes Rows.Count = 1 mean "no items" in Save. The
        ' 30-item limit relies on the same layout.
        With Msf : .Clear() : .Rows.Count = 1
            .Cols.Count = 8 : .Row = .Rows.Count - 1
            .Item(.Row, 0) = "RNo" : .Item(.Row, 1) = "Serial_No"
            .Item(.Row, 2) = "Type" : .Item(.Row, 3) = "Gas"
            .Item(.Row, 4) = "SubCode" : .Item(.Row, 5) = "TypeCode"
            .Item(.Row, 6) = "GasCode" : .Item(.Row, 7) = "QTY"
            .Cols(4).Visible = False : .Cols(5).Visible = False : .Cols(6).Visible = False
            .Cols(0).Width = 50 : .Cols(1).Width = 350 : .Cols(2).Width = 225
            .Cols(3).Width = 225
        End With
        ' Reloads the branch and cash counter lists with the same queries as Load. BillNo in Save
        ' depends on these selections.
        CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" + Trim(Node_Id) + "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = conset.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" + Trim(Node_Id) + "'", MainCon, "")
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty") : CboCashCounter.Focus() : Exit Sub
        End If
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty") : CboBranch.Focus() : Exit Sub
        End If
        TxtDcNo.Focus()
    End Sub

    Private Sub TxtQty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Adds a grid row. It needs a nonzero quantity and a valid tagged serial that is not already
    ''' in the grid, and compares the hidden SubCode values to find duplicates.
    ''' </summary>
    Private Sub TxtQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty.KeyDown
        Dim RSS As SqlClient.SqlDataReader, i As Integer
        If e.KeyCode = Keys.Return Then
            If Val(TxtQty.Text) = 0 Then MsgBox("Invalid Qty") : Exit Sub
            If Trim(TxtSLNo.Text) = "" Then TxtVehicle.Focus() : Exit Sub
            If Msf.Rows.Count > 30 Then MsgBox("Maximum DC Item Over") : Exit Sub
            RSS = SKDATA("Select  (Select ProName from Product where Procode=D.ProCode) TypeName,(Select Type from TagType where TagTypeCode=D.TagType) GasName,* from SubProduct D where SubProName='" & Replace(Trim(TxtSLNo.Text), "'", "''") & "' and isnull(Active,'')<>'N' AND ISNULL(TAGED,'')='Y' ", conset.MainCon)
            If RSS.Read Then
                With Msf
                    For i = 1 To .Rows.Count - 1
                        If Val(Trim(.Item(i, 4))) = Val(Trim(RSS("SubCode") & "")) Then
                            MsgBox("This Serial_No Already Exist at Line " & i) : TxtSLNo.SelectionStart = 0 : TxtSLNo.SelectionLength = Len(TxtSLNo.Text) : Exit Sub
                        End If
                    Next
                    ' The row number shown in column 0 is the grid row index, so the first item
                    ' gets 1.
                    .Rows.Count += 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = .Row
                    .Item(.Row, 1) = Trim(RSS("SubProName") & "")
                    .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .Item(.Row, 2) = Trim(RSS("TypeName") & "")
                    .Cols(2).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .Item(.Row, 3) = Trim(RSS("GasName") & "")
                    .Cols(3).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .Item(.Row, 4) = Val(Trim(RSS("SubCode") & ""))
                    .Item(.Row, 5) = Val(Trim(RSS("ProCode") & ""))
                    .Item(.Row, 6) = Val(Trim(RSS("TagType") & ""))
                    .Item(.Row, 7) = Val(Trim(TxtQty.Text))
                    ' Scrolls the new row into view, then clears both inputs and returns focus to
                    ' the serial box for the next item.
                    .TopRow = .Row
                    TxtSLNo.Text = "" : TxtQty.Text = "" : TxtSLNo.Focus()
                End With
            Else
                MsgBox("Invalid Liquid") : RSS.Close() : TxtSLNo.SelectionStart = 0 : TxtSLNo.SelectionLength = Len(TxtSLNo.Text)
            End If
        ElseIf e.KeyCode = Keys.F1 Then


        End If
    End Sub
    Private Sub TxtQty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtQty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtQty.TextChanged
    End Sub
    Private Sub TxtRefNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRefNo.TextChanged

    End Sub
    ''' <summary>
    ''' Minimizes the form instead of closing it, so FormClosed does not run and the entered data
    ''' stays in place.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True : Me.WindowState = FormWindowState.Minimized : MainForm.ViewSet()
    End Sub

End Class
