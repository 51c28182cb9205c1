' Replaces the local company databases with copies pulled from a peer SQL Server that is reached
' by a linked-server name. A password prompt and a server lookup run first. Then each table is
' emptied with TRUNCATE and refilled with INSERT ... SELECT from the same table on the peer, using
' the column list read from the local table. Transaction tables go through conset.TranCon and
' conset.TRANDB, and master tables through conset.MainCon and conset.MAINDB. All SQL runs through
' conset.SKCREATE, whose Boolean result decides whether each insert is attempted.
Imports BasObjPrint
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports C1.Win.C1BarCode
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.SqlClient
Partial Public Class FrmGas1Invoice
    Inherits System.Windows.Forms.Form
#Region "Import Tran Data"
    ''' <summary>
    ''' Runs the whole import on the UI thread in one pass, so the form does not respond until every
    ''' table has been processed. Each statement is sent on its own with no enclosing database
    ''' transaction. If the handler stops part way, tables already refilled keep their new rows and
    ''' later tables keep their old ones.
    ''' </summary>
    Private Sub CmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdImport.Click
        ' Holds the column list of the current table, read from the local copy and used on both
        ' sides of the INSERT ... SELECT. It is overwritten before each table.
        Dim FCol As String
        ' Holds the linked-server name of the peer the rows are pulled from. It is wrapped in
        ' square brackets as the first part of a four-part table name.
        Dim PostCon As String

        ' The conset fields carry the prompt into the shared FrmMsgBox dialog and bring the typed
        ' text back in MsgReturn. MsgReturn is cleared first so that a value left by an earlier
        ' dialog cannot pass the check below.
        conset.MsgReturn = ""
        conset.MsgMessage = "Enter Password"
        conset.MsgTitle = "S.Solsatro"
        FrmMsgBox.TxtInput.PasswordChar = "*"
        FrmMsgBox.TxtInput.Text = ""
        conset.MsgShow = "3"
        FrmMsgBox.ShowDialog()
        ' The dialog is a shared form instance, so the password mask is removed once it closes.
        ' Otherwise later prompts that use the same text box would hide what is typed.
        FrmMsgBox.TxtInput.PasswordChar = ""
        ' The entry is trimmed and upper-cased before the comparison, so letter case and
        ' surrounding spaces do not matter.
        If Trim(UCase(conset.MsgReturn)) <> "IMPORT-PASSWORD" Then
            MsgBox("Invalid Password")
            Exit Sub
        End If
        ' Chooses the peer from the company code and the server this copy is connected to. The
        ' first listed server pulls from the second, and the other two both pull from the first,
        ' so no machine imports from itself. Any other combination stops before any table is
        ' changed.
        If UCase(Trim(conset.compcode)) = "SRR24" And UCase(Trim(conset.server)) = "ADMINPC" Then
            PostCon = "ZENNETO"
        ElseIf UCase(Trim(conset.compcode)) = "SRR24" And UCase(Trim(conset.server)) = "ZENNETO" Then
            PostCon = "ADMINPC"
        ElseIf UCase(Trim(conset.compcode)) = "SRR24" And UCase(Trim(conset.server)) = "LAPTOP3.EXAMPLE" Then
            PostCon = "ADMINPC"
        Else
            MsgBox("Import Configuration Failed")
            Exit Sub
        End If
        ' This warning is only informational. The Yes/No confirmation on the next line is the last
        ' point where cancelling leaves every table untouched.
        MsgBox("Kindly BackUp Server and Client Side DataBase")
        If MsgBox("Are You Confirm Import", MsgBoxStyle.YesNo, "S.Solsatro") <> MsgBoxResult.Yes Then Exit Sub

        ''Transaction
        FCol = conset.FetchCol("GasSales", "", conset.TranCon, 1)
        ' Every table follows this pattern. The truncate runs first, and the insert is attempted
        ' only when SKCREATE reports success, so a failed truncate leaves the old rows in place.
        ' SQL Server refuses TRUNCATE on a table referenced by a foreign key, and such a table is
        ' left as it was. The column list comes from the local table, so the peer's table must
        ' have columns with the same names.
        If conset.SKCREATE("Truncate Table GasSales", conset.TranCon) Then
            ' GasSales is the only table whose insert result is checked. A failure here ends the
            ' import with that table already emptied. For every later table the insert result is
            ' ignored and the sequence carries on.
            If Not conset.SKCREATE("Insert into GasSales(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.TRANDB & ".Dbo.GasSales", conset.TranCon) Then
                MsgBox("Import of GasSales Failed. The local GasSales table has been emptied; restore it from the BackUp.")
                Exit Sub
            End If
        End If
        ' From here on, a failed insert leaves its table empty without any message.
        FCol = conset.FetchCol("Collection", "", conset.TranCon, 1)
        If conset.SKCREATE("Truncate Table Collection", conset.TranCon) Then
            conset.SKCREATE("Insert into Collection(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.TRANDB & ".Dbo.Collection", conset.TranCon)
        End If
        FCol = conset.FetchCol("OutStanding", "", conset.TranCon, 1)
        If conset.SKCREATE("Truncate Table OutStanding", conset.TranCon) Then
            conset.SKCREATE("Insert into OutStanding(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.TRANDB & ".Dbo.OutStanding", conset.TranCon)
        End If


        FCol = conset.FetchCol("DEPOSITOUTSTANDINGS", "", conset.TranCon, 1)
        If conset.SKCREATE("Truncate Table DEPOSITOUTSTANDINGS", conset.TranCon) Then
            conset.SKCREATE("Insert into DEPOSITOUTSTANDINGS(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.TRANDB & ".Dbo.DEPOSITOUTSTANDINGS", conset.TranCon)
        End If

        FCol = conset.FetchCol("DPurchase", "", conset.TranCon, 1)
        If conset.SKCREATE("Truncate Table DPurchase", conset.TranCon) Then
            conset.SKCREATE("Insert into DPurchase(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.TRANDB & ".Dbo.DPurchase", conset.TranCon)
        End If
        FCol = conset.FetchCol("GASDC", "", conset.TranCon, 1)
        If conset.SKCREATE("Truncate Table GASDC", conset.TranCon) Then
            conset.SKCREATE("Insert into GASDC(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.TRANDB & ".Dbo.GASDC", conset.TranCon)
        End If
        FCol = conset.FetchCol("StockHand", "", conset.TranCon, 1)
        If conset.SKCREATE("Truncate Table StockHand", conset.TranCon) Then
            conset.SKCREATE("Insert into StockHand(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.TRANDB & ".Dbo.StockHand", conset.TranCon)
        End If
        ' AcHeadMaster and OpeningBal are copied from the transaction database, so they use
        ' TranCon and TRANDB like the sales tables.
        FCol = conset.FetchCol("AcHeadMaster", "", conset.TranCon, 1)
        If conset.SKCREATE("Truncate Table AcHeadMaster", conset.TranCon) Then
            conset.SKCREATE("Insert into AcHeadMaster(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.TRANDB & ".Dbo.AcHeadMaster", conset.TranCon)
        End If
        FCol = conset.FetchCol("OpeningBal", "", conset.TranCon, 1)
        If conset.SKCREATE("Truncate Table OpeningBal", conset.TranCon) Then
            conset.SKCREATE("Insert into OpeningBal(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.TRANDB & ".Dbo.OpeningBal", conset.TranCon)
        End If
        FCol = conset.FetchCol("BControl", "", conset.TranCon, 1)
        If conset.SKCREATE("Truncate Table BControl", conset.TranCon) Then
            conset.SKCREATE("Insert into BControl(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.TRANDB & ".Dbo.BControl", conset.TranCon)
        End If
        ' This is the last table taken from the transaction database. After it, both the
        ' connection and the database name switch to the master side.
        FCol = conset.FetchCol("BranchBControl", "", conset.TranCon, 1)
        If conset.SKCREATE("Truncate Table BranchBControl", conset.TranCon) Then
            conset.SKCREATE("Insert into BranchBControl(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.TRANDB & ".Dbo.BranchBControl", conset.TranCon)
        End If
        ''Mainfile
        FCol = conset.FetchCol("Customer", "", conset.MainCon, 1)
        ' Master tables use MainCon and MAINDB, but the server part is still PostCon, so both
        ' databases come from the same peer. For example, with MAINDB set to M and PostCon set to
        ' P, the statement reads Insert into Customer(cols) select cols from [P].M.Dbo.Customer.
        If conset.SKCREATE("Truncate Table Customer", conset.MainCon) Then
            conset.SKCREATE("Insert into Customer(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.Customer", conset.MainCon)
        End If

        FCol = conset.FetchCol("Operator", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table Operator", conset.MainCon) Then
            conset.SKCREATE("Insert into Operator(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.Operator", conset.MainCon)
        End If

        FCol = conset.FetchCol("OperDepartment", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table OperDepartment", conset.MainCon) Then
            conset.SKCREATE("Insert into OperDepartment(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.OperDepartment", conset.MainCon)
        End If

        FCol = conset.FetchCol("Category", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table Category", conset.MainCon) Then
            conset.SKCREATE("Insert into Category(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.Category", conset.MainCon)
        End If

        FCol = conset.FetchCol("CashCounter", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table CashCounter", conset.MainCon) Then
            conset.SKCREATE("Insert into CashCounter(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.CashCounter", conset.MainCon)
        End If

        FCol = conset.FetchCol("AppnRemarks", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table AppnRemarks", conset.MainCon) Then
            conset.SKCREATE("Insert into AppnRemarks(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.AppnRemarks", conset.MainCon)
        End If

        FCol = conset.FetchCol("BankMaster", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table BankMaster", conset.MainCon) Then
            conset.SKCREATE("Insert into BankMaster(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.BankMaster", conset.MainCon)
        End If

        FCol = conset.FetchCol("Code", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table Code", conset.MainCon) Then
            conset.SKCREATE("Insert into Code(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.Code", conset.MainCon)
        End If

        FCol = conset.FetchCol("CollectionMaster", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table CollectionMaster", conset.MainCon) Then
            conset.SKCREATE("Insert into CollectionMaster(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.CollectionMaster", conset.MainCon)
        End If

        FCol = conset.FetchCol("CustomerDetails", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table CustomerDetails", conset.MainCon) Then
            conset.SKCREATE("Insert into CustomerDetails(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.CustomerDetails", conset.MainCon)
        End If

        FCol = conset.FetchCol("CylinderRateMaster", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table CylinderRateMaster", conset.MainCon) Then
            conset.SKCREATE("Insert into CylinderRateMaster(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.CylinderRateMaster", conset.MainCon)
        End If

        FCol = conset.FetchCol("DepartMent", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table DepartMent", conset.MainCon) Then
            conset.SKCREATE("Insert into DepartMent(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.DepartMent", conset.MainCon)
        End If

        FCol = conset.FetchCol("Designation", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table Designation", conset.MainCon) Then
            conset.SKCREATE("Insert into Designation(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.Designation", conset.MainCon)
        End If

        FCol = conset.FetchCol("DesignMaster", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table DesignMaster", conset.MainCon) Then
            conset.SKCREATE("Insert into DesignMaster(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.DesignMaster", conset.MainCon)
        End If

        FCol = conset.FetchCol("Division", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table Division", conset.MainCon) Then
            conset.SKCREATE("Insert into Division(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.Division", conset.MainCon)
        End If

        FCol = conset.FetchCol("LinkAcHead", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table LinkAcHead", conset.MainCon) Then
            conset.SKCREATE("Insert into LinkAcHead(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.LinkAcHead", conset.MainCon)
        End If

        FCol = conset.FetchCol("LinkProduct", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table LinkProduct", conset.MainCon) Then
            conset.SKCREATE("Insert into LinkProduct(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.LinkProduct", conset.MainCon)
        End If

        FCol = conset.FetchCol("Params", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table Params", conset.MainCon) Then
            conset.SKCREATE("Insert into Params(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.Params", conset.MainCon)
        End If

        FCol = conset.FetchCol("PCounter", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table PCounter", conset.MainCon) Then
            conset.SKCREATE("Insert into PCounter(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.PCounter", conset.MainCon)
        End If

        FCol = conset.FetchCol("PDepartment", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table PDepartment", conset.MainCon) Then
            conset.SKCREATE("Insert into PDepartment(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.PDepartment", conset.MainCon)
        End If

        FCol = conset.FetchCol("Product", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table Product", conset.MainCon) Then
            conset.SKCREATE("Insert into Product(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.Product", conset.MainCon)
        End If

        FCol = conset.FetchCol("SizeMaster", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table SizeMaster", conset.MainCon) Then
            conset.SKCREATE("Insert into SizeMaster(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.SizeMaster", conset.MainCon)
        End If

        FCol = conset.FetchCol("SubProduct", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table SubProduct", conset.MainCon) Then
            conset.SKCREATE("Insert into SubProduct(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.SubProduct", conset.MainCon)
        End If

        ' TagType is the last table copied, and no step after it depends on the earlier results.
        FCol = conset.FetchCol("TagType", "", conset.MainCon, 1)
        If conset.SKCREATE("Truncate Table TagType", conset.MainCon) Then
            conset.SKCREATE("Insert into TagType(" & FCol & ") select " & FCol & " from [" & PostCon & "]." & conset.MAINDB & ".Dbo.TagType", conset.MainCon)
        End If

        ' This message appears whenever the GasSales insert succeeded, whether or not the later
        ' truncates and inserts did. It confirms that the run ended, not that every table was
        ' copied.
        MsgBox("Finished")


    End Sub
    ''' <summary>
    ''' Minimizes the form instead of closing it, so its controls and state stay loaded. MainForm's
    ''' picture is shown again, and then MainForm.ViewSet is called.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
#End Region

    Private Sub CboBillType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBillType.SelectedIndexChanged

    End Sub

End Class
