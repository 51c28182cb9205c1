Imports System.Data.SqlClient
Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the job tests share: the SQL Server stand-in started in-process on a free port with a fresh
''' data folder and the schema, a working folder with the program's text files, conset set as
''' MainForm.Load and consett set it, and message boxes answered.
''' </summary>
Public Module TestEnv
    ' The licensee's code, as MainForm.Load would have read it; the year database is named as the
    ' database utilities name it: company code and the two-digit years of the financial year.
    Public Const CompCode As String = "SRR24", MainDb As String = "SRR24MAIN"
    Public ReadOnly YearFrom As Integer = Year(Today) - IIf(Month(Today) < 4, 1, 0)
    Public ReadOnly TranDb As String = CompCode & Format(YearFrom Mod 100, "00") & Format((YearFrom + 1) Mod 100, "00")
    Public ReadOnly LastYearDb As String = CompCode & Format((YearFrom - 1) Mod 100, "00") & Format(YearFrom Mod 100, "00")
    ' The dealer of COMPANY.TXT: name, address lines 1 and 2, area, city and phone.
    Public ReadOnly Dealer As String() = {"SRI RAM GAS AGENCIES", "14 MILL STREET", "NEAR BUS STAND", "GANDHI NAGAR", "ERODE", "0424 2255660"}
    Private Server As SqlServer.TdsServer

    ''' <summary>Starts the stand-in once and (re)sets the session as a logged-in operator would have it.</summary>
    Public Sub Start()
        If Server Is Nothing Then
            Dim Root As String = AppDomain.CurrentDomain.BaseDirectory
            While Not Directory.Exists(Path.Combine(Root, "src", "Schema"))
                Root = Path.GetDirectoryName(Root)
            End While
            Dim Work As String = Path.Combine(Path.GetTempPath(), "renrivik-tests-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(Work)
            Server = New SqlServer.TdsServer(0, Path.Combine(Work, "data"),
                MainDb & "=" & Path.Combine(Root, "src", "Schema", "MAINDB.sql"),
                TranDb & "=" & Path.Combine(Root, "src", "Schema", "TRANDB.sql"), LastYearDb & "=" & Path.Combine(Root, "src", "Schema", "TRANDB.sql"))
            Server.Start()
            File.WriteAllLines(Path.Combine(Work, "SERVER.TXT"), {"SERVER     :127.0.0.1," & Server.Port, "MAINDB     :" & MainDb, "USER       :sa", "PASSWORD   :test"})
            File.WriteAllLines(Path.Combine(Work, "COMPANY.TXT"), {"NAME       :" & Dealer(0), "ADDRESS 1  :" & Dealer(1), "ADDRESS 2  :" & Dealer(2), "AREA       :" & Dealer(3), "CITY       :" & Dealer(4), "PHONE      :" & Dealer(5)})
            For Each Art In {"Logo.jpg", "Sign.jpg"}
                File.Copy(Path.Combine(Root, "work", Art), Path.Combine(Work, Art))
            Next
            File.WriteAllLines(Path.Combine(Work, "YEAR.TXT"), {"FROM DATE  :01/Apr/" & YearFrom, "TO DATE    :31/Mar/" & (YearFrom + 1), "FOLDER     :" & Work})
            Directory.SetCurrentDirectory(Work)
            RENRIVIK.conset.SKCurDir = Work
            RENRIVIK.conset.compcode = CompCode
            RENRIVIK.conset.FrDate = "01/Apr/" & YearFrom
            RENRIVIK.conset.ToDate = "31/Mar/" & (YearFrom + 1)
            RENRIVIK.conset.consett()
            ' The session first (Start again, now past this block), then the install as a user runs it.
            Start()
            Using New Dialogs()
                RENRIVIK.My.MyProject.Forms.MainForm.MnuDataBaseUtility.PerformClick()
                With RENRIVIK.My.MyProject.Forms.FrmDataBaseUtilities
                    .CmdInstall.PerformClick()
                    Press(.DtpFrDate, Keys.Enter) : Press(.DtpToDate, Keys.Enter)
                    .Close()
                End With
            End Using
        End If
        With RENRIVIK.My.MyProject.Forms.MainForm
            .DtpToDate.Value = Today.AddDays(30)
            .DtpServerDate.Value = Today
        End With
        RENRIVIK.conset.compcode = CompCode
        RENRIVIK.conset.Node_Id = "0001"
        RENRIVIK.conset.ServerDate = Today
        RENRIVIK.conset.UserCode = 1
        RENRIVIK.conset.UserName = "ADMIN"
        RENRIVIK.My.MyProject.Forms.frmSKSUNMAIN.lblusercode.Text = "1"
    End Sub

    ''' <summary>Presses KEY on CTL: its KeyDown handlers run as for a key typed there.</summary>
    Public Sub Press(ByVal Ctl As Control, ByVal Key As Keys)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ctl, {New KeyEventArgs(Key)})
    End Sub

    ''' <summary>Runs Act while the print note SupSalPrint.txt cannot be written (a folder of that name stands in SKCurDir).</summary>
    Public Sub WithUnwritablePrintNote(ByVal Act As Action)
        Dim Note As String = Path.Combine(RENRIVIK.conset.SKCurDir, "SupSalPrint.txt")
        If File.Exists(Note) Then File.Delete(Note)
        Directory.CreateDirectory(Note)
        Try
            Act()
        Finally
            Directory.Delete(Note)
        End Try
    End Sub

    ''' <summary>True when MainForm's picture is shown again (its visibility changes) while Act runs.</summary>
    Public Function ShowsMainPicture(ByVal Act As Action) As Boolean
        Dim Shown As Boolean, Mark As EventHandler = Sub() Shown = True
        AddHandler RENRIVIK.My.MyProject.Forms.MainForm.Picture1.VisibleChanged, Mark
        Act()
        RemoveHandler RENRIVIK.My.MyProject.Forms.MainForm.Picture1.VisibleChanged, Mark
        Return Shown
    End Function

    ''' <summary>The rows a query gives on the main (or another) database.</summary>
    Public Function Rows(ByVal Sql As String, Optional ByVal Db As String = MainDb) As DataTable
        Rows = New DataTable
        Using Con As New SqlConnection(RENRIVIK.conset.MainStr.Replace("Initial Catalog=" & MainDb, "Initial Catalog=" & Db))
            Call New SqlDataAdapter(Sql, Con).Fill(Rows)
        End Using
    End Function

    Public Sub Exec(ByVal Sql As String, Optional ByVal Db As String = MainDb)
        Using Con As New SqlConnection(RENRIVIK.conset.MainStr.Replace("Initial Catalog=" & MainDb, "Initial Catalog=" & Db))
            Con.Open()
            Call New SqlCommand(Sql, Con).ExecuteNonQuery()
        End Using
    End Sub
End Module

''' <summary>
''' Answers the message boxes (and the program's FrmMsgBox) that open while a job runs, in order, and
''' keeps their texts. An answer is the caption of the button to press ("Yes", "No", "OK"), or for
''' FrmMsgBox with a text box, the text to enter. With no answer left, the first button is pressed.
''' </summary>
Public Class Dialogs
    Implements IDisposable
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Answers As Queue(Of String)
    Private WithEvents Ticker As New Timer With {.Interval = 150}

    Public Sub New(ParamArray Answer As String())
        Answers = New Queue(Of String)(Answer)
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each Open As Form In Application.OpenForms.Cast(Of Form).ToList()
            Dim Answer As String = If(Answers.Count > 0, Answers.Peek(), "")
            If TypeOf Open Is RENRIVIK.FrmMsgBox Then
                Dim Box As RENRIVIK.FrmMsgBox = Open
                If Not Box.Visible Then Continue For
                Messages.Add(Box.LblMessage.Text)
                Child(Box.LblMessage.Text)
                If Answers.Count > 0 Then Answers.Dequeue()
                If Box.TxtInput.Visible Then Box.TxtInput.Text = Answer : Box.CmdYes.PerformClick() Else If Answer = "No" Then Box.CmdNo.PerformClick() Else Box.CmdYes.PerformClick()
            ElseIf Open.GetType().Name = "MessageBoxForm" Then
                Messages.Add(Open.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Open) & "")
                Child(Messages.Last())
                If Answers.Count > 0 Then Answers.Dequeue()
                Dim Buttons = Open.Controls.OfType(Of Button)().ToList()
                Dim Press = Buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = Answer)
                If Press Is Nothing Then Press = Buttons.First()
                Press.PerformClick()
            End If
        Next
    End Sub

    ''' <summary>In a child test process (MainFormTests.RunChild), each message is printed as it is answered.</summary>
    Private Sub Child(ByVal Message As String)
        If Environment.GetEnvironmentVariable("RENRIVIK_CHILD") IsNot Nothing Then Console.WriteLine("MESSAGE: " & Message)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Stop()
    End Sub
End Class

''' <summary>Answers the next file dialog (open or save) with a file name.</summary>
Public Class FileAnswer
    Implements IDisposable
    Private ReadOnly Name As String
    Private WithEvents Ticker As New Timer With {.Interval = 150}

    Public Sub New(ByVal Name As String)
        Me.Name = Name : Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        Const Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        For Each Open As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Open.GetType().Name <> "DialogForm" OrElse Not Open.Visible Then Continue For
            Dim Dlg = Open.GetType().GetField("owner", Flags).GetValue(Open)
            ' Mono's dialog hangs if it closes while its thumbnail thread holds this lock.
            Dim View = GetType(FileDialog).GetField("mwfFileView", Flags).GetValue(Dlg)
            Dim Thumbs = View.GetType().GetField("thumbCreator", Flags).GetValue(View)
            Dim Lock As Object = If(Thumbs Is Nothing, New Object, Thumbs.GetType().GetField("lockobject", Flags).GetValue(Thumbs))
            If Not Threading.Monitor.TryEnter(Lock) Then Continue For
            Try
                CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(Dlg), ComboBox).Text = Name
                CType(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(Dlg), Button).PerformClick()
            Finally
                Threading.Monitor.Exit(Lock)
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Stop()
    End Sub
End Class
