Imports System.Data.SqlClient

Partial Public Class FrmProformaInvoice
    Inherits System.Windows.Forms.Form

    '19.02.2024
    ''' <summary>
    ''' The # suffix makes both Double. Ecuscode holds the looked-up record's code, and CusCode
    ''' holds the code committed from the PAN box.
    ''' </summary>
    Dim Ecuscode#, CusCode#
    Private Sub TxtTransPorterNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTransPorterNo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtTransPorterNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTransPorterNo.Leave
        BackColorSk((sender), 0)
    End Sub

    Private Sub Msf_KeyPress(sender As Object, e As KeyPressEventArgs)
        If Msf.Col = 8 Then
            e.Handled = True
        Else
            e.Handled = False
        End If
    End Sub

    ''' <summary>
    ''' F1 puts the form in EntMode 1 and clears the code box. Enter resolves the name in one of
    ''' three ways: a number goes to the code lookup, a name gets an exact-name check, and an empty
    ''' box moves on to the shipping name. Down sets EntMode 7 and moves focus into the search grid.
    ''' </summary>
    Private Sub TxtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown
        If e.KeyCode = Keys.F1 Then
            EntMode = 1
            TxtCusCode.Text = ""
        End If
        If e.KeyCode = Keys.Enter Then
            cusflx.Visible = False

            ' Val reads only leading digits, so "125" and "125 ABC" both give 125 and are handled
            ' as a customer code, while "ABC 125" gives 0 and is handled as a name.
            If Val(TxtName.Text) > 0 Then
                TxtCusCode.Text = TxtName.Text

                ' The same KeyEventArgs is passed on, so the code handler sees Enter and runs its
                ' lookup at once. Exit Sub keeps the name check below from also running.
                Call TxtCusCode_KeyDown(TxtCusCode, e)
                Exit Sub
            End If


            If Trim(TxtName.Text) <> "" Then
                MainForm.rs = New DataTable
                ' The match on cusname is exact and leaves out rows whose de flag is 'Y'. Only
                ' whether any row exists is used below.
                MainForm.StrSql = New SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode from Customer where isnull(de,'')<>'Y' and cusname =@CusName order by cusname", MainCon)
                MainForm.StrSql.Parameters.AddWithValue("@CusName", Trim(TxtName.Text))

                ' The shared command's connection is closed first if it is not already closed, so
                ' the Open call that follows starts from a closed state.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
                    MainForm.StrSql.Connection.Close()
                End If

                MainForm.StrSql.Connection.Open()
                MainForm.RSS = MainForm.StrSql.ExecuteReader

                ' VB's And does not short-circuit, so Read runs even when EntMode is not 1. The
                ' prompt appears only when a row with this name exists and the form is in EntMode
                ' 1.
                If MainForm.RSS.Read And EntMode = 1 Then
                    ' MsgReturn is preset to "No" and read back after ShowDialog. Unless the
                    ' dialog changes it, the name is refused and focus returns to the name box.
                    MsgReturn = "No"
                    MsgMessage = "Party_Name Already Exists Are You Allow ?"
                    MsgTitle = "R.Anand" : MsgShow = "2" : MsgFocus = "1"
                    FrmMsgBox.ShowDialog()
                    If MsgReturn = "No" Then
                        cusflx.Visible = False
                        TxtName.Focus()
                        Return
                    Else
                        cusflx.Visible = False
                        TxtCusCode.Focus()
                        Return
                    End If
                End If
                ' This runs when no row matched or EntMode is not 1: the grid is hidden and entry
                ' moves on to the code box.
                cusflx.Visible = False
                TxtCusCode.Focus()
            Else
                TxtShipName.Focus()
            End If
        ElseIf e.KeyCode = Keys.Down Then
            EntMode = 7
            cusflx.Focus()
        End If
    End Sub

    Private Sub TxtCusCode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCusCode.Enter
        BackColorSk((sender), 1)
    End Sub
    ''' <summary>
    ''' On Enter with a positive code, the matching customer's record fills the address, contact,
    ''' PAN and GST boxes, and its code is kept in Ecuscode. In every Enter case, focus ends on
    ''' TxtCo.
    ''' </summary>
    Private Sub TxtCusCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusCode.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Ra As SqlDataReader
            If Val(TxtCusCode.Text) > 0 Then
                ' The code is compared as a number, so typing "0042" looks up cuscode 42.
                Ra = SKDATA("select * from Customer where cuscode=" & Val(TxtCusCode.Text) & "", MainCon)
                If Ra.Read = True Then
                    TxtCo.Text = Ra("cof") & ""

                    TxtDoorNo.Text = Ra("doorno") & ""
                    TxtAddress1.Text = Ra("add1") & ""
                    TxtAddress2.Text = Ra("add2") & ""
                    TxtAddress3.Text = Ra("add3") & ""

                    CboArea.Text = Ra("area") & ""
                    CboCity.Text = Ra("city") & ""
                    TxtPincode.Text = Ra("pincode") & ""
                    TxtPhone.Text = Ra("phone") & ""
                    TxtCellNo.Text = Ra("cell") & ""
                    TxtPanNo.Text = Ra("PanNo") & ""
                    TxtGstNo.Text = Ra("GstNos") & ""
                    Ecuscode = Ra("cuscode")
                    ' The box is rewritten from the record, so a typed "0042" shows as "42"
                    ' afterwards.
                    TxtCusCode.Text = Val(Ecuscode)
                    TxtName.Text = Ra("cusname") & ""

                    ' TxtCo.Focus below runs after this line, so TxtCo is the box that ends up
                    ' focused.
                    TxtPanNo.Focus()
                    cusflx.Visible = False
                    Ra.Close()
                End If
            End If
            ' Any positive code puts the form in EntMode 1, the same mode F1 sets, whether or not
            ' a record was found.
            If Val(TxtCusCode.Text) > 0 Then EntMode = 1
            TxtCo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Each change to the name box opens a new connection and shows the grid at a fixed position
    ''' and size. Once the trimmed text has at least two characters, the grid is refilled with
    ''' customers whose name, cell, phone or code starts with that text.
    ''' </summary>
    Private Sub TxtName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.TextChanged
        Dim Mycon As New SqlConnection, QryString$ = ""
        Mycon.ConnectionString = MainStr
        Mycon.Open()
        ' AddressShow stays False while the grid is rebound, so EnterCell events raised during the
        ' refill load no customer. It becomes True only after the columns are laid out.
        AddressShow = False
        With cusflx
            .Visible = True
            .Left = 6
            .Top = 48
            .Width = 990
            .Height = 450
        End With
        ' With a single character such as "A", the grid is shown but keeps its previous rows.
        ' Typing "AB" runs the search.
        If Len(Trim(TxtName.Text)) > 1 Then
            ' Vendors and rows flagged de = 'Y' are excluded. The address column joins door
            ' number, first address line, area and city with spaces. Each null becomes an empty
            ' string first, so one missing part does not blank the whole address.
            QryString = "select distinct rno,cusname,cuscode,isnull(Cell,'') Cell, isnull(Phone,'') Phone," & _
            "isnull(doorno,'')+ ' ' + isnull(add1,'')+ ' ' + isnull(area,'')+ ' ' + isnull(city,'') Address " & _
            "from Customer where isnull(Category,'')<>'VENDOR' and  isnull(de,'')<>'Y' and (cusname like @Search or " & _
            "Cell like @Search or phone like @Search or cuscode like @Search)" & _
            " order by cusname"
            Dim cusda As New SqlDataAdapter(QryString$, Mycon)
            ' The trailing % makes this a prefix match. Typing "98" finds a cell number starting
            ' 98 or a code such as 987, but not a name that only contains 98 somewhere in the
            ' middle.
            cusda.SelectCommand.Parameters.AddWithValue("@Search", Trim(TxtName.Text) & "%")
            Dim cusda1 As New Data.DataSet
            ' The table name includes Node_Id, and the grid is bound below by that same name.
            cusda.Fill(cusda1, "SKCUSREPO" & Node_Id)
            With cusflx
                .DataSource = Nothing
                .DataSource = cusda1.Tables("SKCUSREPO" & Node_Id)
                .Refresh()
                ' Widths are set for columns 1 to 5. Columns 1 and 2 are the ones cusflx_EnterCell
                ' reads as name and code.
                .Cols(0).Visible = False
                .Cols(1).Width = 275
                .Cols(2).Width = 110
                .Cols(3).Width = 100
                .Cols(4).Width = 100
                .Cols(5).Width = 500
            End With
            AddressShow = True
        End If
        Mycon.Close()
    End Sub

    Private Sub TxtName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.Leave
        BackColorSk((eventSender), 0)

    End Sub
    Private Sub TxtName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.Enter
        BackColorSk((eventSender), 1)
    End Sub


    Private Sub TxtSo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Modifier flags sit above the low 16 bits of KeyData, so integer division by &H10000
        ' keeps only them. Shift+Enter is &H1000D, which gives 1.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = 13 Then
            TxtCo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' F1 (112) replaces CboArea with what AreaBox returns, refocuses it and sends F4 to open its
    ''' list. Enter (13) accepts the area only if it exists in Params.
    ''' </summary>
    Private Sub CboArea_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboArea.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim RsAre As SqlDataReader
        If KeyCode = 112 Then
            CboArea = AreaBox(CboArea)
            CboArea.Focus()
            SendKeys.Send("{f4}")
        End If
        If KeyCode = 13 Then
            ' Single quotes are doubled so a name such as O'NEIL ROAD stays inside the SQL
            ' literal. A row with active 'N' does not count, but a null active does.
            RsAre = SKDATA("Select * from Params where isnull(area,'')='" & Replace(Trim(CboArea.Text), "'", "''") & "' and isnull(active,'')<>'N' ", MainCon)
            ' An unknown area clears the box and leaves focus there, so entry cannot move on to
            ' the city until Params has that area.
            If Not RsAre.Read() Then
                MsgBox("Kindly Create Area Master")
                CboArea.Text = ""
                Exit Sub
            End If
            CboCity.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as CboArea: F1 rebuilds the list through CityBox, and Enter moves on to the
    ''' pincode only when Params has an active row for that city.
    ''' </summary>
    Private Sub CboCity_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboCity.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim RsCit As SqlDataReader
        If KeyCode = 112 Then
            CboCity = CityBox(CboCity)
            CboCity.Focus()
            SendKeys.Send("{f4}")
        End If
        If KeyCode = 13 Then
            RsCit = SKDATA("Select * from Params where isnull(City,'')='" & Replace(Trim(CboCity.Text), "'", "''") & "' and isnull(active,'')<>'N' ", MainCon)
            If Not RsCit.Read() Then
                MsgBox("Kindly Create City Master")
                CboCity.Text = ""
                Exit Sub
            End If
            TxtPincode.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus through pincode, then phone, then cell, then GST number, one box per
    ''' handler.
    ''' </summary>
    Private Sub txtPincode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPincode.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = 13 Then
            TxtPhone.Focus()
        End If
    End Sub

    Private Sub TxtcellNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCellNo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = 13 Then
            TxtGstNo.Focus()
        End If
    End Sub

    Private Sub TxtPhone_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPhone.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = 13 Then
            TxtCellNo.Focus()
        End If
    End Sub


    Private Sub TxtSo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        BackColorSk((eventSender), 0)
    End Sub

    Private Sub TxtSo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        BackColorSk((eventSender), 1)
    End Sub

    ''' <summary>
    ''' From C/O, Enter goes to the door number and then to the first address line. The address 3
    ''' handler below then moves on to the area.
    ''' </summary>
    Private Sub TxtCo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDoorNo.Focus()
        End If
    End Sub

    Private Sub TxtCo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCo.Leave
        BackColorSk((eventSender), 0)
    End Sub

    Private Sub TxtCo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCo.Enter
        BackColorSk((eventSender), 1)
    End Sub


    Private Sub TxtDoorNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDoorNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtAddress1.Focus()
        End If
    End Sub

    Private Sub TxtDoorNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDoorNo.Leave
        BackColorSk((eventSender), 0)
    End Sub

    Private Sub TxtDoorNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDoorNo.Enter
        BackColorSk((eventSender), 1)
    End Sub

    Private Sub TxtAddress3_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtAddress3.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboArea.Focus()
        End If
    End Sub

    Private Sub TxtAddress3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress3.Leave
        BackColorSk((eventSender), 0)
    End Sub

    Private Sub TxtAddress3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress3.Enter
        BackColorSk((eventSender), 1)
    End Sub

    Private Sub TxtPincode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPincode.Leave
        BackColorSk((eventSender), 0)
    End Sub

    Private Sub TxtPincode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPincode.Enter
        BackColorSk((eventSender), 1)
    End Sub

    Private Sub TxtPhone_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPhone.Leave
        BackColorSk((eventSender), 0)
    End Sub

    Private Sub TxtPhone_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPhone.Enter
        BackColorSk((eventSender), 1)
    End Sub


    Private Sub TxtCellNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCellNo.Leave
        BackColorSk((eventSender), 0)
    End Sub

    Private Sub TxtCellNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCellNo.Enter
        BackColorSk((eventSender), 1)
    End Sub

    Private Sub CboArea_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboArea.Leave
        BackColorSk((eventSender), 0)
    End Sub

    Private Sub CboArea_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboArea.Enter
        BackColorSk((eventSender), 1)
        ' Sending F4 opens the drop-down list every time the box gains focus, including when focus
        ' arrives from the Enter chain.
        SendKeys.Send("{f4}")
    End Sub

    Private Sub CboCity_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCity.Leave
        BackColorSk((eventSender), 0)
    End Sub

    Private Sub CboCity_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCity.Enter
        BackColorSk((eventSender), 1)
        SendKeys.Send("{f4}")
    End Sub

    Private Sub CboCategory_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.F1 Then
        End If
        If e.KeyCode = Keys.Enter Then
        End If

    End Sub

    Private Sub CboCategory_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        BackColorSk((eventSender), 0)
    End Sub

    Private Sub CboCategory_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        BackColorSk((eventSender), 1)
        SendKeys.Send("{f4}")
    End Sub


    Private Sub TxtSo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    ''' <summary>
    ''' Only the name, C/O, door number, first address line and transporter boxes upper-case typed
    ''' characters. The other address lines keep what is typed.
    ''' </summary>
    Private Sub TxtName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtName.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtCo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtDoorNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDoorNo.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub TxtAddress1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress1.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub TxtCusCode_Leave(sender As Object, e As EventArgs) Handles TxtCusCode.Leave
        BackColorSk((sender), 0)
    End Sub

    Private Sub TxtPanNo_Enter(sender As Object, e As EventArgs) Handles TxtPanNo.Enter
        BackColorSk((sender), 1)
    End Sub
    Private Sub TxtPanNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtPanNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' CusCode takes whatever the code box holds at this moment, whether it was typed,
            ' filled by TxtCusCode_KeyDown or set from a grid row. Val turns an empty box into 0.
            CusCode = Val(TxtCusCode.Text)
            TxtShipName.Focus()
        End If
    End Sub
    Private Sub TxtPanNo_Leave(sender As Object, e As EventArgs) Handles TxtPanNo.Leave
        BackColorSk((sender), 0)
    End Sub
    Private Sub TxtPanNo_TextChanged(sender As Object, e As EventArgs) Handles TxtPanNo.TextChanged

    End Sub


    Private Sub cusflx_EnterCell(sender As Object, e As EventArgs) Handles cusflx.EnterCell
        ' Moving through rows loads a customer only after a search has finished filling the grid,
        ' not while it is being refilled or before any search.
        If AddressShow = False Then Exit Sub

        ' A row needs a non-blank column 1 and a positive code in column 2. Blank rows do nothing.
        If Trim(cusflx.Item(cusflx.Row, 1)) <> "" And Val(cusflx.Item(cusflx.Row, 2)) > 0 Then
            Dim rs As SqlDataReader
            ' The grid holds only a few columns, so the full record is fetched again by its code.
            ' The same boxes are filled as in TxtCusCode_KeyDown, but Ecuscode and focus are left
            ' unchanged.
            rs = SKDATA("select * from Customer where cuscode=" & Val(cusflx.Item(cusflx.Row, 2)) & "", MainCon)
            If rs.Read = True Then
                TxtCo.Text = rs("cof") & ""
                TxtDoorNo.Text = rs("doorno") & ""
                TxtAddress1.Text = rs("add1") & ""
                TxtAddress2.Text = rs("add2") & ""
                TxtAddress3.Text = rs("add3") & ""
                CboArea.Text = rs("area") & ""
                CboCity.Text = rs("city") & ""
                TxtPincode.Text = rs("pincode") & ""
                TxtPhone.Text = rs("phone") & ""
                TxtCellNo.Text = rs("cell") & ""
                TxtPanNo.Text = rs("PanNo") & ""
                TxtGstNo.Text = rs("GstNos") & ""
                ' The code box takes the row's code, so the customer picked from the grid is the
                ' CusCode that Enter in the PAN box takes. TxtName is left unchanged, because writing
                ' it would rerun the search.
                TxtCusCode.Text = Val(rs("cuscode"))
            End If
            ' The reader is closed whether or not a row was read.
            rs.Close()
        End If
    End Sub

End Class
