' Stands in for Excel's Application object (a COM server, not on these machines). The screens reach
' it late-bound through CreateObject("Excel.Application"), which under Mono finds this class by its
' ProgId in the program's folder. They open an exported sheet (Workbooks.Open) and make it visible.
Imports System.Runtime.InteropServices

<ProgId("Excel.Application")>
Public Class Application
    Private Shown As Boolean
    Public ReadOnly Property Workbooks As Workbooks

    Public Sub New()
        Workbooks = New Workbooks(Me)
    End Sub

    ' Visible shows or hides a window for every open workbook.
    Public Property Visible As Boolean
        Get
            Return Shown
        End Get
        Set(value As Boolean)
            Shown = value
            For Each wb In Workbooks.Opened
                wb.Show(value)
            Next
        End Set
    End Property
End Class
