' Stands in for the ADODB Recordset of the ADO COM library: the screens only create one
' (Dim x As New ADODB.Recordset) and call none of its members.
Public Class Recordset
End Class
