' Stands in for the ComponentOne FlexGrid control (C1.Win.C1FlexGrid.C1FlexGrid) that RENRIVIK's
' screens use: an editable WinForms grid built on a DataGridView, with only the members the program
' calls. Row 0 is the fixed header row holding the captions; data rows are 1 to Rows.Count - 1.
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms

Public Class C1FlexGrid
    Inherits Control
    Implements ISupportInitialize

    Friend WithEvents View As GridView
    Private _row As Integer = -1, _col As Integer = -1
    Private _quiet As Boolean           ' the grid itself is moving the view's current cell
    Friend FixedCols As Integer
    Private _selectionMode As SelectionModeEnum
    Private _dataSource As Object
    Private _columnInfo As String = ""
    Private _editOld As Object
    Private _editor As Control, _edRow As Integer, _edCol As Integer

    Public Event EnterCell As EventHandler
    Public Event RowColChange As EventHandler
    Public Event CellChanged As EventHandler(Of RowColEventArgs)
    Public Event GetRowErrorInfo As EventHandler(Of GetErrorInfoEventArgs)

    Public Sub New()
        View = New GridView(Me)
        View.Dock = DockStyle.Fill
        Controls.Add(View)
        Rows = New RowCollection(Me)
        Cols = New ColumnCollection(Me)
        PrintParameters = New GridPrinter(Me)
        SelectionMode = SelectionModeEnum.Cell
    End Sub

    ' ---- cells ----

    Default Public Property Item(row As Integer, col As Object) As Object
        Get
            Dim c As Integer = ColIndex(col)
            If row = 0 Then Return View.Columns(c).HeaderText
            Return View.Rows(row - 1).Cells(c).Value
        End Get
        Set(value As Object)
            Dim c As Integer = ColIndex(col)
            If TypeOf value Is DBNull Then value = Nothing
            If row = 0 Then
                View.Columns(c).HeaderText = If(value Is Nothing, "", value.ToString())
                Return
            End If
            Dim cell As DataGridViewCell = View.Rows(row - 1).Cells(c)
            If Object.Equals(cell.Value, value) Then Return
            cell.Value = value
            RaiseEvent CellChanged(Me, New RowColEventArgs(row, c))
        End Set
    End Property

    ' A column given by name is looked up among the column names (the bound table's column names).
    Private Function ColIndex(col As Object) As Integer
        If TypeOf col Is String Then
            For Each dc As DataGridViewColumn In View.Columns
                If String.Equals(dc.Name, CStr(col), StringComparison.OrdinalIgnoreCase) Then Return dc.Index
            Next
            Throw New ArgumentException("Column '" & CStr(col) & "' not found.")
        End If
        Return CInt(col)
    End Function

    Public ReadOnly Property Rows As RowCollection
    Public ReadOnly Property Cols As ColumnCollection
    Public ReadOnly Property Styles As New CellStyleCollection
    Public ReadOnly Property PrintParameters As GridPrinter

    Public Sub SetCellStyle(row As Integer, col As Integer, style As CellStyle)
        If row = 0 Then
            View.Columns(col).HeaderCell.Style.BackColor = style.BackColor
        Else
            View.Rows(row - 1).Cells(col).Style.BackColor = style.BackColor
        End If
    End Sub

    ' Empties every cell, the captions included, and drops the cells' styles.
    Public Sub Clear()
        Quiet(Sub()
                  If View.IsCurrentCellInEditMode Then View.CancelEdit()
                  For Each dc As DataGridViewColumn In View.Columns
                      dc.HeaderText = ""
                  Next
                  Dim n As Integer = View.RowCount
                  View.Rows.Clear()
                  If n > 0 Then View.Rows.Add(n)
              End Sub)
        ShowCurrent()
    End Sub

    Public Sub RemoveItem(row As Integer)
        If row < 1 OrElse row >= Rows.Count Then Throw New ArgumentOutOfRangeException("row")
        Quiet(Sub() View.Rows.RemoveAt(row - 1))
        Dim r As Integer = _row
        If r > row Then r -= 1
        If r >= Rows.Count Then r = Rows.Count - 1
        SetCurrent(r, _col, False)
    End Sub

    ' A DataTable fills the grid: one column per table column (its name as caption and Name),
    ' one row per table row. Nothing empties the data rows.
    Public Property DataSource As Object
        Get
            Return _dataSource
        End Get
        Set(value As Object)
            _dataSource = value
            Dim t As DataTable = TryCast(value, DataTable)
            Quiet(Sub()
                      View.Rows.Clear()
                      If t Is Nothing Then Return
                      Cols.Count = 0
                      Cols.Count = t.Columns.Count
                      For Each dcol As DataColumn In t.Columns
                          View.Columns(dcol.Ordinal).Name = dcol.ColumnName
                          View.Columns(dcol.Ordinal).HeaderText = dcol.ColumnName
                      Next
                      Dim added As New List(Of DataGridViewRow)
                      For Each dr As DataRow In t.Rows
                          Dim vals As Object() = dr.ItemArray
                          For i As Integer = 0 To vals.Length - 1
                              If TypeOf vals(i) Is DBNull Then vals(i) = Nothing
                          Next
                          Dim r As New DataGridViewRow()
                          r.CreateCells(View, vals)
                          r.Height = View.RowTemplate.Height
                          added.Add(r)
                      Next
                      View.Rows.AddRange(added.ToArray())
                  End Sub)
            _row = -1 : _col = -1
            SetCurrent(If(Rows.Count > 1, 1, 0), 0, True)
        End Set
    End Property

    ' ---- current cell ----

    Public Property Row As Integer
        Get
            Return _row
        End Get
        Set(value As Integer)
            If value < -1 OrElse value >= Rows.Count Then Throw New ArgumentOutOfRangeException("Row")
            SetCurrent(value, _col, False)
        End Set
    End Property

    Public Property Col As Integer
        Get
            Return _col
        End Get
        Set(value As Integer)
            If value < -1 OrElse value >= Cols.Count Then Throw New ArgumentOutOfRangeException("Col")
            SetCurrent(_row, value, False)
        End Set
    End Property

    Public Property TopRow As Integer
        Get
            Dim i As Integer = View.FirstDisplayedScrollingRowIndex
            Return If(i < 0, -1, i + 1)
        End Get
        Set(value As Integer)
            If value < 1 OrElse value > View.RowCount Then Return
            Try
                View.FirstDisplayedScrollingRowIndex = value - 1
            Catch ex As InvalidOperationException   ' no room to scroll yet (grid not laid out)
            End Try
        End Set
    End Property

    Private Sub SetCurrent(r As Integer, c As Integer, force As Boolean)
        Dim changed As Boolean = force OrElse r <> _row OrElse c <> _col
        _row = r : _col = c
        ShowCurrent()
        If changed Then
            RaiseEvent RowColChange(Me, EventArgs.Empty)
            RaiseEvent EnterCell(Me, EventArgs.Empty)
        End If
    End Sub

    ' Moves the view's current cell to (Row, Col); the header row, and a hidden column, cannot be
    ' shown as current, so the view then shows none or the first visible column of that row.
    Friend Sub ShowCurrent()
        Quiet(Sub()
                  Try
                      If _row < 1 OrElse _row > View.RowCount Then
                          View.CurrentCell = Nothing
                          Return
                      End If
                      Dim c As Integer = _col
                      If c < 0 OrElse c >= View.ColumnCount OrElse Not View.Columns(c).Visible Then
                          Dim first As DataGridViewColumn = View.Columns.GetFirstColumn(DataGridViewElementStates.Visible)
                          c = If(first Is Nothing, -1, first.Index)
                      End If
                      View.CurrentCell = If(c < 0, Nothing, View(c, _row - 1))
                  Catch ex As InvalidOperationException   ' the view is busy moving its own cell
                  End Try
              End Sub)
    End Sub

    Private Sub View_CurrentCellChanged(sender As Object, e As EventArgs) Handles View.CurrentCellChanged
        If _quiet OrElse View.CurrentCell Is Nothing Then Return
        Dim r As Integer = View.CurrentCell.RowIndex + 1, c As Integer = View.CurrentCell.ColumnIndex
        If r = _row AndAlso c = _col Then Return
        _row = r : _col = c
        RaiseEvent RowColChange(Me, EventArgs.Empty)
        RaiseEvent EnterCell(Me, EventArgs.Empty)
    End Sub

    Friend Sub Quiet(work As Action)
        Dim was As Boolean = _quiet
        _quiet = True
        Try
            work()
        Finally
            _quiet = was
        End Try
    End Sub

    ' ---- settings ----

    Public Property AllowEditing As Boolean = True

    Public Property SelectionMode As SelectionModeEnum
        Get
            Return _selectionMode
        End Get
        Set(value As SelectionModeEnum)
            _selectionMode = value
            View.SelectionMode = If(value = SelectionModeEnum.Cell, DataGridViewSelectionMode.CellSelect, DataGridViewSelectionMode.FullRowSelect)
            View.MultiSelect = (value = SelectionModeEnum.RowRange)
        End Set
    End Property

    Public Property FocusRect As FocusRectEnum = FocusRectEnum.Light

    ' The designers' saved look of the grid; kept as given (it may be empty).
    Public Property StyleInfo As String = ""

    ' The designers' column layout: "count,fixed columns,...". Sets Cols.Count and the fixed columns.
    Public Property ColumnInfo As String
        Get
            Return _columnInfo
        End Get
        Set(value As String)
            _columnInfo = If(value, "")
            Dim parts As String() = _columnInfo.Split(","c)
            Dim n As Integer
            If Not Integer.TryParse(parts(0), n) Then Return
            If parts.Length > 1 Then Integer.TryParse(parts(1), FixedCols)
            Cols.Count = 0
            Cols.Count = n
        End Set
    End Property

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Protected Overrides Sub OnBackColorChanged(e As EventArgs)
        MyBase.OnBackColorChanged(e)
        View.BackgroundColor = BackColor
        View.DefaultCellStyle.BackColor = BackColor
    End Sub

    Protected Overrides Sub OnForeColorChanged(e As EventArgs)
        MyBase.OnForeColorChanged(e)
        View.DefaultCellStyle.ForeColor = ForeColor
    End Sub

    Protected Overrides Sub OnFontChanged(e As EventArgs)
        MyBase.OnFontChanged(e)
        View.DefaultCellStyle.Font = Font
        View.ColumnHeadersDefaultCellStyle.Font = Font
        Rows.Apply()
    End Sub

    Protected Overrides Sub OnGotFocus(e As EventArgs)
        MyBase.OnGotFocus(e)
        View.Focus()
    End Sub

    ' ---- a person at the grid: keys, clicks, typing into cells ----

    ' Called for each key pressed in the view or in its cell editor. Returns True when the key is used up.
    Friend Function HandleKey(keyData As Keys) As Boolean
        Dim key As Keys = keyData And Keys.KeyCode
        If View.IsCurrentCellInEditMode Then
            If key = Keys.Escape Then
                View.CancelEdit()
                View.EndEdit()
                Return True
            End If
            If key <> Keys.Enter Then Return False
            View.EndEdit()
        End If
        Dim e As New KeyEventArgs(keyData)
        OnKeyDown(e)
        If e.Handled OrElse e.SuppressKeyPress Then Return True
        If key = Keys.F2 AndAlso CanEdit() Then BeginEditing(Nothing) : Return True
        Return key = Keys.Enter
    End Function

    ' A typed character: the grid's KeyPress first; unless handled there, it starts editing the cell.
    Friend Sub HandleChar(e As KeyPressEventArgs)
        OnKeyPress(e)
        If e.Handled OrElse AscW(e.KeyChar) < 32 OrElse Not CanEdit() Then Return
        BeginEditing(e.KeyChar.ToString())
    End Sub

    Private Function CanEdit() As Boolean
        Return AllowEditing AndAlso _row >= 1 AndAlso _row < Rows.Count AndAlso _col >= FixedCols _
            AndAlso _col < View.ColumnCount AndAlso View.Columns(_col).Visible
    End Function

    ' Opens the current cell for typing: in the column's Editor control if it has one, otherwise in
    ' the view's own text box. A given text replaces the cell's text; Nothing keeps it.
    Private Sub BeginEditing(text As String)
        Dim ed As Control = TryCast(View.Columns(_col).Tag, Control)
        If ed IsNot Nothing Then
            ShowEditor(ed, text)
        ElseIf View.BeginEdit(text Is Nothing) AndAlso text IsNot Nothing Then
            Dim tb As TextBox = TryCast(View.EditingControl, TextBox)
            If tb IsNot Nothing Then
                tb.Text = text
                tb.SelectionStart = tb.TextLength
            End If
        End If
    End Sub

    Private Sub View_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles View.CellDoubleClick
        If e.RowIndex >= 0 AndAlso CanEdit() Then BeginEditing(Nothing)
    End Sub

    Private Sub View_Click(sender As Object, e As EventArgs) Handles View.Click
        OnClick(e)
    End Sub

    Private Sub View_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles View.CellBeginEdit
        _editOld = View(e.ColumnIndex, e.RowIndex).Value
    End Sub

    Private Sub View_CellParsing(sender As Object, e As DataGridViewCellParsingEventArgs) Handles View.CellParsing
        e.ParsingApplied = True   ' a typed cell keeps the text as typed
    End Sub

    Private Sub View_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles View.CellEndEdit
        If Not Object.Equals(_editOld, View(e.ColumnIndex, e.RowIndex).Value) Then
            RaiseEvent CellChanged(Me, New RowColEventArgs(e.RowIndex + 1, e.ColumnIndex))
        End If
    End Sub

    Private Sub View_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles View.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf EditorKeyPress
        AddHandler e.Control.KeyPress, AddressOf EditorKeyPress
    End Sub

    Private Sub EditorKeyPress(sender As Object, e As KeyPressEventArgs)
        OnKeyPress(e)   ' a handled character is not typed into the cell
    End Sub

    ' Each row, as it is drawn, asks the handlers for an error text, kept as the view row's ErrorText.
    Private Sub View_RowPrePaint(sender As Object, e As DataGridViewRowPrePaintEventArgs) Handles View.RowPrePaint
        Dim a As New GetErrorInfoEventArgs(e.RowIndex + 1)
        RaiseEvent GetRowErrorInfo(Me, a)
        Dim r As DataGridViewRow = View.Rows(e.RowIndex)
        If r.ErrorText <> If(a.ErrorText, "") Then r.ErrorText = If(a.ErrorText, "")
    End Sub

    ' A column's Editor control is laid over the cell while it is edited; its text goes into the cell.
    Private Sub ShowEditor(ed As Control, text As String)
        If ed.Parent Is Nothing Then View.Controls.Add(ed)
        Dim rc As Rectangle = View.GetCellDisplayRectangle(_col, _row - 1, False)
        Dim pt As Point = ed.Parent.PointToClient(View.PointToScreen(rc.Location))
        _editor = ed : _edRow = _row : _edCol = _col
        ed.SetBounds(pt.X, pt.Y, rc.Width, ed.Height)
        ed.Text = If(text, If(Item(_row, _col), "").ToString())
        AddHandler ed.TextChanged, AddressOf EditorTextChanged
        AddHandler ed.KeyDown, AddressOf EditorKeyDown
        AddHandler ed.Leave, AddressOf EditorLeave
        EditorTextChanged(ed, EventArgs.Empty)
        ed.Visible = True
        ed.BringToFront()
        ed.Focus()
        Dim cb As ComboBox = TryCast(ed, ComboBox)
        If cb IsNot Nothing AndAlso cb.DropDownStyle <> ComboBoxStyle.DropDownList Then cb.SelectionStart = cb.Text.Length
    End Sub

    Private Sub EditorTextChanged(sender As Object, e As EventArgs)
        Item(_edRow, _edCol) = _editor.Text
    End Sub

    Private Sub EditorKeyDown(sender As Object, e As KeyEventArgs)
        If (e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Escape) AndAlso _editor IsNot Nothing AndAlso _editor.Focused Then
            HideEditor()
            View.Focus()
        End If
    End Sub

    Private Sub EditorLeave(sender As Object, e As EventArgs)
        HideEditor()
    End Sub

    Private Sub HideEditor()
        If _editor Is Nothing Then Return
        RemoveHandler _editor.TextChanged, AddressOf EditorTextChanged
        RemoveHandler _editor.KeyDown, AddressOf EditorKeyDown
        RemoveHandler _editor.Leave, AddressOf EditorLeave
        _editor.Visible = False
        _editor = Nothing
    End Sub
