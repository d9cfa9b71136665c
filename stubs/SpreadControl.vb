' Stand-in for the FarPoint Spread control (FarPoint.Win.Spread.FpSpread): a custom-drawn grid that shows the active
' sheet, edits a cell in a TextBox (text, number) or ComboBox (GcComboBoxCellType), toggles check-box cells, and
' raises the Spread events from the mouse and keyboard actions that cause them.
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Spread.InputMan.CellType

Namespace FarPoint.Win.Spread

    Public Class FpSpread
        Inherits Control
        Implements ISupportInitialize

        ''' <summary>Mouse click on a data or column-header cell (left or right button); Cancel keeps the active cell and check box as they are.</summary>
        Public Event CellClick As EventHandler(Of CellClickEventArgs)
        ''' <summary>Double click; Cancel stops the edit that would start.</summary>
        Public Event CellDoubleClick As EventHandler(Of CellClickEventArgs)
        ''' <summary>A check-box cell was clicked; Value already holds the new state.</summary>
        Public Event ButtonClicked As EventHandler(Of EditorNotifyEventArgs)
        Public Event ComboCloseUp As EventHandler(Of EditorNotifyEventArgs)
        Public Event EditModeOff As EventHandler
        ''' <summary>Every key pressed in the grid or its editor, before the grid acts on it.</summary>
        Public Event DialogKey As EventHandler(Of DialogKeyEventArgs)
        Public Event LeftChange As EventHandler
        Public Event ColumnWidthChanged As EventHandler

        Private ReadOnly _sheets As SheetViewCollection
        Private _activeIndex As Integer
        Private ReadOnly _vs As New VScrollBar With {.Dock = DockStyle.Right}
        Private ReadOnly _hs As New HScrollBar With {.Dock = DockStyle.Bottom, .SmallChange = 20}
        Private ReadOnly _tb As New TextBox With {.Visible = False, .BorderStyle = BorderStyle.None}
        Private ReadOnly _cb As New ComboBox With {.Visible = False, .DropDownStyle = ComboBoxStyle.DropDownList}
        Private _top, _left As Integer
        Private _editing As Boolean, _editSheet As SheetView, _editRow, _editCol As Integer
        Private _resizeCol As Integer = -1, _resizeX As Integer, _resizeW As Single, _resized As Boolean

        Public Sub New()
            _sheets = New SheetViewCollection(Me)
            SetStyle(ControlStyles.Selectable Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = SystemColors.Window
            Controls.AddRange(New Control() {_tb, _cb, _vs, _hs})
            AddHandler _vs.ValueChanged, AddressOf VScrolled
            AddHandler _hs.ValueChanged, AddressOf HScrolled
            AddHandler _tb.KeyDown, AddressOf EditorKeyDown
            AddHandler _cb.KeyDown, AddressOf EditorKeyDown
            AddHandler _tb.LostFocus, AddressOf EditorLostFocus
            AddHandler _cb.DropDownClosed, AddressOf ComboClosed
        End Sub

        Public ReadOnly Property Sheets As SheetViewCollection
            Get
                Return _sheets
            End Get
        End Property

        ''' <summary>Which sheet the grid shows.</summary>
        Public Property ActiveSheetIndex As Integer
            Get
                Return _activeIndex
            End Get
            Set(value As Integer)
                EndEdit(True)
                _activeIndex = value
                _vs.Value = 0 : _hs.Value = 0
                SheetChanged(Nothing, True)
            End Set
        End Property

        Public ReadOnly Property ActiveSheet As SheetView
            Get
                If _activeIndex >= 0 AndAlso _activeIndex < _sheets.Count Then Return _sheets(_activeIndex)
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' ButtonDrawMode and EditModeReplace are stored but never read in this stub, so F2 and
        ''' double click keep the cell text whatever EditModeReplace holds, while Spread replaces
        ''' the text when it is True.
        ''' </summary>
        Public Property ButtonDrawMode As ButtonDrawModes
        Public Property EditModeReplace As Boolean
        ''' <summary>
        ''' These return new objects that are not tied to the scroll bars this stub draws, while in
        ''' Spread they give the control's own scroll bars.
        ''' </summary>
        Public ReadOnly Property HorizontalScrollBar As New FpScrollBar
        Public ReadOnly Property VerticalScrollBar As New FpScrollBar

        ''' <summary>
        ''' This does nothing in this stub, which has a single viewport, while Spread makes the
        ''' given viewport active.
        ''' </summary>
        Public Sub SetActiveViewport(rowViewportIndex As Integer, columnViewportIndex As Integer, viewportIndex As Integer)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            SheetChanged(Nothing, True)
        End Sub

#Region "model notifications"
        Friend Sub SheetChanged(s As SheetView, layout As Boolean)
            If s IsNot Nothing AndAlso s IsNot ActiveSheet Then Exit Sub
            If layout Then
                EndEdit(False)
                UpdateScroll()
            End If
            Invalidate()
        End Sub

        Friend Sub EndEditFor(s As SheetView)
            If _editing AndAlso _editSheet Is s Then EndEdit(True)
        End Sub

        Friend Sub ActiveCellMoved(s As SheetView)
            If s IsNot ActiveSheet Then Exit Sub
            EnsureVisible(s, s.ActiveRowIndex, s.ActiveColumnIndex)
            Invalidate()
        End Sub
#End Region

#Region "geometry"
        Private ReadOnly Property View As Rectangle
            Get
                Return New Rectangle(0, 0, Math.Max(0, ClientSize.Width - _vs.Width), Math.Max(0, ClientSize.Height - _hs.Height))
            End Get
        End Property

        Private Shared Function ColW(s As SheetView, c As Integer) As Integer
            Return Math.Max(0, CInt(s.Columns.Get(c).Width))
        End Function

        Private Shared Function RowH(rows As SheetRows, r As Integer) As Integer
            Return Math.Max(1, CInt(rows.Get(r).Height))
        End Function

        Private Shared Function HeaderH(s As SheetView) As Integer
            Dim h As Integer = 0
            For r = 0 To s.ColumnHeader.RowCount - 1
                h += RowH(s.ColumnHeader.OwnRows, r)
            Next
            Return h
        End Function

        Private Shared Function ColX(s As SheetView, c As Integer) As Integer
            Dim x As Integer = 0
            For i = 0 To c - 1
                x += ColW(s, i)
            Next
            Return x
        End Function

        Private Function CellRect(s As SheetView, r As Integer, c As Integer) As Rectangle
            Dim y As Integer = HeaderH(s)
            For i = _top To r - 1
                y += RowH(s.Rows, i)
            Next
            Return New Rectangle(ColX(s, c) - _left, y, ColW(s, c), RowH(s.Rows, r))
        End Function

        Private Sub UpdateScroll()
            Dim s = ActiveSheet
            Dim rows As Integer = If(s Is Nothing, 0, s.RowCount)
            Dim total As Integer = If(s Is Nothing, 0, ColX(s, s.ColumnCount))
            Dim visRows As Integer = Math.Max(1, (View.Height - If(s Is Nothing, 0, HeaderH(s))) \ 20)
            SetBar(_vs, rows - 1, visRows)
            SetBar(_hs, total - 1, Math.Max(1, View.Width))
        End Sub

        Private Shared Sub SetBar(b As ScrollBar, max As Integer, large As Integer)
            max = Math.Max(0, max)
            If b.Value > max Then b.Value = max
            b.Maximum = max
            b.LargeChange = large
        End Sub

        Private Sub EnsureVisible(s As SheetView, r As Integer, c As Integer)
            If r < 0 OrElse r >= s.RowCount OrElse c < 0 OrElse c >= s.ColumnCount Then Exit Sub
            Dim top As Integer = Math.Min(_top, r)
            Do While top < r AndAlso CellRectFrom(s, top, r).Bottom > View.Bottom
                top += 1
            Loop
            If top <> _top Then _vs.Value = Math.Min(top, _vs.Maximum)
            Dim x As Integer = ColX(s, c), w As Integer = ColW(s, c), left As Integer = _left
            If x < left Then
                left = x
            ElseIf x + w > left + View.Width Then
                left = Math.Min(x, x + w - View.Width)
            End If
            If left <> _left Then _hs.Value = Math.Max(0, Math.Min(left, _hs.Maximum))
        End Sub

        Private Function CellRectFrom(s As SheetView, top As Integer, r As Integer) As Rectangle
            Dim y As Integer = HeaderH(s)
            For i = top To r - 1
                y += RowH(s.Rows, i)
            Next
            Return New Rectangle(0, y, 1, RowH(s.Rows, r))
        End Function

        Private Function HitTest(pt As Point, ByRef header As Boolean, ByRef row As Integer, ByRef col As Integer) As Boolean
            Dim s = ActiveSheet
            If s Is Nothing OrElse Not View.Contains(pt) Then Return False
            col = -1
            Dim x As Integer = -_left
            For c = 0 To s.ColumnCount - 1
                Dim w = ColW(s, c)
                If pt.X >= x AndAlso pt.X < x + w Then col = c : Exit For
                x += w
            Next
            If col < 0 Then Return False
            Dim hh As Integer = HeaderH(s)
            header = pt.Y < hh
            Dim rows As SheetRows = If(header, s.ColumnHeader.OwnRows, s.Rows)
            Dim y As Integer = If(header, 0, hh)
            For r = If(header, 0, _top) To rows.List.Count - 1
                Dim h = RowH(rows, r)
                If pt.Y < y + h Then row = r : Return True
                y += h
                If y > View.Bottom Then Exit For
            Next
            Return False
        End Function

        Private Function BorderColumnAt(pt As Point) As Integer
            Dim s = ActiveSheet
            If s Is Nothing OrElse pt.Y >= HeaderH(s) Then Return -1
            Dim x As Integer = -_left
            For c = 0 To s.ColumnCount - 1
                x += ColW(s, c)
                If Math.Abs(pt.X - x) <= 3 AndAlso s.Columns.Get(c).Resizable Then Return c
            Next
            Return -1
        End Function
#End Region

#Region "painting"
        ''' <summary>
        ''' Only the column header and the data cells are painted, so this stub draws no row header,
        ''' which Spread shows by default.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            Dim s = ActiveSheet
            g.SetClip(View)
            If s Is Nothing Then
                g.Clear(SystemColors.ControlDark)
                Exit Sub
            End If
            g.Clear(s.GrayAreaBackColor)
            Dim hh As Integer = HeaderH(s)
            PaintPart(g, s, s.Cells, s.Rows, _top, hh, False)
            PaintPart(g, s, s.ColumnHeader.Cells, s.ColumnHeader.OwnRows, 0, 0, True)
        End Sub

        Private Sub PaintPart(g As Graphics, s As SheetView, cells As SheetCells, rows As SheetRows, first As Integer, y0 As Integer, header As Boolean)
            Dim last As Integer = first - 1, y As Integer = y0
            Dim yMax As Integer = If(header, HeaderH(s), View.Bottom)
            While last + 1 < rows.List.Count AndAlso y < yMax
                last += 1
                y += RowH(rows, last)
            End While
            Dim covered As New HashSet(Of Long)
            For r = first To last
                For Each kv In rows.List(r).Data
                    For i = 0 To kv.Value.RowSpan - 1
                        For j = 0 To kv.Value.ColumnSpan - 1
                            If i > 0 OrElse j > 0 Then covered.Add(CLng(r + i) * 100000 + kv.Key + j)
                        Next
                    Next
                Next
            Next
            y = y0
            For r = first To last
                Dim x As Integer = -_left, h As Integer = RowH(rows, r)
                For c = 0 To s.ColumnCount - 1
                    Dim w As Integer = ColW(s, c)
                    If Not covered.Contains(CLng(r) * 100000 + c) Then
                        Dim d = cells.Data(r, c, False), rw As Integer = w, rh As Integer = h
                        If d IsNot Nothing Then
                            For j = 1 To d.ColumnSpan - 1
                                rw += ColW(s, c + j)
                            Next
                            For i = 1 To d.RowSpan - 1
                                rh += RowH(rows, r + i)
                            Next
                        End If
                        If x < View.Right AndAlso x + rw > 0 Then PaintCell(g, s, cells, rows, r, c, New Rectangle(x, y, rw, rh), header)
                    End If
                    x += w
                Next
                y += h
            Next
        End Sub

        Private Sub PaintCell(g As Graphics, s As SheetView, cells As SheetCells, rows As SheetRows, r As Integer, c As Integer, rect As Rectangle, header As Boolean)
            Dim d = cells.Data(r, c, False), rw = rows.Get(r), col = s.Columns.Get(c)
            Dim style As StyleInfo = If(header, s.ColumnHeader.DefaultStyle, s.DefaultStyle)
            Dim back As Color = FirstColor(If(d Is Nothing, Color.Empty, d.BackColor), rw.BackColor, If(header, Color.Empty, col.BackColor), style.BackColor,
                                           If(header, SystemColors.Control, SystemColors.Window))
            Using b As New SolidBrush(back)
                g.FillRectangle(b, rect)
            End Using
            g.DrawRectangle(If(header, Pens.Gray, Pens.LightGray), rect.X, rect.Y, rect.Width - 1, rect.Height - 1)
            Dim v As Object = d?.Value
            If TypeOf s.TypeOfCell(cells, r, c) Is CheckBoxCellType Then
                ControlPaint.DrawCheckBox(g, rect.X + (rect.Width - 13) \ 2, rect.Y + (rect.Height - 13) \ 2, 13, 13,
                                          If(IsTrue(v), ButtonState.Checked, ButtonState.Normal) Or ButtonState.Flat)
            Else
                Dim text As String = s.ShownText(cells, r, c)
                If header AndAlso v Is Nothing AndAlso r = rows.List.Count - 1 Then text = col.Label
                Dim fore As Color = FirstColor(If(d Is Nothing, Color.Empty, d.ForeColor), rw.ForeColor, If(header, Color.Empty, col.ForeColor), style.ForeColor, ForeColor)
                Dim fnt As Font = If(d?.Font, If(rw.Font, If(If(header, Nothing, col.Font), Font)))
                Dim al As CellHorizontalAlignment = If(d?.HAlign, CellHorizontalAlignment.General)
                For Each a In {rw.HorizontalAlignment, If(header, CellHorizontalAlignment.General, col.HorizontalAlignment), style.HorizontalAlignment}
                    If al = CellHorizontalAlignment.General Then al = a
                Next
                If al = CellHorizontalAlignment.General Then
                    al = If(header, CellHorizontalAlignment.Center, If(v IsNot Nothing AndAlso Not TypeOf v Is String AndAlso IsNumeric(v), CellHorizontalAlignment.Right, CellHorizontalAlignment.Left))
                End If
                Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis Or
                    If(al = CellHorizontalAlignment.Center, TextFormatFlags.HorizontalCenter, If(al = CellHorizontalAlignment.Right, TextFormatFlags.Right, TextFormatFlags.Left))
                TextRenderer.DrawText(g, text, fnt, Rectangle.Inflate(rect, -2, 0), fore, flags)
            End If
            If Not header AndAlso r = s.ActiveRowIndex AndAlso c = s.ActiveColumnIndex Then
                Using p As New Pen(Color.Black, 2)
                    g.DrawRectangle(p, rect.X + 1, rect.Y + 1, rect.Width - 2, rect.Height - 2)
                End Using
            End If
        End Sub

        Private Shared Function FirstColor(ParamArray colors() As Color) As Color
            For Each c In colors
                If Not c.IsEmpty Then Return c
            Next
            Return Color.Empty
        End Function

        Private Shared Function IsTrue(v As Object) As Boolean
            If TypeOf v Is Boolean Then Return CBool(v)
            If v Is Nothing OrElse IsDBNull(v) Then Return False
            If IsNumeric(v) Then Return CDbl(v) <> 0
            Return String.Equals(CStr(v), "True", StringComparison.OrdinalIgnoreCase)
        End Function
#End Region

#Region "mouse"
        Protected Overrides Sub OnResize(e As EventArgs)
            UpdateScroll()
            MyBase.OnResize(e)
        End Sub

        Private Sub VScrolled(sender As Object, e As EventArgs)
            _top = _vs.Value
            Invalidate()
        End Sub

        Private Sub HScrolled(sender As Object, e As EventArgs)
            _left = _hs.Value
            Invalidate()
            RaiseEvent LeftChange(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            _vs.Value = Math.Max(0, Math.Min(_vs.Value - Math.Sign(e.Delta) * 3, _vs.Maximum - _vs.LargeChange + 1))
        End Sub

        ''' <summary>
        ''' Besides taking focus, a left press here only starts a column resize on a header border,
        ''' and this stub has no drag or Shift selection of cell ranges, which Spread allows in its
        ''' normal operation mode.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            _resized = False
            If e.Button = MouseButtons.Left Then
                _resizeCol = BorderColumnAt(e.Location)
                If _resizeCol >= 0 Then
                    _resizeX = e.X
                    _resizeW = ActiveSheet.Columns.Get(_resizeCol).Width
                    Capture = True
                End If
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If _resizeCol >= 0 Then
                _resized = True
                ActiveSheet.Columns.Get(_resizeCol).Width = Math.Max(4, _resizeW + e.X - _resizeX)
            Else
                Cursor = If(BorderColumnAt(e.Location) >= 0, Cursors.VSplit, Cursors.Default)
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If _resizeCol < 0 Then Exit Sub
            _resizeCol = -1
            Capture = False
            If _resized Then RaiseEvent ColumnWidthChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim header As Boolean, r, c As Integer
            If _resized OrElse Not HitTest(e.Location, header, r, c) Then Exit Sub
            EndEdit(True)
            Dim a As New CellClickEventArgs(r, c, e.Button, header)
            RaiseEvent CellClick(Me, a)
            If a.Cancel OrElse header OrElse e.Button <> MouseButtons.Left Then Exit Sub
            Dim s = ActiveSheet
            s.SetActiveCell(r, c)
            If TypeOf s.TypeOfCell(s.Cells, r, c) Is CheckBoxCellType AndAlso Not (s.Protect AndAlso s.Cells(r, c).Locked) Then
                s.Cells(r, c).Value = Not IsTrue(s.Cells(r, c).Value)
                RaiseEvent ButtonClicked(Me, New EditorNotifyEventArgs(r, c))
            End If
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim header As Boolean, r, c As Integer
            If _resized OrElse Not HitTest(e.Location, header, r, c) Then Exit Sub
            Dim a As New CellClickEventArgs(r, c, e.Button, header)
            RaiseEvent CellDoubleClick(Me, a)
            If a.Cancel OrElse header OrElse e.Button <> MouseButtons.Left Then Exit Sub
            ActiveSheet.SetActiveCell(r, c)
            BeginEdit(Nothing)
        End Sub
#End Region

#Region "keyboard and editing"
        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Enter, Keys.Escape
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If SpreadKey(e) Then
                e.Handled = True
                e.SuppressKeyPress = True
            End If
        End Sub

        ''' <summary>DialogKey, then KeyDown, then the grid's own action; True when the key was used.</summary>
        Private Function SpreadKey(e As KeyEventArgs) As Boolean
            Dim a As New DialogKeyEventArgs(e.KeyCode)
            RaiseEvent DialogKey(Me, a)
            If a.Handled Then Return True
            MyBase.OnKeyDown(e)
            If e.Handled Then Return True
            Dim s = ActiveSheet
            If s Is Nothing Then Return False
            Dim r As Integer = s.ActiveRowIndex, c As Integer = s.ActiveColumnIndex
            ' Only the arrow keys, Alt+Down, F2 and Enter are acted on here, while Spread's
            ' default input maps also move the active cell on Tab, Page Up, Page Down, Home and
            ' End.
            Select Case e.KeyCode
                Case Keys.Up : MoveTo(s, r - 1, c)
                Case Keys.Left : MoveTo(s, r, c - 1)
                Case Keys.Right : MoveTo(s, r, c + 1)
                Case Keys.Down
                    If e.Alt Then BeginEdit(Nothing) Else MoveTo(s, r + 1, c)
                Case Keys.F2 : BeginEdit(Nothing)
                Case Keys.Enter
                Case Else : Return False
            End Select
            Return True
        End Function

        Private Shared Sub MoveTo(s As SheetView, r As Integer, c As Integer)
            If r >= 0 AndAlso r < s.RowCount AndAlso c >= 0 AndAlso c < s.ColumnCount Then s.SetActiveCell(r, c)
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse Char.IsControl(e.KeyChar) Then Exit Sub
            e.Handled = True
            BeginEdit(e.KeyChar.ToString)
        End Sub

        ''' <summary>Edits the active cell; initial replaces the text (typing), Nothing keeps it (F2, double click).</summary>
        Private Sub BeginEdit(initial As String)
            Dim s = ActiveSheet
            If s Is Nothing OrElse _editing Then Exit Sub
            Dim r As Integer = s.ActiveRowIndex, c As Integer = s.ActiveColumnIndex
            If r < 0 OrElse r >= s.RowCount OrElse c < 0 OrElse c >= s.ColumnCount Then Exit Sub
            If s.Protect AndAlso s.Cells(r, c).Locked Then Exit Sub
            Dim ct = s.TypeOfCell(s.Cells, r, c)
            If TypeOf ct Is CheckBoxCellType Then Exit Sub
            EnsureVisible(s, r, c)
            Dim rect = CellRect(s, r, c)
            _editing = True : _editSheet = s : _editRow = r : _editCol = c
            Dim gc = TryCast(ct, GcComboBoxCellType)
            If gc IsNot Nothing Then
                _cb.Items.Clear()
                For Each it In gc.Items
                    _cb.Items.Add(String.Join(" ", it.SubItems))
                Next
                _cb.SelectedIndex = gc.IndexOfValue(s.Cells(r, c).Value)
                If gc.DropDown.Width > 0 Then _cb.DropDownWidth = gc.DropDown.Width
                _cb.Bounds = rect
                _cb.Visible = True
                _cb.Focus()
                If _cb.IsHandleCreated Then _cb.DroppedDown = True
            Else
                Dim tc = TryCast(ct, TextCellType)
                _tb.MaxLength = If(tc Is Nothing OrElse tc.MaxLength <= 0, 32767, tc.MaxLength)
                Dim v As Object = s.Cells(r, c).Value
                _tb.Text = If(initial, If(TypeOf ct Is NumberCellType AndAlso v IsNot Nothing, CStr(v), s.Cells(r, c).Text))
                _tb.Bounds = Rectangle.Inflate(rect, -2, -2)
                _tb.Visible = True
                _tb.Focus()
                _tb.SelectionStart = _tb.TextLength
            End If
        End Sub

        ''' <summary>Leaves edit mode, storing the edited value when commit; raises ComboCloseUp (closeUp) and EditModeOff.</summary>
        Private Sub EndEdit(commit As Boolean, Optional closeUp As Boolean = False)
            If Not _editing Then Exit Sub
            _editing = False
            Dim s = _editSheet, r = _editRow, c = _editCol
            Dim combo As Boolean = _cb.Visible
            If commit Then
                Dim ct = s.TypeOfCell(s.Cells, r, c)
                Dim gc = TryCast(ct, GcComboBoxCellType)
                If combo Then
                    If gc IsNot Nothing AndAlso _cb.SelectedIndex >= 0 AndAlso _cb.SelectedIndex < gc.Items.Count Then
                        s.Cells(r, c).Value = gc.Items(_cb.SelectedIndex).SubItem(gc.ValueSubItemIndex)
                    End If
                ElseIf ct Is Nothing Then
                    s.Cells(r, c).Value = _tb.Text
                Else
                    s.Cells(r, c).Value = ct.ParseText(_tb.Text, s.Cells(r, c).Value)
                End If
            End If
            Dim hadFocus As Boolean = _tb.Focused OrElse _cb.Focused
            _tb.Visible = False
            _cb.Visible = False
            If hadFocus Then Focus()
            If closeUp Then RaiseEvent ComboCloseUp(Me, New EditorNotifyEventArgs(r, c))
            RaiseEvent EditModeOff(Me, EventArgs.Empty)
        End Sub

        Private Sub EditorKeyDown(sender As Object, e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Escape
                    EndEdit(False)
                Case Keys.Enter, Keys.Tab, Keys.Up, Keys.Down
                    If sender Is _cb AndAlso e.KeyCode <> Keys.Enter Then Exit Sub
                    EndEdit(True)
                    SpreadKey(e)
                Case Else
                    Dim a As New DialogKeyEventArgs(e.KeyCode)
                    RaiseEvent DialogKey(Me, a)
                    If Not a.Handled Then Exit Sub
            End Select
            e.Handled = True
            e.SuppressKeyPress = True
        End Sub

        Private Sub EditorLostFocus(sender As Object, e As EventArgs)
            If _editing AndAlso _tb.Visible Then EndEdit(True)
        End Sub

        Private Sub ComboClosed(sender As Object, e As EventArgs)
            If _editing AndAlso _cb.Visible Then EndEdit(True, True)
        End Sub
#End Region

    End Class

End Namespace
