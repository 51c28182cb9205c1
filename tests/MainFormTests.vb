Imports System.IO
Imports RENRIVIK

''' <summary>MainForm's jobs: login, exit, clear, the view list and the menus.</summary>
Public Class MainFormTests
    ''' <summary>
    ''' The shared default MainForm instance, the same one TestEnv.Start sets up, so every test here
    ''' acts on one form and its state carries from test to test.
    ''' </summary>
    Private ReadOnly Main As MainForm = RENRIVIK.My.MyProject.Forms.MainForm

    Public Sub New()
        ' A child process started by RunChild carries RENRIVIK_CHILD, so it skips TestEnv.Start
        ' and gets no server of its own; Child then points conset at the parent's working folder
        ' instead.
        If Environment.GetEnvironmentVariable("RENRIVIK_CHILD") Is Nothing Then TestEnv.Start()
    End Sub

    ''' <summary>
    ''' Leaves exactly one unlocked operator, code 7, RAVI with password pw and an empty Lok, and an
    ''' empty OperatorLog, so each test's row counts start from zero.
    ''' </summary>
    Private Sub Operator7()
        Exec("delete from Operator")
        Exec("delete from OperatorLog")
        Exec("insert into Operator (Oper_Code,OperName,Password,Active,Lok) values (7,'RAVI','pw','Y','')")
    End Sub

    <Fact>
    Public Sub LoginLocksTheOperatorAndLogsIt()
        Operator7()
        Using Box As New Dialogs()
            With RENRIVIK.My.MyProject.Forms.frmSKSUNMAIN
                .Show()
                .TxtUserName.Text = "RAVI"
                .TxtPassword.Text = "pw"
                .CmdLogin.PerformClick()
                Assert.Equal("7", .lblusercode.Text)
            End With
            ' A successful login raises no message box at all.
            Assert.Empty(Box.Messages)
        End Using
        Assert.Equal("Y", Rows("select Lok from Operator where Oper_Code=7").Rows(0)(0))
        Dim Log = Rows("select Remarks,INOUT,Node_ID from OperatorLog where Oper_Code=7")
        Assert.Equal("LOGIN", Log.Rows(0)("Remarks"))
        ' "0001" is the Node_Id that TestEnv.Start puts in conset.
        Assert.Equal("0001", Log.Rows(0)("Node_ID"))
        Assert.Contains("7", File.ReadAllText(Path.Combine(conset.SKCurDir, "operator.txt")))
    End Sub

    <Fact>
    Public Sub LoginRefusesAWrongPasswordAndALockedOperator()
        Operator7()
        With RENRIVIK.My.MyProject.Forms.frmSKSUNMAIN
            .Show()
            ' Cleared so that a refused login is seen by the label staying empty, whatever an
            ' earlier test left in it.
            .lblusercode.Text = ""
            .TxtUserName.Text = "RAVI"
            Using Box As New Dialogs()
                .TxtPassword.Text = "wrong"
                .CmdLogin.PerformClick()
                ' Locks the operator between the two attempts, so the second is refused for the
                ' lock even though its password is right; the messages come back in the order the
                ' boxes opened.
                Exec("update Operator set Lok='Y'")
                .TxtPassword.Text = "pw"
                .CmdLogin.PerformClick()
                Assert.Equal({"Invalid User Name or Password", "User Already Login"}, Box.Messages)
            End Using
            Assert.Equal("", .lblusercode.Text)
        End With
        ' Neither refused attempt writes a log row.
        Assert.Equal(0, Rows("select * from OperatorLog where Oper_Code=7").Rows.Count)
    End Sub

    ''' <summary>
    ''' Runs Child in a test process of its own (what it does ends the program) against this run's
    ''' server and working folder, and gives back what it printed.
    ''' </summary>
    Private Function RunChild(ByVal Action As String) As String
        ' The first command-line argument is the test runner that is running now; the child runs
        ' that same runner under mono on this assembly, and -method limits it to the Child test.
        Dim Runner As String = Environment.GetCommandLineArgs()(0)
        Dim Child As New ProcessStartInfo("mono", """" & Runner & """ """ & GetType(MainFormTests).Assembly.Location & """ -method RENRIVIK.Tests.MainFormTests.Child -noshadow")
        Child.UseShellExecute = False
        Child.RedirectStandardOutput = True
        ' The action travels in the environment, and its presence is also what makes the child's
        ' constructor skip TestEnv.Start.
        Child.EnvironmentVariables("RENRIVIK_CHILD") = Action
        Child.EnvironmentVariables("RENRIVIK_CHILD_DIR") = conset.SKCurDir
        Dim Run As Process = Process.Start(Child)
        ' The output is read to its end before waiting, so a child that prints a lot cannot block
        ' on a full pipe; the wait is then capped at two minutes.
        RunChild = Run.StandardOutput.ReadToEnd()
        Run.WaitForExit(120000)
    End Function

    ''' <summary>The child side of RunChild: operator 7 logged in, it does the action named.</summary>
    <Fact>
    Public Sub Child()
        Dim Action As String = Environment.GetEnvironmentVariable("RENRIVIK_CHILD")
        ' In an ordinary run the variable is unset, so Child passes without doing anything.
        If Action Is Nothing Then Return
        conset.SKCurDir = Environment.GetEnvironmentVariable("RENRIVIK_CHILD_DIR")
        ' For example, if today falls in February 2025, YearFrom is 2024, giving 01/Apr/2024 to
        ' 31/Mar/2025.
        conset.compcode = CompCode : conset.FrDate = "01/Apr/" & YearFrom : conset.ToDate = "31/Mar/" & (YearFrom + 1)
        Directory.SetCurrentDirectory(conset.SKCurDir)
        conset.consett()
        Main.lblUserCode.Text = "7"
        Main.lblUserName.Text = "RAVI"
        ' The program in its working folder with the files it loads, as ./start puts it there.
        For Each Dll As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll")
            ' Copies overwrite, so repeated children in the same folder do not fail on files that
            ' already exist.
            File.Copy(Dll, Path.Combine(conset.SKCurDir, Path.GetFileName(Dll)), True)
        Next
        File.Copy(GetType(MainForm).Assembly.Location, Path.Combine(conset.SKCurDir, "RENRIVIK.EXE"), True)
        File.Copy(GetType(MainForm).Assembly.Location & ".config", Path.Combine(conset.SKCurDir, "RENRIVIK.EXE.config"), True)
        ' No answers are given, so the first button of every box is pressed, and each text is
        ' printed with a "MESSAGE: " prefix for the parent to check.
        Using New Dialogs()
            Select Case Action
                Case "Licence"
                    ' A new empty folder holding a jewellers.txt whose COMPANY entry is blank
                    ' becomes the current folder, so Load reads that file there; the parent
                    ' expects "License Agreement Not Set".
                    Dim Own As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
                    Directory.CreateDirectory(Own)
                    File.WriteAllText(Path.Combine(Own, "jewellers.txt"), "COMPANY    :" & vbCrLf)
                    Directory.SetCurrentDirectory(Own)
                    Main.Show()
                Case "Update"
                    File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SKUPDATE.Exe"), Path.Combine(conset.SKCurDir, "SKUPDATE.Exe"), True)
                    ' The handler is private, so it is found by reflection and invoked with the
                    ' link as sender.
                    GetType(MainForm).GetMethod("LinkLabel2_LinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main, {Main.LinkLabel2, Nothing})
                Case "Expiry"
                    ' A To date of yesterday makes VISIBLES report "License Expired".
                    Main.DtpToDate.Value = Today.AddDays(-1)
                    Main.VISIBLES()
                Case Else
                    ' Any other action is the name of a MenuItem property on MainForm, such as
                    ' MnuExit or MnuLogin; it is read by reflection and clicked.
                    CType(GetType(MainForm).GetProperty(Action, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public).GetValue(Main), MenuItem).PerformClick()
            End Select
        End Using
        ' Reached only if the action returned without ending the process; tests whose action must
        ' end the program assert this line is absent.
        Console.WriteLine("NOT ENDED")
    End Sub

    <Fact>
    Public Sub ExitLogsOutUnlocksAndEmptiesOperatorFile()
        Operator7()
        Exec("update Operator set Lok='Y'")
        ' The operator starts locked and named in operator.txt, so exiting must unlock the row,
        ' log LOGOUT and empty the file.
        File.WriteAllText(Path.Combine(conset.SKCurDir, "operator.txt"), "OPERATOR   :7")
        Assert.DoesNotContain("NOT ENDED", RunChild("MnuExit"))
        Assert.Equal("", Rows("select Lok from Operator where Oper_Code=7").Rows(0)(0))
        Assert.Equal("LOGOUT", Rows("select Remarks from OperatorLog where Oper_Code=7 and INOUT='O'").Rows(0)(0))
        Assert.Equal("", File.ReadAllText(Path.Combine(conset.SKCurDir, "operator.txt")))
    End Sub

    <Fact>
    Public Sub LogoutLogsItAndUnlocksTheOperator()
        Operator7()
        Exec("update Operator set Lok='Y'")
        ' The new instance, started from the working folder, fails in its Load there (no jewellers.txt)
        ' and ends at its timer's first tick (no server date).
        Assert.Contains(Path.Combine(conset.SKCurDir, "jewellers.txt"), RunChild("MnuLogin"))
        Assert.Equal("", Rows("select Lok from Operator where Oper_Code=7").Rows(0)(0))
        Assert.Equal("O", Rows("select INOUT from OperatorLog where Oper_Code=7 and Remarks='LOGOUT'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub TheUpdateLinkRunsTheUpdater()
        Dim Output As String = RunChild("Update")
        Assert.Contains("No update service exists here", Output)
        ' The program started in the working folder reports its missing jewellers.txt by full
        ' path.
        Assert.Contains(Path.Combine(conset.SKCurDir, "jewellers.txt"), Output)
    End Sub

    <Fact>
    Public Sub TheProgramEndsWithoutItsLicenceAndOnceItExpires()
        Dim Licence As String = RunChild("Licence")
        Assert.Contains("MESSAGE: License Agreement Not Set", Licence)
        Assert.DoesNotContain("NOT ENDED", Licence)
        Dim Expiry As String = RunChild("Expiry")
        Assert.Contains("MESSAGE: License Expired", Expiry)
        Assert.DoesNotContain("NOT ENDED", Expiry)
    End Sub

    <Fact>
    Public Sub ClearRebuildsTheConnectionsOnlyWhenConfirmed()
        Dim Kept As String = conset.MainStr
        ' MainStr is blanked so a rebuild shows: after "No" it stays empty, after "Yes" it is
        ' rebuilt equal to the kept value.
        conset.MainStr = ""
        Using Box As New Dialogs("No")
            Main.MnuClear.PerformClick()
            Assert.Equal({"Are Confirm Clear"}, Box.Messages)
        End Using
        Assert.Equal("", conset.MainStr)
        Using Box As New Dialogs("Yes")
            Main.MnuClear.PerformClick()
        End Using
        Assert.Equal(Kept, conset.MainStr)
    End Sub

    <Fact>
    Public Sub AMenuLogsItsViewAndOpensItsScreen()
        conset.VFrmSupplierMaster = False
        ' Emptied so the click's logging can be checked as exactly one row.
        Exec("delete from ViewMaster")
        Main.MnuSupplierMaster.PerformClick()
        Assert.True(RENRIVIK.My.MyProject.Forms.FrmSupplierMaster.Visible)
        Dim View = Rows("select ViewName,ViewName1,Node_Id from ViewMaster")
        Assert.Equal(1, View.Rows.Count)
        Assert.Equal("SUPPLIER MASTER", View.Rows(0)("ViewName1"))
        Assert.Equal("0001", View.Rows(0)("Node_Id"))
    End Sub

    <Fact>
    Public Sub TheViewListReopensAScreenOnEnter()
        Exec("delete from ViewMaster")
        Main.MnuArea.PerformClick()
        ' Closed so that the Enter key reopening it can be seen.
        RENRIVIK.My.MyProject.Forms.frmarea.Close()
        ' Refills the DataProduct grid from ViewMaster, whose only row is now AREA.
        Main.ViewSet()
        Assert.Equal("AREA", Main.DataProduct.Rows(0).Cells(0).Value)
        Main.DataProduct.CurrentCell = Main.DataProduct.Rows(0).Cells(0)
        Dim OnKey = GetType(MainForm).GetMethod("DataProduct_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        OnKey.Invoke(Main, {Main.DataProduct, New KeyEventArgs(Keys.Enter)})
        Assert.True(RENRIVIK.My.MyProject.Forms.frmarea.Visible)
        Assert.Equal("AREA MASTER", RENRIVIK.My.MyProject.Forms.frmarea.Text)
    End Sub

    <Fact>
    Public Sub MenuRightsAreReadOnAMainDatabaseTheInstallHasNotRunOn()
        ' Port 0 takes a free port; this server has only the MAINDB schema loaded, in a folder of
        ' its own, and the install has not run on it.
        Dim Fresh As New SqlServer.TdsServer(0, Path.Combine(conset.SKCurDir, "fresh"), MainDb & "=" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../src/Schema/MAINDB.sql"))
        Dim Kept As String = conset.MainStr
        Fresh.Start()
        ' Swaps only the port in the connection string; for example ",51234;" becomes "," &
        ' Fresh.Port & ";". Finally puts the old string back and stops the server.
        conset.MainStr = Text.RegularExpressions.Regex.Replace(Kept, ",\d+;", "," & Fresh.Port & ";")
        Try
            resChanger.MenuVisible(7)
            Assert.False(conset.SKAccess("SK20", 7))
        Finally
            conset.MainStr = Kept
            Fresh.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub MenuRightsHideOnlyWhatTheOperatorsRowsHide()
        Exec("delete from SecurityMast")
        ' A single SecurityMast row, for operator 7, hides MnuDayBook.
        Exec("insert into SecurityMast (Oper_Code,ControlCode,Visible,Active) values (7,'MnuDayBook','N','Y')")
        Try
            resChanger.MenuVisible(7)
            Assert.False(Main.MnuDayBook.Visible)
            Assert.False(Main.MnuCylinderRemarks.Visible)
        Finally
            Exec("delete from SecurityMast")
            ' Restored because the form is shared with the other tests.
            Main.MnuDayBook.Visible = True
        End Try
    End Sub

    <Fact>
    Public Sub ThePurchaseOrderRowReopensFrmPOOnDoubleClick()
        conset.VFrmPurchaseOrder = False
        Exec("delete from ViewMaster")
        ' The dialogs opened by the purchase-order screen are answered with their first button.
        Using New Dialogs()
            Main.MnuPurchaseOrder.PerformClick()
            RENRIVIK.My.MyProject.Forms.FrmPO.Close()
            Main.DataProduct.CurrentCell = Main.DataProduct.Rows(0).Cells(0)
            GetType(MainForm).GetMethod("DataProduct_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main, {Main.DataProduct, EventArgs.Empty})
        End Using
        Assert.True(RENRIVIK.My.MyProject.Forms.FrmPO.Visible)
        ' Closed so later tests find FrmPO shut.
        RENRIVIK.My.MyProject.Forms.FrmPO.Close()
    End Sub
End Class
