' Stands in for the ComponentOne FlexGrid's output members that RENRIVIK's screens call: SaveExcel
' (the grid's cells written to a file as tab-separated text, which spreadsheet programs open) and
' PrintGrid with PrintParameters.PrintDocument (the grid printed through System.Drawing.Printing).
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Windows.Forms

Partial Public Class C1FlexGrid
    ' One line per row, cells separated by tabs. Without IncludeFixedCells the header row and the
    ' fixed columns are left out. A text file has no sheets, so sheetName is not written.
    Public Sub SaveExcel(fileName As String, sheetName As String, flags As FileFlags)
        Dim withFixed As Boolean = (flags And FileFlags.IncludeFixedCells) <> 0
        Using w As New StreamWriter(fileName, False, System.Text.Encoding.UTF8)
            For r As Integer = If(withFixed, 0, 1) To Rows.Count - 1
                Dim cells As New List(Of String)
                For c As Integer = If(withFixed, 0, FixedCols) To Cols.Count - 1
                    cells.Add(CellText(r, c).Replace(vbTab, " ").Replace(vbCr, " ").Replace(vbLf, " "))
                Next
                w.WriteLine(String.Join(vbTab, cells))
            Next
        End Using
    End Sub

    Friend Function CellText(r As Integer, c As Integer) As String
        Dim v As Object = Item(r, c)
        Return If(v Is Nothing, "", v.ToString())
    End Function

    ' Prints the visible columns, the header row repeated on each page. The header and footer texts
    ' are split at tabs into left, centre and right parts; {0} is the page and {1} the page count.
    Public Sub PrintGrid(docName As String, flags As PrintGridFlags, header As String, footer As String)
        Dim pd As PrintDocument = PrintParameters.PrintDocument
        pd.DocumentName = docName
        PrintParameters.Flags = flags
        PrintParameters.Header = header
        PrintParameters.Footer = footer
        If (flags And PrintGridFlags.ShowPageSetupDialog) <> 0 Then
            Using d As New PageSetupDialog()
                d.Document = pd
                If d.ShowDialog() <> DialogResult.OK Then Return
            End Using
        End If
        If (flags And PrintGridFlags.ShowPreviewDialog) <> 0 Then
            Dim controller As PrintController = pd.PrintController
            Using d As New PrintPreviewDialog()
                d.Document = pd
                ' Mono's preview leaves its Print button undone (Windows' prints) and its own
                ' PrintController on the document: here the button prints with the document's own.
                For Each bar As ToolBar In d.Controls.OfType(Of ToolBar)()
                    AddHandler bar.ButtonClick, Sub(s, e)
                                                    If e.Button.ToolTipText <> "Print" Then Return
                                                    pd.PrintController = controller
                                                    pd.Print()
                                                End Sub
                Next
                d.ShowDialog()
            End Using
            Return
        End If
        If (flags And PrintGridFlags.ShowPrintDialog) <> 0 Then
            Using d As New PrintDialog()
                d.Document = pd
                If d.ShowDialog() <> DialogResult.OK Then Return
            End Using
        End If
        pd.Print()
    End Sub
End Class

' The grid's printing: its PrintDocument, whose pages the grid draws.
Public Class GridPrinter
    Private ReadOnly Grid As C1FlexGrid
    Public ReadOnly Property PrintDocument As New PrintDocument
    Friend Flags As PrintGridFlags
    Friend Header As String = "", Footer As String = ""
    Private _page, _pages, _perPage As Integer
    Private _scale As Single

    Friend Sub New(grid As C1FlexGrid)
        Me.Grid = grid
        AddHandler PrintDocument.BeginPrint, Sub(s, e) _page = 0
        AddHandler PrintDocument.PrintPage, AddressOf PrintPage
    End Sub

    Private Sub PrintPage(sender As Object, e As PrintPageEventArgs)
        ' Drawn in points: Mono's printer Graphics places text in points whatever the page unit.
        Dim g As Graphics = e.Graphics, p As Rectangle = e.MarginBounds
        g.PageUnit = GraphicsUnit.Point
        Dim m As New RectangleF(p.X * 0.72F, p.Y * 0.72F, p.Width * 0.72F, p.Height * 0.72F)
        Dim font As Font = Grid.Font
        Dim band As Single = font.GetHeight(g) * 1.5F
        Dim cols As New List(Of Integer)
        Dim width As Integer = 0
        For c As Integer = 0 To Grid.Cols.Count - 1
            If Grid.Cols(c).Visible Then cols.Add(c) : width += Grid.Cols(c).Width
        Next
        Dim rh As Integer = Math.Max(Grid.Rows.DefaultSize, CInt(font.GetHeight(g)) + 2)
        Dim dataRows As Integer = Grid.Rows.Count - 1
        Dim room As Single = m.Height - 2 * band
        If _page = 0 Then
            _scale = 1
            If (Flags And (PrintGridFlags.FitToPage Or PrintGridFlags.FitToPageWidth)) <> 0 AndAlso width > m.Width Then _scale = CSng(m.Width / width)
            If (Flags And PrintGridFlags.FitToPage) <> 0 Then _scale = Math.Min(_scale, room / ((dataRows + 1) * rh))
            _perPage = Math.Max(1, CInt(Math.Floor(room / (rh * _scale))) - 1)
            _pages = Math.Max(1, CInt(Math.Ceiling(dataRows / _perPage)))
        End If
        _page += 1
        DrawBand(g, Header, font, New RectangleF(m.Left, m.Top, m.Width, band))
        DrawBand(g, Footer, font, New RectangleF(m.Left, m.Bottom - band, m.Width, band))

        Dim saved As Drawing2D.GraphicsState = g.Save()
        g.TranslateTransform(m.Left, m.Top + band)
        g.ScaleTransform(_scale, _scale)
        Dim first As Integer = (_page - 1) * _perPage + 1
        Dim last As Integer = Math.Min(dataRows, first + _perPage - 1)
        Dim y As Integer = 0
        For Each r As Integer In {0}.Concat(Enumerable.Range(first, Math.Max(0, last - first + 1)))
            Dim x As Integer = 0
            For Each c As Integer In cols
                Dim w As Integer = Grid.Cols(c).Width
                Dim back As Color = If(r = 0, SystemColors.Control, Grid.View.Rows(r - 1).Cells(c).Style.BackColor)
                If Not back.IsEmpty Then
                    Using b As New SolidBrush(back)
                        g.FillRectangle(b, x, y, w, rh)
                    End Using
                End If
                g.DrawRectangle(Pens.Gray, x, y, w, rh)
                Using sf As New StringFormat(StringFormatFlags.NoWrap)
                    sf.LineAlignment = StringAlignment.Center
                    sf.Trimming = StringTrimming.EllipsisCharacter
                    g.DrawString(Grid.CellText(r, c), font, Brushes.Black, New RectangleF(x + 2, y, w - 4, rh), sf)
                End Using
                x += w
            Next
            y += rh
        Next
        g.Restore(saved)
        e.HasMorePages = _page < _pages
    End Sub

    Private Sub DrawBand(g As Graphics, text As String, font As Font, area As RectangleF)
        Dim parts As String() = If(text, "").Split(ControlChars.Tab)
        Dim aligns As StringAlignment() = {StringAlignment.Near, StringAlignment.Center, StringAlignment.Far}
        For i As Integer = 0 To Math.Min(parts.Length, 3) - 1
            Using sf As New StringFormat()
                sf.Alignment = aligns(If(parts.Length = 1, 1, i))
                sf.LineAlignment = StringAlignment.Center
                g.DrawString(parts(i).Replace("{0}", _page.ToString()).Replace("{1}", _pages.ToString()), font, Brushes.Black, area, sf)
            End Using
        Next
    End Sub
End Class
