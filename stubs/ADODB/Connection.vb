' Stands in for the ADODB Connection of the ADO COM library (no COM here): a connection to SQL Server
' through System.Data.SqlClient, opened with a SqlClient connection string, whose transaction
' the screens begin, commit and roll back beside their own SqlTransaction.
Imports System.Data.SqlClient

Public Class Connection
    Private Con As SqlConnection
    Private Tran As SqlTransaction

    ' 0 closed, 1 open (ADO's adStateClosed and adStateOpen).
    Public ReadOnly Property State As Integer
        Get
            Return If(Con IsNot Nothing AndAlso Con.State = ConnectionState.Open, 1, 0)
        End Get
    End Property

    Public Sub Open(ConnectionString As String)
        If State = 1 Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
        Con = New SqlConnection(ConnectionString)
        Con.Open()
    End Sub

    Public Sub Close()
        If State = 0 Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
        If Tran IsNot Nothing Then Tran.Dispose() : Tran = Nothing
        Con.Close()
    End Sub

    ' Returns the nesting level, 1: SQL Server takes no nested transaction on one connection.
    Public Function BeginTrans() As Integer
        If State = 0 Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
        Tran = Con.BeginTransaction()
        Return 1
    End Function

    Public Sub CommitTrans()
        Active().Commit()
        Tran = Nothing
    End Sub

    Public Sub RollbackTrans()
        Active().Rollback()
        Tran = Nothing
    End Sub

    Private Function Active() As SqlTransaction
        If Tran Is Nothing Then Throw New InvalidOperationException("No transaction is active.")
        Return Tran
    End Function
End Class
