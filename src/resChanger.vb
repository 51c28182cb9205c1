''' <summary>
''' Screen resolution and menu rights. This machine's display setting cannot be changed, so
''' changeRes only records the size asked for (and, the first time, the size to restore on exit).
''' </summary>
Public Module resChanger
    Public ResWidth As Integer, ResHeight As Integer

    Public Sub changeRes(ByVal Width As Integer, ByVal Height As Integer)
        If Trim(DispSet) = "" Then DispSet = Screen.PrimaryScreen.Bounds.Width & "*" & Screen.PrimaryScreen.Bounds.Height
        ResWidth = Width
        ResHeight = Height
    End Sub

    ''' <summary>Hides each menu item whose Tag the operator's SecurityMast rows mark Visible='N'.</summary>
    Public Sub MenuVisible(ByVal OperCode As Double)
        Dim Hidden As New List(Of String)
        Using Con As New SqlClient.SqlConnection(MainStr)
            Con.Open()
            Dim Cmd As New SqlClient.SqlCommand("select ControlCode from SecurityMast where Oper_Code=@Oper and isnull(Visible,'')='N' and isnull(Active,'')<>'N'", Con)
            Cmd.Parameters.AddWithValue("@Oper", OperCode)
            Dim Rd As SqlClient.SqlDataReader = Cmd.ExecuteReader()
            While Rd.Read
                Hidden.Add(UCase(Trim(Rd("ControlCode") & "")))
            End While
        End Using
        For Each Item As MenuItem In MainForm.Menu.MenuItems
            SetVisible(Item, Hidden)
        Next
    End Sub

    Private Sub SetVisible(ByVal Item As MenuItem, ByVal Hidden As List(Of String))
        If Hidden.Contains(UCase(Trim(Item.Tag & ""))) Then Item.Visible = False
        For Each SubItem As MenuItem In Item.MenuItems
            SetVisible(SubItem, Hidden)
        Next
    End Sub
End Module
