' Lets the user pick a customer from the cusflx grid to fill the invoice's customer fields, and
' handles keyboard movement through the address boxes. Pressing Enter on a grid row loads that
' customer from the Customer table and sets EntMode to 7. Pressing Escape clears every customer
' field and sets EntMode to 1. The address boxes pass Escape on to TxtPanNo_KeyDown, and they use
' BackColorSk to mark which box has focus.
#Region "mark"
#End Region

Imports C1.Win.C1FlexGrid
Imports Microsoft.SqlServer.Management
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Partial Public Class FrmProformaInvoice
    Inherits System.Windows.Forms.Form

#Region "Variable Declaration"

#End Region

#Region "Cus Details"
    ''' <summary>
    ''' After either Escape or Enter the grid is hidden and focus moves to a new box, so the grid is
    ''' used once per lookup. With Escape, focus returns to TxtName so the user can search again.
    ''' </summary>
    Private Sub cusflx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown
        If e.KeyCode = Keys.Escape Then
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
            TxtName.Text = ""
            cusflx.Visible = False
            TxtName.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            e.Handled = True
            EntMode = 7
            With cusflx
                ' A row is only loaded if column 1 is not blank and column 2 holds a positive
                ' code. A row whose code is "0" or blank does nothing, and the grid stays open.
                If Trim(.Item(.Row, 1)) <> "" And Val(.Item(.Row, 2)) > 0 Then
                    ' Only Val of column 2 is put into the query, so text like "12A" becomes 12.
                    ' The reader is stored in the shared MainForm.RSS.
                    MainForm.RSS = SKDATA("select * from Customer where cuscode=" & Val(.Item(.Row, 2)), MainCon)
                    If MainForm.RSS.Read Then
                        ' Appending "" turns a database null into an empty string before it is
                        ' assigned to Text.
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
                        TxtName.Text = MainForm.RSS("cusname") & ""
                        ' The code box shows Val(Ecuscode), so a stored 42 appears as "42".
                        TxtCusCode.Text = Val(Ecuscode)
                        .Visible = False
                        TxtPanNo.Focus()
                    End If
                End If
            End With

        End If
    End Sub

    ''' <summary>
    ''' Marking every character as handled stops typed characters from being processed by the grid.
    ''' </summary>
    Private Sub cusflx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cusflx.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtAddress1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAddress1.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtAddress2.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            cusflx.Visible = False
            ' The same KeyEventArgs is passed on, so TxtPanNo_KeyDown sees an Escape key code.
            TxtPanNo_KeyDown(TxtPanNo, e)
        End If
    End Sub

    Private Sub TxtAddress1_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TxtAddress1.Leave
        ' BackColorSk is called with 0 when a box loses focus and 1 when it gains focus.
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtAddress1_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TxtAddress1.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtAddress2_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TxtAddress2.Leave
        BackColorSk(eventSender, 0)
    End Sub

    Private Sub TxtAddress2_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TxtAddress2.Enter
        BackColorSk(eventSender, 1)
    End Sub

    Private Sub TxtAddress2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAddress2.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtAddress3.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            cusflx.Visible = False
            TxtPanNo_KeyDown(TxtPanNo, e)
        End If
    End Sub

    Private Sub TxtAddress2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAddress2.KeyPress
        e.KeyChar = UCase(e.KeyChar) ''''Convert A simple letter to uppercase letter.
    End Sub
#End Region

End Class
