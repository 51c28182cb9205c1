' Handles the keyboard and selection events of the filter controls on the repair-charges view.
' Pressing Enter in a filter control re-runs CmdView_Click with SKClick and then moves focus along
' a fixed chain: party, from-date, to-date, CboNode, cbouser, bill-number range, then amount
' range. Choosing a party in CmbParty1 reads that customer's row and lists the name and non-blank
' address and contact fields in LstName. F1 on the party box reloads it from the Customer table.
' The handlers share the form-level counter R, the MainCon connection and MainForm's StrSql and
' RSS objects.
Imports System.Data.SqlClient
Partial Public Class FrmRepairCharges
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter shows the chosen party's details, refreshes the view and moves to the from-date. F1
    ''' instead refills the combo with customers.
    ''' </summary>
    Private Sub CmbParty1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CmbParty1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Both the items and the header columns are cleared, so an unknown code leaves the
            ' list empty instead of showing the previous party.
            With LstName
                .Items.Clear()
                .Clear()
            End With

            Dim SK As SqlDataReader

            ' The code is the text after the backtick that the F1 loader writes. For "RAMESH`42",
            ' InStr returns 7, Mid starts at 8 and gives "42", and Val gives 42. If there is no
            ' backtick, InStr returns 0 and Mid reads the whole text, so Val yields its leading
            ' digits or 0.
            SK = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1))) & "", MainCon)

            ' R counts the customer rows read in the loop below.
            R = 0
            While SK.Read

                With LstName
                    ' Clearing again inside the loop means that if several rows match, only the
                    ' last one stays in the list.
                    .Clear()
                    ' The customer name becomes the single 500-pixel column header, and the items
                    ' below it form the address block.
                    .Columns.Add(IIf(SK.Item("cusname") & "" = "", "", SK.Item("cusname")), 500, HorizontalAlignment.Left)
                End With
                Dim Add = ""
                ' Appending "" turns a DBNull into an empty string before the test. Each field is
                ' added only when its trimmed value is not blank, so the list never holds empty
                ' lines.
                Add = IIf(SK.Item("sof") & "" = "", "", SK.Item("sof"))
                If Not Trim(Add) = "" Then
                    LstName.Items.Add(Trim(Add))
                End If
                Add = ""
                Add = IIf(SK.Item("cof") & "" = "", "", SK.Item("cof"))
                If Not Trim(Add) = "" Then
                    LstName.Items.Add(Trim(Add))
                End If
                Add = ""
                Add = IIf(SK.Item("doorno") & "" = "", "", SK.Item("doorno"))
                If Not Trim(Add) = "" Then
                    LstName.Items.Add(Trim(Add))
                End If
                Add = ""
                Add = IIf(SK.Item("add1") & "" = "", "", SK.Item("add1"))
                If Not Trim(Add) = "" Then
                    LstName.Items.Add(Trim(Add))
                End If
                Add = ""
                Add = IIf(SK.Item("add2") & "" = "", "", SK.Item("add2"))
                If Not Trim(Add) = "" Then
                    LstName.Items.Add(Trim(Add))
                End If
                Add = ""
                Add = IIf(SK.Item("add3") & "" = "", "", SK.Item("add3"))
                If Not Trim(Add) = "" Then
                    LstName.Items.Add(Trim(Add))
                End If
                Add = ""
                Add = IIf(SK.Item("area") & "" = "", "", SK.Item("area"))
                If Not Trim(Add) = "" Then
                    LstName.Items.Add(Trim(Add))
                End If
                Add = ""
                ' City and pincode share one line, separated by three spaces. If one of them is
                ' blank, Trim removes the leftover spaces. If both are blank, the line is skipped.
                Add = IIf(SK.Item("city") & "" = "", "", SK.Item("city")) & "   " & IIf(SK.Item("pincode") & "" = "", "", SK.Item("pincode"))
                If Not Trim(Add) = "" Then
                    LstName.Items.Add(Trim(Add))
                End If
                Add = ""
                Add = IIf(SK.Item("phone") & "" = "", "", SK.Item("phone"))
                If Not Trim(Add) = "" Then
                    LstName.Items.Add(Trim(Add))
                End If
                Add = ""
                Add = IIf(SK.Item("cell") & "" = "", "", SK.Item("cell"))
                If Not Trim(Add) = "" Then
                    LstName.Items.Add(Trim(Add))
                End If

                R = R + 1
            End While
            SK.Close()
            ' After the party filter is set, the view is refreshed and input moves on to the date
            ' range.
            CmdView_Click(CmdView, SKClick)
            DtpView.Focus()

        ElseIf e.KeyCode = Keys.F1 Then
            With CmbParty1
                .Items.Clear()
                ' Lists only customers whose de flag is not 'Y' (a null flag counts as not 'Y'),
                ' sorted by name.
                MainForm.StrSql = New SqlCommand("select CusName,CusCode from customer where isnull(de,'')<>'Y' Order By CusName", MainCon)
                ' The shared connection is closed if it is in any state other than closed, so that
                ' the Open call below does not fail on an already open connection.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                While MainForm.RSS.Read
                    ' Each item is written as name, backtick, code. The parsing in the party
                    ' handlers depends on this format to recover the code.
                    .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", "" & Trim(MainForm.RSS("CusName") & "")) & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode")))
                    R = R + 1
                End While
                ' When at least one customer was read, the first one is shown and focus stays on
                ' the combo. Otherwise a message reports the empty list.
                If R > 0 Then
                    .Text = .Items(0)
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Enter on the from-date only moves to the to-date. The refresh waits until the range is
    ''' complete.
    ''' </summary>
    Private Sub DtpView_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DtpView.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpViewTo.Focus()
        End If
    End Sub

    Private Sub DtpViewTo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DtpViewTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the to-date refreshes with the full date range, then continues to CboNode.
            CmdView_Click(CmdView, SKClick)
            CboNode.Focus()
        End If
    End Sub

    Private Sub CboNode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Enter
        ' Entering a control calls BackColorSk with 1, and leaving calls it with 0. This marks
        ' which filter is being edited.
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboNode_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CboNode.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
            cbouser.Focus()
        End If
    End Sub
    Private Sub cbouser_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbouser.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub cbouser_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cbouser.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
            TxtSearchBillNo.Focus()
        End If
    End Sub
    Private Sub CboNode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboNode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboNode.SelectedIndexChanged
    End Sub
    Private Sub TxtSearchBillNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtSearchBillNo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtSearchBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' Copying the from-number into the to-box means one Enter searches a single bill. The
            ' user can then widen the upper bound in the next field.
            TxtSearchBillNoTo.Text = TxtSearchBillNo.Text
            CmdView_Click(CmdView, SKClick)
            TxtSearchBillNoTo.Focus()

        End If
    End Sub
    Private Sub TxtSearchBillNoTo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearchBillNoTo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtSearchBillNoTo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtSearchBillNoTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
            TxtFrAmt.Focus()
        End If
    End Sub
    Private Sub TxtFrAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAmt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtFrAmt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtFrAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Same approach as the bill numbers: the upper amount starts equal to the lower, so
            ' the first refresh matches that exact amount.
            TxtToAmt.Text = TxtFrAmt.Text
            CmdView_Click(CmdView, SKClick)
            TxtToAmt.Focus()
        End If
    End Sub
    Private Sub TxtToAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAmt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtToAmt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtToAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The last field in the chain only refreshes the view and does not move focus.
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub
    Private Sub CmbParty1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Repeats the Enter path's lookup when the selection changes, using the same backtick parsing
    ''' and the same blank-field filtering. It refreshes the view but leaves focus where it is.
    ''' </summary>
    Private Sub CmbParty1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty1.SelectedIndexChanged
        With LstName
            .Items.Clear()
            .Clear()
        End With

        Dim SK As SqlDataReader

        ' Val of the text after the backtick gives the customer code, as in the Enter handler.
        SK = SKDATA("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1))) & "", MainCon)

        R = 0
        While SK.Read

            With LstName
                ' As in the Enter path, each row read replaces the list, so only the last matching
                ' customer is shown.
                .Clear()
                .Columns.Add(IIf(SK.Item("cusname") & "" = "", "", SK.Item("cusname")), 500, HorizontalAlignment.Left)
            End With
            Dim Add = ""
            Add = IIf(SK.Item("sof") & "" = "", "", SK.Item("sof"))
            If Not Trim(Add) = "" Then
                LstName.Items.Add(Trim(Add))
            End If
            Add = ""
            Add = IIf(SK.Item("cof") & "" = "", "", SK.Item("cof"))
            If Not Trim(Add) = "" Then
                LstName.Items.Add(Trim(Add))
            End If
            Add = ""
            Add = IIf(SK.Item("doorno") & "" = "", "", SK.Item("doorno"))
            If Not Trim(Add) = "" Then
                LstName.Items.Add(Trim(Add))
            End If
            Add = ""
            Add = IIf(SK.Item("add1") & "" = "", "", SK.Item("add1"))
            If Not Trim(Add) = "" Then
                LstName.Items.Add(Trim(Add))
            End If
            Add = ""
            Add = IIf(SK.Item("add2") & "" = "", "", SK.Item("add2"))
            If Not Trim(Add) = "" Then
                LstName.Items.Add(Trim(Add))
            End If
            Add = ""
            Add = IIf(SK.Item("add3") & "" = "", "", SK.Item("add3"))
            If Not Trim(Add) = "" Then
                LstName.Items.Add(Trim(Add))
            End If
            Add = ""
            Add = IIf(SK.Item("area") & "" = "", "", SK.Item("area"))
            If Not Trim(Add) = "" Then
                LstName.Items.Add(Trim(Add))
            End If
            Add = ""
            ' The city and pincode line is built the same way as in the Enter path, so both views
            ' of a party match.
            Add = IIf(SK.Item("city") & "" = "", "", SK.Item("city")) & "   " & IIf(SK.Item("pincode") & "" = "", "", SK.Item("pincode"))
            If Not Trim(Add) = "" Then
                LstName.Items.Add(Trim(Add))
            End If
            Add = ""
            Add = IIf(SK.Item("phone") & "" = "", "", SK.Item("phone"))
            If Not Trim(Add) = "" Then
                LstName.Items.Add(Trim(Add))
            End If
            Add = ""
            Add = IIf(SK.Item("cell") & "" = "", "", SK.Item("cell"))
            If Not Trim(Add) = "" Then
                LstName.Items.Add(Trim(Add))
            End If

            R = R + 1
        End While
        SK.Close()
        ' The view is refreshed immediately, so the grid follows the new party without an extra
        ' keypress.
        CmdView_Click(CmdView, SKClick)

    End Sub

End Class
