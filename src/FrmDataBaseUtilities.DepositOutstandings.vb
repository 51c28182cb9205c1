' Creates a DEPOSITOUTSTANDINGS table inside a database whose name is built from compcode, StrData
' and the two-digit years of the from and to date pickers. DEPOSITOUTSTANDINGS first shows the
' target database and table on form labels. It then sends SQL text through SKCREATE1 over MainCon:
' one CREATE TABLE holding only an identity column, followed by one ALTER TABLE per extra column.
' After the fixed columns it reads the branch table through the shared rs1, ada1, cmd1 and R
' fields, adds one flag column per branch with a non-zero code, and finishes with BType. The
' pickers and compcode must hold their final values before the call, because every statement
' rebuilds the database name from them.
Imports System.Data.SqlClient
Imports RENRIVIK.conset
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common


Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form


#Region "DEPOSITOUTSTANDINGS"
    ''' <summary>
    ''' Takes no parameters; every input comes from form state (compcode, StrData, DtpFrDate,
    ''' DtpToDate) and the shared connection MainCon, and the same name expression is recomputed in
    ''' each statement below, so all of them must yield the same database name.
    ''' </summary>
    Private Sub DEPOSITOUTSTANDINGS()
        ' Mid(s, Len(s) - 1, 2) keeps the last two characters of each formatted date. For example,
        ' a from date of 01/Apr/23 formats to "01/Apr/23" (length 9), so Mid starts at 8 and gives
        ' "23". A to date of 31/Mar/24 gives "24", so the name ends in "2324". Measuring from the
        ' end with Len keeps the year even if the month text or separator has a different length
        ' in another culture.
        LBLDATABASENAME.Text = Trim(compcode & StrData _
                & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2))
        ' Refresh repaints the label at once; the rest of the method runs on the UI thread without
        ' returning to the message loop, so otherwise the new text would only show after all
        ' statements finish.
        LBLDATABASENAME.Refresh()
        Refresh()
        ' The table label is set once, and the form is repainted before the long run of SQL
        ' statements starts.
        LblTableName.Text = "DEPOSITOUTSTANDINGS"
        LblTableName.Refresh()
        Refresh()
        ' The three-part name database.Dbo.table points every statement at the derived database,
        ' whichever database MainCon is currently using. The table starts with only Rno
        ' identity(1,1), numbering rows from 1 in steps of 1, and every other column is added by
        ' its own statement below, so this CREATE has to run first.
        SKCREATE1("Create table " & compcode & StrData _
                        & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & ".Dbo.DEPOSITOUTSTANDINGS (Rno int identity(1,1))", MainCon)

        ' Adding a column means adding one more call with the same name prefix. RDate and the
        ' other smalldatetime columns store date and time only to the minute.
        SKCREATE1("Alter table " & compcode & StrData _
                        & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & ".Dbo.DEPOSITOUTSTANDINGS Add RDate SmallDateTime", MainCon)


        SKCREATE1("Alter table " & compcode & StrData _
                        & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & ".Dbo.DEPOSITOUTSTANDINGS Add DepositNo varchar(20)", MainCon)

        SKCREATE1("Alter table " & compcode & StrData _
                        & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & ".Dbo.DEPOSITOUTSTANDINGS Add BillNo varchar(20)", MainCon)


        ' Decimal(15,2) allows 13 digits before the point and exactly 2 after. A value such as
        ' 1234.567 is rounded to 1234.57 when stored.
        SKCREATE1("Alter table " & compcode & StrData _
                        & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & ".Dbo.DEPOSITOUTSTANDINGS Add Amount Decimal(15,2)", MainCon)


        SKCREATE1("Alter table " & compcode & StrData _
                        & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & ".Dbo.DEPOSITOUTSTANDINGS Add Remarks Varchar(100)", MainCon)

        SKCREATE1("Alter table " & compcode & StrData _
                        & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & ".Dbo.DEPOSITOUTSTANDINGS Add upStaff varchar(50)", MainCon)

        ' UpDated is smalldatetime (minute precision), while its partner UpTime is DateTime, which
        ' also keeps seconds and fractions. The same Dated/Time pairing is repeated below for Edi,
        ' De and Transfered.
        SKCREATE1("Alter table " & compcode & StrData _
                       & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                       & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                       & ".Dbo.DEPOSITOUTSTANDINGS Add UpDated smalldatetime", MainCon)


        SKCREATE1("Alter table " & compcode & StrData _
                       & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                       & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                       & ".Dbo.DEPOSITOUTSTANDINGS Add UpTime DateTime", MainCon)

        ' Edi holds a single character, as do De and RecIss further down. Transfered uses
        ' fixed-length char(1) instead.
        SKCREATE1("Alter table " & compcode & StrData _
                       & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                       & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                       & ".Dbo.DEPOSITOUTSTANDINGS Add Edi varchar(1)", MainCon)

        SKCREATE1("Alter table " & compcode & StrData _
                       & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                       & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                       & ".Dbo.DEPOSITOUTSTANDINGS Add EdiStaff varchar(50)", MainCon)
        SKCREATE1("Alter table " & compcode & StrData _
                        & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & ".Dbo.DEPOSITOUTSTANDINGS Add EDIDated smalldatetime", MainCon)

        SKCREATE1("Alter table " & compcode & StrData _
                        & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & ".Dbo.DEPOSITOUTSTANDINGS Add EdiTime DateTime", MainCon)

        SKCREATE1("Alter table " & compcode & StrData _
                     & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                     & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                     & ".Dbo.DEPOSITOUTSTANDINGS Add De varchar(1)", MainCon)


        SKCREATE1("Alter table " & compcode & StrData _
                       & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                       & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                       & ".Dbo.DEPOSITOUTSTANDINGS Add deStaff varchar(50)", MainCon)
        SKCREATE1("Alter table " & compcode & StrData _
                        & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & ".Dbo.DEPOSITOUTSTANDINGS Add DeDated smalldatetime", MainCon)

        SKCREATE1("Alter table " & compcode & StrData _
                       & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                       & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                       & ".Dbo.DEPOSITOUTSTANDINGS Add DeTime DateTime", MainCon)

        ' decimal(20,5) gives 15 digits before the point and 5 after. CusCode below uses the same
        ' type.
        SKCREATE1("Alter table " & compcode & StrData _
                   & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                   & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                   & ".Dbo.DEPOSITOUTSTANDINGS Add RefNo decimal(20,5)", MainCon)


        SKCREATE1("Alter table " & compcode & StrData _
                  & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                  & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                  & ".Dbo.DEPOSITOUTSTANDINGS Add RecIssNo int", MainCon)

        SKCREATE1("Alter table " & compcode & StrData _
                   & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                   & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                   & ".Dbo.DEPOSITOUTSTANDINGS Add YearControl Varchar(4)", MainCon)


        SKCREATE1("Alter table " & compcode & StrData _
                        & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & ".Dbo.DEPOSITOUTSTANDINGS Add Branch int", MainCon)


        SKCREATE1("Alter table " & compcode & StrData _
                      & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                      & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                      & ".Dbo.DEPOSITOUTSTANDINGS Add RecIss varchar(1)", MainCon)

        SKCREATE1("Alter table " & compcode & StrData _
                     & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                     & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                     & ".Dbo.DEPOSITOUTSTANDINGS Add Flag varchar(4)", MainCon)


        SKCREATE1("Alter table " & compcode & StrData _
                     & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                     & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                     & ".Dbo.DEPOSITOUTSTANDINGS Add ChqNo varchar(50)", MainCon)

        SKCREATE1("Alter table " & compcode & StrData _
                        & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & ".Dbo.DEPOSITOUTSTANDINGS Add ChqDate SmalldateTime", MainCon)

        SKCREATE1("Alter table " & compcode & StrData _
                      & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                      & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                      & ".Dbo.DEPOSITOUTSTANDINGS Add Node_Id Varchar(4)", MainCon)

        SKCREATE1("Alter table " & compcode & StrData _
                      & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                      & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                      & ".Dbo.DEPOSITOUTSTANDINGS Add CashCountercode Varchar(5)", MainCon)


        SKCREATE1("Alter table " & compcode & StrData _
                  & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                  & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                  & ".Dbo.DEPOSITOUTSTANDINGS Add CusCode decimal(20,5)", MainCon)

        ' decimal(9,3) caps Weight at 999999.999, with three places after the point.
        SKCREATE1("Alter table " & compcode & StrData _
                & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                & ".Dbo.DEPOSITOUTSTANDINGS Add Weight decimal(9,3)", MainCon)


        SKCREATE1("Alter table " & compcode & StrData _
                & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                & ".Dbo.DEPOSITOUTSTANDINGS Add ProjectCode int", MainCon)

        SKCREATE1("Alter Table " & compcode & StrData _
                & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                & ".Dbo.DEPOSITOUTSTANDINGS Add EntryPoint Varchar(50)", MainCon)

        SKCREATE1("Alter table " & compcode & StrData _
              & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
              & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
              & ".Dbo.DEPOSITOUTSTANDINGS Add Transfered char(1)", MainCon)

        SKCREATE1("Alter table " & compcode & StrData _
              & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
              & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
              & ".Dbo.DEPOSITOUTSTANDINGS Add TransferedDate smalldatetime", MainCon)

        SKCREATE1("Alter table " & compcode & StrData _
              & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
              & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
              & ".Dbo.DEPOSITOUTSTANDINGS Add TransferedTime DateTime", MainCon)

        ' The shared fields rs1, ada1 and cmd1 are created fresh here, so rows from any earlier
        ' use of them cannot leak into this loop.
        rs1 = New DataTable
        ' branch has no database prefix, so it is read from whatever database MainCon is connected
        ' to, not from the derived database. Ordering by BranchCode sets the order in which the BR
        ' columns are appended.
        ada1 = New SqlDataAdapter("Select * from branch Order by BranchCode", MainCon)
        cmd1 = New SqlCommandBuilder(ada1)
        ada1.Fill(rs1)
        ' R is a shared counter rather than a local, so it must be reset to 0 before the loop.
        R = 0
        ' The loop runs from row 0 to the last row index. An empty branch table adds no BR columns
        ' and goes straight on to BType.
        Do While R <= rs1.Rows.Count - 1
            ' Appending "" turns a DBNull into an empty string, so Val returns 0 instead of
            ' failing. Rows whose code is null, zero or non-numeric are skipped, which means no
            ' BR0 column is ever created.
            If Val(rs1.Rows(R)("BranchCode") & "") <> 0 Then
                ' A BranchCode of 3 produces "Add BR3 char(1)". Val returns a Double, and a whole
                ' number concatenates without a decimal point, so the column name stays BR
                ' followed by the digits. A BranchCode that appears twice issues the same ALTER
                ' twice.
                SKCREATE1("Alter table " & compcode & StrData _
                        & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                        & ".Dbo.DEPOSITOUTSTANDINGS Add BR" & Val(rs1.Rows(R)("BranchCode") & "") & " char(1)", MainCon)
            End If
            ' Incrementing the shared R moves to the next branch row. Leaving it out would repeat
            ' the same row forever.
            R = R + 1
        Loop

        ' BType is added after the branch loop, so in the table's column order it sits after all
        ' the BR columns. Any branch-independent column meant to come before them belongs above
        ' the loop.
        SKCREATE1("Alter table  " & compcode & StrData _
                  & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) _
                     & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) _
                  & ".Dbo.DEPOSITOUTSTANDINGS Add BType Varchar(4)", MainCon)

    End Sub
#End Region


End Class
