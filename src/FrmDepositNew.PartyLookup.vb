' Keyboard handlers for a deposit entry form, where Enter moves the user through deposit number,
' date, party, type and amount. Each party combo entry is a name, a backtick, then a numeric
' customer code. F1 fills the combo from account heads. Enter parses the code, confirms it on one
' connection, then loads that customer's group, address, tax, bank and contact lines into
' LstAddress from another. Queries share MainForm.StrSql and MainForm.RSS and close the connection
' first if it is already open, and the Enter and Leave handlers call BackColorSk with 1 and 0.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Partial Public Class FrmDepositNew
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is whatever follows the first backtick. With no backtick, InStr gives 0, so
            ' Mid starts at 1 and Val sees the whole text. For example "RAVI TRADERS`1045" yields
            ' 1045, while a bare name yields 0 and is rejected.
            If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid", , ) : CmbParty.Focus() : Exit Sub
            End If
            ' This first query only checks that the code has a Customer row on HeadMainCon; the
            ' display data is fetched again below from MainCon.
            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & "", conset.HeadMainCon)
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            ' If no row is found, the handler stops with a message before LstAddress is cleared,
            ' so the previous party's details stay visible.
            MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader() : If MainForm.RSS.Read() = False Then MsgBox("Invalid Vendor", , ) : Exit Sub
            ' AcGroup is the first AcSubGroup found for the same cuscode in the transaction
            ' database's AcheadMaster, returned ahead of every Customer column.
            MainForm.StrSql = New SqlCommand("select (Select top 1 AcSubGroup from " & conset.TRANDB & ".Dbo.AcheadMaster with (nolock)  where cuscode=D.Cuscode) AcGroup,* from Customer d  with (nolock) where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & "", conset.MainCon)
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open() : MainForm.RSS = MainForm.StrSql.ExecuteReader()


            With LstAddress
                ' R counts the rows loaded so that the no-row case can be reported after the loop.
                .Items.Clear() : .Clear() : R = 0
                Do While MainForm.RSS.Read()
                    ' Clearing inside the loop resets the columns and items for each row, so if
                    ' several rows match, only the last one stays shown.
                    .Clear()
                    ' The customer name becomes the list's single 500-pixel column header, and
                    ' each detail below becomes one item.
                    .Columns.Add(CStr(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname"))), 500, HorizontalAlignment.Left)
                    Dim S As String = ""
                    S = IIf(MainForm.RSS("AcGroup") & "" = "", "", MainForm.RSS("AcGroup"))
                    ' Each field is added only when it is non-blank after trimming, so missing
                    ' fields leave no empty lines.
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = ""
                    S = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = ""
                    S = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = ""
                    S = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = ""
                    S = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = ""
                    S = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = ""
                    S = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = ""
                    S = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = ""
                    ' City and pincode share one line, separated by three spaces. Trim drops the
                    ' gap when one of them is empty, for example an empty city with "600001" gives
                    ' "600001".
                    S = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = ""
                    S = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = ""
                    S = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = ""
                    S = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo"))
                    If Trim(S) <> "" Then .Items.Add("Pan No : " & Trim(S))
                    S = ""
                    S = IIf(MainForm.RSS("TinNo") & "" = "", "", MainForm.RSS("TinNo"))
                    If Trim(S) <> "" Then .Items.Add("Tin No : " & Trim(S))
                    S = ""
                    S = IIf(MainForm.RSS("GstNos") & "" = "", "", MainForm.RSS("GSTNos"))
                    If Trim(S) <> "" Then .Items.Add("GST No : " & Trim(S))
                    S = ""
                    ' The account number gets an "  A/c No " prefix only when present; either the
                    ' bank name or the number alone still produces a line.
                    S = IIf(MainForm.RSS("BankName") & "" = "", "", MainForm.RSS("BankName")) & IIf(MainForm.RSS("BankAcNo") & "" = "", "", "  A/c No " & MainForm.RSS("BankAcNo"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = ""
                    S = IIf(MainForm.RSS("IFSCCODE") & "" = "", "", "IFSC : " & MainForm.RSS("IFSCCODE"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = ""
                    S = IIf(MainForm.RSS("contactperson") & "" = "", "", "Contact   : " & MainForm.RSS("contactperson"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))
                    S = ""
                    S = IIf(MainForm.RSS("contactpersoncell") & "" = "", "", "ContactNo : " & MainForm.RSS("contactpersoncell"))
                    If Trim(S) <> "" Then .Items.Add(Trim(S))

                    R = R + 1
                Loop
                ' This fires only when the second query returns nothing, even though the first one
                ' found the code.
                If R = 0 Then MsgBox("Party Name Invalid", , )

            End With
            CboIdProof.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CmbParty
                .Items.Clear()
                ' The list holds account heads whose de flag is not 'Y', with a null flag counting
                ' as not 'Y'. Names are looked up in the main database's customer table and sorted
                ' by name.
                MainForm.StrSql = New SqlCommand("select (select CusName from " & conset.MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,CusCode from AcHeadMaster a where isnull(de,'')<>'Y' Order By CusName", conset.TranCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader()
                R = 0
                While MainForm.RSS.Read
                    ' Items are built as trimmed name, backtick, then code, which is the same
                    ' format the Enter branch parses.
                    .Items.Add(IIf(Trim(CStr(MainForm.RSS("CusName") & "")) = "", "", Trim(CStr(MainForm.RSS("CusName") & ""))) & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode")))
                    R = R + 1
                End While
                ' The first entry is preselected and focus returns to the combo so that Enter can
                ' load it immediately.
                If R > 0 Then .Text = .Items(0) : .Focus() Else MsgBox("Party Name Empty", , )
            End With
        End If
    End Sub

    Private Sub TxtDepNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDepNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDepNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDepNo.KeyDown
        ' Enter moves focus to the deposit date; the date's own handler then moves on to the
        ' party.
        If e.KeyCode = Keys.Enter Then DtpDepDate.Focus()
    End Sub

    Private Sub TxtDepNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDepNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDepNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDepNo.TextChanged

    End Sub

    Private Sub DtpDepDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDepDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmbParty.Focus()
    End Sub

    Private Sub CboType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank type keeps the user here instead of moving on to the amount.
            If Trim(CboType.Text) = "" Then MsgBox("Invalid Type", , ) : Exit Sub
            TxtAmount.Focus()
        End If
    End Sub

    Private Sub CboType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboType.SelectedIndexChanged

    End Sub

    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The type is checked again because the amount box can be reached without passing
            ' through the type combo's Enter handler.
            If Trim(CboType.Text) = "" Then MsgBox("Invalid Type", , ) : CboType.Focus() : Exit Sub
            ' Val returns 0 for text that does not start with a number, so "abc", "0.00" and an
            ' empty box are all rejected.
            If Val(TxtAmount.Text) = 0 Then MsgBox("Invalid Amount", , ) : Exit Sub
            TxtRemarks2.Focus()
        End If
    End Sub

End Class
