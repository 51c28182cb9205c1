' Part of the database utilities form that checks a license date window, fills a year-end date
' from a start date, builds the Division table and drops a given column from a table that has no
' identity column. Division sets LBLDATABASENAME and LblTableName. CheckIdentity reads those
' labels to choose the database and table, so it depends on them being set first.
Partial Public Class FrmDataBaseUtilities
    Inherits System.Windows.Forms.Form

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Once the main form's from-date passes its to-date, the timer stops and End closes the
        ' whole program after the message.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Sets the to-date to 31 March of the next year. A from-date in year N gives
                ' 31/MAR/N+1, even when it falls in February.
                DtpToDate.Value = CDate("31/MAR/" & Year(CDate(Format(DtpFrDate.Value, "dd/MMM/yyyy"))) + 1)
                DtpToDate.Focus()
            Case Keys.Escape
                FrameInstall.Visible = False
        End Select
    End Sub
    Private Sub Division()
        ' Any failing step is skipped, so the later column additions are still attempted.
        On Error Resume Next
        LBLDATABASENAME.Text = Trim(MainCon.Database)
        LBLDATABASENAME.Refresh()
        Me.Refresh()
        LblTableName.Text = "Division"
        LblTableName.Refresh()
        Me.Refresh()
        ' The table is created with only the identity column Rno, and every other column is added
        ' by its own ALTER.
        SKCREATE1("create table Division (Rno int identity(1,1))", MainCon)
        SKCREATE1("Alter table Division Add Division varchar(30)", MainCon)
        SKCREATE1("Alter table Division Add Divisioncode int", MainCon)
        SKCREATE1("Alter table Division Add Active varchar(1)", MainCon)
        SKCREATE1("Alter table Division Add UpDated smalldatetime", MainCon)
        SKCREATE1("Alter table Division Add UpTime DateTime", MainCon)
        SKCREATE1("Alter table Division Add upStaff varchar(50)", MainCon)
        SKCREATE1("Alter table Division Add ProjectCode int", MainCon)
    End Sub
    Private Sub CheckIdentity(ByVal StrStr As String)
        Dim CMD As New SqlClient.SqlConnection
        If CMD.State Then CMD.Close()
        Dim MainStr As String = RENRIVIK.conset.MainStr
        ' Points the main connection string at the database shown in the label by replacing
        ' compcode followed by "MAIN".
        MainStr = Replace(MainStr, compcode & "MAIN", Trim(LBLDATABASENAME.Text))
        CMD.ConnectionString = MainStr
        CMD.Open()

        ' Finds identity columns of the labelled table, with single quotes doubled for the SQL
        ' literal.
        Rs = SKDATA("Select t.TABLE_NAME,c.COLUMN_NAME,c.TABLE_CATALOG,c.TABLE_SCHEMA From INFORMATION_SCHEMA.COLUMNS AS c JOIN INFORMATION_SCHEMA.TABLES AS t ON t.TABLE_NAME = c.TABLE_NAME Where COLUMNPROPERTY(OBJECT_ID(c.TABLE_NAME),c.COLUMN_NAME,'IsIdentity') = 1 AND t.TABLE_NAME ='" & Replace(Trim(LblTableName.Text), "'", "''") & "'", CMD)
        If Rs.Read Then
        Else
            On Error GoTo L0
            ' Names are bracket-quoted with ] doubled. An error here jumps to L0, which still
            ' closes the reader and connection.
            SKCREATE1("Alter Table [" & Replace(Trim(LBLDATABASENAME.Text), "]", "]]") & "].Dbo.[" & Replace(Trim(LblTableName.Text), "]", "]]") & "] Drop Column [" & Replace(Trim(StrStr), "]", "]]") & "]", CMD)
        End If
        Rs.Close()
        CMD.Close()
        Exit Sub
L0:
        Err.Description = ""
        Rs.Close()
        CMD.Close()
    End Sub
End Class
