' Prepares a company's databases for use. It first adds the current branch number as a decimal
' suffix to whole-number counters, then runs a fixed set of setup procedures and further ones
' chosen by the trimmed, upper-cased company code, and adds unique indexes to the shared master
' tables through MainCon. It then loops twice over a per-period database, first the plain one and
' then the one with a BK suffix. Each pass runs the period-level procedures and adds that
' database's unique indexes. The form-level values compcode, DefaultBranch, StrData, DtpFrDate,
' DtpToDate and SKBar are read or changed throughout, and SKBar advances by the same count
' whatever the company code is.
Imports System.Data.SqlClient
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form
#Region "CreateTable"

    ''' <summary>
    ''' Runs the whole setup in one pass with no return value, so the order below decides what
    ''' exists when each later step runs.
    ''' </summary>
    Private Sub createtable()
        ' A single company code is refused here: a message is shown and End stops the whole
        ' application before any database statement runs.
        If UCase(Trim(compcode)) = "AVRSK" Then
            MsgBox("You Are A Cheating Company")
            End
        End If
        'REFERENCE NUMBER UPDATION FOR ALL BRANCHES ON FEB FIRST WEEK 2015
        SKCREATE("update BControl set RefNo=isnull(refno,0)+." & Val(DefaultBranch) & " where isnull(refno,0)-FLOOR(isnull(refno,0))=0", TranCon)
        ' The SQL is built by string concatenation, so "+." followed by Val(DefaultBranch) becomes
        ' a decimal literal. With branch 3, a RefNo of 5 becomes 5.3, and a null is treated as 0
        ' and becomes 0.3. The WHERE clause only matches values with no fractional part, so rows
        ' already tagged are skipped and running this again does not add the suffix twice. The
        ' same statement is sent over both TranCon and BackCon, so the BControl table reached
        ' through each connection is tagged.
        SKCREATE("update BControl set RefNo=isnull(refno,0)+." & Val(DefaultBranch) & " where isnull(refno,0)-FLOOR(isnull(refno,0))=0", BackCon)
        ' The same whole-number test and branch suffix are applied to the cuscode, Operator and
        ' AgentCode counters in Code. Each column is updated by its own statement, so a column
        ' that already has a fraction is left alone even when the others do not.
        SKCREATE("update Code set cuscode=isnull(cuscode,0)+." & Val(DefaultBranch) & " where isnull(cuscode,0)-FLOOR(isnull(cuscode,0))=0", MainCon)
        SKCREATE("update Code set Operator=isnull(Operator,0)+." & Val(DefaultBranch) & " where isnull(Operator,0)-FLOOR(isnull(Operator,0))=0", MainCon)
        SKCREATE("update Code set AgentCode=isnull(AgentCode,0)+." & Val(DefaultBranch) & " where isnull(AgentCode,0)-FLOOR(isnull(AgentCode,0))=0", MainCon)
        'END....
        TagType()
        ' These setup calls run for every company code and come before any company-specific step
        ' and before the master-table indexes at the end of this block.
        customer()
        Product()
        SubProduct()
        CashCounter()
        BankMaster()
        CollectionMaster()
        SecurityMast()
        Scheme()
        SizeMaster()
        Metal()
        DepartMent()
        PDepartMent()
        PCounter()
        Division()
        LinkProduct()
        ' Each step advances SKBar by one whether or not its conditional call ran. This gives 22
        ' increments before the loop and 13 per loop pass, 48 in all. The bar's Maximum must leave
        ' room for that many, or the Windows Forms ProgressBar throws when Value goes past it.
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        ' VendorVisit is split across two branches that call the same procedure. The effect is a
        ' single list of company codes that get it.
        If UCase(Trim(compcode)) = "SKSUN" Then
            VendorVisit()
        ElseIf UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "SRR01" Or UCase(Trim(compcode)) = "CCCCC" Or UCase(Trim(compcode)) = "SRR03" Or UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR05" Or UCase(Trim(compcode)) = "SRR06" Then
            VendorVisit()
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        ' CylinderRateMaster runs only for the two codes tested here.
        If UCase(Trim(compcode)) = "SKSUN" Then
            CylinderRateMaster()
        ElseIf UCase(Trim(compcode)) = "SRR24" Then
            CylinderRateMaster()
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        ' ProductEnquiry is limited to the same set of codes as VendorVisit above.
        If UCase(Trim(compcode)) = "SKSUN" Then
            ProductEnquiry()
        ElseIf UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "SRR01" Or UCase(Trim(compcode)) = "CCCCC" Or UCase(Trim(compcode)) = "SRR03" Or UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR05" Or UCase(Trim(compcode)) = "SRR06" Then
            ProductEnquiry()
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        ' This group of five codes, which also appears in the loop below, gets the CentRateMaster
        ' step.
        If UCase(Trim(compcode)) = "SKSUN" Or UCase(Trim(compcode)) = "SRIKA" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "AAAAA" Or UCase(Trim(compcode)) = "BBBBB" Then
            CentRateMaster()
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        ' The two gift-master procedures are alternatives. One code list gets GiftCouponMaster,
        ' and only SRR02 gets FINANCEFINANCEGIFTFIXMASTER.
        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "SKSUN" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "SRR01" Or UCase(Trim(compcode)) = "CCCCC" Or UCase(Trim(compcode)) = "SRR03" Or UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR05" Or UCase(Trim(compcode)) = "SRR06" Then
            GiftCouponMaster()
        ElseIf UCase(Trim(compcode)) = "SRR02" Then
            FINANCEFINANCEGIFTFIXMASTER()
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        If UCase(Trim(compcode)) = "SRILJ" Then
            GIFTFIXMASTER()
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        ' These unique indexes go on the master tables reached directly through MainCon. Most of
        ' them end in RNO. SQL Server rejects CREATE UNIQUE INDEX when an index with that name
        ' already exists on the table or when the listed columns already hold duplicate rows.
        SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNCUSTOMER ON CUSTOMER (CUSCODE,RNO)", MainCon)
        SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNCUSTOMERDETAILS ON CUSTOMERDETAILS (CUSCODE,RNO)", MainCon)
        SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNOPERATOR ON OPERATOR (OPER_CODE,RNO)", MainCon)
        SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNRATEMASTER ON RATEMASTER (SUBCODE,EANCODE,RNO,MRP)", MainCon)
        SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNSUBRATEMASTER ON SUBRATEMASTER (SUBCODE,EANCODE,RNO,MRP)", MainCon)
        SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNPRODUCT ON PRODUCT (PROCODE,PRONAME,RNO)", MainCon)
        SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNSUBPRODUCT ON SUBPRODUCT (SUBCODE,SUBPRONAME,PROCODE,RNO)", MainCon)
        SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNEMAILTABLE ON EMAILTABLE (SENDDATE,EMAILID,CUSCODE,RNO)", MainCon)
        SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNSMSTABLE ON SMSTable (SENDDATE,MOBILE,MESSAGE,CUSCODE,RNO)", MainCon)
        ' From here to the loop, each step runs only for SRR08. The empty Else branches do
        ' nothing, but their progress increments still count.
        If UCase(Trim(compcode)) = "SRR08" Then
            YARNCOUNTMASTER()
        Else
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        If UCase(Trim(compcode)) = "SRR08" Then
            MillMaster()
        Else
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        If UCase(Trim(compcode)) = "SRR08" Then
            CurrencyMaster()
        Else
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        If UCase(Trim(compcode)) = "SRR08" Then
            TariffMaster()
        Else
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        If UCase(Trim(compcode)) = "SRR08" Then
            DesignTypeMaster()
        Else
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        If UCase(Trim(compcode)) = "SRR08" Then
            MetricMaster()
        Else
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        If UCase(Trim(compcode)) = "SRR08" Then
            MendingTypeMaster()
        Else
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        If UCase(Trim(compcode)) = "SRR08" Then
            WashingTypeMaster()
        Else
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        If UCase(Trim(compcode)) = "SRR08" Then
            DesignBookMaster()
        Else
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        If UCase(Trim(compcode)) = "SRR08" Then
            DesignBookPO()
        Else
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        If UCase(Trim(compcode)) = "SRR08" Then
            DesignBookFabDetails()
        Else
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        If UCase(Trim(compcode)) = "SRR08" Then
            DesignBookWarpDetails()
        Else
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        If UCase(Trim(compcode)) = "SRR08" Then
            DesignBookWeftDetails()
        Else
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        If UCase(Trim(compcode)) = "SRR08" Then
            DesignBookMtrsHankDetails()
        Else
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()
        If UCase(Trim(compcode)) = "SRR08" Then
            DesignBookYarnUsageDetails()
        Else
        End If
        SKBar.Value = SKBar.Value + 1
        SKBar.Refresh()

        ' The loop body runs twice. The first pass targets the plain period database and the
        ' second targets the one with BK added to its name. StrData is set again at the top of
        ' each pass, so the value left after the loop is "BK".
        For i As Integer = 1 To 2
            ' StrData starts as "BK" and is cleared on the first pass only. It sits between
            ' compcode and the year digits in the database names built below.
            StrData = "BK"
            If i = 1 Then StrData = ""
            ' OrderBook runs on both passes for the codes in either branch.
            If UCase(Trim(compcode)) = "SKSUN" Or UCase(Trim(compcode)) = "SRR08" Then
                OrderBook()
            ElseIf UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "SRR01" Or UCase(Trim(compcode)) = "CCCCC" Then
                OrderBook()
            Else
            End If
            ' These four increments have no step between them. They keep the per-pass count at 13
            ' however many of the optional procedures run.
            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()
            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()
            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()
            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()
            ' JewelCustRecd, EstJewelCustRecd and EstJewelCustRecdTmp each have their own test,
            ' but all three use the same five-code list as CentRateMaster.
            If UCase(Trim(compcode)) = "SKSUN" Or UCase(Trim(compcode)) = "SRIKA" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "AAAAA" Or UCase(Trim(compcode)) = "BBBBB" Then
                JewelCustRecd()
            Else
            End If
            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()
            If UCase(Trim(compcode)) = "SKSUN" Or UCase(Trim(compcode)) = "SRIKA" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "AAAAA" Or UCase(Trim(compcode)) = "BBBBB" Then
                EstJewelCustRecd()
            Else
            End If
            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()
            If UCase(Trim(compcode)) = "SKSUN" Or UCase(Trim(compcode)) = "SRIKA" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "AAAAA" Or UCase(Trim(compcode)) = "BBBBB" Then
                EstJewelCustRecdTmp()
            Else
            End If
            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()
            ' CamaraInvoice runs only for the two codes named here, once in each pass.
            If UCase(Trim(compcode)) = "SECUR" Or UCase(Trim(compcode)) = "SKSUN" Then
                CamaraInvoice()
            End If
            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()
            ' GiftCoupon uses the same code list as GiftCouponMaster above, once in each pass.
            If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "SKSUN" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "SRR01" Or UCase(Trim(compcode)) = "CCCCC" Or UCase(Trim(compcode)) = "SRR03" Or UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR05" Or UCase(Trim(compcode)) = "SRR06" Then
                GiftCoupon()
            End If
            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()


            ' WorkProcess runs only for SRR08. The three steps after it run only for SRR24.
            If UCase(Trim(compcode)) = "SRR08" Then
                WorkProcess()
            End If
            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()
            If UCase(Trim(compcode)) = "SRR24" Then
                DEPOSITOUTSTANDINGS()
            End If
            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()
            If UCase(Trim(compcode)) = "SRR24" Then
                GASDC()
            End If
            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()
            If UCase(Trim(compcode)) = "SRR24" Then
                GasSales()
            End If
            SKBar.Value = SKBar.Value + 1
            SKBar.Refresh()
            ' These period-level procedures run for every company code on both passes, and always
            ' before that pass's index statements.
            BControl()
            AcHeadMaster()
            Collection()
            OutStanding()
            DPurchase()
            SavMaster()
            OpeningBal()
            ' The target database name is compcode as stored, without the Trim or UCase used in
            ' the tests above, then StrData, then two two-digit years. Each date is formatted as
            ' dd/MMM/yy, and Mid from position Len-1 for 2 characters takes its last two
            ' characters, which are the year digits whatever date separator the culture uses. For
            ' company code ABCDE with years ending 23 and 24, pass one targets ABCDE2324.Dbo.SALES
            ' and pass two targets ABCDEBK2324.Dbo.SALES. The statement goes through MainCon, so
            ' the three-part name reaches the other database on the same server.
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNSALES ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.SALES (RECISSNO,RDATE,RNO)", MainCon)
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNSALESTMP ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.SALESTMP (RECISSNO,RDATE,RNO)", MainCon)
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNSALESRETURN ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.SALESRETURN (RECISSNO,RDATE,RNO)", MainCon)
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNESTSALES ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.EstSALES (RECISSNO,RDATE,RNO)", MainCon)
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNCOLLECTION ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.COLLECTION (RECISSNO,RDATE,RNO)", MainCon)
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNCOLLECTIONTMP ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.COLLECTIONTMP (RECISSNO,RDATE,RNO)", MainCon)
            ' From OUTSTANDING on, several indexes widen the key beyond RECISSNO, date and RNO
            ' with BILLNO and CUSCODE. A row is then a duplicate only when all listed columns
            ' match.
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNOUTSTANDING ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OUTSTANDING (RECISSNO,RDATE,RNO,BILLNO,CUSCODE)", MainCon)
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNCUSTOMERPOINTS ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.CUSTOMERPOINTS (RECISSNO,RDATE,RNO,BILLNO,CUSCODE)", MainCon)
            ' The inventory tables key on TRANDATE with SUBCODE and PROCODE instead of RDATE, so
            ' one receipt number can repeat across products on the same date.
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNINVENTORYTRANS ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.INVENTORYTRANS (RECISSNO,TRANDATE,RNO,SUBCODE,PROCODE)", MainCon)
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNBRANCHINVENTORYTRANS ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.BRANCHINVENTORYTRANS (RECISSNO,TRANDATE,RNO,SUBCODE,PROCODE)", MainCon)
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNINVENTORYTRANSTMP ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.INVENTORYTRANSTMP (RECISSNO,TRANDATE,RNO,SUBCODE,PROCODE)", MainCon)
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNDPURCHASE ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.DPURCHASE (RECISSNO,RDATE,RNO)", MainCon)
            ' METALTRANS adds CUSCODE and BRANCH to its key. The same receipt number and date can
            ' then appear for different customers or branches.
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNMETALTRANS ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.METALTRANS (RECISSNO,RDATE,RNO,CUSCODE,BRANCH)", MainCon)
            ' The savings and loan tables key on their own account number, SAVNO or LOANNO, with a
            ' date and BRANCH. The transaction tables also include RECISSNO and RECDATE.
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNSAVMASTER ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.SAVMASTER (SAVNO,JDATE,RNO,BRANCH)", MainCon)
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNSAVTRAN ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.SAVTRAN (SAVNO,RECISSNO,RECDATE,RNO,BRANCH)", MainCon)
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNSAVTRANL ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.SAVTRANL (SAVNO,RECISSNO,RECDATE,RNO,BRANCH)", MainCon)
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNLOANMASTER ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LOANMASTER (LOANNO,JDATE,RNO,BRANCH)", MainCon)
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNLOANTRAN ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LOANTRAN (LOANNO,RECISSNO,RECDATE,RNO,BRANCH)", MainCon)
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNLOANTRANL ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LOANTRANL (LOANNO,RECISSNO,RECDATE,RNO,BRANCH)", MainCon)
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNLOANDETAILS ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LOANDETAILS (LOANNO,RNO,BRANCH)", MainCon)
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNLOANCAL ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LOANCAL (LOANNO,RECISSNO,RNO,BRANCH)", MainCon)
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNLOANDETAILSL ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.LOANDETAILSL (LOANNO,RNO,BRANCH)", MainCon)
            ' ACHEADMASTER and OPENINGBAL are keyed per customer and branch without any date. Each
            ' pass's database can therefore hold one row per CUSCODE, RNO and BRANCH combination.
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNACHEADMASTER ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.ACHEADMASTER (CUSCODE,RNO,BRANCH)", MainCon)
            SKCREATE1("CREATE UNIQUE NONCLUSTERED INDEX IdxNOPENINGBAL ON " & compcode & StrData & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OPENINGBAL (CUSCODE,RNO,BRANCH)", MainCon)
        Next i
    End Sub
#End Region

End Class
