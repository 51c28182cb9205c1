' Handles events for the deposit form's patient-name and doctor text boxes. BackColorSk is called
' with 1 when the doctor box gains focus, and with 0 when it loses focus or the patient-name box
' lays out. Pressing Return in the doctor box checks the type and amount before calling Save.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Windows.Forms
Imports RENRIVIK.ServiceClass
Partial Public Class FrmDepositNew
    Inherits System.Windows.Forms.Form

    Private Sub TxtPatientName_Layout(sender As Object, e As LayoutEventArgs) Handles TxtPatientName.Layout
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPatientName_TextChanged(sender As Object, e As EventArgs) Handles TxtPatientName.TextChanged

    End Sub

    Private Sub TxtDoctor_Enter(sender As Object, e As EventArgs) Handles TxtDoctor.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Return acts as the submit key. Save runs only when CboType has non-blank text and Val of the
    ''' amount is nonzero. Text such as "abc" or "0" gives 0 and is rejected, but "-5" passes.
    ''' </summary>
    Private Sub TxtDoctor_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtDoctor.KeyDown
        If e.KeyCode = Keys.Return Then
            If Trim(CboType.Text) = "" Then
                MsgBox("Invalid Type")
                CboType.Focus()
                Exit Sub
            End If
            ' Unlike the type check, this leaves focus in the doctor box after the message.
            If Val(TxtAmount.Text) = 0 Then
                MsgBox("Invalid Amount")
                Exit Sub
            End If
            Save()
        End If
    End Sub

    Private Sub TxtDoctor_Leave(sender As Object, e As EventArgs) Handles TxtDoctor.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub DataProduct_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataProduct.CellContentClick

    End Sub

    
End Class
