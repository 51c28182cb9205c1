' Stands in for Excel's Workbooks collection: Open reads a workbook file into a Workbook.
Public Class Workbooks
    Private ReadOnly App As Application
    Friend ReadOnly Opened As New List(Of Workbook)

    Friend Sub New(App As Application)
        Me.App = App
    End Sub

    Public Function Open(Filename As String) As Workbook
        Dim wb As New Workbook(Filename)
        Opened.Add(wb)
        If App.Visible Then wb.Show(True)
        Return wb
    End Function
End Class
