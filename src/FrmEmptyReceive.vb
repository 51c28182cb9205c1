' Declares form-level state, including two SqlTransaction fields, and a constructor that builds
' the designer controls.
Imports System.Data.SqlClient
Partial Public Class FrmEmptyReceive
    Dim Entmode As Integer
    Dim StrColumn As String
    Dim StrInsert As String
    Dim skcon As String
    Dim R As Integer

    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction

    ''' <summary>
    ''' The attribute makes the debugger step over this constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
