' Shows the chosen party's stored details in LstAddress when CmbParty changes, and chains keyboard
' focus between the remarks, ID-proof, type and patient fields on Enter. In the DataProduct grid,
' D writes the current row's keys to a text file and then calls RecPrint. Delete marks that
' deposit row as deleted after a confirmation and a reason, then re-runs the view. Handlers use
' the shared Mainform.Strsql command and Mainform.Rss reader, so each query replaces the previous
' one held there.
Imports System.Data.SqlClient
Partial Public Class FrmDepositNew
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        Dim ADD1 As String
        Dim LStad As ListView
        ' The party code is read after the backtick, e.g. "ACME`123": InStr gives 5, Mid from 6
        ' gives "123", Val gives 123. With no backtick InStr gives 0, so Mid takes the whole text
        ' and Val of a name is 0, which exits without touching the list.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then Exit Sub
        ' The subquery adds AcGroup, the first AcSubGroup found in the TRANDB database's
        ' AcheadMaster for the same cuscode, in front of every Customer column.
        Mainform.Strsql = New SqlCommand("select (Select top 1 AcSubGroup from " & TRANDB & ".Dbo.AcheadMaster with (nolock)  where cuscode=D.Cuscode) AcGroup,* from Customer d  with (nolock) where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
        ' The connection is closed first because Open throws if it is already open.
        If Mainform.Strsql.Connection.State <> ConnectionState.Closed Then Mainform.Strsql.Connection.Close()
        Mainform.Strsql.Connection.Open()
        Mainform.Rss = Mainform.Strsql.ExecuteReader
        LStad = Me.LstAddress
        With LStad
            .Items.Clear()
            ' Clear drops both the items and the columns, so the list is empty even when no row is
            ' found.
            .Clear()
            R = 0
            Do While Mainform.Rss.Read
                ' Clearing on each row means only the last row read stays displayed.
                .Clear()
                ' The customer name becomes the single 500-pixel column header rather than a list
                ' item.
                .Columns.Add(IIf(Mainform.Rss("cusname") & "" = "", "", Mainform.Rss("cusname")), 500, HorizontalAlignment.Left)
                ADD1 = ""
                ' Appending "" turns a null column into "", so both null and empty give "". Each
                ' value is added only if it is non-blank after trimming, so the list holds no
                ' empty lines.
                ADD1 = IIf(Mainform.Rss("AcGroup") & "" = "", "", Mainform.Rss("AcGroup"))
                If Trim(ADD1) <> "" Then .Items.Add(Trim(ADD1))

                ADD1 = ""
                ADD1 = IIf(Mainform.Rss("sof") & "" = "", "", Mainform.Rss("sof"))
                If Trim(ADD1) <> "" Then .Items.Add(Trim(ADD1))

                ADD1 = ""
                ADD1 = IIf(Mainform.Rss("cof") & "" = "", "", Mainform.Rss("cof"))
                If Trim(ADD1) <> "" Then .Items.Add(Trim(ADD1))


                ADD1 = ""
                ADD1 = IIf(Mainform.Rss("doorno") & "" = "", "", Mainform.Rss("doorno"))
                If Trim(ADD1) <> "" Then .Items.Add(Trim(ADD1))

                ADD1 = ""
                ADD1 = IIf(Mainform.Rss("add1") & "" = "", "", Mainform.Rss("add1"))
                If Trim(ADD1) <> "" Then .Items.Add(Trim(ADD1))

                ADD1 = ""
                ADD1 = IIf(Mainform.Rss("add2") & "" = "", "", Mainform.Rss("add2"))
                If Trim(ADD1) <> "" Then .Items.Add(Trim(ADD1))

                ADD1 = ""
                ADD1 = IIf(Mainform.Rss("add3") & "" = "", "", Mainform.Rss("add3"))
                If Trim(ADD1) <> "" Then .Items.Add(Trim(ADD1))

                ADD1 = ""
                ADD1 = IIf(Mainform.Rss("area") & "" = "", "", Mainform.Rss("area"))
                If Trim(ADD1) <> "" Then .Items.Add(Trim(ADD1))

                ADD1 = ""
                ' City and pincode share one line joined by three spaces. If both are empty the
                ' result trims to "" and is skipped. If only the pincode is present, the leading
                ' spaces are trimmed away.
                ADD1 = IIf(Mainform.Rss("city") & "" = "", "", Mainform.Rss("city")) & "   " & IIf(Mainform.Rss("pincode") & "" = "", "", Mainform.Rss("pincode"))
                If Trim(ADD1) <> "" Then .Items.Add(Trim(ADD1))

                ADD1 = ""
                ADD1 = IIf(Mainform.Rss("phone") & "" = "", "", Mainform.Rss("phone"))
                If Trim(ADD1) <> "" Then .Items.Add(Trim(ADD1))

                ADD1 = ""
                ADD1 = IIf(Mainform.Rss("cell") & "" = "", "", Mainform.Rss("cell"))
                If Trim(ADD1) <> "" Then .Items.Add(Trim(ADD1))

                ADD1 = ""
                ADD1 = IIf(Mainform.Rss("PanNo") & "" = "", "", Mainform.Rss("PanNo"))
                If Trim(ADD1) <> "" Then .Items.Add("Pan No : " & Trim(ADD1))

                ADD1 = ""
                ADD1 = IIf(Mainform.Rss("TinNo") & "" = "", "", Mainform.Rss("TinNo"))
                If Trim(ADD1) <> "" Then .Items.Add("Tin No : " & Trim(ADD1))

                ADD1 = ""
                ADD1 = IIf(Mainform.Rss("GstNos") & "" = "", "", Mainform.Rss("GSTNos"))
                If Trim(ADD1) <> "" Then .Items.Add("GST No : " & Trim(ADD1))

                ADD1 = ""
                ' The account number, with its "A/c No" label, follows the bank name only when an
                ' account number exists.
                ADD1 = IIf(Mainform.Rss("BankName") & "" = "", "", Mainform.Rss("BankName")) & IIf(Mainform.Rss("BankAcNo") & "" = "", "", "  A/c No " & Mainform.Rss("BankAcNo"))
                If Trim(ADD1) <> "" Then .Items.Add(Trim(ADD1))

                ADD1 = ""
                ADD1 = IIf(Mainform.Rss("IFSCCODE") & "" = "", "", "IFSC : " & Mainform.Rss("IFSCCODE"))
                If Trim(ADD1) <> "" Then .Items.Add(Trim(ADD1))

                ADD1 = ""
                ADD1 = IIf(Mainform.Rss("contactperson") & "" = "", "", "Contact   : " & Mainform.Rss("contactperson"))
                If Trim(ADD1) <> "" Then .Items.Add(Trim(ADD1))

                ADD1 = ""
                ADD1 = IIf(Mainform.Rss("contactpersoncell") & "" = "", "", "ContactNo : " & Mainform.Rss("contactpersoncell"))
                If Trim(ADD1) <> "" Then .Items.Add(Trim(ADD1))

                R = R + 1
            Loop
            ' No row read means the code matched no customer, and the list is left cleared.
            If R = 0 Then
                MsgBox("Party Name Invalid")
            End If
        End With
    End Sub

    Private Sub TxtRemarks1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks1.Enter
        ' BackColorSk gets 1 on Enter and 0 on Leave, the same pair every field here uses.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRemarks1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks1.KeyDown
        ' Enter moves to CboType, continuing the chain CboIdProof to TxtRemarks1 to CboType.
        If e.KeyCode = Keys.Enter Then
            CboType.Focus()
        End If
    End Sub

    Private Sub TxtRemarks1_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles TxtRemarks1.Layout

    End Sub

    Private Sub TxtRemarks1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks1.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks2.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRemarks2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks2.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves from TxtRemarks2 to TxtPatientName.
            TxtPatientName.Focus()
        End If
    End Sub

    Private Sub TxtRemarks2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks2.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboIdProof_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboIdProof.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboIdProof_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboIdProof.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRemarks1.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the choices from the distinct Remarks values, aliased Name, of deposit
            ' rows not marked deleted, sorted by that name.
            CboIdProof = FillComboBoxNormal(CboIdProof, "Select Distinct Remarks Name from DEPOSITOUTSTANDINGS where isnull(de,'')<>'Y' Order by Name", TranCon, "")
        End If
    End Sub

    Private Sub CboIdProof_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboIdProof.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        With DataProduct
            If e.KeyCode = Keys.D Then
                ' A blank, zero or negative RefNo stops both the print file and the RecPrint call.
                If Val(.Item("RefNo", .CurrentRow.Index).Value & "") <= 0 Then Exit Sub
                ' File number 1 is opened for output, so each press overwrites the previous file.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                ' Each label is padded to 12 characters so the colons line up, e.g. "RefNo" is 5
                ' plus 7 spaces and "YearControl" is 11 plus 1.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", .CurrentRow.Index).Value & ""))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("RecIssNo", .CurrentRow.Index).Value & ""))
                ' BillType is always written as "J", whatever the row holds.
                PrintLine(1, "BillType" & Space(4) & ":" & "J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", .CurrentRow.Index).Value & ""))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy"))
                ' The file is closed before RecPrint runs, so its contents are on disk by then.
                FileClose(1)
                Call RecPrint()
            ElseIf e.KeyCode = Keys.Delete Then
                ' The default button is No, so pressing Enter at the prompt does not delete.
                If MsgBox("Confirm Delete", vbCritical + vbYesNo + vbDefaultButton2, "J.Smith") = vbYes Then
                    Dim STRDEL As String = ""
                    STRDEL = InputBox("Enter The Reason")
                    ' A blank or whitespace-only reason cancels the delete.
                    If Trim(STRDEL) = "" Then
                        MsgBox("Invalid Reason")
                        Exit Sub
                    End If
                    ' The row is kept and flagged: de becomes 'Y', and the reason, user code, date
                    ' and time are stored while Transfered is cleared. It matches on refno,
                    ' RecIssNo, yearcontrol and rdate, and only rows not already flagged. Quotes
                    ' in the reason are doubled. The time has no zero padding, e.g. 9:5:7.
                    If SKCREATE("UpDate DEPOSITOUTSTANDINGS Set Transfered='',DelReason='" & Replace(Trim(STRDEL), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(.Item("RefNo", .CurrentRow.Index).Value & "") & " and RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value & "") & " and yearcontrol='" & Replace(Trim(.Item("YearControl", .CurrentRow.Index).Value & ""), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & "' ", TranCon) Then
                        MsgBox("Delete Success")
                        ' Re-running the view refreshes the grid after the row is flagged.
                        CmdView_Click(CmdView, SKClick)
                    Else
                        MsgBox("Failed. Kindly ReTry")
                    End If
                End If
            End If
        End With
    End Sub

End Class
