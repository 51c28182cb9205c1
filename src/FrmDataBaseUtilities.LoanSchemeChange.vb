' Creates or extends the LoanSchemeChange table inside a per-period database whose name is built
' from conset.compcode, StrData and the two-digit years of DtpFrDate and DtpToDate. The method
' first shows that database and table name in the form's labels and repaints them, then sends a
' fixed sequence of DDL statements through conset.SKCREATE1 on MainCon. The table is created with
' only the identity column Rno, and each other column is added by its own Alter table statement,
' some followed by an Alter column that sets the column's final type. conset.compcode, StrData and
' both date pickers must hold the intended values before the call, because every statement
' recomputes the database name from them.
Imports System.Data.SqlClient
Imports System.Drawing.Color
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Has no branches or loops: it runs top to bottom on the UI thread, so the order of the
    ''' statements below is the order in which columns are added to a newly created table.
    ''' </summary>
    Private Sub LoanSchemeChange()
        ' Mid(s, Len(s) - 1, 2) takes the last two characters of the "dd/MMM/yy" text, which is
        ' the two-digit year. For example, a from date of 01 Apr 2023 gives "01/Apr/23", length 9,
        ' so Mid(s, 8, 2) is "23". A to date in 2024 gives "24", and the label reads compcode &
        ' StrData & "2324".
        LBLDATABASENAME.Text = Trim(conset.compcode & StrData & Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) & Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2))
        ' The schema statements run synchronously on the UI thread, so the label and form are
        ' repainted here; otherwise the new text would not appear until the method returns.
        LBLDATABASENAME.Refresh()
        Me.Refresh()

        ' Same repaint pattern for the table label, so the user sees which table is being
        ' processed while the statements run.
        LblTableName.Text = "LoanSchemeChange"
        LblTableName.Refresh()
        Me.Refresh()

        ' The three-part name <database>.Dbo.LoanSchemeChange targets the computed database
        ' directly, rather than whichever database MainCon is currently using. The table starts
        ' with only Rno, numbered from 1 in steps of 1, and every other column is added by a
        ' separate statement.
        conset.SKCREATE1("Create table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange (Rno int identity(1,1))", MainCon)
        ' Every following statement rebuilds the same database prefix as the label above. Jdate is
        ' smalldatetime, which stores dates only to the minute.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add Jdate smalldatetime", MainCon)
        ' LoanNo holds at most 12 characters.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add LoanNo varchar(12)", MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add Days int", MainCon)
        ' Details holds up to 150 characters.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add Details Varchar(150)", MainCon)

        ' Adding upStaff as varchar(50) is followed by an Alter column to the same type. When the
        ' column already exists, the Alter column is the statement that brings it to varchar(50).
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add upStaff varchar(50)", MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Alter column upStaff varchar(50)", MainCon)

        ' UpDated and UpTime are stored in separate columns. UpTime uses DateTime, which keeps
        ' finer time precision than the minute-level smalldatetime used for UpDated.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add UpDated smalldatetime", MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add UpTime DateTime", MainCon)
        ' Edi holds a single character.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add Edi varchar(1)", MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add EdiStaff varchar(50)", MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add EDIDated smalldatetime", MainCon)
        ' EdiTime is first added as varchar(20) and then altered to DateTime, so its final type is
        ' DateTime either way. For an existing varchar column, SQL Server converts the stored text
        ' to datetime during the alter.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add EdiTime varchar(20)", MainCon)
        ' This is the statement that sets EdiTime's final type, so it has to come after the Add.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Alter column EdiTime DateTime", MainCon)

        ' De, deStaff, DeDated and DeTime repeat the same layout as the Edi group: a one-character
        ' column, a 50-character staff column, a smalldatetime date, and a time column that ends
        ' as DateTime.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add De varchar(1)", MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add deStaff varchar(50)", MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add DeDated smalldatetime", MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add DeTime varchar(20)", MainCon)
        ' As with EdiTime, DeTime is altered from varchar(20) to DateTime after it is added.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Alter column DeTime DateTime", MainCon)

        ' RefNo is decimal(20,5): 20 digits in all, 5 of them after the point, which leaves 15
        ' before it. The Alter column that follows restates the same type for a table where RefNo
        ' already exists.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add RefNo decimal(20,5)", MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Alter Column RefNo decimal(20,5)", MainCon)
        ' YearControl and Node_Id are each at most 4 characters.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add YearControl Varchar(4)", MainCon)
        ' Branch is stored as an int.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add Branch int", MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add Node_Id Varchar(4)", MainCon)

        ' CusCode uses the same decimal(20,5) add-then-alter pair as RefNo.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add CusCode decimal(20,5)", MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Alter column CusCode decimal(20,5)", MainCon)
        ' ProjectCode and Schemecode are plain ints.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add ProjectCode int", MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add Schemecode int", MainCon)
        ' Interest is Decimal(9,2): 7 digits before the point and 2 after, so the largest value it
        ' can hold is 9999999.99.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add Interest Decimal(9,2)", MainCon)

        ' The Transfer group keeps date and time in separate columns, as the Up group does: a
        ' smalldatetime date and a datetime time.
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add TransferDate smalldatetime", MainCon)
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add TransferTime datetime", MainCon)
        ' TransferStaff is an int, whereas the other staff columns above are varchar(50).
        conset.SKCREATE1("Alter table " + conset.compcode + StrData + Mid(Trim(Format(DtpFrDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpFrDate.Value, "dd/MMM/yy"))) - 1, 2) + Mid(Trim(Format(DtpToDate.Value, "dd/MMM/yy")), Len(Trim(Format(DtpToDate.Value, "dd/MMM/yy"))) - 1, 2) + ".Dbo.LoanSchemeChange Add TransferStaff int", MainCon)


    End Sub


End Class
