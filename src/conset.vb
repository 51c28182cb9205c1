Imports System.Data.SqlClient

''' <summary>
''' The program's shared state: the connections and their strings, the session fields set at
''' login and year selection, the open flags of the screens, and the data helpers every screen calls.
''' </summary>
Public Module conset

    ' Server and databases: consett reads the server and MAINDB from SERVER.TXT in the working folder
    ' and names TRANDB after the year in force.
    Public server As String, MAINDB As String, TRANDB As String
    Public MainStr As String, TranStr As String, MastStr As String, HeadMainStr As String
    Public MainCon As New SqlConnection, TranCon As New SqlConnection
    Public HeadMainCon As New SqlConnection, BackCon As New SqlConnection
    Public ADOMainCon As New ADODB.Connection

    ' Session
    Public compcode As String, Node_Id As String, SKCurDir As String
    Public UserCode As Double, UserName As String
    Public FrDate As String, ToDate As String, dirr As String, ServerDate As Date
    Public TimeCaption As String, LicenseValidDays As Long
    Public DefaultBranch As String, DefaultBranchName As String
    Public DispSet As String, strwidth As Object, strheight As Object, BootYN As Boolean
    Public FormCode As Integer, ViewCode As Integer, StrMenuName As String
    Public SeleProjectCode As Double, BranchIssueFilter As String, PICTPATH As String

    ' The dealer's name and address printed on bills (COMPANY.TXT, read by consett), and the file lines
    ' the screens read and print.
    Public COM As String, add1 As String, add2 As String, area As String, city As String, phone As String
    Public ap As String, SeaLine As String

    ' FrmMsgBox: what to ask, and the answer it gives back.
    Public MsgMessage As String, MsgTitle As String, MsgShow As String, MsgFocus As String, MsgReturn As String

    ' Arguments the screens pass when they call their own handlers.
    Public SKClick As New EventArgs
    Public E1 As New KeyEventArgs(Keys.Enter)

    ' Open flags of the screens (True while the screen is open).
    Public VCustomerform, VFrmSupplierMaster, VFrmChequeReciptsPayments, VFrmAccountHead, VCashBankFrm, VLedgerfrm As Boolean
    Public VFrmBulkDC, VFrmBulkInvoice, VFrmBulk1Invoice, VFrmCylinderHistroy, VfrmOperator, VFrmOperDepartMent As Boolean
    Public VFrmParamControl, VAreaMaster, VfrmCashCounter, VfrmBranch, VFrmOutStandingReport, VFrmCashChequeReciptsPayments As Boolean
    Public VFrmSuperMarketOutStanding, VFrmOutStandingPayment, VFrmOutStandingMulty, VFrmTagType, VfrmProduct, VfrmSubProduct As Boolean
    Public VfrmCategory, VFrmCylinderRemarks, VFrmRateMaster, VFrmGasDC, VFrmGasDeposit, VFrmGasInvoice, VFrmGas1Invoice As Boolean
    Public VFrmSecurity, VFrmSavDayBook, VFrmLedger, VFrmRentalCharges, VFrmRepairCharges, VFrmSavTrialBalance As Boolean
    Public VrmCustomerForm, VfrmCustomerForm, VfrmAgentMaster, VfrmYearEnd, VfrmNewSavings, VFrmDepartMent, VFrmDataBaseUtilities As Boolean
    Public VFrmEmptyReceive, VFrmSparesSales, VFrmPurchaseOrder, VFrmProformaInvoice, VFrmSalesReportsT, VFrmSuperMarketPurchase As Boolean
    Public VFrmGSTR1, VFrmGSTR2, VFrmGSTR3, VFrmDebitNote, VFrmCreditNote, VFrmCamphorSales As Boolean

    ''' <summary>
    ''' Reads SERVER.TXT and COMPANY.TXT (each value from column 13, as YEAR.TXT) and (re)opens the
    ''' connections, TRANDB's on the database of the year in force (FrDate to ToDate).
    ''' </summary>
    Public Sub consett()
        Dim Line As String, Counter As Integer, UserId As String = "", Password As String = ""
        FileOpen(3, SKCurDir & "\" & "SERVER.TXT", OpenMode.Input)
        While Not EOF(3)
            Counter = Counter + 1
            Line = Mid(Trim(LineInput(3)), 13)
            If Counter = 1 Then server = Trim(Line)
            If Counter = 2 Then MAINDB = Trim(Line)
            If Counter = 3 Then UserId = Trim(Line)
            If Counter = 4 Then Password = Trim(Line)
        End While
        FileClose(3)
        Counter = 0
        FileOpen(3, SKCurDir & "\" & "COMPANY.TXT", OpenMode.Input)
        While Not EOF(3)
            Counter = Counter + 1
            Line = Trim(Mid(Trim(LineInput(3)), 13))
            If Counter = 1 Then COM = Line
            If Counter = 2 Then add1 = Line
            If Counter = 3 Then add2 = Line
            If Counter = 4 Then area = Line
            If Counter = 5 Then city = Line
            If Counter = 6 Then phone = Line
        End While
        FileClose(3)
        ' Named as the database utilities name a year's database: the company code and the two-digit years.
        TRANDB = compcode & Format(CDate(FrDate), "yy") & Format(CDate(ToDate), "yy")
        Dim Login As String = ";User ID=" & UserId & ";Password=" & Password & ";Persist Security Info=True"
        MainStr = "Data Source=" & server & ";Initial Catalog=" & MAINDB & Login
        TranStr = "Data Source=" & server & ";Initial Catalog=" & TRANDB & Login
        MastStr = "Data Source=" & server & ";Initial Catalog=master" & Login
        HeadMainStr = MainStr
        For Each Pair In {New Object() {MainCon, MainStr}, New Object() {TranCon, TranStr}, New Object() {HeadMainCon, HeadMainStr}, New Object() {BackCon, TranStr}}
            Dim Con As SqlConnection = Pair(0)
            If Con.State <> ConnectionState.Closed Then Con.Close()
            Con.ConnectionString = Pair(1)
            Con.Open()
        Next
        If ADOMainCon.State <> 0 Then ADOMainCon.Close()
        ADOMainCon.Open(MainStr)
        ' The session's date is the server's, which the main window's timer checks from the start.
        Dim Rd As SqlDataReader = SKDATA("select getdate() CurDate from Code with (nolock)", MainCon)
        If Rd.Read Then ServerDate = Format(Rd("CurDate"), "dd/MMM/yyyy")
        Rd.Close()
    End Sub

    ''' <summary>Disposes what a printed page made (its fonts, pens, brushes and formats); one not made is Nothing.</summary>
    Public Sub DisposeAll(ByVal ParamArray Items() As IDisposable)
        For Each Item As IDisposable In Items
            If Item IsNot Nothing Then Item.Dispose()
        Next
    End Sub

    ''' <summary>A connection to another database on the same server.</summary>
    Public Function SKConnection(ByVal DataBase As String) As SqlConnection
        Dim Builder As New SqlConnectionStringBuilder(MainStr)
        Builder.InitialCatalog = DataBase
        SKConnection = New SqlConnection(Builder.ConnectionString)
        SKConnection.Open()
    End Function

    Private ReadCons As New Dictionary(Of SqlConnection, SqlConnection)

    ''' <summary>
    ''' Runs a query and returns its open reader. Con is reopened first, which closes any reader left
    ''' on it; the query then reads through a second connection kept beside Con (reopened likewise), so
    ''' Con stays free for the commands and adapters the screens run while this reader is still open.
    ''' </summary>
    Public Function SKDATA(ByVal Sql As String, ByVal Con As SqlConnection) As SqlDataReader
        If Con.State <> ConnectionState.Closed Then Con.Close()
        Con.Open()
        Dim ReadCon As SqlConnection = Nothing
        If Not ReadCons.TryGetValue(Con, ReadCon) Then
            ReadCon = New SqlConnection : ReadCons(Con) = ReadCon
            ' Closing Con closes its reader too, as it would if the reader ran on Con itself.
            AddHandler Con.StateChange, Sub(Sender, E) If E.CurrentState = ConnectionState.Closed Then ReadCon.Close()
        End If
        If ReadCon.State <> ConnectionState.Closed Then ReadCon.Close()
        ReadCon.ConnectionString = Con.ConnectionString
        ReadCon.Open()
        Return New SqlCommand(Sql, ReadCon).ExecuteReader()
    End Function

    ''' <summary>
    ''' Runs a statement on its own connection to the same database, or within Tran on Tran's connection
    ''' when given; False (after telling why) when it fails.
    ''' </summary>
    Public Function SKCREATE(ByVal Sql As String, ByVal Con As SqlConnection, Optional ByVal Tran As SqlTransaction = Nothing) As Boolean
        Try
            Return Execute(Sql, Con, Tran)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>As SKCREATE for schema statements, where an error (the table or column exists) is expected and not shown.</summary>
    Public Function SKCREATE1(ByVal Sql As String, ByVal Con As SqlConnection) As Boolean
        Try
            Return Execute(Sql, Con)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function Execute(ByVal Sql As String, ByVal Con As SqlConnection, Optional ByVal Tran As SqlTransaction = Nothing) As Boolean
        Using Own As New SqlConnection(Con.ConnectionString)
            If Tran Is Nothing Then Own.Open()
            Dim Cmd As New SqlCommand(Sql, If(Tran Is Nothing, Own, Tran.Connection), Tran)
            Cmd.CommandTimeout = 0
            Cmd.ExecuteNonQuery()
        End Using
        Return True
    End Function

    ''' <summary>Drops a scratch table (named per node) before the screen fills it again with select ... into.</summary>
    Public Sub SKCLEAR(ByVal Table As String, ByVal Con As SqlConnection)
        SKCREATE1("Drop Table " & Table, Con)
    End Sub

    ''' <summary>The columns of a table, comma separated, from column StartCol on (0 is the identity Rno), less those named in Skip.</summary>
    Public Function FetchCol(ByVal Table As String, ByVal Skip As String, ByVal Con As SqlConnection, ByVal StartCol As Integer) As String
        Dim Rd As SqlDataReader = SKDATA("Select * from " & Table & " where 1=0", Con)
        Dim Cols As New List(Of String)
        For i As Integer = StartCol To Rd.FieldCount - 1
            If InStr("," & UCase(Skip) & ",", "," & UCase(Rd.GetName(i)) & ",") = 0 Then Cols.Add(Rd.GetName(i))
        Next
        Rd.Close()
        Return Join(Cols.ToArray(), ",")
    End Function

    ''' <summary>A ParamControl value (column Col of the row ParamCode), "" when not set.</summary>
    Public Function SKPARAMCONTROL(ByVal ParamCode As String, ByVal Col As String) As String
        Using Con As New SqlConnection(MainStr)
            Con.Open()
            Dim Cmd As New SqlCommand("select " & Col & " from ParamControl where ParamCode=@Code", Con)
            Cmd.Parameters.AddWithValue("@Code", ParamCode)
            Return Cmd.ExecuteScalar() & ""
        End Using
    End Function

    ''' <summary>True when the operator has the right ControlCode in SecurityMast.</summary>
    Public Function SKAccess(ByVal ControlCode As String, ByVal OperCode As Double) As Boolean
        Using Con As New SqlConnection(MainStr)
            Con.Open()
            Dim Cmd As New SqlCommand("select count(*) from SecurityMast where Oper_Code=@Oper and ControlCode=@Code and isnull(Access,'')='Y' and isnull(Active,'')<>'N'", Con)
            Cmd.Parameters.AddWithValue("@Oper", OperCode)
            Cmd.Parameters.AddWithValue("@Code", ControlCode)
            Return Val(Cmd.ExecuteScalar() & "") > 0
        End Using
    End Function

    ''' <summary>Fills a combo with "Name`Code" items (Name padded to 100) from a query giving Name and Code; First, when given, comes first with code 0.</summary>
    Public Function FillComboBox(ByVal Cbo As ComboBox, ByVal Sql As String, ByVal Con As SqlConnection, ByVal First As String) As ComboBox
        Dim Rd As SqlDataReader = SKDATA(Sql, Con)
        Cbo.Items.Clear()
        If First <> "" Then Cbo.Items.Add(LSet(First, 100) & "`" & 0)
        While Rd.Read
            Cbo.Items.Add(LSet(Trim(Rd("Name") & ""), 100) & "`" & Rd("Code"))
        End While
        Rd.Close()
        Return Cbo
    End Function

    ''' <summary>As FillComboBox; the screens pass 1 as the last argument.</summary>
    Public Function FillComboBox1(ByVal Cbo As ComboBox, ByVal Sql As String, ByVal Con As SqlConnection, ByVal First As String, ByVal Mode As Integer) As ComboBox
        Return FillComboBox(Cbo, Sql, Con, First)
    End Function

    ''' <summary>Fills a combo with the first column's values only.</summary>
    Public Function FillComboBoxNormal(ByVal Cbo As ComboBox, ByVal Sql As String, ByVal Con As SqlConnection, ByVal First As String) As ComboBox
        Dim Rd As SqlDataReader = SKDATA(Sql, Con)
        Cbo.Items.Clear()
        If First <> "" Then Cbo.Items.Add(First)
        While Rd.Read
            Cbo.Items.Add(Trim(Rd(0) & ""))
        End While
        Rd.Close()
        Return Cbo
    End Function

    '''<summary>The area list of the customers, for F1 on an area box.</summary>
    Public Function AreaBox(ByVal Cbo As ComboBox) As ComboBox
        Return FillComboBoxNormal(Cbo, "Select distinct Area from Customer where isnull(Area,'')<>'' Order by Area", MainCon, "")
    End Function

    '''<summary>The city list of the customers, for F1 on a city box.</summary>
    Public Function CityBox(ByVal Cbo As ComboBox) As ComboBox
        Return FillComboBoxNormal(Cbo, "Select distinct City from Customer where isnull(City,'')<>'' Order by City", MainCon, "")
    End Function

    ''' <summary>An amount in words (rupees and paise).</summary>
    Public Class SKPer
        Private Shared ReadOnly Ones() As String = {"", "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine", "Ten", "Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen"}
        Private Shared ReadOnly Tens() As String = {"", "", "Twenty", "Thirty", "Forty", "Fifty", "Sixty", "Seventy", "Eighty", "Ninety"}

        Public Shared Function NoToWord(ByVal Amount As Double) As String
            Dim Rupees As Long = Fix(Amount), Paise As Long = Math.Round((Amount - Fix(Amount)) * 100)
            NoToWord = "Rupees " & IIf(Rupees = 0, "Zero", Words(Rupees))
            If Paise > 0 Then NoToWord = NoToWord & " and Paise " & Words(Paise)
            NoToWord = NoToWord & " Only"
        End Function

        ' Indian grouping: crore, lakh, thousand, hundred.
        Private Shared Function Words(ByVal N As Long) As String
            If N >= 10000000 Then Return Trim(Words(N \ 10000000) & " Crore " & Words(N Mod 10000000))
            If N >= 100000 Then Return Trim(Words(N \ 100000) & " Lakh " & Words(N Mod 100000))
            If N >= 1000 Then Return Trim(Words(N \ 1000) & " Thousand " & Words(N Mod 1000))
            If N >= 100 Then Return Trim(Words(N \ 100) & " Hundred " & Words(N Mod 100))
            If N >= 20 Then Return Trim(Tens(N \ 10) & " " & Ones(N Mod 10))
            Return Ones(N)
        End Function
    End Class

    ''' <summary>
    ''' Interaction.Shell where no cmd.exe can start a batch file (.bat): its lines are done here as
    ''' cmd does them (cd, del, type A>B; echo, exit and a bare quoted path change nothing), where B =
    ''' Prn, the printer, gets A through lp. Other programs (their backslashes made /, as Mono starts
    ''' them from the folder of the path it is given) and other batch lines go to Interaction.Shell.
    ''' </summary>
    Public Function Shell(ByVal PathName As String, Optional ByVal Style As AppWinStyle = AppWinStyle.MinimizedFocus) As Integer
        If IO.Path.DirectorySeparatorChar = "\"c Then Return Interaction.Shell(PathName, Style)
        If Not LCase(Trim(PathName)).EndsWith(".bat") Then Return Interaction.Shell(PathName.Replace("\"c, "/"c), Style)
        Dim Folder As String = CurDir()
        For Each Line As String In IO.File.ReadAllLines(PathName.Replace("\"c, "/"c))
            Dim Cmd As String = LCase(Trim(Line))
            If Cmd.StartsWith("cd") Then
                Folder = IO.Path.Combine(Folder, Mid(Trim(Line), If(Cmd.StartsWith("cd /d "), 7, 3)).Trim(" "c, """"c).Replace("\"c, "/"c))
            ElseIf Cmd.StartsWith("del ") Then
                Dim Target As String = IO.Path.Combine(Folder, Mid(Trim(Line), 5).Trim(" "c, """"c).Replace("\"c, "/"c))
                If IO.File.Exists(Target) Then IO.File.Delete(Target)
            ElseIf Cmd.StartsWith("type ") AndAlso Cmd.Contains(">") Then
                Dim Part() As String = Mid(Trim(Line), 6).Split(">"c)
                Dim Source As String = IO.Path.Combine(Folder, Part(0).Trim(" "c, """"c).Replace("\"c, "/"c))
                Dim Target As String = Part(1).Trim(" "c, """"c)
                If LCase(Target) = "prn" Then
                    Process.Start(New ProcessStartInfo("lp", "-s """ & Source & """") With {.UseShellExecute = False})
                Else
                    IO.File.Copy(Source, IO.Path.Combine(Folder, Target.Replace("\"c, "/"c)), True)
                End If
            ElseIf Not (Cmd.StartsWith("@") OrElse Cmd.StartsWith("echo") OrElse Cmd = "exit" OrElse Cmd.StartsWith("""")) Then
                Interaction.Shell(Line, Style)
            End If
        Next
    End Function

    ''' <summary>
    ''' Box.Load(FileName) for the code's backslash paths: where the image loader cannot open the file
    ''' (Mono's gets the path unmapped), the box keeps FileName as its ImageLocation, which Load sets
    ''' first, and gets the image read through the file calls that take such paths.
    ''' </summary>
    Public Sub LoadPicture(ByVal Box As PictureBox, ByVal FileName As String)
        Try
            Box.Load(FileName)
        Catch ex As OutOfMemoryException
            Box.Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(FileName)))
        End Try
    End Sub

    ''' <summary>
    ''' Sets a printed page's Graphics up so that the bills, drawn in the page unit Display (1/100
    ''' inch), land as on Windows: Mono's printer Graphics places text in points whatever the page
    ''' unit, so the page is drawn in points scaled by 72/100, text and lines alike.
    ''' </summary>
    Public Sub PrintUnits(ByVal G As Graphics)
        If IO.Path.DirectorySeparatorChar = "\"c Then Exit Sub
        G.PageUnit = GraphicsUnit.Point
        G.Transform = New Drawing2D.Matrix(0.72, 0, 0, 0.72, 0, 0)
    End Sub
End Module
