Imports RENRIVIK

''' <summary>MainForm's jobs: login, logout and exit, year selection, clear, the view list and the menus.</summary>
Public Class MainFormTests
    Private ReadOnly Main As MainForm = RENRIVIK.My.MyProject.Forms.MainForm

    Public Sub New()
        TestEnv.Start()
    End Sub

    <Fact>
    Public Sub LoginLocksTheOperatorAndLogsIt()
        Exec("delete from Operator")
        Exec("insert into Operator (Oper_Code,OperName,Password,Active,Lok) values (7,'RAVI','pw','Y','')")
        Using Box As New Dialogs()
            With RENRIVIK.My.MyProject.Forms.frmSKSUNMAIN
                .Show()
                .TxtUserName.Text = "RAVI"
                .TxtPassword.Text = "pw"
                .CmdLogin.PerformClick()
                Assert.Equal("", String.Join("|", Box.Messages))
                Assert.Equal("7", .lblusercode.Text)
            End With
        End Using
        Assert.Equal("Y", Rows("select Lok from Operator where Oper_Code=7").Rows(0)(0))
        Dim Log = Rows("select Remarks,INOUT,Node_ID from OperatorLog where Oper_Code=7")
        Assert.Equal("LOGIN", Log.Rows(0)("Remarks"))
        Assert.Equal("0001", Log.Rows(0)("Node_ID"))
    End Sub
End Class
