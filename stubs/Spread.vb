' Stand-in for FarPoint Spread for Windows Forms (FarPoint.Win, FarPoint.Win.Spread): the sheet model. A SheetView
' holds rows, columns and cells and works without a window; the FpSpread control (SpreadControl.vb) shows it.
' Designer-only style settings are stored and otherwise ignored.
Imports FarPoint.Win.Spread.CellType

Namespace FarPoint.Win

    Public Enum ComplexBorderSideStyle
        None
        DoubleLine = 3
    End Enum

    Public Enum VisualStyles
        Auto
    End Enum

    Public Class ComplexBorderSide
        Public ReadOnly Property Style As ComplexBorderSideStyle
        Public ReadOnly Property Color As Color
        Public Sub New(style As ComplexBorderSideStyle, color As Color)
            Me.Style = style : Me.Color = color
        End Sub
    End Class

    ''' <summary>A cell's four border sides (Nothing = none); stored, not drawn.</summary>
    Public Class ComplexBorder
        Public ReadOnly Property Left As ComplexBorderSide
        Public ReadOnly Property Top As ComplexBorderSide
        Public ReadOnly Property Right As ComplexBorderSide
        Public ReadOnly Property Bottom As ComplexBorderSide
        Public Sub New(left As ComplexBorderSide, top As ComplexBorderSide, right As ComplexBorderSide, bottom As ComplexBorderSide)
            Me.Left = left : Me.Top = top : Me.Right = right : Me.Bottom = bottom
        End Sub
    End Class

End Namespace

Namespace FarPoint.Win.Spread

    Public Enum CellHorizontalAlignment
        General
        Left
        Center
        Right
    End Enum

    Public Enum CellVerticalAlignment
        General
        Top
        Center
        Bottom
    End Enum

    Public Enum ButtonDrawModes
        CurrentCell = 2
    End Enum

    Public Enum GridLines
        Both = 3
    End Enum

    Public Enum NonEmptyItemFlag
        Data = 1
    End Enum

    Public Class StyleInfo
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property HorizontalAlignment As CellHorizontalAlignment
        Public Property VerticalAlignment As CellVerticalAlignment
        Public Property Locked As Boolean
        Public Property Parent As String = ""
        Public Property VisualStyles As VisualStyles
    End Class

    Public Class SheetSkin
        ''' <summary>
        ''' The name and settings are discarded, so assigning ActiveSkin changes nothing in this
        ''' stub. In Spread a skin applies its colors and styles to the sheet.
        ''' </summary>
        Public Sub New(name As String, ParamArray settings() As Object)
        End Sub
    End Class

    Public Class FlatScrollBarRenderer
        Public Property ArrowColor As Color
        Public Property BackColor As Color
        Public Property BorderActiveColor As Color
        Public Property TrackBarBackColor As Color
    End Class

    Public Class FpScrollBarButtonCollection
        Public Sub New(buttons As String)
        End Sub
    End Class

    Public Class FpScrollBar
        Public Property Buttons As FpScrollBarButtonCollection
        Public Property ImeMode As ImeMode
        Public Property Name As String = ""
        Public Property Renderer As FlatScrollBarRenderer
    End Class

    Public Class CellClickEventArgs
        Inherits EventArgs
        Public Sub New(row As Integer, column As Integer, button As MouseButtons, columnHeader As Boolean)
            Me.Row = row : Me.Column = column : Me.Button = button : Me.ColumnHeader = columnHeader
        End Sub
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public ReadOnly Property Button As MouseButtons
        Public ReadOnly Property ColumnHeader As Boolean
        Public Property Cancel As Boolean
    End Class

    Public Class EditorNotifyEventArgs
        Inherits EventArgs
        Public Sub New(row As Integer, column As Integer)
            Me.Row = row : Me.Column = column
        End Sub
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
    End Class

    Public Class DialogKeyEventArgs
        Inherits EventArgs
        Public Sub New(keyCode As Keys)
            Me.KeyCode = keyCode
        End Sub
        Public ReadOnly Property KeyCode As Keys
        Public Property Handled As Boolean
    End Class

    ''' <summary>What a cell stores; Nothing style values mean "inherit from row, column, sheet".</summary>
    Friend Class CellData
        Friend Value, Tag As Object
        Friend BackColor, ForeColor As Color
        Friend Locked As Boolean?
        Friend CellType As BaseCellType
        Friend Font As Font
        Friend HAlign As CellHorizontalAlignment?
        Friend VAlign As CellVerticalAlignment?
        Friend RowSpan As Integer = 1, ColumnSpan As Integer = 1
        Friend Border As ComplexBorder
    End Class

    Public Class Column
        Friend Owner As SheetColumns
        Friend _locked As Boolean?
        Private _width As Single = -1

        Public ReadOnly Property Index As Integer
            Get
                If Owner Is Nothing Then Return -1
                Return Owner.List.IndexOf(Me)
            End Get
        End Property
        Public Property Tag As Object
        Public Property Label As String = ""
        Public Property CellType As BaseCellType
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property Font As Font
        Public Property HorizontalAlignment As CellHorizontalAlignment
        Public Property VerticalAlignment As CellVerticalAlignment
        Public Property Resizable As Boolean = True
        Public Property VisualStyles As VisualStyles
        Public Property Locked As Boolean
            Get
                Return _locked.GetValueOrDefault
            End Get
            Set(value As Boolean)
                _locked = value
            End Set
        End Property
        ''' <summary>Pixels; unset columns take Columns.Default.Width (60).</summary>
        Public Property Width As Single
            Get
                If _width >= 0 Then Return _width
                If Owner Is Nothing Then Return 60
                Return Owner.Default.Width
            End Get
            Set(value As Single)
                _width = value
                If Owner IsNot Nothing Then Owner.Sheet.Changed(True)
            End Set
        End Property
    End Class

    Public Class Row
        Friend ReadOnly Data As New Dictionary(Of Integer, CellData)
        Friend Owner As SheetRows
        Friend _locked As Boolean?
        Private _height As Single = -1

        Public Property Tag As Object
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property Font As Font
        Public Property HorizontalAlignment As CellHorizontalAlignment
        Public Property VerticalAlignment As CellVerticalAlignment
        Public Property VisualStyles As VisualStyles
        Public Property Locked As Boolean
            Get
                Return _locked.GetValueOrDefault
            End Get
            Set(value As Boolean)
                _locked = value
            End Set
        End Property
        ''' <summary>Pixels; unset rows take Rows.Default.Height (20).</summary>
        Public Property Height As Single
            Get
                If _height >= 0 Then Return _height
                If Owner Is Nothing Then Return 20
                Return Owner.Default.Height
            End Get
            Set(value As Single)
                _height = value
            End Set
        End Property
    End Class

    Public Class SheetColumns
        Friend ReadOnly List As New List(Of Column)
        Friend ReadOnly Sheet As SheetView
        Public ReadOnly Property [Default] As New Column

        Friend Sub New(sheet As SheetView)
            Me.Sheet = sheet
        End Sub

        Friend Sub SetCount(n As Integer)
            While List.Count < n
                List.Add(New Column With {.Owner = Me})
            End While
            If List.Count > n Then List.RemoveRange(n, List.Count - n)
        End Sub

        ''' <summary>The column whose Tag equals tag.</summary>
        Default Public ReadOnly Property Item(tag As String) As Column
            Get
                For Each c In List
                    If TypeOf c.Tag Is String AndAlso CStr(c.Tag) = tag Then Return c
                Next
                Throw New KeyNotFoundException("No column with Tag """ & tag & """ in sheet " & Sheet.SheetName)
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Return [Get](index)
            End Get
        End Property

        Public Function [Get](index As Integer) As Column
            If index >= 0 AndAlso index < List.Count Then Return List(index)
            Return New Column
        End Function
    End Class

    ''' <summary>The rows of a sheet or of a header; rows outside the count are detached (writes are lost).</summary>
    Public Class SheetRows
        Friend ReadOnly List As New List(Of Row)
        Public ReadOnly Property [Default] As New Row

        Friend Sub SetCount(n As Integer)
            While List.Count < n
                List.Add(New Row With {.Owner = Me})
            End While
            If List.Count > n Then List.RemoveRange(n, List.Count - n)
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Return [Get](index)
            End Get
        End Property

        Public Function [Get](index As Integer) As Row
            If index >= 0 AndAlso index < List.Count Then Return List(index)
            Return New Row
        End Function
    End Class

    Public Class SheetCells
        Friend ReadOnly Sheet As SheetView
        Friend ReadOnly Rows As SheetRows

        Friend Sub New(sheet As SheetView, rows As SheetRows)
            Me.Sheet = sheet : Me.Rows = rows
        End Sub

        Default Public ReadOnly Property Item(row As Integer, column As Integer) As Cell
            Get
                Return New Cell(Me, row, column, row, column)
            End Get
        End Property

        ''' <summary>A range; setting a property sets it on every cell of the range.</summary>
        Default Public ReadOnly Property Item(row As Integer, column As Integer, row2 As Integer, column2 As Integer) As Cell
            Get
                Return New Cell(Me, row, column, row2, column2)
            End Get
        End Property

        Public Function [Get](row As Integer, column As Integer) As Cell
            Return Item(row, column)
        End Function

        Friend Function Data(row As Integer, column As Integer, create As Boolean) As CellData
            If row < 0 OrElse row >= Rows.List.Count OrElse column < 0 OrElse column >= Sheet.ColumnCount Then Return Nothing
            Dim d As CellData = Nothing
            Dim dict = Rows.List(row).Data
            If Not dict.TryGetValue(column, d) AndAlso create Then
                d = New CellData
                dict(column) = d
            End If
            Return d
        End Function
    End Class

    ''' <summary>One cell or a range of cells; reads come from the first cell.</summary>
    Public Class Cell
        Private ReadOnly _cells As SheetCells
        Private ReadOnly _r1, _c1, _r2, _c2 As Integer

        Friend Sub New(cells As SheetCells, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            _cells = cells : _r1 = r1 : _c1 = c1 : _r2 = r2 : _c2 = c2
        End Sub

        Private ReadOnly Property D As CellData
            Get
                Return _cells.Data(_r1, _c1, False)
            End Get
        End Property

        Private Sub SetAll(action As Action(Of CellData), Optional layout As Boolean = False)
            For r = _r1 To _r2
                For c = _c1 To _c2
                    Dim x = _cells.Data(r, c, True)
                    If x IsNot Nothing Then action(x)
                Next
            Next
            _cells.Sheet.Changed(layout)
        End Sub

        Public Property Value As Object
            Get
                Return D?.Value
            End Get
            Set(v As Object)
                SetAll(Sub(x) x.Value = v)
            End Set
        End Property

        ''' <summary>The shown text of Value ("" when empty).</summary>
        Public ReadOnly Property Text As String
            Get
                ' Text is read-only in this stub. In Spread, Cell.Text can also be set.
                Return _cells.Sheet.ShownText(_cells, _r1, _c1)
            End Get
        End Property

        Public Property Tag As Object
            Get
                Return D?.Tag
            End Get
            Set(v As Object)
                SetAll(Sub(x) x.Tag = v)
            End Set
        End Property

        ''' <summary>The cell's own type, else its column's.</summary>
        Public Property CellType As BaseCellType
            Get
                Return _cells.Sheet.TypeOfCell(_cells, _r1, _c1)
            End Get
            Set(v As BaseCellType)
                SetAll(Sub(x) x.CellType = v, True)
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return If(D Is Nothing, Color.Empty, D.BackColor)
            End Get
            Set(v As Color)
                SetAll(Sub(x) x.BackColor = v)
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return If(D Is Nothing, Color.Empty, D.ForeColor)
            End Get
            Set(v As Color)
                SetAll(Sub(x) x.ForeColor = v)
            End Set
        End Property

        ''' <summary>The cell's own setting, else its row's, column's, sheet's.</summary>
        Public Property Locked As Boolean
            Get
                Return _cells.Sheet.IsLocked(_cells, _r1, _c1)
            End Get
            Set(v As Boolean)
                SetAll(Sub(x) x.Locked = v)
            End Set
        End Property

        Public Property Font As Font
            Get
                Return D?.Font
            End Get
            Set(v As Font)
                SetAll(Sub(x) x.Font = v)
            End Set
        End Property

        Public Property HorizontalAlignment As CellHorizontalAlignment
            Get
                Return If(D?.HAlign, CellHorizontalAlignment.General)
            End Get
            Set(v As CellHorizontalAlignment)
                SetAll(Sub(x) x.HAlign = v)
            End Set
        End Property

        Public Property VerticalAlignment As CellVerticalAlignment
            Get
                Return If(D?.VAlign, CellVerticalAlignment.General)
            End Get
            Set(v As CellVerticalAlignment)
                SetAll(Sub(x) x.VAlign = v)
            End Set
        End Property

        Public Property Border As ComplexBorder
            Get
                Return D?.Border
            End Get
            Set(v As ComplexBorder)
                SetAll(Sub(x) x.Border = v)
            End Set
        End Property

        Public Property RowSpan As Integer
            Get
                Return If(D Is Nothing, 1, D.RowSpan)
            End Get
            Set(v As Integer)
                SetAll(Sub(x) x.RowSpan = Math.Max(1, v))
            End Set
        End Property

        Public Property ColumnSpan As Integer
            Get
                Return If(D Is Nothing, 1, D.ColumnSpan)
            End Get
            Set(v As Integer)
                SetAll(Sub(x) x.ColumnSpan = Math.Max(1, v))
            End Set
        End Property
    End Class

    ''' <summary>ColumnHeader, ColumnFooter, RowHeader or FilterBar of a sheet.</summary>
    Public Class SheetHeader
        Friend ReadOnly OwnRows As New SheetRows
        Private ReadOnly _cells As SheetCells
        Private ReadOnly _columns As SheetColumns
        Private ReadOnly _rows As SheetRows

        Friend Sub New(sheet As SheetView, columns As SheetColumns, rows As SheetRows)
            _cells = New SheetCells(sheet, OwnRows)
            _columns = columns
            _rows = If(rows, OwnRows)
            OwnRows.SetCount(1)
        End Sub

        Public ReadOnly Property Cells As SheetCells
            Get
                Return _cells
            End Get
        End Property
        Public ReadOnly Property Columns As SheetColumns
            Get
                Return _columns
            End Get
        End Property
        Public ReadOnly Property Rows As SheetRows
            Get
                Return _rows
            End Get
        End Property
        Public Property RowCount As Integer
            Get
                Return OwnRows.List.Count
            End Get
            Set(value As Integer)
                OwnRows.SetCount(value)
                _cells.Sheet.Changed(True)
            End Set
        End Property
        Public ReadOnly Property DefaultStyle As New StyleInfo
    End Class

    ''' <summary>One sheet: a grid model that needs no window.</summary>
    Public Class SheetView
        Inherits Component
        Implements ISupportInitialize

        Friend Owner As FpSpread
        Private _rows As SheetRows
        Private _columns As SheetColumns
        Private _cells As SheetCells
        Private _colHeader, _colFooter, _rowHeader, _filterBar As SheetHeader
        Private _activeRow, _activeCol As Integer

        Public Sub New()
            Reset()
        End Sub

        Public Sub Reset()
            _columns = New SheetColumns(Me)
            _rows = New SheetRows
            _cells = New SheetCells(Me, _rows)
            _colHeader = New SheetHeader(Me, _columns, Nothing)
            _colFooter = New SheetHeader(Me, _columns, Nothing)
            _rowHeader = New SheetHeader(Me, New SheetColumns(Me), _rows)
            _filterBar = New SheetHeader(Me, _columns, Nothing)
            _activeRow = 0 : _activeCol = 0
            Changed(True)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Property SheetName As String = ""
        Public Property ReferenceStyle As Model.ReferenceStyle
        Public Property ActiveSkin As SheetSkin
        Public Property GrayAreaBackColor As Color = SystemColors.ControlDark
        ''' <summary>While True, Locked cells cannot be edited.</summary>
        Public Property Protect As Boolean = True
        Public ReadOnly Property DefaultStyle As New StyleInfo
        Public ReadOnly Property SheetCornerStyle As New StyleInfo
        Public ReadOnly Property ColumnFooterSheetCornerStyle As New StyleInfo
        Public ReadOnly Property FilterBarHeaderStyle As New StyleInfo

        Public ReadOnly Property Cells As SheetCells
            Get
                Return _cells
            End Get
        End Property
        Public ReadOnly Property Columns As SheetColumns
            Get
                Return _columns
            End Get
        End Property
        Public ReadOnly Property Rows As SheetRows
            Get
                Return _rows
            End Get
        End Property
        Public ReadOnly Property ColumnHeader As SheetHeader
            Get
                Return _colHeader
            End Get
        End Property
        Public ReadOnly Property ColumnFooter As SheetHeader
            Get
                Return _colFooter
            End Get
        End Property
        Public ReadOnly Property RowHeader As SheetHeader
            Get
                Return _rowHeader
            End Get
        End Property
        Public ReadOnly Property FilterBar As SheetHeader
            Get
                Return _filterBar
            End Get
        End Property

        ''' <summary>Growing adds empty rows at the end; shrinking drops the last rows.</summary>
        Public Property RowCount As Integer
            Get
                Return _rows.List.Count
            End Get
            Set(value As Integer)
                _rows.SetCount(Math.Max(0, value))
                Changed(True)
            End Set
        End Property

        Public Property ColumnCount As Integer
            Get
                Return _columns.List.Count
            End Get
            Set(value As Integer)
                value = Math.Max(0, value)
                _columns.SetCount(value)
                For Each r In _rows.List.Concat(_colHeader.OwnRows.List).Concat(_colFooter.OwnRows.List)
                    For Each k In r.Data.Keys.Where(Function(c) c >= value).ToList
                        r.Data.Remove(k)
                    Next
                Next
                Changed(True)
            End Set
        End Property

        Public Sub RemoveRows(row As Integer, count As Integer)
            row = Math.Max(0, row)
            count = Math.Min(count, _rows.List.Count - row)
            If count <= 0 Then Exit Sub
            _rows.List.RemoveRange(row, count)
            Changed(True)
        End Sub

        Public Sub AddSpanCell(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
            Dim d = _cells.Data(row, column, True)
            If d Is Nothing Then Exit Sub
            d.RowSpan = Math.Max(1, rowCount) : d.ColumnSpan = Math.Max(1, columnCount)
            Changed(False)
        End Sub

        ''' <summary>The last row holding a value other than Nothing, DBNull or ""; -1 when none.</summary>
        Public Function GetLastNonEmptyRow(flags As NonEmptyItemFlag) As Integer
            ' flags is ignored here and only cell values count. In Spread the flags choose what
            ' makes a cell non-empty.
            For r = _rows.List.Count - 1 To 0 Step -1
                For Each d In _rows.List(r).Data.Values
                    If d.Value IsNot Nothing AndAlso Not IsDBNull(d.Value) AndAlso Not (TypeOf d.Value Is String AndAlso CStr(d.Value) = "") Then Return r
                Next
            Next
            Return -1
        End Function

        Public Property ActiveRowIndex As Integer
            Get
                Return _activeRow
            End Get
            Set(value As Integer)
                SetActiveCell(value, _activeCol)
            End Set
        End Property

        Public Property ActiveColumnIndex As Integer
            Get
                Return _activeCol
            End Get
            Set(value As Integer)
                SetActiveCell(_activeRow, value)
            End Set
        End Property

        ''' <summary>Moves the active cell; an edit in progress is committed first.</summary>
        Public Sub SetActiveCell(row As Integer, column As Integer)
            If Owner IsNot Nothing Then Owner.EndEditFor(Me)
            _activeRow = row : _activeCol = column
            If Owner IsNot Nothing Then Owner.ActiveCellMoved(Me)
        End Sub

        Friend Sub Changed(layout As Boolean)
            If Owner IsNot Nothing Then Owner.SheetChanged(Me, layout)
        End Sub

        Friend Function TypeOfCell(cells As SheetCells, r As Integer, c As Integer) As BaseCellType
            Dim d = cells.Data(r, c, False)
            If d IsNot Nothing AndAlso d.CellType IsNot Nothing Then Return d.CellType
            If cells Is _cells Then Return _columns.Get(c).CellType
            Return Nothing
        End Function

        Friend Function ShownText(cells As SheetCells, r As Integer, c As Integer) As String
            Dim d = cells.Data(r, c, False)
            Dim v As Object = d?.Value
            Dim t = TypeOfCell(cells, r, c)
            If t IsNot Nothing Then Return t.ShowText(v)
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            Return CStr(v)
        End Function

        Friend Function IsLocked(cells As SheetCells, r As Integer, c As Integer) As Boolean
            Dim d = cells.Data(r, c, False)
            If d IsNot Nothing AndAlso d.Locked.HasValue Then Return d.Locked.Value
            Dim rw = cells.Rows.Get(r)
            If rw._locked.HasValue Then Return rw._locked.Value
            Dim cl = _columns.Get(c)
            If cl._locked.HasValue Then Return cl._locked.Value
            Return DefaultStyle.Locked
        End Function
    End Class

    Public Class SheetViewCollection
        Inherits ObjectModel.Collection(Of SheetView)
        Private ReadOnly _owner As FpSpread

        Friend Sub New(owner As FpSpread)
            _owner = owner
        End Sub

        Public Sub AddRange(sheets() As SheetView)
            For Each s In sheets
                Add(s)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As SheetView)
            item.Owner = _owner
            MyBase.InsertItem(index, item)
            _owner.SheetChanged(Nothing, True)
        End Sub
    End Class

End Namespace
