' Implements the bulk-invoice view panel of the form: it lists bulk sales, lets the user delete
' one, and lets the user send one for printing. CmdView_Click builds one SQL query from the date
' range, the branch combo, the party combo and the DC number, and binds the result to DataProduct.
' The query gives one row per bill and a TOTAL row marked by Sno 1. DataProduct_KeyDown reads that
' bound row's hidden key columns for both actions. A delete runs five updates in one transaction
' on TranCon, then calls CmdView_Click again to reload the grid.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Partial Public Class FrmBulkInvoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Paired with CmbEParty_Enter, which calls BackColorSk with 1; leaving calls it with 0.
    ''' </summary>
    Private Sub TxtRefNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRefNo.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Shows FrameView at a fixed place and size, then fills DataProduct from GasSales rows whose
    ''' EntryPoint is 'BULK INVOICE ENTRY' and whose De is not 'Y'.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        With FrameView
            .Visible = True
            .Left = 4
            .Top = 66
            .Height = 917
            .Width = 994
            .Refresh()
        End With
        Dim i As Integer, J As Integer
        Dim St As String, bSTR As SqlClient.SqlConnection, Da As SqlDataAdapter, Ds As DataSet
        Dim BranStr As String = ""
        ' An empty branch box means every branch in the list. Each item's code is the number after
        ' its backtick, so items "A`1" and "B`4" give " and Branch in(1,4) ". If an item has no
        ' backtick, InStr gives 0, and Mid then reads the whole text.
        If Trim(CboBranchV.Text) = "" Then
            With CboBranchV
                For i = 0 To .Items.Count - 1
                    If Not Trim(BranStr) = "" Then BranStr = BranStr & ","
                    BranStr = BranStr & Val(Mid(Trim(CboBranchV.Items(i)), InStr(Trim(CboBranchV.Items(i)), "`") + 1))
                Next
            End With
            BranStr = " and Branch in(" & BranStr & ") "
        Else
            BranStr = " and Branch =" & Val(Mid(Trim(CboBranchV.Text), InStr(Trim(CboBranchV.Text), "`") + 1)) & " "
        End If

        bSTR = New SqlConnection
        bSTR.ConnectionString = TranStr
        bSTR.Open()

        ' Each bill row groups by the bill's keys. Its Total is the sum of Total, less the largest
        ' Discount, plus the largest RoundOff: a sum of 1000, discount 50 and roundoff 0.4 give
        ' 950.4. Sno 0 marks detail rows.
        ST = "select (select Top 1 cusname from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode and ISNULL(de,'')<>'Y') CusName,convert(varchar, Rdate, 103) RecDate,sum(Pieces) QTY,Sum(Amount) Amount,sum(Tax) Tax,Max(Discount) Discount,Max(Roundoff) Rnd,(Sum(isnull(Total,0))-isnull(Max(Discount),0))+isnull(Max(RoundOff),0) Total,BillNo,RecIssNo,RefNo,YearControl,Branch,Null ProCode,CusCode,RDate,0 Sno from GasSales D where ISNULL(De,'')<>'Y' and Rdate between '" & DtpFrDate.Value.ToString("dd/MMM/yyyy") & "' and '" & DtpToDate.Value.ToString("dd/MMM/yyyy") & "'  and EntryPoint='BULK INVOICE ENTRY' "
        ' A party code of 0 (no backtick number) means no party filter.
        If Not Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) = 0 Then
            ST = ST & " and cusCode =" & Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) & " "
        End If
        ST = ST & BranStr
        If Not Trim(TxtVDCNo.Text) = "" Then
            ST = ST & " and DCNo =@DCNo "
        End If
        ST = ST & " group by CusCode,RDate,BillNo,RecIssNo,RefNo,YearControl,Branch "
        ' The TOTAL row repeats the same filters and grouping in a derived table, so it adds up
        ' the per-bill totals exactly as the rows above show them. Sno 1 with "order by Sno" puts
        ' it last.
        ST = ST & " union all select 'TOTAL' CusName,Null RecDate,sum(QTY) QTY,Sum(Amount) Amount,sum(Tax) Tax,Null Discount,Null Rnd,Sum(Total) Total,Null BillNo,Null RecIssNo,Null RefNo,Null YearControl,Null Branch,Null ProCode,Null CusCode,Null RDate,1 Sno from (select sum(Pieces) QTY,Sum(Amount) Amount,sum(Tax) Tax,(Sum(isnull(Total,0))-isnull(Max(Discount),0))+isnull(Max(RoundOff),0) Total from GasSales D where ISNULL(De,'')<>'Y' and Rdate between '" & DtpFrDate.Value.ToString("dd/MMM/yyyy") & "' and '" & DtpToDate.Value.ToString("dd/MMM/yyyy") & "'  and EntryPoint='BULK INVOICE ENTRY' "
        If Not Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) = 0 Then
            ST = ST & " and cusCode =" & Val(Mid(Trim(CmbEParty.Text), InStr(Trim(CmbEParty.Text), "`") + 1)) & " "
        End If
        ST = ST & BranStr
        If Not Trim(TxtVDCNo.Text) = "" Then
            ST = ST & " and DCNo =@DCNo "
        End If
        ST = ST & " group by CusCode,RDate,BillNo,RecIssNo,RefNo,YearControl,Branch) X order by Sno,Rdate,CusName,CusCode,RecIssNo "
        Da = New SqlDataAdapter(ST, bSTR)
        ' The DC number is passed as a parameter and is not put into the SQL text. It is added
        ' even when the filter is not used.
        Da.SelectCommand.Parameters.AddWithValue("@DCNo", Trim(TxtVDCNo.Text))
        Ds = New DataSet
        Da.Fill(Ds, "RENRIVIKBulkSALESView" & Node_Id)
        bSTR.Close()
        Dim Scom As DataGridViewCellStyle
        ' The style objects returned are the grid's own, so setting Font here changes the header
        ' and cell fonts directly.
        Scom = DataProduct.ColumnHeadersDefaultCellStyle()
        Scom.Alignment = DataGridViewContentAlignment.TopLeft
        Scom.Font = New Font(Scom.Font.FontFamily, 10, Scom.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        Scom = Nothing
        Scom = DataProduct.DefaultCellStyle()
        Scom.Font = New Font(Scom.Font.FontFamily, 10, Scom.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        Scom = Nothing
        With DataProduct
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Nothing
            .DataSource = Ds.Tables("RENRIVIKBulkSALESView" & Node_Id)
            .Refresh()
            ' Positions follow the select list: CusName, RecDate, QTY, Amount, Tax, Discount, Rnd,
            ' Total, BillNo (hidden), RecIssNo. Every column after these is hidden, but the key
            ' handler still reads them by name.
            .Columns(0).Width = 250
            .Columns(1).Width = 100
            .Columns(2).Width = 75
            .Columns(3).Width = 100
            .Columns(4).Width = 75
            .Columns(5).Width = 75
            .Columns(6).Width = 50
            .Columns(7).Width = 100
            .Columns(8).Visible = False
            .Columns(9).Width = 90
            For J = 10 To .ColumnCount - 1
                .Columns(J).Visible = False
            Next
        End With
    End Sub

    ''' <summary>
    ''' Escape closes the panel, Delete cancels the selected bill, and D writes the selected bill's
    ''' keys to a file and calls RecPrint.
    ''' </summary>
    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            FrameView.Visible = False
            Exit Sub
        End If
        ' Delete runs for whichever row is current, except the total row.
        If e.KeyCode = Keys.Delete Then
            ' The TOTAL row has Sno 1, and its key columns are all Null.
            If Val(DataProduct.Item("Sno", DataProduct.CurrentRow.Index).Value & "") = 1 Then Exit Sub
            If MsgBox("Confirm Delete", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "P.Kannan") = MsgBoxResult.Yes Then
                Dim DC, ST As String
                DC = InputBox("Delete Reason", "P.Kannan", "")
                ' A reason shorter than 10 characters after trimming cancels the delete before any
                ' database work.
                If Len(Trim(DC)) < 10 Then MsgBox("Reason Minimum 10 Letters") : Exit Sub
                ' First clears the adjustment marks on the GasDC rows tied to this bill. The rows
                ' are matched on their Adjt* key columns, which this update leaves as they are.
                ST = "Update GasDC set Transfered='',Adjt='' where Adjtrefno=" & Val(DataProduct.Item("RefNo", DataProduct.CurrentRow.Index).Value) & " and AdjtRecIssNo=" & Val(DataProduct.Item("RecIssNo", DataProduct.CurrentRow.Index).Value) & " and AdjtBranch=" & Val(DataProduct.Item("Branch", DataProduct.CurrentRow.Index).Value) & " and AdjtYearControl='" & Replace(Trim(DataProduct.Item("YearControl", DataProduct.CurrentRow.Index).Value), "'", "''") & "' and AdjtDate='" & Format(DataProduct.Item("RDate", DataProduct.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and AdjtBillNo='" & Replace(Trim(DataProduct.Item("BillNo", DataProduct.CurrentRow.Index).Value), "'", "''") & "' and CusCode=" & Val(Trim(DataProduct.Item("CusCode", DataProduct.CurrentRow.Index).Value)) & " "
                ' Each update runs only if the one before it succeeded. The chain stops at the
                ' first failure. All run in one transaction on TranCon, reopened first to close any
                ' reader left on it, and are kept only when all succeed; else rolled back below.
                TranCon.Close() : TranCon.Open() : TRANS = TranCon.BeginTransaction
                If SKCREATE(ST, TranCon, TRANS) Then
                    ' Marks the bill's OutStanding rows deleted with the reason, the user code and
                    ' the time. The time is unpadded hour:minute:second, such as 9:5:7.
                    ST = "Update OutStanding set Transfered='',DelReason='" & Replace(Trim(DC), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataProduct.Item("RefNo", DataProduct.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataProduct.Item("RecIssNo", DataProduct.CurrentRow.Index).Value) & " and Branch=" & Val(DataProduct.Item("Branch", DataProduct.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataProduct.Item("YearControl", DataProduct.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataProduct.Item("RDate", DataProduct.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and BillNo='" & Replace(Trim(DataProduct.Item("BillNo", DataProduct.CurrentRow.Index).Value), "'", "''") & "'  "
                    If SKCREATE(ST, TranCon, TRANS) Then
                        ' Marks the matching Collection rows deleted the same way.
                        ST = "Update Collection set Transfered='',DelReason='" & Replace(Trim(DC), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataProduct.Item("RefNo", DataProduct.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataProduct.Item("RecIssNo", DataProduct.CurrentRow.Index).Value) & " and Branch=" & Val(DataProduct.Item("Branch", DataProduct.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataProduct.Item("YearControl", DataProduct.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataProduct.Item("RDate", DataProduct.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and BillNo='" & Replace(Trim(DataProduct.Item("BillNo", DataProduct.CurrentRow.Index).Value), "'", "''") & "' "
                        If SKCREATE(ST, TranCon, TRANS) Then
                            ' Resets SubProduct rows in the main database. They are found through
                            ' GasDC's Adjt* columns. This still matches after the first update,
                            ' because that update blanked only Transfered and Adjt.
                            ST = "Update " & MAINDB & ".Dbo.SubProduct set Transfered='',LBillDate=Null where SubCode in(select SubCode from GasDC where Adjtrefno=" & Val(DataProduct.Item("RefNo", DataProduct.CurrentRow.Index).Value) & " and AdjtRecIssNo=" & Val(DataProduct.Item("RecIssNo", DataProduct.CurrentRow.Index).Value) & " and AdjtBranch=" & Val(DataProduct.Item("Branch", DataProduct.CurrentRow.Index).Value) & " and AdjtYearControl='" & Replace(Trim(DataProduct.Item("YearControl", DataProduct.CurrentRow.Index).Value), "'", "''") & "' and AdjtDate='" & Format(DataProduct.Item("RDate", DataProduct.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and AdjtBillNo='" & Replace(Trim(DataProduct.Item("BillNo", DataProduct.CurrentRow.Index).Value), "'", "''") & "' and CusCode=" & Val(Trim(DataProduct.Item("CusCode", DataProduct.CurrentRow.Index).Value)) & ") "
                            If SKCREATE(ST, TranCon, TRANS) Then
                                ' The GasSales rows for the bill are marked deleted last, so the
                                ' bill drops out of the view query's De filter.
                                ST = "Update GasSales set Transfered='',DelReason='" & Replace(Trim(DC), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataProduct.Item("RefNo", DataProduct.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataProduct.Item("RecIssNo", DataProduct.CurrentRow.Index).Value) & " and Branch=" & Val(DataProduct.Item("Branch", DataProduct.CurrentRow.Index).Value) & " and YearControl='" & Replace(Trim(DataProduct.Item("YearControl", DataProduct.CurrentRow.Index).Value), "'", "''") & "' and RDate='" & Format(DataProduct.Item("RDate", DataProduct.CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and BillNo='" & Replace(Trim(DataProduct.Item("BillNo", DataProduct.CurrentRow.Index).Value), "'", "''") & "' and CusCode=" & Val(Trim(DataProduct.Item("CusCode", DataProduct.CurrentRow.Index).Value)) & " "
                                If SKCREATE(ST, TranCon, TRANS) Then
                                    TRANS.Commit()
                                    MsgBox("Delete Success")
                                    ' Reloads the grid with the same filters, so the deleted bill
                                    ' and the TOTAL row are refreshed.
                                    CmdView_Click(CmdView, SKClick)
                                Else
                                    MsgBox("Fail Kindly ReTry")
                                End If
                            Else
                                MsgBox("Fail Kindly ReTry")
                            End If
                        Else
                            MsgBox("Fail Kindly ReTry")
                        End If
                    Else
                        MsgBox("Fail Kindly ReTry")
                    End If
                Else
                    MsgBox("Fail Kindly ReTry")
                End If
                ' After Commit, a SqlTransaction's Connection is Nothing. This rollback therefore
                ' runs only on the failure paths and undoes any updates already done.
                If TRANS.Connection IsNot Nothing Then TRANS.Rollback()
            End If
        End If
        ' The D key acts only on rows whose RefNo is above 0. The TOTAL row's Null RefNo gives
        ' Val("") = 0, so it is skipped.
        If e.KeyCode = Keys.D Then
            With DataProduct
                If Not Val(.Item("RefNo", .CurrentRow.Index).Value & "") > 0 Then Exit Sub
                ' Overwrites SupSalPrint.txt in SKCurDir. Each label is padded to 12 characters,
                ' so the colons line up, as in "RefNo" plus 7 spaces. BillType is always written
                ' as J.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", .CurrentRow.Index).Value & ""))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("RecIssNo", .CurrentRow.Index).Value & ""))
                PrintLine(1, "BillType" & Space(4) & ":J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", .CurrentRow.Index).Value & ""))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy"))
                FileClose(1)
                ' RecPrint is called after FileClose, so the file is complete by the time it is
                ' called.
                RecPrint()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Calls BackColorSk with 1 on entering; TxtRefNo_Leave calls it with 0 on leaving.
    ''' </summary>
    Private Sub CmbEParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbEParty.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