End Class

' The DataGridView inside the grid; it hands keys and typed characters to the grid first.
Friend Class GridView
    Inherits DataGridView

    Private ReadOnly Grid As C1FlexGrid

    Friend Sub New(grid As C1FlexGrid)
        Me.Grid = grid
        AllowUserToAddRows = False
        AllowUserToDeleteRows = False
        AllowUserToResizeRows = False
        RowHeadersVisible = False
        EditMode = DataGridViewEditMode.EditProgrammatically
        EnableHeadersVisualStyles = False
        ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If Grid.HandleKey(keyData) Then Return True
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ' Outside editing a key down only moves the view, and a typed character goes to the grid, which
    ' may open the cell with it.
    Protected Overrides Function ProcessKeyEventArgs(ByRef m As Message) As Boolean
        If Not IsCurrentCellInEditMode Then
            If m.Msg = &H102 Then   ' WM_CHAR
                Grid.HandleChar(New KeyPressEventArgs(ChrW(m.WParam.ToInt32())))
                Return True
            End If
            If m.Msg = &H100 OrElse m.Msg = &H101 Then   ' WM_KEYDOWN, WM_KEYUP
                Select Case CType(m.WParam.ToInt32(), Keys)
                    Case Keys.Left, Keys.Right, Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End, Keys.Tab
                    Case Else
                        Return False
                End Select
            End If
        End If
        Return MyBase.ProcessKeyEventArgs(m)
    End Function

    Protected Overrides ReadOnly Property ShowFocusCues As Boolean
        Get
            Return Grid.FocusRect <> FocusRectEnum.None
        End Get
    End Property
End Class
