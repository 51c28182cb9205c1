' Replaces the contents of a fixed list of local tables with copies pulled from another SQL Server
' machine, after a password prompt and a Yes/No confirmation. The import handler checks the
' password returned through the shared FrmMsgBox fields, then picks the remote server from the
' current company code and server name. For each table it fetches the column list, truncates the
' local table and inserts every row from the same table on the remote machine through a four-part
' name. Tables on TranCon and TRANDB are replaced first, then tables on MainCon and MAINDB. The
' exit handler minimizes this form and restores the main form's view.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class FrmGasInvoice
    Inherits System.Windows.Forms.Form


    Private Sub CmdImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdImport.Click

        ' MsgReturn is shared with FrmMsgBox, so it is cleared first; if the dialog closes without
        ' setting it, the check below cannot match a value left from an earlier prompt.
        MsgReturn = ""
        MsgMessage = "Enter Password"
        MsgTitle = "J.Anand"
        ' The mask is set before ShowDialog so the typed password shows as asterisks, because the
        ' same dialog instance serves other prompts.
        FrmMsgBox.TxtInput.PasswordChar = "*"
        FrmMsgBox.TxtInput.Text = ""
        MsgShow = "3"
        FrmMsgBox.ShowDialog()
        ' The mask is reset as soon as the dialog returns, before the password check, so later
        ' prompts show plain text on both the success and the failure path.
        FrmMsgBox.TxtInput.PasswordChar = ""
        ' The input is trimmed and uppercased before comparison, so " abc " is compared as "ABC".
        ' Any other value, including no input, reports and exits before any table is touched.
        Select Case Trim(UCase(MsgReturn))
            Case "YOUR_IMPORT_PASSWORD"
            Case Else
                MsgBox("Invalid Password")
                Exit Sub
        End Select

        ' PCServer is assigned only in the recognized branches below, and every other branch
        ' exits, so it is always set by the time the SQL is built.
        Dim PCServer As String
        Dim Column As String
        ' The remote machine is chosen from the pair (company code, local server), both trimmed
        ' and uppercased, so "srr24" matches "SRR24". Each recognized local machine maps to a
        ' different machine than itself, and two of them map to the same remote.
        If UCase(Trim(compcode)) = "SRR24" And UCase(Trim(server)) = "ADMINPC" Then
            PCServer = "CLIENTPC.EXAMPLE"
        ElseIf UCase(Trim(compcode)) = "SRR24" And UCase(Trim(server)) = "CLIENTPC.EXAMPLE" Then
            PCServer = "ADMINPC"
        ElseIf UCase(Trim(compcode)) = "SRR24" And UCase(Trim(server)) = "LAPTOP.EXAMPLE" Then
            PCServer = "ADMINPC"
        Else
            ' Any other company code or machine name stops here, before the confirmation, so no
            ' table is truncated.
            MsgBox("Import Configuration Failed")
            Exit Sub
        End If

        ' This is only a reminder. It returns whatever the user clicks, and nothing checks that a
        ' backup was made.
        MsgBox("Kindly BackUp Server and Client Side DataBase")

        ' Only Yes continues; the empty Then branch falls through to the import, and No leaves
        ' through the Else branch.
        If MsgBox("Are You Confirm Import", MsgBoxStyle.YesNo, "J.Anand") = MsgBoxResult.Yes Then
        Else
            Exit Sub
        End If

        ' The column list comes from the local table on the same connection, and the same list is
        ' used on both sides of the insert, so the remote table must have columns with those
        ' names. For example, if FetchCol returned "A,B", the insert would read "Insert into
        ' GasSales(A,B) select A,B from [server].db.Dbo.GasSales".
        Column = FetchCol("GasSales", "", TranCon, 1)
        ' The insert is attempted only when the truncate reports success. If the truncate fails,
        ' the local rows stay and the copy is skipped, so remote rows are never added on top of
        ' existing data.
        If SKCREATE("Truncate Table GasSales", TranCon) Then
            ' The four-part name [server].database.Dbo.table reads the table through a SQL Server
            ' linked server. The brackets are needed because the chosen server names can contain
            ' dots.
            If Not SKCREATE("Insert into GasSales(" & Column & ") select " & Column & " from [" & PCServer & "]." & TRANDB & ".Dbo.GasSales", TranCon) Then
                ' GasSales is the only table whose failed insert aborts the handler. At this point
                ' its local copy is already empty, and none of the later tables has been touched.
                MsgBox("Import of GasSales Failed. The local GasSales table has been emptied; restore it from the BackUp.")
                Exit Sub
            End If
        End If
        ' From here every table follows the same truncate-then-insert pattern, but the insert's
        ' result is discarded. A failed copy leaves that table empty, and the handler moves on to
        ' the next table.
        Column = FetchCol("Collection", "", TranCon, 1)
        If SKCREATE("Truncate Table Collection", TranCon) Then
            SKCREATE("Insert into Collection(" & Column & ") select " & Column & " from [" & PCServer & "]." & TRANDB & ".Dbo.Collection", TranCon)
        End If
        Column = FetchCol("OutStanding", "", TranCon, 1)
        If SKCREATE("Truncate Table OutStanding", TranCon) Then
            SKCREATE("Insert into OutStanding(" & Column & ") select " & Column & " from [" & PCServer & "]." & TRANDB & ".Dbo.OutStanding", TranCon)
        End If
        Column = FetchCol("DEPOSITOUTSTANDINGS", "", TranCon, 1)
        If SKCREATE("Truncate Table DEPOSITOUTSTANDINGS", TranCon) Then
            SKCREATE("Insert into DEPOSITOUTSTANDINGS(" & Column & ") select " & Column & " from [" & PCServer & "]." & TRANDB & ".Dbo.DEPOSITOUTSTANDINGS", TranCon)
        End If
        Column = FetchCol("DPurchase", "", TranCon, 1)
        If SKCREATE("Truncate Table DPurchase", TranCon) Then
            SKCREATE("Insert into DPurchase(" & Column & ") select " & Column & " from [" & PCServer & "]." & TRANDB & ".Dbo.DPurchase", TranCon)
        End If
        Column = FetchCol("GASDC", "", TranCon, 1)
        If SKCREATE("Truncate Table GASDC", TranCon) Then
            SKCREATE("Insert into GASDC(" & Column & ") select " & Column & " from [" & PCServer & "]." & TRANDB & ".Dbo.GASDC", TranCon)
        End If

        Column = FetchCol("StockHand", "", TranCon, 1)
        If SKCREATE("Truncate Table StockHand", TranCon) Then
            SKCREATE("Insert into StockHand(" & Column & ") select " & Column & " from [" & PCServer & "]." & TRANDB & ".Dbo.StockHand", TranCon)
        End If

        Column = FetchCol("AcHeadMaster", "", TranCon, 1)
        If SKCREATE("Truncate Table AcHeadMaster", TranCon) Then
            SKCREATE("Insert into AcHeadMaster(" & Column & ") select " & Column & " from [" & PCServer & "]." & TRANDB & ".Dbo.AcHeadMaster", TranCon)
        End If
        Column = FetchCol("OpeningBal", "", TranCon, 1)
        If SKCREATE("Truncate Table OpeningBal", TranCon) Then
            SKCREATE("Insert into OpeningBal(" & Column & ") select " & Column & " from [" & PCServer & "]." & TRANDB & ".Dbo.OpeningBal", TranCon)
        End If
        Column = FetchCol("BControl", "", TranCon, 1)
        If SKCREATE("Truncate Table BControl", TranCon) Then
            SKCREATE("Insert into BControl(" & Column & ") select " & Column & " from [" & PCServer & "]." & TRANDB & ".Dbo.BControl", TranCon)
        End If
        Column = FetchCol("BranchBControl", "", TranCon, 1)
        If SKCREATE("Truncate Table BranchBControl", TranCon) Then
            SKCREATE("Insert into BranchBControl(" & Column & ") select " & Column & " from [" & PCServer & "]." & TRANDB & ".Dbo.BranchBControl", TranCon)
        End If

        ' From here the statements switch to MainCon and MAINDB. The column list is now fetched
        ' through MainCon, so it reflects the main database's table. All tables on TranCon have
        ' already been replaced before any of these are truncated.
        Column = FetchCol("Customer", "", MainCon, 1)
        If SKCREATE("Truncate Table Customer", MainCon) Then
            SKCREATE("Insert into Customer(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.Customer", MainCon)
        End If
        Column = FetchCol("Operator", "", MainCon, 1)
        If SKCREATE("Truncate Table Operator", MainCon) Then
            SKCREATE("Insert into Operator(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.Operator", MainCon)
        End If
        Column = FetchCol("OperDepartment", "", MainCon, 1)
        If SKCREATE("Truncate Table OperDepartment", MainCon) Then
            SKCREATE("Insert into OperDepartment(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.OperDepartment", MainCon)
        End If
        Column = FetchCol("Category", "", MainCon, 1)
        If SKCREATE("Truncate Table Category", MainCon) Then
            SKCREATE("Insert into Category(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.Category", MainCon)
        End If
        Column = FetchCol("CashCounter", "", MainCon, 1)
        If SKCREATE("Truncate Table CashCounter", MainCon) Then
            SKCREATE("Insert into CashCounter(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.CashCounter", MainCon)
        End If
        Column = FetchCol("AppnRemarks", "", MainCon, 1)
        If SKCREATE("Truncate Table AppnRemarks", MainCon) Then
            SKCREATE("Insert into AppnRemarks(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.AppnRemarks", MainCon)
        End If
        Column = FetchCol("BankMaster", "", MainCon, 1)
        If SKCREATE("Truncate Table BankMaster", MainCon) Then
            SKCREATE("Insert into BankMaster(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.BankMaster", MainCon)
        End If
        Column = FetchCol("Code", "", MainCon, 1)
        If SKCREATE("Truncate Table Code", MainCon) Then
            SKCREATE("Insert into Code(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.Code", MainCon)
        End If

        Column = FetchCol("CollectionMaster", "", MainCon, 1)
        If SKCREATE("Truncate Table CollectionMaster", MainCon) Then
            SKCREATE("Insert into CollectionMaster(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.CollectionMaster", MainCon)
        End If
        Column = FetchCol("CustomerDetails", "", MainCon, 1)
        If SKCREATE("Truncate Table CustomerDetails", MainCon) Then
            SKCREATE("Insert into CustomerDetails(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.CustomerDetails", MainCon)
        End If
        Column = FetchCol("CylinderRateMaster", "", MainCon, 1)
        If SKCREATE("Truncate Table CylinderRateMaster", MainCon) Then
            SKCREATE("Insert into CylinderRateMaster(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.CylinderRateMaster", MainCon)
        End If

        Column = FetchCol("DepartMent", "", MainCon, 1)
        If SKCREATE("Truncate Table DepartMent", MainCon) Then
            SKCREATE("Insert into DepartMent(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.DepartMent", MainCon)
        End If
        Column = FetchCol("Designation", "", MainCon, 1)
        If SKCREATE("Truncate Table Designation", MainCon) Then
            SKCREATE("Insert into Designation(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.Designation", MainCon)
        End If
        Column = FetchCol("DesignMaster", "", MainCon, 1)
        If SKCREATE("Truncate Table DesignMaster", MainCon) Then
            SKCREATE("Insert into DesignMaster(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.DesignMaster", MainCon)
        End If
        Column = FetchCol("Division", "", MainCon, 1)
        If SKCREATE("Truncate Table Division", MainCon) Then
            SKCREATE("Insert into Division(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.Division", MainCon)
        End If

        Column = FetchCol("LinkAcHead", "", MainCon, 1)
        If SKCREATE("Truncate Table LinkAcHead", MainCon) Then
            SKCREATE("Insert into LinkAcHead(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.LinkAcHead", MainCon)
        End If
        Column = FetchCol("LinkProduct", "", MainCon, 1)
        If SKCREATE("Truncate Table LinkProduct", MainCon) Then
            SKCREATE("Insert into LinkProduct(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.LinkProduct", MainCon)
        End If
        Column = FetchCol("Params", "", MainCon, 1)
        If SKCREATE("Truncate Table Params", MainCon) Then
            SKCREATE("Insert into Params(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.Params", MainCon)
        End If

        Column = FetchCol("PCounter", "", MainCon, 1)
        If SKCREATE("Truncate Table PCounter", MainCon) Then
            SKCREATE("Insert into PCounter(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.PCounter", MainCon)
        End If
        Column = FetchCol("PDepartment", "", MainCon, 1)
        If SKCREATE("Truncate Table PDepartment", MainCon) Then
            SKCREATE("Insert into PDepartment(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.PDepartment", MainCon)
        End If
        Column = FetchCol("Product", "", MainCon, 1)
        If SKCREATE("Truncate Table Product", MainCon) Then
            SKCREATE("Insert into Product(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.Product", MainCon)
        End If
        Column = FetchCol("SizeMaster", "", MainCon, 1)
        If SKCREATE("Truncate Table SizeMaster", MainCon) Then
            SKCREATE("Insert into SizeMaster(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.SizeMaster", MainCon)
        End If
        Column = FetchCol("SubProduct", "", MainCon, 1)
        If SKCREATE("Truncate Table SubProduct", MainCon) Then
            SKCREATE("Insert into SubProduct(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.SubProduct", MainCon)
        End If
        Column = FetchCol("TagType", "", MainCon, 1)
        If SKCREATE("Truncate Table TagType", MainCon) Then
            SKCREATE("Insert into TagType(" & Column & ") select " & Column & " from [" & PCServer & "]." & MAINDB & ".Dbo.TagType", MainCon)
        End If
        ' This is shown whenever the handler reaches its end, whether or not each individual
        ' insert after GasSales succeeded.
        MsgBox("Finished")

    End Sub

    Private Sub CboBillType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBillType.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The button minimizes this form rather than closing it, so the form instance and its field
    ''' values stay alive. The main form's picture is made visible and its ViewSet is called after
    ''' the minimize.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

End Class
