Imports RENRIVIK

''' <summary>FrmSales (SALES): its designer's layout, opened from MainForm's MnuSales, and closed.</summary>
Public Class FrmSalesTests
    Public Sub New()
        TestEnv.Start()
    End Sub

    <Fact>
    Public Sub OpensFromTheMenuWithItsLayoutAndCloses()
        ' ViewMaster is emptied so the single row read below is the one the opening writes.
        Exec("delete from ViewMaster")
        Using Box As New Dialogs()
            RENRIVIK.My.MyProject.Forms.MainForm.MnuSales.PerformClick()
        End Using
        Dim Frm As FrmSales = RENRIVIK.My.MyProject.Forms.FrmSales
        ' Opening FrmSales sets VFrmCamphorSales.
        Assert.True(Frm.Visible And VFrmCamphorSales)
        Assert.Equal("SALES|SALES", Frm.Text & "|" & Frm.LblTrans.Text)
        Assert.Same(Frm, Frm.MsfSales.Parent)
        Assert.Equal("123456", Frm._c1BarCode.Text)
        ' The row records the menu item's name, the screen's title and node 0001.
        Assert.Equal("MnuSales|SALES|0001", String.Join("|", Rows("select ViewName,ViewName1,Node_Id from ViewMaster").Rows(0).ItemArray))
        Frm.Close()
        Assert.True(Frm.IsDisposed)
    End Sub
End Class
