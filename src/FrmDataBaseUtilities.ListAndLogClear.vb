' Lists the SQL Server databases visible from the master connection in a ListView and, for the
' ones the user checks, empties their transaction logs. Fill_grid reads sysdatabases, then for
' each database counts client hosts from sysprocesses, sums data and log file sizes from sysfiles
' and looks up log usage from DBCC SQLPERF(LOGSPACE). The log-clear button switches each checked
' database to SIMPLE recovery, shrinks its files, restores FULL recovery and then calls Fill_grid
' again so the sizes shown reflect the shrink. Load and the F1 key also rebuild the grid.
Imports System.Data.SqlClient
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdBackUp As System.Windows.Forms.Button
    Public WithEvents cmdLogFileClear As System.Windows.Forms.Button
    Public WithEvents cmdfocus As System.Windows.Forms.Button
    Public WithEvents cmdlostfocus As System.Windows.Forms.Button

    Public cmd1 As New SqlCommandBuilder
    Public ada1 As New SqlDataAdapter
    Public rs1 As New DataTable
    ''' <summary>
    ''' Rebuilds CboDatabase from scratch on one connection: first one row per database from
    ''' sysdatabases, then a second pass that fills users, host names and sizes for each row. The
    ''' SubItems indexes used below follow the column order added here, so reordering these columns
    ''' means renumbering every SubItems index.
    ''' </summary>
    Private Sub Fill_grid()
        Dim Rs As SqlClient.SqlDataReader
        Dim Rs1 As SqlClient.SqlDataReader
        Dim OConn3 As New SqlClient.SqlConnection
        Dim i, j As Integer
        Dim R1 As String
        Dim Size As Double
        Dim MastStrTemp As String
        MastStrTemp = MastStr
        OConn3.ConnectionString = MastStr
        OConn3.Open()
        Rs = SKDATA("Use Master", OConn3)
        ' Answering Yes limits the list to databases whose name starts with the trimmed compcode;
        ' single quotes are doubled so the value stays inside the LIKE literal.
        If MsgBox("Do You Want Filter Database", vbYesNo, "Alex Morgan") = vbYes Then
            Rs = SKDATA("SELECT * FROM SYSDATABASES WHERE name like '" & Replace(Trim(compcode), "'", "''") & "%' Order By name", OConn3)
        Else
            Rs = SKDATA("SELECT * FROM SYSDATABASES Order by Name", OConn3)

        End If
        R = 0
        With CboDatabase
            .Items.Clear()
            .Clear()
            .Columns.Add("DESCRIPTION", 125, HorizontalAlignment.Left)
            .Columns.Add("STATUS", 75, HorizontalAlignment.Right)
            .Columns.Add("USERS", 50, HorizontalAlignment.Right)
            .Columns.Add("MDF SIZE(MB)", 100, HorizontalAlignment.Right)
            .Columns.Add("LDF SIZE(MB)", 100, HorizontalAlignment.Right)
            .Columns.Add("LOG USAGE(%)", 100, HorizontalAlignment.Right)
            .Columns.Add("DBID", 100, HorizontalAlignment.Right)
            .Columns.Add("LOCATION", 250, HorizontalAlignment.Left)
            .Columns.Add("SYSTEM NAMES", 500, HorizontalAlignment.Left)
            .Columns.Add("PATH", 250, HorizontalAlignment.Left)


            ' Each row gets nine subitems after the name, so SubItems(1) to SubItems(9) map to
            ' STATUS through PATH; the blank ones are placeholders filled in the second pass.
            While Rs.Read
                .Items.Add(IIf(Rs("Name") & "" = "", "", Rs("Name")))
                .Items(R).SubItems.Add(0).Text = "ATTACHED"
                .Items(R).SubItems.Add(1).Text = ""
                .Items(R).SubItems.Add(2).Text = ""
                .Items(R).SubItems.Add(3).Text = ""
                .Items(R).SubItems.Add(4).Text = ""
                .Items(R).SubItems.Add(5).Text = Rs("DBId")
                .Items(R).SubItems.Add(6).Text = Rs("FileName")
                .Items(R).SubItems.Add(7).Text = ""
                ' PATH drops the second character of the file name, e.g. C:\Data\a.mdf becomes
                ' C\Data\a.mdf.
                .Items(R).SubItems.Add(8).Text = Mid(Rs("FileName"), 1, 1) + Mid(Rs("FileName"), 3)
                R = R + 1
            End While

            For i = 0 To .Items.Count - 1
                ' DBID sits in SubItems(6); Val turns its text back into a number for the
                ' sysprocesses filter.
                Rs1 = SKDATA("Select distinct hostname from sysprocesses where dbid = " & Val(.Items(i).SubItems(6).Text), OConn3)
                j = 0
                R1 = ""
                While Rs1.Read
                    R1 = R1 + Trim(Rs1("HostName") & "") + ","
                    ' Size counts distinct host names here and becomes the USERS column; it is
                    ' reset to 0 at the bottom of each turn of the loop so counts do not carry
                    ' over to the next database.
                    Size = Size + 1
                    j = j + 1
                End While
                If Not R1 = "" Then
                    ' Drops the trailing comma, e.g. "PC1,PC2," becomes "PC1,PC2".
                    R1 = Mid(R1, 1, Len(R1) - 1)
                End If
                .Items(i).SubItems(2).Text = Size
                .Items(i).SubItems(8).Text = R1

                ' If the name is no longer found in sysdatabases, the size and log-usage columns
                ' stay blank for that row.
                Rs1 = SKDATA("select * from sysdatabases where name='" & Replace(.Items(i).SubItems(0).Text, "'", "''") & "'", OConn3)
                If Not Rs1.Read Then
                Else

                    ' sysfiles sizes are in 8 KB pages, so sum*8/1024 gives MB: 1280 pages gives
                    ' 10.00. groupid 1 selects the data files of the primary filegroup, groupid 0
                    ' below the log files. The database name is bracket-quoted with ] doubled.
                    Rs1 = SKDATA("select sum(size) As size from [" & Replace(.Items(i).SubItems(0).Text, "]", "]]") & "]..sysFILES where groupid = 1 ", OConn3)
                    If Rs1.Read Then
                        .Items(i).SubItems(3).Text = Format(CDbl(Rs1("Size") * 8 / 1024), "0.00")
                    End If

                    Rs1 = SKDATA("select sum(size) As size from [" & Replace(.Items(i).SubItems(0).Text, "]", "]]") & "]..sysFILES where groupid = 0 ", OConn3)
                    If Rs1.Read Then
                        .Items(i).SubItems(4).Text = Format(CDbl(Rs1("Size") * 8 / 1024), "0.00")
                    End If

                    ' DBCC SQLPERF(LOGSPACE) returns one row per database; the matching row is
                    ' found by a trimmed, case-insensitive name compare and the loop stops at the
                    ' first match.
                    Rs1 = SKDATA("DBCC SQLPERF(LOGSPACE)", OConn3)
                    j = 0
                    While Rs1.Read
                        If Trim(UCase(Rs1("database name"))) = Trim(UCase(.Items(i).SubItems(0).Text)) Then
                            .Items(i).SubItems(5).Text = Format(Rs1("log space used (%)"), "0.00")
                            j = 1
                            Exit While
                        End If
                        j = j + 1
                    End While
                End If
                Size = 0
                R1 = ""
            Next
            .Focus()

        End With
        OConn3.Close()
        ' With no database rows read, the user is told no database matches compcode.
        If R = 0 Then
            MsgBox("There is No Such Database in the Name of " & Trim(compcode), MsgBoxStyle.Critical, "Northwind")
            Exit Sub
        Else

        End If
    End Sub
    ''' <summary>
    ''' Re-applies size, top-left position and KeyPreview every time the form is activated, so a
    ''' move or resize lasts only until the form is activated again.
    ''' </summary>
    Private Sub FrmDataBaseUtilities_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1020
        Me.Height = 685
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
    End Sub
    Private Sub FrmDataBaseUtilities_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 685
        SkTimer.Enabled = True
        Me.Left = 0
        Me.Top = 0
        Me.KeyPreview = True
        ' Fill_grid, called at the end, clears these columns and adds its own ten in a different
        ' order, and its SubItems indexes follow that order.
        With CboDatabase
            .Items.Clear()
            .Clear()
            .Columns.Add("DESCRIPTION", 100, HorizontalAlignment.Right)
            .Columns.Add("PATH", 100, HorizontalAlignment.Right)
            .Columns.Add("STATUS", 100, HorizontalAlignment.Right)
            .Columns.Add("LOCATION", 100, HorizontalAlignment.Right)
            .Columns.Add("USERS", 100, HorizontalAlignment.Right)
            .Columns.Add("SYSTEM NAMES", 100, HorizontalAlignment.Right)
            .Columns.Add("DBID", 100, HorizontalAlignment.Right)
            .Columns.Add("MDF SIZE(MB)", 100, HorizontalAlignment.Right)
            .Columns.Add("LDF SIZE(MB)", 100, HorizontalAlignment.Right)
            .Columns.Add("LOG USAGE(%)", 100, HorizontalAlignment.Right)


        End With
        ' The backup path text is loaded from the BACKUPPATH parameter before the grid is filled.
        TxtFile.Text = SKPARAMCONTROL("BACKUPPATH", "PARAMTEXT")
        Fill_grid()

    End Sub
    ''' <summary>
    ''' Makes the form an MDI child of MainForm and shows MainForm, so MainForm must be set before
    ''' this form is constructed.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MdiParent = MainForm
        MainForm.Show()

    End Sub

    Private Sub CboDatabase_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDatabase.KeyDown
        ' F1 pressed in the list reloads the grid.
        If e.KeyCode = Keys.F1 Then
            Fill_grid()
        End If
    End Sub

    ''' <summary>
    ''' For each checked database: switch to SIMPLE recovery through a master connection, open a
    ''' connection to that database, shrink, then switch back to FULL through master. SIMPLE
    ''' recovery lets the log be truncated so the log shrink can release space.
    ''' </summary>
    Private Sub cmdLogFileClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLogFileClear.Click
        Dim Rs As SqlClient.SqlDataReader
        Dim Rs1 As SqlClient.SqlDataReader
        Dim i As Integer
        Dim OConn3 As SqlClient.SqlConnection
        Dim Selectdata As Boolean = False
        imgFish.Visible = True
        imgFish.Refresh()
        With CboDatabase
            For i = 0 To .Items.Count - 1
                imgFish.Refresh()
                If .Items(i).Checked = True Then
                    Selectdata = True
                    LblProcessing.Visible = True
                    LblProcessing.Text = Trim(.Items(i).SubItems(0).Text) + "    DataBase Logfile Clear Processing"
                    LblProcessing.Refresh()
                    OConn3 = New SqlClient.SqlConnection
                    OConn3.ConnectionString = conset.MastStr
                    OConn3.Open()
                    Rs = SKDATA("ALTER DATABASE [" & Replace(Trim(.Items(i).SubItems(0).Text), "]", "]]") & "] SET RECOVERY SIMPLE WITH NO_WAIT", OConn3)
                    OConn3.Close()
                    OConn3 = SKConnection(Trim(.Items(i).SubItems(0).Text))
                    ' When the sync box is ticked, the whole database is shrunk and then the file
                    ' with FILEID 1 is shrunk toward a 1 MB target.
                    If ChkDataSyncronize.Checked = True Then
                        Rs = SKDATA("DBCC SHRINKDATABASE ([" & Replace(Trim(.Items(i).SubItems(0).Text), "]", "]]") & "])", OConn3)
                        Rs = SKDATA("SELECT NAME FROM SYSFILES WHERE FILEID = 1", OConn3)
                        If Rs.Read = True Then
                            Rs1 = SKDATA(" dbcc shrinkfile([" & Replace(Trim(Rs("Name")), "]", "]]") & "],1)", OConn3)
                        End If
                    End If

                    ' The file with FILEID 2 is shrunk toward a 1 MB target; DBCC SHRINKFILE takes
                    ' the logical file name read from sysfiles, not the database name.
                    Rs = SKDATA("SELECT NAME FROM SYSFILES WHERE FILEID = 2", OConn3)
                    If Rs.Read = True Then
                        Rs1 = SKDATA(" dbcc shrinkfile([" & Replace(Trim(Rs("Name")), "]", "]]") & "],1)", OConn3)
                    End If
                    If OConn3.State <> ConnectionState.Closed Then
                        OConn3.Close()
                    End If
                    ' OConn3 now holds the per-database connection; it is closed if open and
                    ' repointed at master for the ALTER back to FULL recovery.
                    OConn3.ConnectionString = conset.MastStr
                    OConn3.Open()
                    Rs = SKDATA("ALTER DATABASE [" & Replace(Trim(.Items(i).SubItems(0).Text), "]", "]]") & "] SET RECOVERY FULL WITH NO_WAIT", OConn3)
                    If OConn3.State <> ConnectionState.Closed Then
                        OConn3.Close()
                    End If
                    OConn3.ConnectionString = conset.MastStr
                    OConn3.Open()
                    OConn3.Close()
                End If
            Next
        End With
        ' With nothing checked, no database was altered and the user is prompted to select one.
        If Selectdata = False Then
            MsgBox("First Select Database")
        End If
        imgFish.Visible = False
        imgFish.Refresh()
        LblProcessing.Visible = False
        ' Rebuilding the grid shows the post-shrink MDF, LDF and log-usage values.
        Fill_grid()
    End Sub

End Class
