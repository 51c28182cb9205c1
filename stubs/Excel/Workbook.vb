' Stands in for an Excel Workbook opened from a file: its one sheet's cells, read from SpreadsheetML
' XML (Row and Cell elements) or from tab- or comma-separated text, shown in a plain window.
Imports System.IO
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Microsoft.VisualBasic.FileIO

''' <summary>
''' Reads XML (text starting with '&lt;') or tab- or comma-separated text into string rows; unlike
''' Excel, it cannot read binary .xls or .xlsx workbooks.
''' </summary>
Public Class Workbook
    Public ReadOnly Property FullName As String
    Friend ReadOnly Rows As New List(Of String())
    Private Window As Form

    Friend Sub New(Filename As String)
        FullName = Path.GetFullPath(Filename)
        Dim text = File.ReadAllText(FullName)
        If text.TrimStart().StartsWith("<") Then
            For Each r In XDocument.Parse(text).Descendants().Where(Function(x) x.Name.LocalName = "Row")
                Rows.Add(r.Elements().Where(Function(c) c.Name.LocalName = "Cell").Select(Function(c) c.Value).ToArray())
            Next
        Else
            Using p As New TextFieldParser(New StringReader(text))
                Dim tabbed = text.Contains(vbTab)
                p.SetDelimiters(If(tabbed, vbTab, ","))
                p.HasFieldsEnclosedInQuotes = Not tabbed
                While Not p.EndOfData
                    Rows.Add(p.ReadFields())
                End While
            End Using
        End If
    End Sub

    Friend Sub Show(visible As Boolean)
        If Window Is Nothing Then
            Dim grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
            grid.ColumnCount = Math.Max(1, Rows.Select(Function(r) r.Length).DefaultIfEmpty(0).Max())
            For Each r In Rows
                grid.Rows.Add(r)
            Next
            Window = New Form With {.Text = Path.GetFileName(FullName), .Width = 800, .Height = 500}
            Window.Controls.Add(grid)
        End If
        Window.Visible = visible
    End Sub
End Class
