' Handles keyboard editing of the item grid and moves focus between the vehicle and reference text
' boxes. In the grid, E fills the current row with a serial number looked up in SubProduct, Delete
' removes the row, and Escape returns focus to TxtSLNo. Column 0 holds a running line number that
' calc rewrites after a removal. Column 4 holds SubCode, which the edit path uses to reject
' duplicates. Enter in TxtRefNo calls Save.
Imports System.Data.SqlClient
Partial Public Class FrmGasDC
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.E Then
            If MsgBox("Confirm Edit", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.Yes Then

                With Msf
                    Dim MRDR As SqlDataReader
                    ' Single quotes in the typed serial are doubled so it fits inside the quoted
                    ' literal, and rows whose Active is N are not found.
                    MRDR = SKDATA("Select  (Select ProName from Product where Procode=D.ProCode) TypeName,(Select Type from TagType where TagTypeCode=D.TagType) GasName,* from SubProduct D where SubProName='" & Replace(Trim(InputBox("Enter The SerialNo")), "'", "''") & "' and isnull(Active,'')<>'N'", MainCon)
                    If MRDR.Read Then
                        ' Row 0 is the header, so the scan starts at 1. The current row is
                        ' included, so re-entering the serial it already holds is also rejected.
                        For i As Integer = 1 To .Rows.Count - 1
                            If Val(Trim(.Item(i, 4))) = Val(Trim(MRDR("SubCode") & "")) Then
                                MsgBox("This Serial_No Already Exist at Line " & i)
                                MRDR.Close()
                                Exit Sub
                            End If
                        Next
                        .Row = .Row
                        .Item(.Row, 0) = .Row
                        .Item(.Row, 1) = Trim(MRDR("SubProName") & "")
                        .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        .Item(.Row, 2) = Trim(MRDR("TypeName") & "")
                        .Cols(2).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        .Item(.Row, 3) = Trim(MRDR("GasName") & "")
                        .Cols(3).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                        ' Val turns a blank or non-numeric code into 0.
                        .Item(.Row, 4) = Val(Trim(MRDR("SubCode") & ""))
                        .Item(.Row, 5) = Val(Trim(MRDR("ProCode") & ""))
                        .Item(.Row, 6) = Val(Trim(MRDR("TagType") & ""))
                    Else
                        MsgBox("Invalid Serial_No")
                    End If
                    MRDR.Close()
                End With
            End If
        ElseIf e.KeyCode = Keys.Delete Then
            If MsgBox("Confirm Delete", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.Yes Then
                Msf.Rows.Remove(Msf.Row)
                calc()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            TxtSLNo.Focus()
        End If
    End Sub
    Private Sub calc()
        For i As Integer = 1 To Msf.Rows.Count - 1
            Msf.Item(i, 0) = i
        Next
    End Sub
    Private Sub TxtVehicle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVehicle.Enter
        ' BackColorSk gets 1 on entry and 0 in TxtVehicle_Leave, and TxtRefNo uses the same value
        ' on entry.
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtVehicle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVehicle.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtEmptyCylinder.Focus()
        End If
    End Sub

    Private Sub TxtVehicle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVehicle.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRefNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRefNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRefNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRefNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Save()
        End If
    End Sub

End Class
