' Stands in for the parts of the ComponentOne FlexGrid that RENRIVIK's screens reach through the grid:
' its rows and columns (Rows, Cols), cell styles (Styles, CellStyle), the enums they set and the
' arguments of the grid's events.
Imports System.Drawing
Imports System.Windows.Forms

' Rows of the grid, the header row 0 included.
Public Class RowCollection
    Private ReadOnly Grid As C1FlexGrid
    Private _size As Integer

    Friend Sub New(grid As C1FlexGrid)
        Me.Grid = grid
        _size = grid.View.RowTemplate.Height
    End Sub

    ' Setting the count adds empty rows at the end or drops the last ones; other cells keep their values.
    Public Property Count As Integer
        Get
            Return Grid.View.RowCount + 1
        End Get
        Set(value As Integer)
            Dim want As Integer = Math.Max(value - 1, 0)
            Dim v As DataGridView = Grid.View
            Grid.Quiet(Sub()
                           If v.IsCurrentCellInEditMode Then v.EndEdit()
                           If want > v.RowCount Then v.Rows.Add(want - v.RowCount)
                           If want = 0 Then v.Rows.Clear()
                           While v.RowCount > want
                               v.Rows.RemoveAt(v.RowCount - 1)
                           End While
                       End Sub)
            If Grid.Row >= Count Then Grid.Row = Count - 1 Else Grid.ShowCurrent()
        End Set
    End Property

    ' Height of the rows, the header row included. Rows are made tall enough for the grid's font,
    ' since the view draws no text that does not fit.
    Public Property DefaultSize As Integer
        Get
            Return _size
        End Get
        Set(value As Integer)
            _size = value
            Apply()
        End Set
    End Property

    Friend Sub Apply()
        Dim v As DataGridView = Grid.View
        Dim h As Integer = Math.Max(_size, Grid.Font.Height + 5)
        v.RowTemplate.Height = h
        v.ColumnHeadersHeight = h
        For Each r As DataGridViewRow In v.Rows
            r.Height = h
        Next
    End Sub

    Public Sub Remove(index As Integer)
        Grid.RemoveItem(index)
    End Sub
End Class

' Columns of the grid; the first ColumnInfo-given ones are fixed (shown grey, not editable).
Public Class ColumnCollection
    Private ReadOnly Grid As C1FlexGrid

    Friend Sub New(grid As C1FlexGrid)
        Me.Grid = grid
    End Sub

    Default Public ReadOnly Property Item(index As Integer) As Column
        Get
            Return New Column(Grid, Grid.View.Columns(index))
        End Get
    End Property

    ' Setting the count adds empty columns at the end or drops the last ones.
    Public Property Count As Integer
        Get
            Return Grid.View.ColumnCount
        End Get
        Set(value As Integer)
            Dim v As DataGridView = Grid.View
            Grid.Quiet(Sub()
                           If v.IsCurrentCellInEditMode Then v.EndEdit()
                           While v.ColumnCount > Math.Max(value, 0)
                               v.Columns.RemoveAt(v.ColumnCount - 1)
                           End While
                           While v.ColumnCount < value
                               Dim c As New DataGridViewTextBoxColumn()
                               c.SortMode = DataGridViewColumnSortMode.NotSortable
                               c.MinimumWidth = 2
                               c.ValueType = GetType(Object)
                               If v.ColumnCount < Grid.FixedCols Then
                                   c.ReadOnly = True
                                   c.DefaultCellStyle.BackColor = SystemColors.Control
                               End If
                               v.Columns.Add(c)
                           End While
                       End Sub)
            If Grid.Col >= Count Then Grid.Col = Count - 1 Else Grid.ShowCurrent()
        End Set
    End Property
End Class

Public Class Column
    Private ReadOnly Grid As C1FlexGrid
    Private ReadOnly View As DataGridViewColumn

    Friend Sub New(grid As C1FlexGrid, view As DataGridViewColumn)
        Me.Grid = grid
        Me.View = view
    End Sub

    Public Property Width As Integer
        Get
            Return View.Width
        End Get
        Set(value As Integer)
            View.Width = Math.Max(value, View.MinimumWidth)
        End Set
    End Property

    ' Hiding a column leaves the grid's Row and Col as they are.
    Public Property Visible As Boolean
        Get
            Return View.Visible
        End Get
        Set(value As Boolean)
            Grid.Quiet(Sub() View.Visible = value)
        End Set
    End Property

    Public Property TextAlign As TextAlignEnum
        Get
            Return If(View.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft, TextAlignEnum.LeftCenter, TextAlignEnum.General)
        End Get
        Set(value As TextAlignEnum)
            View.DefaultCellStyle.Alignment = If(value = TextAlignEnum.LeftCenter, DataGridViewContentAlignment.MiddleLeft, DataGridViewContentAlignment.NotSet)
        End Set
    End Property

    ' A control (a ComboBox on the screens) that edits this column's cells; hidden until a cell is edited.
    Public Property Editor As Control
        Get
            Return TryCast(View.Tag, Control)
        End Get
        Set(value As Control)
            View.Tag = value
            If value IsNot Nothing Then value.Visible = False
        End Set
    End Property
End Class

Public Class CellStyle
    Public Property BackColor As Color = Color.Empty
End Class

' Named cell styles; adding a name that exists gives back that style.
Public Class CellStyleCollection
    Private ReadOnly _byName As New Dictionary(Of String, CellStyle)(StringComparer.OrdinalIgnoreCase)

    Public Function Add(name As String) As CellStyle
        Dim s As CellStyle = Nothing
        If Not _byName.TryGetValue(name, s) Then
            s = New CellStyle()
            _byName(name) = s
        End If
        Return s
    End Function
End Class

Public Enum TextAlignEnum
    General
    LeftCenter
End Enum

Public Enum SelectionModeEnum
    Cell
    Row
    RowRange
End Enum

Public Enum FocusRectEnum
    None
    Light
End Enum

<Flags()>
Public Enum FileFlags
    None = 0
    IncludeFixedCells = 1
End Enum

<Flags()>
Public Enum PrintGridFlags
    None = 0
    FitToPage = 1
    FitToPageWidth = 4
    ShowPageSetupDialog = 8
    ShowPreviewDialog = 16
    ShowPrintDialog = 32
End Enum

Public Class RowColEventArgs
    Inherits EventArgs

    Public ReadOnly Property Row As Integer
    Public ReadOnly Property Col As Integer

    Public Sub New(row As Integer, col As Integer)
        Me.Row = row
        Me.Col = col
    End Sub
End Class

' Asked for each row as it is drawn: a handler may give the row an error text.
Public Class GetErrorInfoEventArgs
    Inherits EventArgs

    Public ReadOnly Property Row As Integer
    Public Property ErrorText As String = ""

    Public Sub New(row As Integer)
        Me.Row = row
    End Sub
End Class
