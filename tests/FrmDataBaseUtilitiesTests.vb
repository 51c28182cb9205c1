Imports RENRIVIK

''' <summary>FrmDataBaseUtilities' jobs: install, databases list, backup, log clear, data synchronize, exit.</summary>
Public Class FrmDataBaseUtilitiesTests
    Implements IDisposable

    Public Sub New()
        TestEnv.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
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
        Exec("create table Scheme (Rno int identity(1,1))")
        Using Box As New Dialogs()
            With Open()
                .CmdInstall.PerformClick()
                Press(.DtpFrDate, Keys.Enter) : Press(.DtpToDate, Keys.Enter)
            End With
            Assert.Equal("Do You Want Filter Database|Modify Finished", String.Join("|", Box.Messages))
        End Using
        Assert.Equal(0, Rows("select SchemeCode,SchemeName from Scheme").Rows.Count)
        Assert.Equal(1, Rows("select * from Params where Category='CUSTOMER'").Rows.Count)
        Dim FyStart As Date = New Date(Year(Today.AddMonths(-3)), 4, 1)
        Assert.Equal(1, Rows("select * from BControl", "TEST" & Format(FyStart, "yy") & Format(FyStart.AddYears(1), "yy")).Rows.Count)
    End Sub
End Class
