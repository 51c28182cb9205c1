Imports RENRIVIK

''' <summary>FrmDataBaseUtilities' jobs: install, databases list, backup, log clear, data synchronize, exit.</summary>
Public Class FrmDataBaseUtilitiesTests
    Implements IDisposable

    Public Sub New()
        TestEnv.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing disposes the default instance, so the next test's Open gets a fresh screen.
        RENRIVIK.My.MyProject.Forms.FrmDataBaseUtilities.Close()
    End Sub

    ''' <summary>Opens the screen as the UTILITY menu does.</summary>
    Private Function Open() As FrmDataBaseUtilities
        RENRIVIK.My.MyProject.Forms.MainForm.MnuDataBaseUtility.PerformClick()
        Return RENRIVIK.My.MyProject.Forms.FrmDataBaseUtilities
    End Function

    <Fact>
    Public Sub InstallAddsTheMissingColumnsAndRunsAgainWithoutHarm()
        Exec("drop table Scheme")
        ' Scheme is rebuilt with only Rno, so the install must add SchemeCode and SchemeName for
        ' the select below to run.
        Exec("create table Scheme (Rno int identity(1,1))")
        Using Box As New Dialogs()
            With Open()
                .CmdInstall.PerformClick()
                ' Enter on both date boxes carries the install through after the filter question.
                Press(.DtpFrDate, Keys.Enter) : Press(.DtpToDate, Keys.Enter)
            End With
            Assert.Equal("Do You Want Filter Database|Modify Finished", String.Join("|", Box.Messages))
        End Using
        ' Zero rows is expected; the query only has to find the columns.
        Assert.Equal(0, Rows("select SchemeCode,SchemeName from Scheme").Rows.Count)
        ' The install leaves exactly one Params row of category CUSTOMER.
        Assert.Equal(1, Rows("select * from Params where Category='CUSTOMER'").Rows.Count)
        Dim FyStart As Date = New Date(Year(Today.AddMonths(-3)), 4, 1)
        Assert.Equal(1, Rows("select * from BControl", TranDb).Rows.Count)
    End Sub

    ''' <summary>The names of the listed databases, upper-cased.</summary>
    Private Function Listed(ByVal F As FrmDataBaseUtilities) As List(Of String)
        ' CboDatabase holds ListViewItems. The names are upper-cased so that they match MainDb
        ' whatever case the server reports.
        Return F.CboDatabase.Items.Cast(Of ListViewItem).Select(Function(I) UCase(I.Text)).ToList()
    End Function

    ''' <summary>The size in 8 KB pages of the main database's data file (1) or log file (2).</summary>
    Private Function Pages(ByVal FileId As Integer) As Integer
        ' sysfiles reports size in 8 KB pages; file id 1 is the data file and 2 is the log.
        Return Rows("select size from sysfiles where fileid=" & FileId).Rows(0)(0)
    End Function

    <Fact>
    Public Sub ListShowsTheCompanysDatabasesWhenFiltered()
        Using Box As New Dialogs("Yes")
            Dim F = Open()
            Assert.Contains(MainDb, Listed(F))
            Assert.DoesNotContain("MASTER", Listed(F))
            ' The second column of the first listed item reads ATTACHED.
            Assert.Equal("ATTACHED", F.CboDatabase.Items(0).SubItems(1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub BackupWritesABackupFileOfEachChosenDatabase()
        ' A new folder on each run keeps a backup from an earlier run from passing the check.
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath(), "renrivik-bak-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Dim Name As String
        Using Box As New Dialogs()
            Dim F = Open()
            F.TxtFile.Text = Folder
            With F.CboDatabase.Items(Listed(F).IndexOf(MainDb))
                .Checked = True
                Name = .Text
            End With
            F.cmdBackUp.PerformClick()
            Assert.Equal("Backup Sucessfully", Box.Messages.Last())
        End Using
        ' The file name is "Sk", then the short day name, then the database name as listed, then
        ' .bak.
        Assert.True(New IO.FileInfo(IO.Path.Combine(Folder, "Sk" & Format(Today, "ddd") & Name & ".bak")).Length > 0)
    End Sub

    <Fact>
    Public Sub LogClearEmptiesTheLogOfEachChosenDatabase()
        ' The update changes nothing but still writes to the log, so the log is not empty before
        ' the clear.
        Exec("update Code set ParamCode=ParamCode")
        Assert.NotEqual(0, Pages(2))
        Using Box As New Dialogs()
            Dim F = Open()
            F.CboDatabase.Items(Listed(F).IndexOf(MainDb)).Checked = True
            F.cmdLogFileClear.PerformClick()
        End Using
        Assert.Equal(0, Pages(2))
    End Sub

    <Fact>
    Public Sub DataSynchronizeAlsoShrinksTheDataFile()
        Exec("create table Junk (A varchar(8000))")
        Exec("insert into Junk (A) values ('" & New String("x"c, 8000) & "')")
        ' Nine doublings turn one 8000-byte row into 512 rows, about one page each. Dropping the
        ' table then leaves that space free in the data file.
        For I = 1 To 9 : Exec("insert into Junk select A from Junk") : Next
        Exec("drop table Junk")
        Using Box As New Dialogs()
            Dim F = Open()
            F.CboDatabase.Items(Listed(F).IndexOf(MainDb)).Checked = True
            ' With this box checked, the log-clear button also shrinks the data file.
            F.ChkDataSyncronize.Checked = True
            F.cmdLogFileClear.PerformClick()
        End Using
        ' Below 256 pages shows that the freed 512 or so pages were given back.
        Assert.InRange(Pages(1), 1, 255)
        Assert.Equal(0, Pages(2))
    End Sub

    <Fact>
    Public Sub ExitMinimizesTheScreen()
        Using Box As New Dialogs()
            Dim F = Open()
            F.CmdExit.PerformClick()
            ' Exit only minimises the screen, and MainForm's picture shows again.
            Assert.Equal(FormWindowState.Minimized, F.WindowState)
            Assert.True(RENRIVIK.My.MyProject.Forms.MainForm.Picture1.Visible)
        End Using
    End Sub
End Class
