' Runs the install/modify step of the database utilities form: pressing Enter in the to-date
' picker seeds default lookup rows into Params, Metal and Category, then makes sure both year
' databases named from the company code and the two date pickers hold a BControl row. Each seed
' follows the same pattern, a SELECT through SKDATA on MainCon and an insert only when Rs.Read
' finds no row, so running it again adds nothing already present. SecurityMast and SavTxt build
' their tables one column at a time through SKCREATE1, after showing the database and table name
' in the form's labels.
Imports System.Data.SqlClient

Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The VB End statement stops the whole application at once, without the usual form closing
    ''' sequence.
    ''' </summary>
    Private Sub Command6_Click()
        End
    End Sub

    ''' <summary>
    ''' Escape cancels by hiding the install frame; Enter runs every seeding step in a fixed order;
    ''' any other key does nothing.
    ''' </summary>
    Private Sub DtptoDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Escape Then
            FrameInstall.Visible = False
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter Then

            ' SKCount sets the progress bar's maximum; the bar starts at 0 and only moves when it
            ' is set to full at the end.
            SKCount = 70
            emp()
            SKBar.Visible = True

            SKBar.Maximum = SKCount

            SKBar.Value = 0

            ' createtable is called before any lookup, so the tables queried below are in place
            ' when the seeding starts.
            createtable()
            ' Rs is one shared reader variable that each lookup replaces, so only the latest
            ' query's result is read.
            Rs = SKDATA("select * from params where isnull(category,'')='CUSTOMER'", MainCon)
            If Not Rs.Read Then
                ' The counter in the code table is raised first and then read back, so the new
                ' Params row takes the raised value as its code. For example, a ParamCode of NULL
                ' is treated as 0 and becomes 1, and the insert uses code 1.
                SKCREATE("update code set ParamCode=isnull(Paramcode,0)+1", MainCon)
                Rs = SKDATA("select * from code", MainCon)
                If Rs.Read Then
                    ' Appending "" turns a DBNull value into an empty string, and Val of an empty
                    ' string gives 0, so a missing counter still yields a number in the SQL text.
                    SKCREATE("Insert into Params(Category,code) Values ('CUSTOMER'," & Val(Trim(Rs("paramcode") & "")) & ")", MainCon)

                End If
            End If


            ' The same check, raise and insert pattern repeats for AREA, CITY, BLOODGROUP,
            ' RELIGION, MEMBER and OCCUPATION. Each one takes the next ParamCode value, so codes
            ' are handed out in this order when every row is missing.
            Rs = SKDATA("select * from params where isnull(area,'')='<NA>'", MainCon)
            If Not Rs.Read Then
                SKCREATE("update code set ParamCode=isnull(Paramcode,0)+1", MainCon)
                Rs = SKDATA("select * from code", MainCon)
                If Rs.Read Then
                    SKCREATE("Insert into Params(AREA,code) Values ('<NA>'," & Val(Trim(Rs("paramcode") & "")) & ")", MainCon)

                End If
            End If


            Rs = SKDATA("select * from params where isnull(city,'')='<NA>'", MainCon)
            If Not Rs.Read Then
                SKCREATE("update code set ParamCode=isnull(Paramcode,0)+1", MainCon)
                Rs = SKDATA("select * from code", MainCon)
                If Rs.Read Then
                    SKCREATE("Insert into Params(CITY,code) Values ('<NA>'," & Val(Trim(Rs("paramcode") & "")) & ")", MainCon)

                End If
            End If


            Rs = SKDATA("select * from params where isnull(bloodgroup,'')='O +VE'", MainCon)
            If Not Rs.Read Then
                SKCREATE("update code set ParamCode=isnull(Paramcode,0)+1", MainCon)
                Rs = SKDATA("select * from code", MainCon)
                If Rs.Read Then
                    SKCREATE("Insert into Params(BLOODGROUP,code) Values ('O +VE'," & Val(Trim(Rs("paramcode") & "")) & ")", MainCon)

                End If
            End If


            Rs = SKDATA("select * from params where isnull(religion,'')='CHRISTIAN'", MainCon)
            If Not Rs.Read Then
                SKCREATE("update code set ParamCode=isnull(Paramcode,0)+1", MainCon)
                Rs = SKDATA("select * from code", MainCon)
                If Rs.Read Then
                    SKCREATE("Insert into Params(RELIGION,code) Values ('CHRISTIAN'," & Val(Trim(Rs("paramcode") & "")) & ")", MainCon)

                End If
            End If


            ' MEMBER gets two separate seed rows, PERSON and SPOUSE, each checked on its own, so
            ' an existing PERSON row does not stop SPOUSE from being added.
            Rs = SKDATA("select * from params where isnull(member,'')='PERSON'", MainCon)
            If Not Rs.Read Then
                SKCREATE("update code set ParamCode=isnull(Paramcode,0)+1", MainCon)
                Rs = SKDATA("select * from code", MainCon)
                If Rs.Read Then
                    SKCREATE("Insert into Params(MEMBER,code) Values ('PERSON'," & Val(Trim(Rs("paramcode") & "")) & ")", MainCon)

                End If
            End If


            Rs = SKDATA("select * from params where isnull(member,'')='SPOUSE'", MainCon)
            If Not Rs.Read Then
                SKCREATE("update code set ParamCode=isnull(Paramcode,0)+1", MainCon)
                Rs = SKDATA("select * from code", MainCon)
                If Rs.Read Then
                    SKCREATE("Insert into Params(MEMBER,code) Values ('SPOUSE'," & Val(Trim(Rs("paramcode") & "")) & ")", MainCon)

                End If
            End If

            Rs = SKDATA("select * from params where isnull(occupation,'')='SOFTWARE'", MainCon)
            If Not Rs.Read Then
                SKCREATE("update code set ParamCode=isnull(Paramcode,0)+1", MainCon)
                Rs = SKDATA("select * from code", MainCon)
                If Rs.Read Then
                    SKCREATE("Insert into Params(OCCUPATION,code) Values ('SOFTWARE'," & Val(Trim(Rs("paramcode") & "")) & ")", MainCon)

                End If
            End If
            ' The comparison trims the company code and upper-cases it, so any casing of SRR24
            ' skips all of the Metal and Category seeding below except the OTHERS metal.
            If UCase(Trim(compcode)) = "SRR24" Then

            Else

                ' Metal rows get a one-letter code, an order number and all bill-number counters
                ' set to 0; GOLD, SILVER, PLATINUM, STONE and DIAMONDS take orders 1, 2, 3, 4 and
                ' 6.
                Rs = SKDATA("select * from metal where isnull(metalname,'')='gold'", MainCon)
                If Not Rs.Read Then
                    SKCREATE("Insert into Metal(MetalName,Metalcode,Active,MetalOrder,SaleBillNo,SaleReturnBillno,PurchaseBillno,PurchaseReturnbillno,ReceiptBillno,IssueBillno) Values ('GOLD','G','Y',1,0,0,0,0,0,0)", MainCon)
                End If


                Rs = SKDATA("select * from metal where isnull(metalname,'')='silver'", MainCon)
                If Not Rs.Read Then
                    SKCREATE("Insert into Metal(MetalName,Metalcode,Active,MetalOrder,SaleBillNo,SaleReturnBillno,PurchaseBillno,PurchaseReturnbillno,ReceiptBillno,IssueBillno) Values ('SILVER','S','Y',2,0,0,0,0,0,0)", MainCon)
                End If


                Rs = SKDATA("select * from metal where isnull(metalname,'')='platinum'", MainCon)
                If Not Rs.Read Then
                    SKCREATE("Insert into Metal(MetalName,Metalcode,Active,MetalOrder,SaleBillNo,SaleReturnBillno,PurchaseBillno,PurchaseReturnbillno,ReceiptBillno,IssueBillno) Values ('PLATINUM','P','Y',3,0,0,0,0,0,0)", MainCon)
                End If


                Rs = SKDATA("select * from metal where isnull(metalname,'')='stone'", MainCon)
                If Not Rs.Read Then
                    SKCREATE("Insert into Metal(MetalName,Metalcode,Active,MetalOrder,SaleBillNo,SaleReturnBillno,PurchaseBillno,PurchaseReturnbillno,ReceiptBillno,IssueBillno) Values ('STONE','T','Y',4,0,0,0,0,0,0)", MainCon)
                End If


                Rs = SKDATA("select * from metal where isnull(metalname,'')='diamonds'", MainCon)
                If Not Rs.Read Then
                    SKCREATE("Insert into Metal(MetalName,Metalcode,Active,MetalOrder,SaleBillNo,SaleReturnBillno,PurchaseBillno,PurchaseReturnbillno,ReceiptBillno,IssueBillno) Values ('DIAMONDS','D','Y',6,0,0,0,0,0,0)", MainCon)
                End If

                ' Category rows are found by categorycode rather than by name. Rows ending in VAT
                ' set Tax and PTax to 1, rows ending in EXP set both to 0, and every bill counter
                ' starts at 0.
                Rs = SKDATA("select * from Category where isnull(categorycode,'')='GOVAT'", MainCon)
                If Not Rs.Read Then
                    SKCREATE("Insert into Category(CategoryName,categorycode,Active,Tax,PTax,Purity,SaleBillNo,SaleReturnBillno,PurchaseBillno,PurchaseReturnbillno,ReceiptBillno,IssueBillno) Values ('GOLD ORNAMENTS VAT','GOVAT','Y',1,1,91.6,0,0,0,0,0,0)", MainCon)
                End If


                Rs = SKDATA("select * from Category where isnull(categorycode,'')='SOVAT'", MainCon)
                If Not Rs.Read Then
                    SKCREATE("Insert into Category(CategoryName,categorycode,Active,Tax,PTax,Purity,SaleBillNo,SaleReturnBillno,PurchaseBillno,PurchaseReturnbillno,ReceiptBillno,IssueBillno) Values ('SILVER ORNAMENTS VAT','SOVAT','Y',1,1,91.6,0,0,0,0,0,0)", MainCon)
                End If

                Rs = SKDATA("select * from Category where isnull(categorycode,'')='GOEXP'", MainCon)
                If Not Rs.Read Then
                    SKCREATE("Insert into Category(CategoryName,categorycode,Active,Tax,Ptax,Purity,SaleBillNo,SaleReturnBillno,PurchaseBillno,PurchaseReturnbillno,ReceiptBillno,IssueBillno) Values ('GOLD ORNAMENTS VAT EXEMPTED','GOEXP','Y',0,0,91.6,0,0,0,0,0,0)", MainCon)
                End If


                Rs = SKDATA("select * from Category where isnull(categorycode,'')='SOEXP'", MainCon)
                If Not Rs.Read Then
                    SKCREATE("Insert into Category(CategoryName,categorycode,Active,Tax,PTax,Purity,SaleBillNo,SaleReturnBillno,PurchaseBillno,PurchaseReturnbillno,ReceiptBillno,IssueBillno) Values ('SILVER ORNAMENTS VAT EXEMPTED','SOEXP','Y',0,0,91.6,0,0,0,0,0,0)", MainCon)
                End If


                ' Bar categories use a Purity of 99.9, where the ornament categories above use
                ' 91.6.
                Rs = SKDATA("select * from Category where isnull(categorycode,'')='GBVAT'", MainCon)
                If Not Rs.Read Then
                    SKCREATE("Insert into Category(CategoryName,categorycode,Active,Tax,PTax,Purity,SaleBillNo,SaleReturnBillno,PurchaseBillno,PurchaseReturnbillno,ReceiptBillno,IssueBillno) Values ('GOLD BAR VAT','GBVAT','Y',1,1,99.9,0,0,0,0,0,0)", MainCon)
                End If

                Rs = SKDATA("select * from Category where isnull(categorycode,'')='SBVAT'", MainCon)
                If Not Rs.Read Then
                    SKCREATE("Insert into Category(CategoryName,categorycode,Active,Tax,Ptax,Purity,SaleBillNo,SaleReturnBillno,PurchaseBillno,PurchaseReturnbillno,ReceiptBillno,IssueBillno) Values ('SILVER BAR VAT','SBVAT','Y',1,1,99.9,0,0,0,0,0,0)", MainCon)
                End If

                ' The stone and diamond categories set Purity to 0.
                Rs = SKDATA("select * from Category where isnull(categorycode,'')='STVAT'", MainCon)
                If Not Rs.Read Then
                    SKCREATE("Insert into Category(CategoryName,categorycode,Active,Tax,PTax,Purity,SaleBillNo,SaleReturnBillno,PurchaseBillno,PurchaseReturnbillno,ReceiptBillno,IssueBillno) Values ('STONE VAT','STVAT','Y',1,1,0,0,0,0,0,0,0)", MainCon)
                End If

                Rs = SKDATA("select * from Category where isnull(categorycode,'')='STEXP'", MainCon)
                If Not Rs.Read Then
                    SKCREATE("Insert into Category(CategoryName,categorycode,Active,Tax,PTax,Purity,SaleBillNo,SaleReturnBillno,PurchaseBillno,PurchaseReturnbillno,ReceiptBillno,IssueBillno) Values ('STONE VAT EXEMPTED','STEXP','Y',0,0,0,0,0,0,0,0,0)", MainCon)
                End If

                Rs = SKDATA("select * from Category where isnull(categorycode,'')='DIVAT'", MainCon)
                If Not Rs.Read Then
                    SKCREATE("Insert into Category(CategoryName,categorycode,Active,Tax,PTax,Purity,SaleBillNo,SaleReturnBillno,PurchaseBillno,PurchaseReturnbillno,ReceiptBillno,IssueBillno) Values ('DIAMOND VAT','DIVAT','Y',1,1,0,0,0,0,0,0,0)", MainCon)
                End If

                Rs = SKDATA("select * from Category where isnull(categorycode,'')='DIEXP'", MainCon)
                If Not Rs.Read Then
                    SKCREATE("Insert into Category(CategoryName,categorycode,Active,Tax,PTax,Purity,SaleBillNo,SaleReturnBillno,PurchaseBillno,PurchaseReturnbillno,ReceiptBillno,IssueBillno) Values ('DIAMOND VAT EXEMPTED','DIEXP','Y',0,0,0,0,0,0,0,0,0)", MainCon)
                End If

            End If


            ' The OTHERS metal, with order 5, is seeded for every company code, including the one
            ' that skips the block above.
            Rs = SKDATA("select * from metal where isnull(metalname,'')='others'", MainCon)
            If Not Rs.Read Then
                SKCREATE("Insert into Metal(MetalName,Metalcode,Active,MetalOrder,SaleBillNo,SaleReturnBillno,PurchaseBillno,PurchaseReturnbillno,ReceiptBillno,IssueBillno) Values ('OTHERS','O','Y',5,0,0,0,0,0,0)", MainCon)
            End If

            ' The database name is the company code followed by the last two characters of each
            ' date formatted as dd/MMM/yy, which are the two-digit years. For example, from
            ' 01/Apr/23 to 31/Mar/24 with company code C, the query reads C2324.Dbo.BControl.
            Rs = SKDATA("select * from " & compcode & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.BControl", MainCon)
            If Not Rs.Read Then
                ' The new BControl row starts every counter at 0 and Lok at 'N', and stores the
                ' same four-digit year pair (2324 in the example) in YearControl.
                SKCREATE1("Insert into " & compcode & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.BControl(DPurRecNo,DPurIssNo,RefNo,YearControl,Lok,CardBillNo) Values (0,0,0,'" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & "','N',0)", MainCon)
            End If
            ' This repeats the check and insert for the second database, whose name puts BK
            ' between the company code and the year pair, for example CBK2324.
            Rs = SKDATA("select * from " & compcode & "" & "BK" & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.BControl", MainCon)
            If Not Rs.Read Then
                SKCREATE1("Insert into " & compcode & "" & "BK" & "" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.BControl(DPurRecNo,DPurIssNo,RefNo,YearControl,Lok,CardBillNo) Values (0,0,0,'" & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & "" & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & "','N',0)", MainCon)
            End If
            ' The bar is set to full only after every step has run, then the message box is shown
            ' and the frame is hidden.
            SKBar.Value = SKBar.Maximum
            MsgBox("Modify Finished")
            FrameInstall.Visible = False


        End If
    End Sub
    Private Sub emp()

    End Sub

    ''' <summary>
    ''' Fills the form's labels with the connected database name and the table name, refreshing them
    ''' so they show while the statements run. It then issues a CREATE TABLE with only the identity
    ''' column Rno, followed by one ALTER per column.
    ''' </summary>
    Private Sub SecurityMast()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Refresh()
        LblTableName.Text = "SecurityMast"
        LblTableName.Refresh()
        Refresh()


        SKCREATE1("Create table SecurityMast (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table SecurityMast Add Oper_Code int", MainCon)
        ' Oper_Code is first added as int and then changed to decimal(20,5). The table ends up
        ' with the decimal type whether or not the column already existed.
        SKCREATE1("Alter table SecurityMast Alter column Oper_Code decimal(20,5)", MainCon)
        SKCREATE1("Alter table SecurityMast Add Frdate smalldatetime", MainCon)
        SKCREATE1("Alter table SecurityMast Add ToDate smalldatetime", MainCon)

        SKCREATE1("Alter table SecurityMast Add ControlCode VarChar(100)", MainCon)
        SKCREATE1("Alter table SecurityMast Add Visible Varchar(1)", MainCon)
        SKCREATE1("Alter table SecurityMast Add Access Varchar(1)", MainCon)
        SKCREATE1("Alter table SecurityMast Add Active varchar(1)", MainCon)

        SKCREATE1("Alter table SecurityMast Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table SecurityMast Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table SecurityMast Add Edi varchar(1)", MainCon)
        SKCREATE1("Alter table SecurityMast Add EDIDated smalldatetime", MainCon)
        SKCREATE1("Alter table SecurityMast Add EdiTime varchar(20)", MainCon)
        ' EdiTime is added as varchar(20) and then changed to DateTime; DeTime below follows the
        ' same two steps.
        SKCREATE1("Alter table SecurityMast Alter column EdiTime DateTime", MainCon)
        SKCREATE1("Alter table SecurityMast Add De varchar(1)", MainCon)
        SKCREATE1("Alter table SecurityMast Add DeDated smalldatetime", MainCon)
        SKCREATE1("Alter table SecurityMast Add DeTime varchar(20)", MainCon)
        SKCREATE1("Alter table SecurityMast Alter column DeTime DateTime", MainCon)
        SKCREATE1("Alter table SecurityMast Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table SecurityMast Add EdiStaff varchar(50)", MainCon)
        SKCREATE1("Alter table SecurityMast Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table SecurityMast Add ProjectCode int", MainCon)
        SKCREATE1("Alter table SecurityMast Add MainMenuName VarChar(100)", MainCon)
        SKCREATE1("Alter table SecurityMast Add SubMenuName VarChar(100)", MainCon)
        SKCREATE1("Alter table SecurityMast Add MenuName VarChar(100)", MainCon)

    End Sub

    ''' <summary>
    ''' Builds the SavTxt table in the same way as SecurityMast. The labels are updated first, then
    ''' the table is created with an identity Rno and each column is added by its own ALTER
    ''' statement.
    ''' </summary>
    Private Sub SavTxt()
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Refresh()
        LblTableName.Text = "SavTxt"
        LblTableName.Refresh()
        Refresh()


        ' The CREATE has to come before the ALTER statements, since each of them names SavTxt as
        ' an existing table.
        SKCREATE1("Create table SavTxt (Rno int identity(1,1))", MainCon)


        SKCREATE1("Alter table SavTxt Add SavNo varchar(12)", MainCon)

        SKCREATE1("Alter table SavTxt Add Recdate SmallDateTime", MainCon)

        SKCREATE1("Alter table SavTxt Add Amount Decimal(15,2)", MainCon)

        SKCREATE1("Alter table SavTxt Add RecNo BigInt", MainCon)

        SKCREATE1("Alter table SavTxt Add CusName varchar(50)", MainCon)

        SKCREATE1("Alter table SavTxt Add CollType varchar(10)", MainCon)

        SKCREATE1("Alter table SavTxt Add MacTime varchar(20)", MainCon)

        SKCREATE1("Alter table SavTxt Add Adjt varchar(1)", MainCon)
        SKCREATE1("Alter table SavTxt Add AdjtDate smalldatetime", MainCon)

        ' AgentCode is added as decimal(20,5) and then altered to the same type. The second
        ' statement sets that type on a column that already existed with another one.
        SKCREATE1("Alter table SavTxt Add AgentCode decimal(20,5)", MainCon)
        SKCREATE1("Alter table SavTxt Alter column AgentCode decimal(20,5)", MainCon)

        ' UpDated holds a date to the minute as smalldatetime, while UpTime uses the full DateTime
        ' type.
        SKCREATE1("Alter table SavTxt Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table SavTxt Add UpTime DateTime", MainCon)

    End Sub

End Class
