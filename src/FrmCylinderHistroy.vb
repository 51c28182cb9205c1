' Shows one screen of cylinder movement history from the GASDC table, filtered by a date range and
' optionally a serial number. CmdView_Click builds a UNION query that returns one header row per
' serial followed by that serial's detail rows. It binds the result to the grid Msf and colours
' each row by its Sno value. Key handlers on the grid print it or export it to Excel. A timer
' checks dates held on MainForm and ends the application when they are out of order.
Imports System
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.ComponentModel
Imports System.IO

Public Class FrmCylinderHistroy
    Dim Entmode As Integer, StrColumn As String, StrInsert As String
    Dim skcon As String
    Dim R As Integer
    Dim ComoInt As Integer
    Dim HoCon As Boolean

    ''' <summary>
    ''' Runs on every activation, so the form snaps back to full size at the top-left corner even
    ''' after the user moves or restores it.
    ''' </summary>
    Private Sub FrmCylinderHistroy_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True

    End Sub

    ''' <summary>
    ''' Closing hands the screen back to MainForm and clears the global VFrmCylinderHistroy flag.
    ''' </summary>
    Private Sub FrmCylinderHistroy_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
        VFrmCylinderHistroy = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmCylinderHistroy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        SkTimer.Enabled = True
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' If MainForm's from-date is later than its to-date, the timer stops, shows the message and
    ''' terminates the whole process with End.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If DateTime.Compare(MainForm.DtpFrDate.Value, MainForm.DtpToDate.Value) > 0 Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' Str is late-bound, so any control with a BackColor property works. Pattern 1 gives aqua
    ''' (focus), 2 gives transparent, and any other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
            Exit Sub
        End If
        If Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim CONN As New SqlConnection, DAdap As SqlDataAdapter, DSet As DataSet
        Dim Strsql As String

        CONN.ConnectionString = TranStr

        CONN.Open()

        ' The detail branch marks its rows with Sno 1, formats dates as dd/mm/yyyy (style 103) and
        ' takes the first matching customer name. It also returns raw AdjtDate and RDate values so
        ' the sort uses real dates.
        Strsql = "select 1 Sno,SerialNo,GasName,TypeName,convert(varchar,RDate,103) DcDate,DcNo,(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=D.Cuscode) CusName,"
        Strsql = Strsql & "convert(varchar,AdjtDate,103) BillDate,AdjtRecIssNo BillNo,"
        Strsql = Strsql & "convert(varchar,RecdDate,103) RecdDate,"
        ' Rows whose de flag is 'Y' are dropped, with NULL counting as not 'Y'. Sub-products
        ' tagged anything other than 'N' are excluded through the MAINDB lookup.
        Strsql = Strsql & "AdjtDate,RDate,AdjtRefNo,AdjtYearControl,AdjtBranch,AdjtBillNo from GASDC D where ISNULL(de,'')<>'Y' and D.SubCode not in(select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Taged,'')<>'N')"
        Strsql = Strsql & " and D. RDate Between @FrDate and @ToDate "

        ' The serial filter is appended to both branches and the @SerialNo parameter below is
        ' added under the same condition; all three must stay in step, or the command will
        ' reference an undeclared parameter.
        If Trim(TxtSLNo.Text) <> "" Then Strsql = Strsql & " and D.SerialNo=@SerialNo "

        Strsql = Strsql & " union all "

        ' The header branch emits one Sno 0 row per distinct serial, copying the serial into
        ' GasName. It uses the same filters, so a header appears only for serials that have detail
        ' rows. Column names come from the first branch.
        Strsql = Strsql & " select distinct 0 Sno,SerialNo,SerialNo GasName,Null TypeName,Null DcDate,Null DcNo,Null CusName,Null BillDate,Null BillNo,Null Recd,Null AdjtDate,Null RDate,Null AdjtRefNo,Null AdjtYearControl,Null AdjtBranch,Null AdjtBillNo from GASDC D where ISNULL(de,'')<>'Y' and D.SubCode not in(select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Taged,'')<>'N') "
        Strsql = Strsql & " and D.RDate Between @FrDate and @ToDate "

        If Trim(TxtSLNo.Text) <> "" Then Strsql = Strsql & " and D.SerialNo=@SerialNo "

        ' Sorting by SerialNo then Sno places each serial's header (0) directly above its details
        ' (1), with the details in RDate order.
        Strsql = Strsql & "order by SerialNo,Sno,RDate"

        DAdap = New SqlDataAdapter(Strsql, CONN)
        ' .Date strips the time part, and BETWEEN is inclusive, so both boundary days are included
        ' in full.
        DAdap.SelectCommand.Parameters.AddWithValue("@FrDate", DtpFrDate.Value.Date)
        DAdap.SelectCommand.Parameters.AddWithValue("@ToDate", DtpToDate.Value.Date)
        If Trim(TxtSLNo.Text) <> "" Then DAdap.SelectCommand.Parameters.AddWithValue("@SerialNo", Trim(TxtSLNo.Text))

        DSet = New DataSet

        Try
            DAdap.Fill(DSet, "SKGASCYLHIST" & Node_Id)
        Finally
            CONN.Close()
        End Try

        With Msf
            ' Clearing DataSource first makes the grid drop the previous result before the new
            ' table is bound.
            .DataSource = Nothing

            .DataSource = DSet.Tables("SKGASCYLHIST" & Node_Id)

            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Width = 175
            .Cols(3).Width = 100
            .Cols(4).Width = 85
            .Cols(5).Width = 90
            .Cols(6).Width = 250
            .Cols(7).Width = 85
            .Cols(8).Width = 90
            .Cols(9).Width = 90
            .Cols(10).Visible = False
            .Cols(11).Visible = False
            .Cols(12).Visible = False
            .Cols(13).Visible = False
            .Cols(14).Visible = False
            .Cols(15).Visible = False
            .Refresh()

            Dim S As C1.Win.C1FlexGrid.CellStyle : Dim SC As C1.Win.C1FlexGrid.CellStyle : Dim SW As C1.Win.C1FlexGrid.CellStyle : Dim SB As C1.Win.C1FlexGrid.CellStyle : Dim SG As C1.Win.C1FlexGrid.CellStyle : Dim SR As C1.Win.C1FlexGrid.CellStyle

            S = .Styles.Add("Yellow")
            S.BackColor = Color.Yellow

            SC = .Styles.Add("Cyan")
            SC.BackColor = Color.Cyan

            SW = .Styles.Add("White")
            SW.BackColor = Color.White

            SB = .Styles.Add("Blue")
            SB.BackColor = Color.MediumPurple

            SG = .Styles.Add("Green")
            SG.BackColor = Color.LightGreen

            SR = .Styles.Add("Rose")
            SR.BackColor = Color.LightPink

            Dim SK As C1.Win.C1FlexGrid.CellStyle : Dim SO As C1.Win.C1FlexGrid.CellStyle

            SK = .Styles.Add("Gray")
            SK.BackColor = Color.LightGray

            SO = .Styles.Add("Orange")
            SO.BackColor = Color.Orange

            Dim lngRow As Integer, lngCol As Integer, LngCount As Integer = 0

            ' Row 0 is skipped because it holds column captions.
            For lngRow = 1 To .Rows.Count - 1
                ' LngCount counts consecutive header rows since the last detail row, and each
                ' header writes that count into grid column 1. For example, header, detail, header
                ' gives 1, reset to 0, then 1.
                If Val(.Item(lngRow, "Sno")) = 0 Then
                    For lngCol = 0 To .Cols.Count - 1
                        .SetCellStyle(lngRow, lngCol, S)
                    Next
                    LngCount = LngCount + 1
                    .Item(lngRow, 1) = LngCount
                ElseIf Val(.Item(lngRow, "Sno")) = 1 Then
                    For lngCol = 0 To .Cols.Count - 1
                        ' Appending "" turns a NULL RecdDate into an empty string. Detail rows
                        ' that have no received date are shown pink, and the rest are white.
                        If Trim(.Item(lngRow, "RecdDate") & "") = "" Then
                            .SetCellStyle(lngRow, lngCol, SR)
                        Else
                            .SetCellStyle(lngRow, lngCol, SW)
                        End If
                    Next
                    LngCount = 0
                ElseIf Val(.Item(lngRow, "Sno")) = 2 Then
                    For lngCol = 0 To .Cols.Count - 1
                        .SetCellStyle(lngRow, lngCol, S)
                    Next
                ElseIf Val(.Item(lngRow, "Sno")) = 3 Then
                    For lngCol = 0 To .Cols.Count - 1
                        .SetCellStyle(lngRow, lngCol, SC)
                    Next
                ElseIf Val(.Item(lngRow, "Sno")) = 4 Then
                    For lngCol = 0 To .Cols.Count - 1
                        .SetCellStyle(lngRow, lngCol, SO)
                    Next
                ElseIf Val(.Item(lngRow, "Sno")) = 5 Then
                    For lngCol = 0 To .Cols.Count - 1
                        .SetCellStyle(lngRow, lngCol, SR)
                    Next
                ElseIf Val(.Item(lngRow, "Sno")) = 6 Then
                    For lngCol = 0 To .Cols.Count - 1
                        .SetCellStyle(lngRow, lngCol, SC)
                    Next
                ElseIf Val(.Item(lngRow, "Sno")) = 7 Then
                    For lngCol = 0 To .Cols.Count - 1
                        .SetCellStyle(lngRow, lngCol, SB)
                    Next
                ElseIf Val(.Item(lngRow, "Sno")) = 9999 Then
                    For lngCol = 0 To .Cols.Count - 1
                        .SetCellStyle(lngRow, lngCol, SK)
                    Next
                Else
                    For lngCol = 0 To .Cols.Count - 1
                        .SetCellStyle(lngRow, lngCol, SW)
                    Next
                End If
            Next


            .Refresh()

        End With
    End Sub

    ''' <summary>
    ''' Exit only minimizes the form, so FormClosed does not run and VFrmCylinderHistroy stays set.
    ''' MainForm's picture and ViewSet are still refreshed.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' The serial box is highlighted aqua while it has focus and reset to white when it loses
    ''' focus.
    ''' </summary>
    Private Sub TxtSLNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSLNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves focus from serial number to from-date, then to to-date, and from there runs the
    ''' query.
    ''' </summary>
    Private Sub TxtSLNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSLNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub

    Private Sub TxtSLNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSLNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSLNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSLNo.TextChanged

    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' P prints the grid in portrait with page range 1 to 1. The header names the serial, or
        ' ALL when the box is blank, plus the date range.
        If e.KeyCode = Keys.P Then
            Dim PrintDoc As System.Drawing.Printing.PrintDocument

            PrintDoc = Msf.PrintParameters().PrintDocument
            With PrintDoc.DefaultPageSettings()
                .Landscape = False
                .PrinterSettings.MinimumPage = 1
                .PrinterSettings.MaximumPage = 1
                .PrinterSettings.FromPage = 1
                .PrinterSettings.ToPage = 1
            End With
            Dim Header As String

            Header = ""
            Header = "CYLINDER HISTORY " & "(" & IIf(Trim(TxtSLNo.Text) = "", "ALL", Trim(TxtSLNo.Text)) & ") " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")

            ' The footer puts page numbering after a tab; PrintGrid fills in {0} and {1} itself.
            Msf.PrintGrid("CYLINDERHISTORY", CType(29, C1.Win.C1FlexGrid.PrintGridFlags), Header, " " & vbTab & "Page {0} of {1}")

        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 exports the grid. Cancelling the dialog leaves FNam empty, which the next check
            ' reports and stops on.
            Dim sfd As New SaveFileDialog
            Dim FNam As String = ""
            sfd.Filter = "(*.xls)|*.xls"
            If sfd.ShowDialog() = DialogResult.OK Then
                FNam = sfd.FileName
                sfd.Dispose()
            End If
            If Trim(FNam) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If



            ' The file is written by the grid itself, including fixed cells, before Excel is
            ' looked for, so it exists even when Excel cannot be started.
            Msf.SaveExcel(FNam, "CYLINDERHISTORY", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            Dim xlApp As Object
            Try
                ' Excel is started through late-bound COM; any failure leaves xlApp as Nothing and
                ' triggers the message below.
                xlApp = CreateObject("Excel.Application")
            Catch ex As Exception
                xlApp = Nothing
            End Try


            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' The saved file opens in a visible Excel window.
            xlApp.Workbooks.Open(FNam)
            xlApp.Visible = True

        End If
    End Sub
End Class
