' Customer lookup and address entry for the form. A customer can be fetched by number typed into
' TxtCusCode, or found by typing at least two characters into TxtName, which fills the cusflx grid
' with matching customers that are not vendors. Moving through the grid previews a row's address,
' Enter on a row loads the full record and hides the grid, and Escape clears everything. Enter in
' each field moves focus along a fixed chain (TxtCo, TxtDoorNo, the three address boxes, area,
' city, pincode, phone, cell, TxtGstNo), and area and city are checked against Params before focus
' moves on. The handlers share the form-level EntMode, Ecuscode, CusCode and AddressShow values,
' and most boxes pair an Enter handler passing 1 to BackColorSk with a Leave handler passing 0.
Imports System.Data.SqlClient
Imports System.Windows.Forms.CheckBox
Imports C1.Win.C1FlexGrid
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D

Partial Public Class FrmPO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On Enter, loads the customer whose cuscode equals the numeric value of the box. Val takes
    ''' only the leading number, so "42abc" queries cuscode=42, and text with no leading digits
    ''' skips the lookup.
    ''' </summary>
    Private Sub TxtCusCode_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtCusCode.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim RsS As SqlDataReader
            If Val(TxtCusCode.Text) > 0 Then
                RsS = SKDATA("select * from Customer where cuscode=" & Val(TxtCusCode.Text), Maincon)
                ' Only the first returned row is used. Each column is joined with "" so that a
                ' NULL field shows as an empty box.
                If RsS.Read Then
                    TxtCo.Text = RsS("cof") & ""
                    TxtDoorNo.Text = RsS("doorno") & ""
                    TxtAddress1.Text = RsS("add1") & ""
                    TxtAddress2.Text = RsS("add2") & ""
                    TxtAddress3.Text = RsS("add3") & ""
                    CboArea.Text = RsS("area") & ""
                    CboCity.Text = RsS("city") & ""
                    TxtPincode.Text = RsS("pincode") & ""
                    TxtPhone.Text = RsS("phone") & ""
                    TxtCellNo.Text = RsS("cell") & ""
                    TxtPanNo.Text = RsS("PanNo") & ""
                    TxtGstNo.Text = RsS("GstNos") & ""
                    Ecuscode = RsS("cuscode")
                    ' Writes the stored code back as a number, so an entry such as "0042" is shown
                    ' as "42".
                    TxtCusCode.Text = Val(Ecuscode)
                    ' Setting TxtName raises TxtName_TextChanged, which reruns the search and
                    ' shows the grid. The grid is hidden a few steps later, and that order is what
                    ' keeps it closed.
                    TxtName.Text = RsS("cusname") & ""
                    TxtPanNo.Focus()
                    cusflx.Visible = False
                    RsS.Close()
                End If
            End If
            ' EntMode becomes 1 whenever the entered number is positive, whether or not a customer
            ' matched.
            If Val(TxtCusCode.Text) > 0 Then
                EntMode = 1
            End If
            ' Focus always ends on TxtCo after Enter, because this runs after the TxtPanNo focus
            ' inside the lookup.
            TxtCo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Live search that runs on every change to TxtName. It opens a new connection from MainStr and
    ''' closes it at the end.
    ''' </summary>
    Private Sub TxtName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.TextChanged
        Dim ConnS As New SqlConnection
        Dim query As String = ""
        ConnS.ConnectionString = MainStr
        ConnS.Open()
        ' AddressShow stays False while the grid is rebound, so cusflx_EnterCell ignores any cell
        ' changes raised meanwhile. It becomes True only after a successful fill.
        AddressShow = False
        With cusflx
            Dim da As SqlDataAdapter
            Dim ds As DataSet

            ' The grid is shown and placed before the length check. With fewer than two characters
            ' it therefore stays visible with its last contents.
            .Visible = True
            .Left = 6
            .Top = 48
            .Width = 990
            .Height = 450
            ' A search needs at least two characters after trimming. For "AB" the parameter is
            ' "AB%", a prefix match against name, cell, phone or code. Rows with Category VENDOR
            ' or de equal to Y are left out, and NULL in either column counts as neither.
            If Len(Trim(TxtName.Text)) > 1 Then
                query = "select distinct rno,cusname,cuscode,isnull(Cell,'') Cell, isnull(Phone,'') Phone,isnull(doorno,'')+ ' ' + isnull(add1,'')+ ' ' + isnull(area,'')+ ' ' + isnull(city,'') Address from Customer where isnull(Category,'')<>'VENDOR' and  isnull(de,'')<>'Y' and (cusname like @Find or Cell like @Find or phone like @Find or cuscode like @Find) order by cusname"
                da = New SqlDataAdapter(query, ConnS)
                da.SelectCommand.Parameters.AddWithValue("@Find", Trim(TxtName.Text) & "%")
                ds = New DataSet
                ' The table name carries Node_Id, and the same name is used to take the table back
                ' out of the DataSet.
                da.Fill(ds, "SKCUSREPO" & Node_Id)
                ' Setting DataSource to Nothing first detaches the old table before the new one is
                ' bound.
                .DataSource = Nothing
                .DataSource = ds.Tables("SKCUSREPO" & Node_Id)
                .Refresh()
                ' cusflx_EnterCell and cusflx_KeyDown read column 1 as the customer name and
                ' column 2 as the cuscode. The select list must keep cusname and cuscode in those
                ' positions. Column 0 is hidden and column 5, the joined address, gets the widest
                ' space.
                .Cols(0).Visible = False
                .Cols(1).Width = 275
                .Cols(2).Width = 110
                .Cols(3).Width = 100
                .Cols(4).Width = 100
                .Cols(5).Width = 500
                AddressShow = True
            End If
        End With
        ConnS.Close()
    End Sub
    Private Sub TxtName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.Leave
        Call BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtName.Enter
        Call BackColorSk(eventSender, 1)
    End Sub
    Private Sub TxtSo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division by &H10000 drops the key code and moves the modifier flags of KeyData
        ' into the low bits. Shift gives 1, Ctrl 2, Alt 4 and Ctrl+Shift 3.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtCo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' F1 passes CboArea to AreaBox and assigns the returned combo box back to CboArea, then sends
    ''' F4, which opens a focused combo's drop-down list.
    ''' </summary>
    Private Sub CboArea_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboArea.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim RsA As SqlDataReader
        If KeyCode = Keys.F1 Then
            CboArea = AreaBox(CboArea)
            CboArea.Focus()
            SendKeys.Send("{f4}")
        End If
        If KeyCode = Keys.Enter Then
            ' Enter accepts the area only if Params has a matching row whose active is not 'N',
            ' and a NULL active counts as active. Single quotes are doubled inside the literal, so
            ' ANNA'S becomes ANNA''S. With no match the box is cleared and focus stays on it.
            RsA = SKDATA("Select * from Params where isnull(area,'')='" & Replace(Trim(CboArea.Text), "'", "''") & "' and isnull(active,'')<>'N' ", Maincon)
            If Not RsA.Read Then
                MsgBox("Kindly Create Area Master")
                CboArea.Text = ""
                Exit Sub
            End If
            CboCity.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Works like CboArea_KeyDown, but for city. F1 uses CityBox, Enter checks Params.City, and a
    ''' valid city moves focus to TxtPincode.
    ''' </summary>
    Private Sub CboCity_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboCity.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim RsA As SqlDataReader
        If KeyCode = Keys.F1 Then
            CboCity = CityBox(CboCity)
            CboCity.Focus()
            SendKeys.Send("{f4}")
        End If
        If KeyCode = Keys.Enter Then
            RsA = SKDATA("Select * from Params where isnull(City,'')='" & Replace(Trim(CboCity.Text), "'", "''") & "' and isnull(active,'')<>'N' ", Maincon)
            If Not RsA.Read Then
                MsgBox("Kindly Create City Master")
                CboCity.Text = ""
                Exit Sub
            End If
            TxtPincode.Focus()
        End If
    End Sub
    Private Sub txtPincode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPincode.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtPhone.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The cell number leads to TxtGstNo, the last box in the Enter chain shown here.
    ''' </summary>
    Private Sub TxtcellNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCellNo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtGstNo.Focus()
        End If
    End Sub

    Private Sub TxtPhone_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPhone.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtCellNo.Focus()
        End If
    End Sub
    Private Sub TxtSo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Call BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtSo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtCo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCo.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtDoorNo.Focus()
        End If
    End Sub

    Private Sub TxtCo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCo.Leave
        Call BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtCo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCo.Enter
        Call BackColorSk(eventSender, 1)
    End Sub
    Private Sub TxtDoorNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDoorNo.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtAddress1.Focus()
        End If
    End Sub
    Private Sub TxtDoorNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDoorNo.Leave
        Call BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtDoorNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDoorNo.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtAddress3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAddress3.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            CboArea.Focus()
        End If
    End Sub
    Private Sub TxtAddress3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress3.Leave
        Call BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtAddress3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress3.Enter
        Call BackColorSk(eventSender, 1)
    End Sub
    Private Sub TxtPincode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPincode.Leave
        Call BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtPincode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPincode.Enter
        Call BackColorSk(eventSender, 1)
    End Sub
    Private Sub TxtPhone_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPhone.Leave
        Call BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtPhone_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPhone.Enter
        Call BackColorSk(eventSender, 1)
    End Sub
    Private Sub TxtCellNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCellNo.Leave
        Call BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtCellNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtCellNo.Enter
        Call BackColorSk(eventSender, 1)
    End Sub
    Private Sub CboArea_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboArea.Leave
        Call BackColorSk(eventSender, 0)
    End Sub
    Private Sub CboArea_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboArea.Enter
        Call BackColorSk(eventSender, 1)
        ' Sending F4 on entry drops the area list open as soon as the combo gets focus, including
        ' when focus arrives from TxtAddress3 through the Enter chain.
        SendKeys.Send("{f4}")
    End Sub
    Private Sub CboCity_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCity.Leave
        Call BackColorSk(eventSender, 0)
    End Sub
    Private Sub CboCity_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboCity.Enter
        Call BackColorSk(eventSender, 1)
        ' Opens the city list on entry, the same way CboArea_Enter does.
        SendKeys.Send("{f4}")
    End Sub
    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
        End If
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
        End If
    End Sub

    Private Sub CboCategory_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Call BackColorSk(eventSender, 0)
    End Sub
    Private Sub CboCategory_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Call BackColorSk(eventSender, 1)
        SendKeys.Send("{f4}")
    End Sub
    Private Sub TxtSo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Each typed character is upper-cased before the box receives it, so 'a' becomes 'A'. Text
    ''' assigned from code, such as a loaded customer name, keeps its stored case.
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
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPanNo_Enter(sender As Object, e As EventArgs) Handles TxtPanNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Runs on Enter, and also when TxtAddress1 or TxtAddress2 calls it directly on Escape. It
    ''' stores the box value as CusCode and jumps to DtpTranDate. After a grid preview has emptied
    ''' TxtCusCode, Val("") makes CusCode 0.
    ''' </summary>
    Private Sub TxtPanNo_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtPanNo.KeyDown
        If e.KeyCode = Keys.Enter Then

            CusCode = Val(TxtCusCode.Text)
            DtpTranDate.Focus()
        End If
    End Sub

    Private Sub TxtPanNo_Leave(sender As Object, e As EventArgs) Handles TxtPanNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPanNo_TextChanged(sender As Object, e As EventArgs) Handles TxtPanNo.TextChanged

    End Sub
    ''' <summary>
    ''' Preview as the highlighted grid row changes. It fills the address fields for that customer
    ''' without touching TxtName or Ecuscode, and it empties TxtCusCode so a number is set only when
    ''' a row is confirmed with Enter. Rows with a blank name or a code that is not positive are
    ''' skipped.
    ''' </summary>
    Private Sub cusflx_EnterCell(sender As Object, e As EventArgs) Handles cusflx.EnterCell
        Dim RsS As SqlDataReader
        If AddressShow = False Then
            Exit Sub
        End If
        With cusflx
            If Trim(.Item(.Row, 1)) <> "" And Val(.Item(.Row, 2)) > 0 Then
                RsS = SKDATA("select * from Customer where cuscode=" & Val(.Item(.Row, 2)), Maincon)
                If RsS.Read Then
                    TxtCo.Text = RsS("cof") & ""
                    TxtDoorNo.Text = RsS("doorno") & ""
                    TxtAddress1.Text = RsS("add1") & ""
                    TxtAddress2.Text = RsS("add2") & ""
                    TxtAddress3.Text = RsS("add3") & ""
                    CboArea.Text = RsS("area") & ""
                    CboCity.Text = RsS("city") & ""
                    TxtPincode.Text = RsS("pincode") & ""
                    TxtPhone.Text = RsS("phone") & ""
                    TxtCellNo.Text = RsS("cell") & ""
                    TxtPanNo.Text = RsS("PanNo") & ""
                    TxtGstNo.Text = RsS("GstNos") & ""
                    TxtCusCode.Text = ""
                End If
                RsS.Close()
            End If
        End With
    End Sub
    Private Sub cusflx_KeyDown(sender As Object, e As KeyEventArgs) Handles cusflx.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape resets EntMode to 1 and empties every customer field.
            EntMode = 1
            TxtCusCode.Text = ""
            TxtCo.Text = ""
            TxtDoorNo.Text = ""
            TxtAddress1.Text = ""
            TxtAddress2.Text = ""
            TxtAddress3.Text = ""
            CboArea.Text = ""
            CboCity.Text = ""
            TxtPincode.Text = ""
            TxtPhone.Text = ""
            TxtCellNo.Text = ""
            TxtPanNo.Text = ""
            TxtGstNo.Text = ""
            ' Clearing TxtName raises TxtName_TextChanged, which shows the grid again and leaves
            ' AddressShow False. Hiding the grid on the next step keeps it closed.
            TxtName.Text = ""
            cusflx.Visible = False
            TxtName.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            ' Marking the key as handled keeps the grid from also acting on Enter. EntMode becomes
            ' 7 even when the row has no usable code.
            e.Handled = True
            EntMode = 7
            With cusflx
                If Trim(.Item(.Row, 1)) <> "" And Val(.Item(.Row, 2)) > 0 Then
                    ' The reader is held in MainForm.RSS instead of a local variable. The fields
                    ' it fills are the same ones TxtCusCode_KeyDown fills.
                    MainForm.RSS = SKDATA("select * from Customer where cuscode=" & Val(.Item(.Row, 2)), Maincon)
                    If MainForm.RSS.Read Then
                        TxtCo.Text = MainForm.RSS("cof") & ""
                        TxtDoorNo.Text = MainForm.RSS("doorno") & ""
                        TxtAddress1.Text = MainForm.RSS("add1") & ""
                        TxtAddress2.Text = MainForm.RSS("add2") & ""
                        TxtAddress3.Text = MainForm.RSS("add3") & ""
                        CboArea.Text = MainForm.RSS("area") & ""
                        CboCity.Text = MainForm.RSS("city") & ""
                        TxtPincode.Text = MainForm.RSS("pincode") & ""
                        TxtPhone.Text = MainForm.RSS("phone") & ""
                        TxtCellNo.Text = MainForm.RSS("cell") & ""
                        TxtPanNo.Text = MainForm.RSS("PanNo") & ""
                        TxtGstNo.Text = MainForm.RSS("GstNos") & ""
                        Ecuscode = MainForm.RSS("cuscode")
                        ' TxtName is set before the grid is hidden, because this change reruns the
                        ' search and shows the grid again. Afterward AddressShow is True, so later
                        ' row moves in the grid preview addresses again.
                        TxtName.Text = MainForm.RSS("cusname") & ""
                        TxtCusCode.Text = Val(Ecuscode)
                        .Visible = False
                        TxtPanNo.Focus()
                    End If
                End If
            End With
        End If
    End Sub
    Private Sub cusflx_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cusflx.KeyPress
        ' Discards every character typed while the grid has focus, so only Enter and Escape in
        ' cusflx_KeyDown act on the keyboard.
        e.Handled = True
    End Sub

    Private Sub TxtAddress1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtAddress1.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtAddress2.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            cusflx.Visible = False
            TxtPanNo_KeyDown(TxtPanNo, New KeyEventArgs(Keys.Enter))
        End If
    End Sub

    Private Sub TxtAddress1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress1.Leave
        Call BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtAddress1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress1.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtAddress2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress2.Leave
        Call BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtAddress2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtAddress2.Enter
        Call BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtAddress2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtAddress2.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtAddress3.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            cusflx.Visible = False
            TxtPanNo_KeyDown(TxtPanNo, New KeyEventArgs(Keys.Enter))
        End If
    End Sub
    Private Sub TxtAddress2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAddress2.KeyPress
        ' Upper-cases typed characters, as the other address boxes do.
        e.KeyChar = UCase(e.KeyChar)
    End Sub
End Class
