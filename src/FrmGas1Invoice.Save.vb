Imports System.Data.SqlClient
Partial Public Class FrmGas1Invoice
    Inherits Form

    Private Sub Save()
        Dim RDcRec As New ADODB.Recordset
        Dim DRndCode As Double
        Dim DisCode As Double
        Dim RecIssNo As Long
        Dim Rs As SqlDataReader
        Dim [CStr] As String
        Dim YCode As String
        Dim CASHCODE, SalesCode, SalTaxCode As Double
        Dim v As Integer
        Dim TryCount As Integer
        Dim StepNo As Integer
        Dim NIGST As Double
        Dim SCmd As SqlCommand
        Dim StrType As String
        Dim RecIss As String
        Dim YSCS As String
        Dim PSI As Double
        Dim RecType As String
        Dim BillType As String
        Dim TCusCode, Code, Amount, Wt, LessWt, NetWt, PureWt As Double
        Dim pcs As Integer

        If Trim(CboTaxType.Text) = "" Then
            MsgBox("Invalid Type")
            CboTaxType.Focus()
            Exit Sub
        End If

        YCode = conset.SKPARAMCONTROL("ROUNDOFFCODE", "ParamLong")
        If Val(YCode) = 0 Then
            MsgBox("Please Set ROUNDOFFCODE in ParamControl")
            Exit Sub
        End If
        DRndCode = Val(YCode)
        YCode = conset.SKPARAMCONTROL("DiscountCode", "ParamLong")
        If Val(YCode) = 0 Then
            MsgBox("Please Set DISCOUNTCODE in ParamControl")
            Exit Sub
        End If
        DisCode = Val(YCode)
        YCode = conset.SKPARAMCONTROL("CASHCODE", "ParamLong")
        If Val(YCode) = 0 Then
            MsgBox("Please Set CASHCODE in ParamControl")
            Exit Sub
        End If
        CASHCODE = Val(YCode)
        Rs = conset.SKDATA("select * from category where categorycode='GASES'", conset.MainCon)
        If Rs.Read Then
            SalesCode = Val(Rs.Item("SalesCode") & "")
            SalTaxCode = Val(Rs.Item("SalTaxCode") & "")
        Else
            MsgBox("Category Invalid")
            Exit Sub
        End If
        If Val(SalesCode) = 0 Or Val(SalTaxCode) = 0 Then
            MsgBox("Sales A/c or Sales Tax A/C no Exist")
            Exit Sub
        End If
        If Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) = 0 Then
            MsgBox("Invalid Party Name")
            Exit Sub
        End If
        If DtpDcDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            Exit Sub
        End If
        If Not (Msf.Rows.Count > 1) Then
            MsgBox("Invalid Items")
            Exit Sub
        End If
        [CStr] = ""
        If Entmode = 1 Then
            [CStr] = MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "S.SOLSATRO")
        End If
        If Entmode = 2 Then
            [CStr] = MsgBox("Do You Want Edit", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, "S.SOLSATRO")
        End If
        If [CStr] = vbYes Then
