Imports System.Data.SqlClient

''' <summary>
''' The login screen: checks the operator against Operator, logs the LOGIN in OperatorLog and
''' locks the operator (Lok='Y'), the mirror of the logout in MainForm. cmdyear picks the
''' financial year.
''' </summary>
Public Class frmSKSUNMAIN
    Inherits Form

    ''' <summary>
    ''' The hidden label holds the logged-in operator's code once a login succeeds.
    ''' </summary>
    Public lblusercode As New Label, TxtUserName As New TextBox, TxtPassword As New TextBox
    Public WithEvents CmdLogin As New Button, CmdYearOk As New Button
    Public DtpFrDate As New DateTimePicker, DtpToDate As New DateTimePicker

    Public Sub New()
        Text = "LOGIN"
        TxtPassword.PasswordChar = "*"
        CmdLogin.Text = "&Login"
        CmdYearOk.Text = "&Ok"
        lblusercode.Visible = False
        Dim Top As Integer = 10
        ' The controls are stacked 30 pixels apart, in this order, at a fixed width of 200.
        For Each Ctl As Control In New Control() {TxtUserName, TxtPassword, CmdLogin, DtpFrDate, DtpToDate, CmdYearOk, lblusercode}
            Ctl.SetBounds(10, Top, 200, 24)
            Top += 30
            Controls.Add(Ctl)
        Next
        AcceptButton = CmdLogin
        ' This loads the date pickers from FrDate and ToDate and hides the year controls, so the
        ' form opens with only the login fields.
        cmdyear(False)
    End Sub

    Private Sub CmdLogin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdLogin.Click
        Dim Con As New SqlConnection(MainStr)
        Con.Open()
        ' The Active test lets a NULL Active through and shuts out only operators marked 'N'.
        Dim Cmd As New SqlCommand("select Oper_Code,OperName,Lok from Operator where OperName=@Name and Password=@Password and isnull(Active,'')<>'N'", Con)
        Cmd.Parameters.AddWithValue("@Name", Trim(TxtUserName.Text))
        Cmd.Parameters.AddWithValue("@Password", TxtPassword.Text)
        Dim Rd As SqlDataReader = Cmd.ExecuteReader()
        If Not Rd.Read Then Con.Close() : MsgBox("Invalid User Name or Password") : Exit Sub
        ' Appending "" turns a NULL OperName or Lok into an empty string.
        Dim Code As Double = Rd("Oper_Code"), Name As String = Rd("OperName") & "", Lok As String = Rd("Lok") & ""
        Rd.Close()
        ' The lock is checked before anything is written, so a refused login leaves no OperatorLog
        ' row.
        If Trim(Lok) = "Y" Then Con.Close() : MsgBox("User Already Login") : Exit Sub

        Dim Log As New SqlCommand("Insert into OperatorLog (OperName,Oper_Code,ServerDate,UpDated,UpTime,Node_ID,INOUT,Remarks) values (@Name,@Code,@ServerDate,@UpDated,@UpTime,@Node,'I','LOGIN')", Con)
        Log.Parameters.AddWithValue("@Name", Name)
        Log.Parameters.AddWithValue("@Code", Code)
        Log.Parameters.AddWithValue("@ServerDate", ServerDate.Date)
        Log.Parameters.AddWithValue("@UpDated", Now.Date)
        ' The parts are not zero-padded, so 9:05:03 is stored as "9:5:3".
        Log.Parameters.AddWithValue("@UpTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        Log.Parameters.AddWithValue("@Node", Trim(Node_Id))
        Log.ExecuteNonQuery()
        ' Lok is set only after the log row is written; while Lok is 'Y', every later login for
        ' this operator is refused at the check above.
        Dim Lock As New SqlCommand("Update Operator set Lok='Y' where Oper_Code=@Code", Con)
        Lock.Parameters.AddWithValue("@Code", Code)
        Lock.ExecuteNonQuery()
        Con.Close()

        UserCode = Code
        UserName = Name
        lblusercode.Text = Code
        MainForm.lblUserCode.Text = Code
        MainForm.lblUserName.Text = Name
        ' File number 1 is used, and operator.txt is overwritten on each login.
        FileOpen(1, SKCurDir & "\" & "operator.txt", OpenMode.Output)
        PrintLine(1, "OPERATOR   :" & Code)
        PrintLine(1, "NAME       :" & Name)
        FileClose(1)
        resChanger.MenuVisible(Code)
        Hide()
        MainForm.VISIBLES()
        MainForm.ViewSet()
    End Sub

    ''' <summary>Shows the financial year, from and to, for a change; Ok sets it, writes YEAR.TXT and reopens the connections on its database.</summary>
    Public Sub cmdyear(Optional ByVal Show As Boolean = True)
        ' If the stored date is not a valid date, the picker keeps its current value.
        If IsDate(FrDate) Then DtpFrDate.Value = CDate(FrDate)
        If IsDate(ToDate) Then DtpToDate.Value = CDate(ToDate)
        DtpFrDate.Visible = Show : DtpToDate.Visible = Show : CmdYearOk.Visible = Show
        If Show Then Me.Show() : DtpFrDate.Focus()
    End Sub

    Private Sub CmdYearOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdYearOk.Click
        FrDate = Format(DtpFrDate.Value, "dd/MMM/yyyy")
        ToDate = Format(DtpToDate.Value, "dd/MMM/yyyy")
        FileOpen(1, SKCurDir & "\" & "YEAR.TXT", OpenMode.Output)
        PrintLine(1, "FROM DATE  :" & FrDate)
        PrintLine(1, "TO DATE    :" & ToDate)
        PrintLine(1, "FOLDER     :" & dirr)
        FileClose(1)
        ' consett runs only after YEAR.TXT has been rewritten with the new dates.
        consett()
        cmdyear(False)
        ' Before anyone has logged in, UserCode is zero, so the form stays up for the login; after
        ' a login, choosing a year hides it again.
        If Val(UserCode) <> 0 Then Hide()
    End Sub
End Class
