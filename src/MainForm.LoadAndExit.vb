' Runs the main window's session from start to exit. Load reads the company code from
' jewellers.txt and ends the program unless it matches one expected code. It then takes the node
' id from the SKID environment variable, reads three settings from YEAR.TXT, calls conset.consett
' and looks up the branch name for the title bar. Timer1 and VISIBLES compare the server date with
' DtpToDate, which Load sets, and end the program once that date is passed. Closing the window is
' always cancelled, so the program stops only through End: from the Exit menu after logout is
' recorded, or from a failed check.
Imports System.Data.SqlClient

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Panel that is hidden during Load.
    ''' </summary>
    Public WithEvents Picture1 As System.Windows.Forms.Panel

    Private Sub mainform_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' SKCurDir is saved first because every text file this form opens, including operator.txt
        ' at exit, is found relative to it.
        conset.SKCurDir = CurDir()
        FileOpen(1, conset.SKCurDir & "\" & "jewellers.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Dim LineComp As Object, Counter As Object
        Counter = 0

        ' Every line is read, but only the first one is used. Mid(...,13) drops its first 12
        ' characters and keeps the rest as the company code.
        While Not EOF(1)
            Counter = Counter + 1
            LineComp = LineInput(1)
            If Counter = 1 Then
                conset.compcode = Mid(Trim(LineComp), 13)
            End If
        End While
        FileClose(1)

        ' The program continues only when the trimmed, upper-cased code matches. On a match,
        ' DtpToDate gets the end date that Timer1_Tick and VISIBLES test against.
        If UCase(Trim(conset.compcode)) = "SRR24" Then
            DtpToDate.Value = "31/Mar/2025"
        Else
            MsgBox("License Agreement Not Set")
            End
        End If

        conset.TimeCaption = "27/Mar/2024     09:49:13 AM"
        ' SKID must be at least four characters after trimming; otherwise End stops the program
        ' before Node_Id is taken.
        If Len(Trim(Environ("SKID"))) < 4 Then
            MsgBox("Please Update SKID", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "J.Doe")
            End
        End If
        ' Keeps the last four characters: for SKID "AB12345", length 7, Mid starts at 7-3=4 and
        ' gives "2345". The length check above keeps this start at 1 or more.
        conset.Node_Id = Mid(Trim(Environ("SKID")), Len(Trim(Environ("SKID"))) - 3)
        If Len(Trim(conset.Node_Id)) < 4 Then
            MsgBox("Please Update SKID", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "J.Doe")
            End
        End If
        Me.Text = "SkSun Accounts                                       " & conset.TRANDB & "  Release   " & conset.TimeCaption & "   " & "[" & conset.DefaultBranchName & "]"
        Me.Text = " Example Software Services 555 0100, 555 0101 (" & conset.TRANDB & " - " & conset.server & ")    Release   " & conset.TimeCaption & "   " & conset.UserName & "   [" & conset.DefaultBranchName & "]"
        FileOpen(1, conset.SKCurDir & "\" & "YEAR.TXT", OpenMode.Input)
        Counter = 0
        While Not EOF(1)
            Counter = Counter + 1
            LineComp = LineInput(1)
            If Counter = 1 Then
                conset.FrDate = Mid(Trim(LineComp), 13)
            End If
            If Counter = 2 Then
                conset.ToDate = Mid(Trim(LineComp), 13)
            End If
            If Counter = 3 Then
                conset.dirr = Mid(Trim(LineComp), 13)
            End If
        End While
        FileClose(1)
        resChanger.changeRes(800, 600)
        conset.consett()

        ' Val turns a blank or non-numeric UserCode into 0 before it is passed to MenuVisible.
        resChanger.MenuVisible(Val(conset.UserCode))
        Picture1.Visible = False

        frmSKSUNMAIN.Show()
        ' Single quotes in the code are doubled so the value stays inside its SQL string literal.
        ' The query runs on conset.MainCon after consett has run.
        Dim SqlrDR As SqlDataReader = conset.SKDATA("Select * from Branch where compcode='" & Replace(UCase(Trim(conset.compcode)), "'", "''") & "'", conset.MainCon)
        If SqlrDR.Read Then
            ' Appending "" turns a DBNull branch into an empty string. If no row is found,
            ' DefaultBranchName keeps its earlier value.
            conset.DefaultBranchName = SqlrDR.Item("Branch") & ""
        End If
        SqlrDR.Close()

        Me.Text = "SkSun Accounts [" & Trim(UCase(conset.TRANDB)) & "]                                            Release   " & conset.TimeCaption & "   " & "[" & conset.DefaultBranchName & "]"
        Me.Text = " Example Software Services 555 0100, 555 0101 (" & conset.TRANDB & " - " & conset.server & ")    Release   " & conset.TimeCaption & "   " & lblUserName.Text & "   [" & conset.DefaultBranchName & "]"

        resChanger.changeRes(800, 600)
    End Sub

    Private Sub mainform_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim CloseReason As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' Assigning 1 to a Boolean gives True, so every close request is refused whatever its
        ' CloseReason.
        Cancel = 1

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick

        lblUserCode.Text = Val(conset.UserCode)

        lblUserName.Text = conset.UserName
        lblUserName.Text = conset.UserName
        lblUserName.Refresh()
        ' Places the date label 50 pixels past the right edge of the user name. The licence label
        ' goes 150 pixels further along, after both label widths.
        lblDateTime.Left = lblUserName.Width + lblUserName.Left + 50
        lblDateTime.Text = Format(Now.Date, "dd/MMM/yyyy") & "     " & DateTime.Now.ToLongTimeString
        lbllicense.Top = lblDateTime.Top
        lbllicense.Left = lblDateTime.Width + lblUserName.Width + lblUserName.Left + 150
        DtpFrDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        ' Counts the days from the server date to the end date. A server date ten days before the
        ' end gives 10; a negative count means the check below will end the program.
        conset.LicenseValidDays = DateDiff(DateInterval.Day, CDate(DtpFrDate.Value), CDate(DtpToDate.Value))
        lbllicense.Text = "Renewal   " & conset.LicenseValidDays & "   Days Left"
        lbllicense.Refresh()
        lblUserCode.Refresh()
        lblDateTime.Refresh()
        If CDate(DtpFrDate.Value) > CDate(DtpToDate.Value) Then
            MsgBox("License Expired")
            End
        End If
    End Sub
    Private Sub MainForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ViewSet()
    End Sub

    Sub ViewSet()
        ' Does nothing until a connection string exists.
        If Trim(conset.MainStr) = "" Then Exit Sub
        Me.WindowState = FormWindowState.Maximized
        Dim ViewCon As SqlConnection
        ViewCon = New SqlConnection
        ViewCon.ConnectionString = conset.MainStr
        ViewCon.Open()

        ' Node_Id is passed as a parameter, and the table name in the DataSet is suffixed with it
        ' so each node fills its own table.
        Dim ViewDa As SqlDataAdapter = New SqlDataAdapter("Select distinct ViewName1 Name,ViewName,ViewCode From ViewMaster where Node_Id=@NodeId order by ViewName1", ViewCon)
        ViewDa.SelectCommand.Parameters.AddWithValue("@NodeId", Trim(conset.Node_Id))

        Dim Dtset As DataSet = New DataSet
        ViewDa.Fill(Dtset, "SKViewMaster" & conset.Node_Id)
        ViewCon.Close()
        With DataProduct.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .BackColor = ColorTranslator.FromOle(&H80FF80)
            .ForeColor = Color.Blue
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataProduct.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            .BackColor = Color.Bisque
        End With
        With DataProduct
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Nothing
            .DataSource = Dtset.Tables("SKViewMaster" & conset.Node_Id)
            .Refresh()
            .Top = 150
            .Height = 550
            ' Column indexes follow the select list: 0 is Name, 1 is ViewName and 2 is ViewCode.
            ' Only the name shows; ViewName and ViewCode stay hidden for the double-click.
            .Columns().Item(0).Width = 325
            .Columns().Item(1).Visible = False
            .Columns().Item(2).Visible = False
            ' Scrolls so the last view in name order is shown.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
            .Focus()
        End With
    End Sub
    Sub VISIBLES()
        ' Takes today's date from the database server rather than the local clock. If no row comes
        ' back, a message is shown and the earlier ServerDate is kept.
        Dim drrr As SqlDataReader = conset.SKDATA("select getdate() CurDate from Code with (nolock)", conset.MainCon)

        If drrr.Read = False Then
            MsgBox("Connection Faliure")
        Else
            If drrr.Item("CurDate") IsNot DBNull.Value Then
                conset.ServerDate = Format(drrr.Item("CurDate"), "dd/MMM/yyyy")
            End If
        End If
        drrr.Close()
        DtpServerDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        DtpFrDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")

        conset.LicenseValidDays = DateDiff(DateInterval.Day, CDate(DtpFrDate.Value), CDate(DtpToDate.Value))

        If CDate(DtpFrDate.Value) > CDate(DtpToDate.Value) Then
            MsgBox("License Expired")
            End
        End If

        Me.WindowState = FormWindowState.Maximized

        ' Minimizes every open form whose trimmed Tag is not "mainform".
        For Each kk As Form In Application.OpenForms
            If Trim(kk.Tag) <> "mainform" Then
                kk.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub MnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuExit.Click

        ' Logout needs both steps to succeed: the OUT row in OperatorLog, then clearing Lok for
        ' this operator. If either fails, a message is shown and the program stays open.
        If conset.SKCREATE("Insert into OperatorLog (OperName,Oper_Code,ServerDate,UpDated,UpTime,Node_ID,INOUT,Remarks) values ('" & Replace(Trim(lblUserName.Text), "'", "''") & "'," & Val(lblUserCode.Text) & ",'" & Format(conset.ServerDate, "dd/MMM/yyyy") & "','" & Now.ToString("dd/MMM/yyyy") & "','" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','" & Replace(Trim(conset.Node_Id), "'", "''") & "','" & "O" & "','" & "LOGOUT" & "')", conset.MainCon) Then
            If conset.SKCREATE("Update Operator set Lok='' where Oper_Code=" & Val(lblUserCode.Text), conset.MainCon) = False Then
                MsgBox("LogOut Failure Kindly Retry")
                Exit Sub
            End If
        Else
            MsgBox("LogOut Failure Kindly Retry")
            Exit Sub
        End If

        ' Opening operator.txt for output and closing it at once leaves the file empty.
        FileOpen(1, conset.SKCurDir & "\" & "operator.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        FileClose(1)

        conset.strwidth = 0
        conset.strheight = 0
        ' DispSet is read as width*height: "1024*768" gives 1024 before the asterisk and 768 after
        ' it. The screen is resized only when both values are nonzero.
        If Trim(conset.DispSet) <> "" Then
            conset.strwidth = Val(Mid(Trim(conset.DispSet), 1, InStr(Trim(conset.DispSet), "*") - 1))
            conset.strheight = Val(Mid(Trim(conset.DispSet), InStr(Trim(conset.DispSet), "*") + 1))
        End If

        If Val(conset.strwidth) <> 0 And Val(conset.strheight) <> 0 Then
            resChanger.changeRes(CInt(conset.strwidth), CInt(conset.strheight))
        End If

        End

    End Sub

    Private Sub MnuClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuClear.Click
        conset.BootYN = False
        ' Resume Next lets the four FileClose calls pass even when those file numbers are not
        ' open.
        On Error Resume Next
        FileClose(1)
        FileClose(111)
        FileClose(2)
        FileClose(22)

        ' No is the default button, so consett runs again only after Yes is chosen.
        If MsgBox("Are Confirm Clear", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes Then
            conset.consett()
        End If

    End Sub

End Class