On Error GoTo ErrHand
            SCmd = New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl", conset.MainCon)
            StepNo = 0
            TryCount = 0
            While True
                Rs = conset.SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", conset.TranCon)
                If Rs.Read Then
                    If Not Rs.Item("RefNo") Is DBNull.Value Then
                        PSI = Rs.Item("RefNo")
                    End If
                    YSCS = IIf(Rs.Item("YearControl") & "" = "", "", Rs.Item("YearControl"))
                    If Rs.IsClosed = False Then Rs.Close()
                    Exit While
                Else
                    If Rs.IsClosed = False Then Rs.Close()
                    TryCount = TryCount + 1
                End If
                If TryCount >= 1000 Then
                    Dim Wy As String
                    Wy = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Lantalor Question?")
                    If Wy = vbYes Then
                        Continue While
                    End If
                    MsgBox("Sorry this Record Not Save")
                    Exit Sub
                End If
            End While

            TRANS = conset.TranCon.BeginTransaction
            conset.ADOMainCon.BeginTrans()
            StepNo = 1
            If SCmd.Connection.State <> ConnectionState.Closed Then SCmd.Connection.Close()
            SCmd = New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl", conset.MainCon)
            SCmd.Connection.Open()
            SCmd.ExecuteNonQuery()
            MainForm.RSS = New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BControl with (updlock)", conset.TranCon, TRANS).ExecuteReader
            RecIssNo = 1 : PSI = 0 : YSCS = ""
            If MainForm.rss.Read Then
                If Not MainForm.rss.item("SalesNo") Is DBNull.Value Then
                    RecIssNo = MainForm.rss.item("SalesNo") + 1
                End If
                If Not MainForm.rss.item("RefNo") Is DBNull.Value Then
                    PSI = MainForm.rss.item("RefNo") + 1
                End If
                YSCS = IIf(MainForm.rss.item("YearControl") & "" = "", "", MainForm.rss.item("YearControl"))
            End If
            If MainForm.rss.IsClosed = False Then MainForm.rss.Close()
            MainForm.strsqlt = New SqlCommand("select * from BControl", conset.TranCon)
            MainForm.strsqlt.Transaction = TRANS
            MainForm.strsqlt.commandtext = "Update Bcontrol set Lok='Y' where isnull(RefNo,-1)=" & PSI - 1 & ""
            If MainForm.strsqlt.ExecuteNonQuery() = 0 Then MsgBox("Sorry this Record Not Save") : GoTo ErrHand1
            If Entmode = 2 Then

            Else
                MainForm.strsqlt.commandtext = "Update Bcontrol set Lok='Y',RefNo=" & PSI & ""
                MainForm.strsqlt.ExecuteNonQuery()
            End If
            If ChkAutoBill.Checked = False Then
                RecIssNo = Val(InputBox("Enter the BillNo"))
                If Val(RecIssNo) <= 0 Then
                    MsgBox("Invalid BillNo")
                    GoTo ErrHand1
                End If
            Else
                If SCmd.Connection.State <> ConnectionState.Closed Then SCmd.Connection.Close()
                SCmd = New SqlCommand("Select * from " & conset.TRANDB & ".Dbo.BranchBControl where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), conset.MainCon)
                SCmd.Connection.Open()
                SCmd.ExecuteNonQuery()
                MainForm.RSS = SCmd.ExecuteReader
                RecIssNo = 1
                If MainForm.rss.Read Then
                    If Not MainForm.rss.item("SalesNos") Is DBNull.Value Then
                        RecIssNo = MainForm.rss.item("SalesNos") + 1
                    End If
                End If
                If MainForm.rss.IsClosed = False Then MainForm.rss.Close()
            End If
CheckIT:
            Rs = conset.SKDATA("Select * from " & conset.TRANDB & ".Dbo.GASSALES with (nolock) where isnull(Entrypoint,'') in('INVOICE1 ENTRY','BULK INVOICE1 ENTRY') and isnull(de,'')<>'Y' and RecIssno=" & RecIssNo & " and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and YearControl='" & YSCS & "'", conset.MainCon)
            If Rs.Read Then
                If ChkAutoBill.Checked = False Then
                    MsgBox("This BillNo Already Exist")
                    GoTo ErrHand1
                Else
                    RecIssNo = RecIssNo + 1
                    GoTo CheckIT
                End If

            End If
            If ChkAutoBill.Checked = False Then
                MainForm.strsqlt.commandtext = "Update Bcontrol set Lok='Y',RefNo=" & PSI & ""
                MainForm.strsqlt.ExecuteNonQuery()
            Else
                MainForm.strsqlt.commandtext = "Update Bcontrol set Lok='Y',RefNo=" & PSI & ""
                MainForm.strsqlt.ExecuteNonQuery()
                MainForm.strsqlt.commandtext = "Update BranchBcontrol set Lok='Y',SalesNos=" & RecIssNo & " where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                MainForm.strsqlt.ExecuteNonQuery()
            End If
            With Msf
                For v = 1 To .Rows.Count - 1
                    StrColumn = "CusCode,"
                    StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1)))
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "DCNo,"
                    StrInsert = StrInsert & "@DCNo,"
                    StrColumn = StrColumn & "DcDate,"
                    StrInsert = StrInsert & "@DcDate,"
                    StrColumn = StrColumn & "GasName,"
                    StrInsert = StrInsert & "@GasName,"
                    StrColumn = StrColumn & "HSNCode,"
                    StrInsert = StrInsert & "@HSNCode,"
                    StrColumn = StrColumn & "CategoryCode,"
                    StrInsert = StrInsert & "@CategoryCode,"
                    StrColumn = StrColumn & "TypeName,"
                    StrInsert = StrInsert & "@TypeName,"
                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & Val(Trim(.Item(v, 5) & "")) & ","
                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & Val(Trim(.Item(v, 5) & "")) & ","
                    StrColumn = StrColumn & "TagType,"
                    StrInsert = StrInsert & Val(Trim(.Item(v, 6) & "")) & ","
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & Format(Val(Trim(.Item(v, 7) & "")), "0.000") & ","
                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & Format(Val(Trim(.Item(v, 8) & "")), "0.00") & ","
                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & Format(Val(Trim(.Item(v, 9) & "")), "0.00") & ","
                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & Format(Val(Trim(.Item(v, 10) & "")), "0.00") & ","
                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & Format(Val(Trim(.Item(v, 11) & "")), "0.00") & ","
                    StrColumn = StrColumn & "Total,"
                    StrInsert = StrInsert & Format(Val(Trim(.Item(v, 12) & "")), "0.00") & ","
                    StrColumn = StrColumn & "DCRefNo,"
                    StrInsert = StrInsert & Val(Trim(.Item(v, 13) & "")) & ","
                    StrColumn = StrColumn & "DCBranch,"
                    StrInsert = StrInsert & Val(Trim(.Item(v, 14) & "")) & ","
                    StrColumn = StrColumn & "DcRecIssNo,"
                    StrInsert = StrInsert & Val(Trim(.Item(v, 15) & "")) & ","
                    StrColumn = StrColumn & "DCYearControl,"
                    StrInsert = StrInsert & "@DCYearControl,"
                    StrColumn = StrColumn & "DCBillNo,"
                    StrInsert = StrInsert & "@DCBillNo,"
                    StrColumn = StrColumn & "DCTYPE,"
                    StrInsert = StrInsert & "@DCTYPE,"
                    StrColumn = StrColumn & "BillNo,"

                    StrInsert = StrInsert & "@BillNo,"
                    StrColumn = StrColumn & "BType,"
                    StrInsert = StrInsert & "'SA',"
                    StrColumn = StrColumn & "BillType,"
                    If Trim(CboBillType.Text) = "CREDIT" Then
                        StrInsert = StrInsert & "'CR',"
                    Else
                        StrInsert = StrInsert & "'C',"
                    End If
                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'SA',"
                    StrColumn = StrColumn & "RefNo,"

                    StrInsert = StrInsert & PSI & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & RecIssNo & ","
                    StrColumn = StrColumn & "YearControl,"

                    StrInsert = StrInsert & "'" & YSCS & "',"

                    StrColumn = StrColumn & "Discount,"
                    StrInsert = StrInsert & Format(Val(TxtDiscount.Text), "0.00") & ","
                    StrColumn = StrColumn & "RoundOff,"
                    StrInsert = StrInsert & Format(Val(TxtRndOff.Text), "0.00") & ","
                    StrColumn = StrColumn & "IntLineSet,"
                    StrInsert = StrInsert & v & ","
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "@CashCounterCode,"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & (Now.Hour & ":" & Now.Minute & ":" & Now.Second) & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & 16 & ","
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "@Remarks,"
                    StrColumn = StrColumn & "TaxType,"
                    StrInsert = StrInsert & "@TaxType,"
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'INVOICE1 ENTRY',"
                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'I'"
                    MainForm.strsqlt.commandtext = "insert into GASSALES(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.strsqlt.Parameters.Clear()
                    MainForm.strsqlt.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
                    MainForm.strsqlt.Parameters.AddWithValue("@DCNo", Trim((.Item(v, 1) & "")))
                    MainForm.strsqlt.Parameters.AddWithValue("@DcDate", Format(.Item(v, 17), "dd/MMM/yyyy"))
                    MainForm.strsqlt.Parameters.AddWithValue("@GasName", Trim(.Item(v, 3) & ""))
                    MainForm.strsqlt.Parameters.AddWithValue("@HSNCode", Trim(.Item(v, 20) & ""))
                    MainForm.strsqlt.Parameters.AddWithValue("@CategoryCode", Trim(.Item(v, 21) & ""))
                    MainForm.strsqlt.Parameters.AddWithValue("@TypeName", Trim(.Item(v, 4) & ""))
                    MainForm.strsqlt.Parameters.AddWithValue("@DCYearControl", Trim(.Item(v, 16) & ""))
                    MainForm.strsqlt.Parameters.AddWithValue("@DCBillNo", Trim(.Item(v, 18) & ""))
                    MainForm.strsqlt.Parameters.AddWithValue("@DCTYPE", Trim(.Item(v, 19) & ""))
                    MainForm.strsqlt.Parameters.AddWithValue("@BillNo", "S1" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RecIssNo) & "-" & YSCS & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
                    MainForm.strsqlt.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                    MainForm.strsqlt.Parameters.AddWithValue("@TaxType", Trim(CboTaxType.Text))
                    MainForm.strsqlt.ExecuteNonQuery()
                    YCode = " and DCNo=@DCNo and RDate=@DcDate and GasName=@GasName and TypeName=@TypeName and ProCode=" & Val(Trim(.Item(v, 5) & "")) & ""
                    YCode = YCode & " and TagType=" & Val(Trim(.Item(v, 6) & "")) & " and RefNo=" & Val(Trim(.Item(v, 13) & "")) & " and Branch=" & Val(Trim(.Item(v, 14) & "")) & " and RecIssNo=" & Val(Trim(.Item(v, 15) & "")) & " and YearControl=@DCYearControl and BillNo=@DCBillNo "
                    MainForm.strsqlt.commandtext = "UpDate GASDC Set Transfered='',Adjt='Y',AdjtBillNo =@BillNo,AdjtBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ",AdjtRefNo = " & PSI & ",AdjtDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',AdjtUpDated='" & Now.ToString("dd/MMM/yyyy") & "',AdjtUpTime='" & (Now.Hour & ":" & Now.Minute & ":" & Now.Second) & "',AdjtRecIssNo=" & RecIssNo & ",AdjtYearControl='" & YSCS & "' where isnull(Adjt,'')<>'Y' and isnull(de,'')<>'Y' " & YCode
                    MainForm.strsqlt.ExecuteNonQuery()
                    MainForm.strsqlt.commandtext = "UpDate " & conset.MAINDB & ".Dbo.SubProduct Set LBillDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',Transfered='' where SubCode in(select subcode from GasDC where isnull(de,'')<>'Y' " & YCode & ") "
                    MainForm.strsqlt.ExecuteNonQuery()
                    MainForm.strsqlt.Parameters.Clear()
                Next
            End With
            StepNo = 2
            RecIss = "S"
            StrType = "SR"
            YCode = "select (Select top 1 SalTaxCGSTCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) CGSTCODE,(Select top 1 SalTaxSGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) SGSTCODE,(Select top 1 SalTaxIGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) IGSTCODE,Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'R' RecIss,'" & Trim(RecIss) & "' flag,BillType,isnull(sum(isnull(pieces,0)),0) Pcs,ISNULL(CusCode,0) TCusCode,(Select top 1 SalesCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,isnull(sum(isnull(amount,0)),0) Amount,ISNULL(sum(ISNULL(weight,0)),0) Wt,0 LessWt,0 NetWt,0 PureWt from " & conset.TRANDB & ".Dbo.Gassales D with (nolock) where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and refno=" & PSI & " and recissno=" & RecIssNo & "  and RecIss='I' and yearcontrol='" & YSCS & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "' group by CusCode,BillType,RecIssNo,Branch,RecIssno,BillNo,CategoryCode"
            YCode = YCode + " union all "
            YCode = YCode + "select (Select top 1 SalTaxCGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) CGSTCODE,(Select top 1 SalTaxSGSTCODE from " & conset.MAINDB & ".Dbo.Category with (nolock)  where categorycode=D.CategoryCode) SGSTCODE,(Select top 1 SalTaxIGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) IGSTCODE,Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'R' RecIss,'T' flag,BillType,0 Pcs,ISNULL(CusCode,0) TCusCode,(Select top 1 SalTaxCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,isnull(sum(isnull(Tax,0)),0) Amount,0 Wt,0 LessWt,0 NetWt,0 PureWt from " & conset.TRANDB & ".Dbo.Gassales D with (nolock)  where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and refno=" & PSI & "  and recissno=" & RecIssNo & " and RecIss='I' and yearcontrol='" & YSCS & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "' group by CusCode,BillType,RecIssno,Branch,BillNo,CategoryCode"
            YCode = YCode + " union all "
            YCode = YCode & " select (Select top 1 SalRetTaxCGSTCODE from " & conset.MAINDB & ".Dbo.Category with (nolock)  where categorycode=D.CategoryCode) CGSTCODE,(Select top 1 SalRetTaxSGSTCODE from " & conset.MAINDB & ".Dbo.Category with (nolock)  where categorycode=D.CategoryCode) SGSTCODE,(Select top 1 SalRetTaxIGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) IGSTCODE,Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'I' RecIss,'" & Trim(StrType) & "' flag,BillType,isnull(sum(isnull(pieces,0)),0) Pcs,ISNULL(CusCode,0) TCusCode,(Select top 1 SalReturnCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,isnull(sum(isnull(amount,0)),0) Amount,ISNULL(sum(ISNULL(weight,0)),0) Wt,0 LessWt,0 NetWt,0 PureWt from " & conset.TRANDB & ".Dbo.Gassales D with (nolock) where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and refno=" & PSI & "  and recissno=" & RecIssNo & " and RecIss='R' and yearcontrol='" & YSCS & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "' group by CusCode,BillType,RecIssno,Branch,BillNo,CategoryCode"
            YCode = YCode & " union all "
            YCode = YCode & "select (Select top 1 SalRetTaxCGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) CGSTCODE,(Select top 1 SalRetTaxSGSTCODE from " & conset.MAINDB & ".Dbo.Category with (nolock)  where categorycode=D.CategoryCode) SGSTCODE,(Select top 1 SalRetTaxIGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) IGSTCODE,Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'I' RecIss,'T' flag,BillType,0 Pcs,ISNULL(CusCode,0) TCusCode,(Select top 1 SalRetTaxCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,isnull(sum(isnull(Tax,0)),0) Amount,0 Wt,0 LessWt,0 NetWt,0 PureWt from " & conset.TRANDB & ".Dbo.Gassales D with (nolock)  where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and refno=" & PSI & "  and recissno=" & RecIssNo & " and RecIss='R' and yearcontrol='" & YSCS & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "'  and isnull(Billtype,'') in ('SR') group by CusCode,BillType,RecIssno,Branch,BillNo,CategoryCode"
            YCode = YCode & " union all "
            YCode = YCode & "select (Select top 1 SalTaxCGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) CGSTCODE,(Select top 1 SalTaxSGSTCODE from " & conset.MAINDB & ".Dbo.Category  with (nolock) where categorycode=D.CategoryCode) SGSTCODE,(Select top 1 SalTaxIGSTCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) IGSTCODE,Categorycode,'' companyid,BillNo,0 cashcode,'' ServerName,RecIssno,Branch,'R' RecIss,'T' flag,BillType,0 Pcs,ISNULL(CusCode,0) TCusCode,(Select top 1 SalTaxCODE from " & conset.MAINDB & ".Dbo.Category with (nolock) where categorycode=D.CategoryCode) Code,isnull(sum(isnull(Tax,0)),0) Amount,0 Wt,0 LessWt,0 NetWt,0 PureWt from " & conset.TRANDB & ".Dbo.Gassales D with (nolock)  where RDate='" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "' and refno=" & PSI & "  and recissno=" & RecIssNo & " and RecIss='R' and yearcontrol='" & YSCS & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "' and isnull(Billtype,'') not in ('SR') group by CusCode,BillType,RecIssno,Branch,BillNo,CategoryCode"
            Dim rs2 As SqlDataReader
            rs2 = conset.SKDATA(YCode, conset.BackCon)
            R = 0 : NIGST = 0
            While rs2.Read
                If UCase(Trim((rs2.Item("RecIss") & ""))) = "R" Then
                    NIGST = NIGST + Val((rs2.Item("Amount") & ""))
                Else
                    NIGST = NIGST - Val((rs2.Item("Amount") & ""))
                End If
                RecIssNo = Val((rs2.Item("RecIssNo") & ""))
                TCusCode = 0 : Code = 0 : Amount = 0 : Wt = 0 : LessWt = 0 : NetWt = 0 : PureWt = 0 : pcs = 0 : RecType = "" : BillType = ""
                If Not rs2.Item("tcuscode") Is DBNull.Value Then TCusCode = rs2.Item("tcuscode")
                If Not rs2.Item("code") Is DBNull.Value Then Code = rs2.Item("code")
                If Not rs2.Item("amount") Is DBNull.Value Then Amount = rs2.Item("amount")
                If Not rs2.Item("wt") Is DBNull.Value Then Wt = rs2.Item("wt")
                If Not rs2.Item("lesswt") Is DBNull.Value Then LessWt = rs2.Item("lesswt")
                If Not rs2.Item("netwt") Is DBNull.Value Then NetWt = rs2.Item("netwt")
                If Not rs2.Item("purewt") Is DBNull.Value Then PureWt = rs2.Item("purewt")
                If Not rs2.Item("pcs") Is DBNull.Value Then pcs = rs2.Item("pcs")
                If Not rs2.Item("flag") Is DBNull.Value Then RecType = rs2.Item("flag")
                If Not rs2.Item("BillType") Is DBNull.Value Then BillType = rs2.Item("BillType")
                MainForm.strsqlt.Parameters.Clear()
                MainForm.strsqlt.Parameters.AddWithValue("@BillNo", Trim(rs2.Item("Billno") & ""))
                MainForm.strsqlt.Parameters.AddWithValue("@CategoryCode", Trim(rs2.Item("CategoryCode") & ""))
                MainForm.strsqlt.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                If (UCase(Trim(RecType)) = "T") Then
                    If UCase(Trim(CboTaxType.Text)) = "OTHERSTATE" Then
                        StrColumn = "CusCode,"
                        StrInsert = Val(rs2.Item("IGSTCode") & "")
                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "BillNo,"
                        StrInsert = StrInsert & "@BillNo,"
                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & Format(Val(pcs), "0.0") & ","
                        StrColumn = StrColumn & "Weight,"
                        StrInsert = StrInsert & Format(Val(Wt), "0.00") & ","
                        StrColumn = StrColumn & "LessWeight,"
                        StrInsert = StrInsert & Format(Val(LessWt), "0.00") & ","
                        StrColumn = StrColumn & "NetWeight,"
                        StrInsert = StrInsert & Format(Val(NetWt), "0.00") & ","
                        StrColumn = StrColumn & "PureWeight,"
                        StrInsert = StrInsert & Format(Val(PureWt), "0.00") & ","
                        StrColumn = StrColumn & "Amount,"
                        If Val(Amount) > 0 Then
                            StrInsert = StrInsert & Format(Val(Amount), "0.00") & ","
                        Else
                            StrInsert = StrInsert & Format(Val(Amount) * -1, "0.00") & ","
                        End If
                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'" & UCase(Trim(RecType)) & "',"
                        StrColumn = StrColumn & "TaxID,"
                        StrInsert = StrInsert & "'IGST',"
                        StrColumn = StrColumn & "CategoryCode,"
                        StrInsert = StrInsert & "@CategoryCode,"
                        StrColumn = StrColumn & "BillType,"
                        StrInsert = StrInsert & "'" & UCase(Trim(BillType)) & "',"
                        StrColumn = StrColumn & "TCusCode,"
                        StrInsert = StrInsert & Val(TCusCode) & ","
                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'INVOICE1 ENTRY',"
                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & PSI & ","
                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & RecIssNo & ","
                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & YSCS & "',"
                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "'" & Node_Id & "',"
                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "@CashCounterCode,"
                        StrColumn = StrColumn & "CompanyID,"
                        StrInsert = StrInsert & "'" & Trim(rs2.Item("CompanyID") & "") & "',"
                        StrColumn = StrColumn & "CompCode,"
                        StrInsert = StrInsert & "'" & UCase(Trim(compcode)) & "',"
                        StrColumn = StrColumn & "branch,"
                        StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "upstaff,"
                        StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & (Now.Hour & ":" & Now.Minute & ":" & Now.Second) & "',"
                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "ProjectCode,"
                        StrInsert = StrInsert & 16 & ","
                        StrColumn = StrColumn & "RecIss"
                        StrInsert = StrInsert & "'" & Trim(rs2.Item("RecIss") & "") & "'"
                        MainForm.strsqlt.commandtext = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.strsqlt.ExecuteNonQuery()
                    Else
                        StrColumn = "CusCode,"
                        StrInsert = Val(rs2.Item("CGSTCode") & "")
                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "BillNo,"
                        StrInsert = StrInsert & "@BillNo,"
                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & Format(Val(pcs), "0.0") & ","
                        StrColumn = StrColumn & "Weight,"
                        StrInsert = StrInsert & Format(Val(Wt), "0.00") & ","
                        StrColumn = StrColumn & "LessWeight,"
                        StrInsert = StrInsert & Format(Val(LessWt), "0.00") & ","
                        StrColumn = StrColumn & "NetWeight,"
                        StrInsert = StrInsert & Format(Val(NetWt), "0.00") & ","
                        StrColumn = StrColumn & "PureWeight,"
                        StrInsert = StrInsert & Format(Val(PureWt), "0.00") & ","
                        StrColumn = StrColumn & "Amount,"
                        If Val(Amount) > 0 Then
                            StrInsert = StrInsert & Format(Val(Amount) / 2, "0.00") & ","
                        Else
                            StrInsert = StrInsert & Format(Val(Amount) / 2 * -1, "0.00") & ","
                        End If

                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'" & UCase(Trim(RecType)) & "',"
                        StrColumn = StrColumn & "TaxID,"
                        StrInsert = StrInsert & "'CGST',"
                        StrColumn = StrColumn & "CategoryCode,"
                        StrInsert = StrInsert & "@CategoryCode,"
                        StrColumn = StrColumn & "BillType,"
                        StrInsert = StrInsert & "'" & UCase(Trim(BillType)) & "',"
                        StrColumn = StrColumn & "TCusCode,"
                        StrInsert = StrInsert & Val(TCusCode) & ","
                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'INVOICE1 ENTRY',"
                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & PSI & ","
                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & RecIssNo & ","
                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & YSCS & "',"
                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "'" & Node_Id & "',"
                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "@CashCounterCode,"
                        StrColumn = StrColumn & "CompanyID,"
                        StrInsert = StrInsert & "'" & Trim(rs2.Item("CompanyID") & "") & "',"
                        StrColumn = StrColumn & "CompCode,"
                        StrInsert = StrInsert & "'" & UCase(Trim(compcode)) & "',"
                        StrColumn = StrColumn & "branch,"
                        StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "upstaff,"
                        StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & (Now.Hour & ":" & Now.Minute & ":" & Now.Second) & "',"
                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "ProjectCode,"
                        StrInsert = StrInsert & 16 & ","
                        StrColumn = StrColumn & "RecIss"
                        StrInsert = StrInsert & "'" & Trim(rs2.Item("RecIss") & "") & "'"
                        MainForm.strsqlt.commandtext = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.strsqlt.ExecuteNonQuery()
                        StrColumn = "CusCode,"
                        StrInsert = Val(rs2.Item("SGSTCode") & "")
                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "BillNo,"
                        StrInsert = StrInsert & "@BillNo,"
                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & Format(Val(pcs), "0.0") & ","
                        StrColumn = StrColumn & "Weight,"
                        StrInsert = StrInsert & Format(Val(Wt), "0.00") & ","
                        StrColumn = StrColumn & "LessWeight,"
                        StrInsert = StrInsert & Format(Val(LessWt), "0.00") & ","
                        StrColumn = StrColumn & "NetWeight,"
                        StrInsert = StrInsert & Format(Val(NetWt), "0.00") & ","
                        StrColumn = StrColumn & "PureWeight,"
                        StrInsert = StrInsert & Format(Val(PureWt), "0.00") & ","
                        StrColumn = StrColumn & "Amount,"
                        If Val(Amount) > 0 Then
                            StrInsert = StrInsert & Format(Val(Amount) / 2, "0.00") & ","
                        Else
                            StrInsert = StrInsert & Format(Val(Amount) / 2 * -1, "0.00") & ","
                        End If

                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'" & UCase(Trim(RecType)) & "',"
                        StrColumn = StrColumn & "TaxID,"
                        StrInsert = StrInsert & "'SGST',"
                        StrColumn = StrColumn & "CategoryCode,"
                        StrInsert = StrInsert & "@CategoryCode,"
                        StrColumn = StrColumn & "BillType,"
                        StrInsert = StrInsert & "'" & UCase(Trim(BillType)) & "',"
                        StrColumn = StrColumn & "TCusCode,"
                        StrInsert = StrInsert & Val(TCusCode) & ","
                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'INVOICE1 ENTRY',"
                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & PSI & ","
                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & RecIssNo & ","
                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & YSCS & "',"
                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "'" & Node_Id & "',"
                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "@CashCounterCode,"
                        StrColumn = StrColumn & "CompanyID,"
                        StrInsert = StrInsert & "'" & Trim(rs2.Item("CompanyID") & "") & "',"
                        StrColumn = StrColumn & "CompCode,"
                        StrInsert = StrInsert & "'" & UCase(Trim(compcode)) & "',"
                        StrColumn = StrColumn & "branch,"
                        StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "upstaff,"
                        StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & (Now.Hour & ":" & Now.Minute & ":" & Now.Second) & "',"
                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "ProjectCode,"
                        StrInsert = StrInsert & 16 & ","
                        StrColumn = StrColumn & "RecIss"
                        StrInsert = StrInsert & "'" & Trim(rs2.Item("RecIss") & "") & "'"
                        MainForm.strsqlt.commandtext = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.strsqlt.ExecuteNonQuery()
                    End If
                Else

                    StrColumn = "CusCode,"
                    StrInsert = Code
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "@BillNo,"
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & Format(Val(pcs), "0.0") & ","
                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & Format(Val(Wt), "0.00") & ","
                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & Format(Val(LessWt), "0.00") & ","
                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & Format(Val(NetWt), "0.00") & ","
                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & Format(Val(PureWt), "0.00") & ","
                    StrColumn = StrColumn & "Amount,"
                    If Val(Amount) > 0 Then
                        StrInsert = StrInsert & Format(Val(Amount), "0.00") & ","
                    Else
                        StrInsert = StrInsert & Format(Val(Amount) * -1, "0.00") & ","
                    End If

                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'" & UCase(Trim(RecType)) & "',"
                    StrColumn = StrColumn & "CategoryCode,"
                    StrInsert = StrInsert & "@CategoryCode,"
                    StrColumn = StrColumn & "BillType,"
                    StrInsert = StrInsert & "'" & UCase(Trim(BillType)) & "',"
                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & Val(TCusCode) & ","
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'INVOICE1 ENTRY',"
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & PSI & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & RecIssNo & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YSCS & "',"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "@CashCounterCode,"
                    StrColumn = StrColumn & "CompanyID,"
                    StrInsert = StrInsert & "'" & Trim(rs2.Item("CompanyID") & "") & "',"
                    StrColumn = StrColumn & "CompCode,"
                    StrInsert = StrInsert & "'" & UCase(Trim(compcode)) & "',"
                    StrColumn = StrColumn & "branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & (Now.Hour & ":" & Now.Minute & ":" & Now.Second) & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & 16 & ","
                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'" & Trim(rs2.Item("RecIss") & "") & "'"
                    MainForm.strsqlt.commandtext = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.strsqlt.ExecuteNonQuery()
                End If
            End While
            MainForm.strsqlt.Parameters.Clear()
            MainForm.strsqlt.Parameters.AddWithValue("@BillNo", "S1" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RecIssNo) & "-" & YSCS & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
            MainForm.strsqlt.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
            If Val(TxtDiscount.Text) <> 0 Then
                StrColumn = "CusCode,"
                StrInsert = DisCode
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "@BillNo,"

                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & Format(Val(TxtTotQty.Text), "0.000") & ","
                StrColumn = StrColumn & "Amount,"

                If Val(TxtDiscount.Text) < 0 Then
                    StrInsert = StrInsert & Format(Val(TxtDiscount.Text) * -1, "0.00") & ","
                Else
                    StrInsert = StrInsert & Format(Val(TxtDiscount.Text), "0.00") & ","
                End If
                StrColumn = StrColumn & "BillType,"
                If Trim(CboBillType.Text) = "CREDIT" Then
                    StrInsert = StrInsert & "'CR',"
                Else
                    StrInsert = StrInsert & "'C',"
                End If
                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'LS',"
                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & PSI & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & RecIssNo & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YSCS & "',"
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "@CashCounterCode,"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & (Now.Hour & ":" & Now.Minute & ":" & Now.Second) & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & 16 & ","
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'INVOICE1 ENTRY',"
                StrColumn = StrColumn & "RecIss"
                If Val(TxtDiscount.Text) < 0 Then
                    StrInsert = StrInsert & "'R'"
                Else
                    StrInsert = StrInsert & "'I'"
                End If

                MainForm.strsqlt.commandtext = "insert into collection (" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.strsqlt.ExecuteNonQuery()
            End If
            If Val(TxtRndOff.Text) <> 0 Then
                StrColumn = "CusCode,"
                StrInsert = DRndCode
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "@BillNo,"
                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & Format(Val(TxtTotQty.Text), "0.000") & ","
                StrColumn = StrColumn & "Amount,"

                If Val(TxtRndOff.Text) < 0 Then
                    StrInsert = StrInsert & Format(Val(TxtRndOff.Text) * -1, "0.00") & ","
                Else
                    StrInsert = StrInsert & Format(Val(TxtRndOff.Text), "0.00") & ","
                End If

                StrColumn = StrColumn & "BillType,"
                If Trim(CboBillType.Text) = "CREDIT" Then
                    StrInsert = StrInsert & "'CR',"
                Else
                    StrInsert = StrInsert & "'C',"
                End If
                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'RO',"
                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & PSI & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & RecIssNo & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YSCS & "',"
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "@CashCounterCode,"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & (Now.Hour & ":" & Now.Minute & ":" & Now.Second) & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & 16 & ","
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'INVOICE1 ENTRY',"
                StrColumn = StrColumn & "RecIss"
                If Val(TxtRndOff.Text) < 0 Then
                    StrInsert = StrInsert & "'I'"
                Else
                    StrInsert = StrInsert & "'R'"
                End If

                MainForm.strsqlt.commandtext = "insert into collection (" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.strsqlt.ExecuteNonQuery()
            End If
            If Trim(CboBillType.Text) = "CREDIT" And Val(TxtTotal.Text) <> 0 Then
                StrColumn = "CusCode,"
                StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1)))
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"


                StrInsert = StrInsert & "@BillNo,"

                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & Format(Val(TxtTotQty.Text), "0.000") & ","
                StrColumn = StrColumn & "Amount,"
                If Val(TxtTotal.Text) < 0 Then
                    StrInsert = StrInsert & Format(Val(TxtTotal.Text) * -1, "0.00") & ","
                Else
                    StrInsert = StrInsert & Format(Val(TxtTotal.Text), "0.00") & ","
                End If
                StrColumn = StrColumn & "BillType,"
                If Trim(CboBillType.Text) = "CREDIT" Then
                    StrInsert = StrInsert & "'CR',"
                Else
                    StrInsert = StrInsert & "'C',"
                End If
                StrColumn = StrColumn & "flag,"
                StrInsert = StrInsert & "'CR',"
                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & PSI & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & RecIssNo & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YSCS & "',"
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "@CashCounterCode,"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & (Now.Hour & ":" & Now.Minute & ":" & Now.Second) & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & 16 & ","
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'INVOICE1 ENTRY',"
                StrColumn = StrColumn & "RecIss"
                If Val(TxtTotal.Text) < 0 Then
                    StrInsert = StrInsert & "'R'"
                Else
                    StrInsert = StrInsert & "'I'"
                End If


                MainForm.strsqlt.commandtext = "insert into collection (" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.strsqlt.ExecuteNonQuery()

                StrColumn = "CusCode,"
                StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) & ","
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "DueDate,"
                StrInsert = StrInsert & "'" & Format(DateAdd(DateInterval.Day, 7, DtpDcDate.Value), "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"

                StrInsert = StrInsert & "@BillNo,"

                StrColumn = StrColumn & "Amount,"
                StrInsert = StrInsert & Format(Math.Abs(Val(TxtTotal.Text)), "0.00") & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & PSI & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & Val(RecIssNo) & ","

                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YSCS & "',"
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Node_Id & "',"
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "@CashCounterCode,"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                StrColumn = StrColumn & "ProjectCode,"
                StrInsert = StrInsert & 16 & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & (Now.Hour & ":" & Now.Minute & ":" & Now.Second) & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'INVOICE1 ENTRY',"
                StrColumn = StrColumn & "RecIss"
                If Val(TxtTotal.Text) > 0 Then
                    StrInsert = StrInsert & "'I'"
                Else
                    StrInsert = StrInsert & "'R'"
                End If
                MainForm.strsqlt.commandtext = "insert into OutStanding(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.strsqlt.ExecuteNonQuery()
            Else
                If Val(TxtTotal.Text) <> 0 Then
                    StrColumn = "CusCode,"
                    StrInsert = CASHCODE
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpDcDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "@BillNo,"
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & Format(Val(TxtTotQty.Text), "0.000") & ","
                    StrColumn = StrColumn & "Amount,"
                    If Val(TxtTotal.Text) < 0 Then
                        StrInsert = StrInsert & Format(Val(TxtTotal.Text) * -1, "0.00") & ","
                    Else
                        StrInsert = StrInsert & Format(Val(TxtTotal.Text), "0.00") & ","
                    End If
                    StrColumn = StrColumn & "BillType,"
                    If Trim(CboBillType.Text) = "CREDIT" Then
                        StrInsert = StrInsert & "'CR',"
                    Else
                        StrInsert = StrInsert & "'C',"
                    End If
                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'C',"
                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & PSI & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & RecIssNo & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YSCS & "',"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_Id & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "@CashCounterCode,"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & (Now.Hour & ":" & Now.Minute & ":" & Now.Second) & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & 16 & ","
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'INVOICE1 ENTRY',"
                    StrColumn = StrColumn & "RecIss"
                    If Val(TxtTotal.Text) < 0 Then
                        StrInsert = StrInsert & "'R'"
                    Else
                        StrInsert = StrInsert & "'I'"
                    End If

                    MainForm.strsqlt.commandtext = "insert into collection (" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.strsqlt.ExecuteNonQuery()
                End If
            End If
            'Reset Bcontrol
            MainForm.strsqlt.commandtext = "Update Bcontrol set Lok='N'"
            MainForm.strsqlt.ExecuteNonQuery()
            MainForm.strsqlt.commandtext = "Update BranchBcontrol set Lok='N' where BranchCodes=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            MainForm.strsqlt.ExecuteNonQuery()
ErrHand:
            If Trim(Err.Description) = "" Then
            Else
                MsgBox(Err.Description)
ErrHand1:
                Err.Description = ""
                TRANS.Rollback()
                conset.ADOMainCon.RollbackTrans()
                GoTo Line1
            End If

            TRANS.Commit()
            conset.ADOMainCon.CommitTrans()
            On Error GoTo ErrHand2

            MsgBox("Sales No : " & RecIssNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")

            FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))

            PrintLine(1, "RefNo" & Space(7) & ":" & Val(PSI))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(RecIssNo))
            PrintLine(1, "BillType" & Space(4) & ":J")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YSCS))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpDcDate.Value, "dd/MMM/yyyy"))
            FileClose(1)
            If MsgBox("Do You Want Print", vbYesNo + vbQuestion) = vbYes Then
                Call RecPrint()
            End If
            Call CmdAdd_Click(CmdAdd, SKClick)
            GoTo Line1
ErrHand2:
            FileClose(1)
            MsgBox(Err.Description)
        Else
            MsgBox("No Record Save")
        End If
Line1:
    End Sub

End Class
