' Builds or brings up to date the OpeningBal table inside a per-period database whose name joins
' conset.compcode, StrData and the two-digit years of the DtpFrDate and DtpToDate pickers.
' OpeningBal first shows that database name and the table name on the form, then sends one DDL
' statement at a time to conset.SKCREATE1 over conset.MainCon. It creates the table with only the
' identity column Rno, then issues ALTER TABLE statements that add each further column and, for
' some columns, re-declare or change the type. Every statement rebuilds the database name from the
' pickers itself, so any change to the naming rule must be made the same way in every line, or the
' statements will reach different databases.
Imports System.Data.SqlClient
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole schema step for one table on the UI thread. Statements run in the order
    ''' written, and each depends only on the table and, for an ALTER COLUMN, on the ADD of that
    ''' same column just before it. New columns can go anywhere after the CREATE, but an ALTER
    ''' COLUMN must stay after its ADD.
    ''' </summary>
    Private Sub OpeningBal()

        ' The name takes the last two characters of each formatted date, and those are always the
        ' "yy" digits. For example, a from-date of 1 April 2023 formats as "01/Apr/23"; Len gives
        ' 9 and Mid(s, 8, 2) gives "23". A to-date of 31 March 2024 gives "24", so the label reads
        ' conset.compcode & StrData & "2324". Because Len measures the formatted string, this
        ' still works when the culture's month abbreviation or date separator has a different
        ' length.
        LBLDATABASENAME.Text = Trim(conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2))
            ' The method blocks the UI thread until every statement returns, so the label and form
            ' are repainted explicitly here. Without this, the new database name would not appear
            ' until the method ends.
            LBLDATABASENAME.Refresh()
            Me.Refresh()
            ' Shows which table is being processed, in the same way as the database label above.
            ' Both labels are refreshed before the first statement is sent.
            LblTableName.Text = "OpeningBal"
            LblTableName.Refresh()
            Me.Refresh()

            ' The three-part name "<database>.Dbo.OpeningBal" lets the statement run over
            ' conset.MainCon whatever database that connection currently points to. The target
            ' database must already exist on that server. Rno starts at 1 and goes up by 1 for
            ' each inserted row. If OpeningBal already exists, SQL Server rejects this CREATE, and
            ' each later ADD of an existing column is rejected the same way. No checks surround
            ' these calls, so running the method again on an upgraded database depends on how
            ' SKCREATE1 treats a failed statement.
            conset.SKCREATE1("Create table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal (Rno int identity(1,1))", conset.MainCon)

            ' decimal(20,5) holds up to 15 digits before the point and 5 after. This column holds
            ' codes rather than amounts.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add CusCode decimal(20,5)", conset.MainCon)

            ' Re-declares the column with the same type. On a table where CusCode already existed
            ' with another type, this converts the stored values and fails if any value needs more
            ' than 15 whole digits. On a freshly created table it changes nothing.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Alter column CusCode decimal(20,5)", conset.MainCon)

            ' smalldatetime keeps minute precision and covers 1900-01-01 to 2079-06-06. A date
            ' outside that range cannot be stored in Rdate or BillDate.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add Rdate smalldatetime", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add BillDate smalldatetime", conset.MainCon)
            ' Billno is text up to 20 characters, so bill numbers keep any leading zeros or
            ' letters.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add Billno Varchar(20)", conset.MainCon)
            ' Decimal(9,2) allows values up to 9,999,999.99.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add Bullion Decimal(9,2)", conset.MainCon)
            ' Procode and SubCode are plain int, unlike the decimal(20,5) code columns elsewhere
            ' in the table.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add Procode int", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add SubCode int", conset.MainCon)
            ' Decimal(6,2) caps Purity at 9999.99, and Decimal(6,1) caps Pieces at 99999.9 with
            ' one decimal place.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add Purity Decimal(6,2)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add Pieces Decimal(6,1)", conset.MainCon)
            ' The four weight columns share Decimal(10,3), which holds up to 9,999,999.999 with
            ' gram-level thousandths. Keeping one type lets the columns be combined without losing
            ' scale.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add Weight Decimal(10,3)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add LessWeight Decimal(10,3)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add NetWeight Decimal(10,3)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add PureWeight Decimal(10,3)", conset.MainCon)
            ' Rate and Tax use Decimal(9,2), while MakCharge, Others and Amount use Decimal(15,2),
            ' which gives 13 whole digits for totals.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add Rate decimal(9,2)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add MakCharge Decimal(15,2)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add Others Decimal(15,2)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add Amount Decimal(15,2)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add Tax Decimal(9,2)", conset.MainCon)
            ' ConvertString holds at most 3 characters. Longer values are rejected on insert.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add ConvertString varchar(3)", conset.MainCon)

            ' UpDated is a smalldatetime rounded to the minute, while UpTime is a full DateTime.
            ' Both are added here so a row can carry its date and time separately.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add UpDated smalldatetime", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add UpTime DateTime", conset.MainCon)
            ' Edi is a single-character flag, followed by its own date, time and staff columns
            ' further down.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add Edi varchar(1)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add EDIDated smalldatetime", conset.MainCon)
            ' EdiTime is added as varchar(20) and converted to DateTime on the next line. On a
            ' fresh table the conversion meets an empty column. On an existing table every stored
            ' string must parse as a datetime, or the ALTER is rejected.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add EdiTime varchar(20)", conset.MainCon)
            ' This must follow the ADD above, because ALTER COLUMN needs the column to exist
            ' already.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Alter column EdiTime DateTime", conset.MainCon)
            ' The De group mirrors the Edi group: a one-character flag, a smalldatetime date, and
            ' a time column that is added as text and then turned into DateTime.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add De varchar(1)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add DeDated smalldatetime", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add DeTime varchar(20)", conset.MainCon)
            ' Same conversion as for EdiTime, with the same rule that any existing text values
            ' must parse as datetimes.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Alter column DeTime DateTime", conset.MainCon)
            ' RefNo uses the same decimal(20,5) type as CusCode, and its ALTER re-declares the
            ' type in the same way.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add RefNo decimal(20,5)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Alter Column RefNo decimal(20,5)", conset.MainCon)
            ' RecIssNo and Branch are int. YearControl holds up to 4 characters.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add RecIssNo int", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add YearControl Varchar(4)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add Branch int", conset.MainCon)
            ' RecIss is a single-character column.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add RecIss varchar(1)", conset.MainCon)
            ' Each staff column is added and then re-declared as varchar(50). For a column that
            ' already existed with a different width, this resizes it; shrinking would fail if a
            ' stored name were longer than 50 characters.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add upStaff varchar(50)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Alter column upStaff varchar(50)", conset.MainCon)
            ' Same add-then-resize pair as upStaff. SQL Server matches column names without regard
            ' to case in its default collations, so "ediStaff" in the ALTER refers to the EdiStaff
            ' column added here.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add EdiStaff varchar(50)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Alter column ediStaff varchar(50)", conset.MainCon)
            ' Same add-then-resize pair for deStaff.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add deStaff varchar(50)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Alter column deStaff varchar(50)", conset.MainCon)
            ' ChqNo is text up to 20 characters. ChqDate is a smalldatetime with the same 1900 to
            ' 2079 range as the other date columns.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add ChqNo varchar(20)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add ChqDate SmalldateTime", conset.MainCon)
            ' Remarks accepts up to 100 characters.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add Remarks Varchar(100)", conset.MainCon)
            ' AdjFlag is added one character wide and widened to four on the next line.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add AdjFlag Varchar(1)", conset.MainCon)
            ' Widening varchar never truncates data, so this succeeds whether the column was just
            ' added or already existed at width 1.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Alter column AdjFlag Varchar(4)", conset.MainCon)
            ' IssBranch is an int like Branch. Node_Id holds up to 4 characters.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add IssBranch int", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add Node_Id Varchar(4)", conset.MainCon)
            ' CashCountercode and CategoryCode are short text codes of up to 5 characters each.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add CashCountercode Varchar(5)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add CategoryCode Varchar(5)", conset.MainCon)

            ' The purchase, sales and tax code columns follow the CusCode pattern: each is added
            ' as decimal(20,5) and then re-declared with the same type. This keeps all four
            ' aligned with the other code columns.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add PurchaseCode decimal(20,5)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Alter column PurchaseCode decimal(20,5)", conset.MainCon)
            ' PTaxCode is paired with PurchaseCode, and STaxCode further down is paired with
            ' SalesCode, all with the same type.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add PTaxCode decimal(20,5)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Alter column PTaxCode decimal(20,5)", conset.MainCon)
            ' SalesCode gets the same add-then-re-declare pair as PurchaseCode.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add SalesCode decimal(20,5)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Alter column SalesCode decimal(20,5)", conset.MainCon)
            ' STaxCode is re-declared as decimal(20,5) on the next line, like the other three code
            ' columns.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add STaxCode decimal(20,5)", conset.MainCon)
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Alter column STaxCode decimal(20,5)", conset.MainCon)

            ' ProjectCode is the last column added. It is an int with no following ALTER COLUMN,
            ' so an existing ProjectCode of another type is left as it is.
            conset.SKCREATE1("Alter table " & conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) & ".Dbo.OpeningBal Add ProjectCode int", conset.MainCon)

    End Sub

End Class
