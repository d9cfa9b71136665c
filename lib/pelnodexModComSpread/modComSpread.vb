Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports MiniExcelLibs

Namespace pelnodexModComSpread
    Public Module modComSpread
        ''' <summary>
        ''' Kept between SpreadSort calls: the sheet and column sorted last and the direction used,
        ''' so a second click on the same header can reverse the order.
        ''' </summary>
        Private sortSheet As SheetView, sortCol As Integer, sortAsc As Boolean

        '// col: 컬럼 Tag(String) 또는 번호
        Public Function CellX(ByVal sheet As SheetView, ByVal row As Integer, ByVal col As Object) As Cell
            ' A String col is looked up by name in sheet.Columns and turned into its Index.
            ' Anything else goes through CInt. A numeric string such as "3" is therefore treated
            ' as a name, not as column 3.
            Return sheet.Cells(row, If(TypeOf col Is String, sheet.Columns(CStr(col)).Index, CInt(col)))
        End Function

        ''' <summary>
        ''' Returns one range cell from row,col to row2,col2. For example, CellX(s, 0, 0, 2, 1)
        ''' covers 3 rows by 2 columns, so a property set on it reaches all six cells.
        ''' </summary>
        Public Function CellX(ByVal sheet As SheetView, ByVal row As Integer, ByVal col As Integer, ByVal row2 As Integer, ByVal col2 As Integer) As Cell
            Return sheet.Cells(row, col, row2, col2)
        End Function

        ''' <summary>
        ''' Walks the control tree recursively. Each FpSpread found gets the default cursor and is
        ''' not searched further. Every other control is searched for spreads inside it.
        ''' </summary>
        Public Sub SpreadSetCursor(ByVal frm As Control)
            For Each c As Control In frm.Controls
                If TypeOf c Is FpSpread Then c.Cursor = Cursors.Default Else SpreadSetCursor(c)
            Next
        End Sub

        '// 머리글 클릭 컬럼으로 정렬, 같은 컬럼을 다시 누르면 반대 순서. 값·Tag·색과 행의 Tag·색이 함께 옮겨진다
        Public Sub SpreadSort(ByVal spread As FpSpread, ByVal e As CellClickEventArgs)
            Dim s As SheetView = spread.ActiveSheet
            ' The sort is ascending unless this same sheet and column were just sorted ascending.
            ' Clicking column 2 three times gives ascending, then descending, then ascending. A
            ' click on another column then starts ascending again.
            sortAsc = Not (s Is sortSheet AndAlso e.Column = sortCol AndAlso sortAsc)
            sortSheet = s : sortCol = e.Column
            ' Every row is copied out before any cell is overwritten, because the rows are
            ' rewritten in place. Each copy holds the key value, the row Tag and colours, and per
            ' cell the Value, Tag, BackColor and ForeColor at indexes 0 to 3.
            Dim rows = Enumerable.Range(0, s.RowCount).Select(Function(r) New With {
                .Key = s.Cells(r, e.Column).Value, .Tag = s.Rows(r).Tag, .Back = s.Rows(r).BackColor, .Fore = s.Rows(r).ForeColor,
                .Cells = Enumerable.Range(0, s.ColumnCount).Select(Function(c) {s.Cells(r, c).Value, s.Cells(r, c).Tag, s.Cells(r, c).BackColor, s.Cells(r, c).ForeColor}).ToArray()}).ToList()
            ' Two numeric keys compare as Double, so "9" sorts before "10". Any other pair
            ' compares as text under the current culture, and & "" turns Nothing into an empty
            ' string.
            Dim cmp As Comparison(Of Object) = Function(a, b)
                                                   If IsNumeric(a) AndAlso IsNumeric(b) Then Return CDbl(a).CompareTo(CDbl(b))
                                                   Return String.Compare(a & "", b & "", StringComparison.CurrentCulture)
                                               End Function
            ' OrderBy and OrderByDescending are stable, so rows with equal keys keep their
            ' previous relative order.
            rows = If(sortAsc, rows.OrderBy(Function(x) x.Key, Comparer(Of Object).Create(cmp)), rows.OrderByDescending(Function(x) x.Key, Comparer(Of Object).Create(cmp))).ToList()
            ' Only the saved row and cell properties move with the sorted rows. Any other cell
            ' setting stays at its row position.
            For r As Integer = 0 To rows.Count - 1
                s.Rows(r).Tag = rows(r).Tag : s.Rows(r).BackColor = rows(r).Back : s.Rows(r).ForeColor = rows(r).Fore
                For c As Integer = 0 To s.ColumnCount - 1
                    With s.Cells(r, c)
                        .Value = rows(r).Cells(c)(0) : .Tag = rows(r).Cells(c)(1) : .BackColor = rows(r).Cells(c)(2) : .ForeColor = rows(r).Cells(c)(3)
                    End With
                Next
            Next
        End Sub

        '// col 글자에 text 가 든 다음 행으로 이동(끝에서 처음으로). exact: 같을 때만, fromTop: 첫 행부터
        Public Sub SpreadSeek(ByVal spread As FpSpread, ByVal col As Integer, ByVal text As String, ByVal exact As Boolean, ByVal fromTop As Boolean)
            Dim s As SheetView = spread.ActiveSheet
            Dim n As Integer = s.RowCount
            ' Unless fromTop is set, the search starts just below the active row, and Mod wraps it
            ' past the end. With 10 rows and active row 3, rows are tried 4..9 then 0..3, so the
            ' active row is tried last. With 0 rows the loop does not run.
            Dim r0 As Integer = If(fromTop, 0, s.ActiveRowIndex + 1)
            For i As Integer = 0 To n - 1
                Dim r As Integer = (r0 + i) Mod n
                Dim t As String = Trim(s.Cells(r, col).Text)
                ' Both sides are trimmed. exact requires equality; otherwise a substring match is
                ' enough, so an empty text matches the first row tried.
                If If(exact, t = Trim(text), t.Contains(Trim(text))) Then
                    ' Only the active cell moves. When nothing matches, the active cell stays
                    ' where it was.
                    s.SetActiveCell(r, col)
                    Exit Sub
                End If
            Next
        End Sub

        '// ctl 을 col 컬럼 머리글 위에 놓는다 (dx, dy 만큼 어긋나게)
        Public Sub SprHeader_Ctrl(ByVal spread As FpSpread, ByVal col As Integer, ByVal ctl As Control, ByVal dx As Integer, ByVal dy As Integer)
            Dim s As SheetView = spread.ActiveSheet
            Dim x As Integer = 0, h As Integer = 0
            ' x is the total width of the columns left of col, giving the control's left offset.
            For c As Integer = 0 To col - 1
                x += CInt(s.Columns(c).Width)
            Next
            ' h adds up every column-header row, so the control covers the whole header band.
            For r As Integer = 0 To s.ColumnHeader.RowCount - 1
                h += CInt(s.ColumnHeader.Rows(r).Height)
            Next
            ' The Value of the first HScrollBar among the spread's child controls is taken off as
            ' the scroll offset. If there is no such scroll bar, 0 is used.
            x -= If(spread.Controls.OfType(Of HScrollBar)().FirstOrDefault()?.Value, 0)
            Dim p As Point = spread.Location
            ' spread.Location is already in the right coordinates when ctl shares the spread's
            ' parent or has no parent. Otherwise the spread's screen origin is mapped into ctl's
            ' parent.
            If ctl.Parent IsNot spread.Parent AndAlso ctl.Parent IsNot Nothing Then p = ctl.Parent.PointToClient(spread.PointToScreen(Point.Empty))
            ' The control gets column col's width and header height h, shifted by dx and dy.
            ctl.SetBounds(p.X + x + dx, p.Y + dy, CInt(s.Columns(col).Width), h)
            ctl.BringToFront()
        End Sub

        '// 범위의 셀마다 고른 쪽 테두리 (고르지 않은 쪽은 없앤다)
        Public Sub BorderSet(ByVal sheet As SheetView, ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer,
                             ByVal side As ComplexBorderSide, ByVal left As Boolean, ByVal top As Boolean, ByVal right As Boolean, ByVal bottom As Boolean)
            ' Every chosen side gets the same ComplexBorderSide, and every unchosen side gets
            ' Nothing. One assignment covers each cell of the range.
            sheet.Cells(row1, col1, row2, col2).Border = New ComplexBorder(If(left, side, Nothing), If(top, side, Nothing), If(right, side, Nothing), If(bottom, side, Nothing))
        End Sub

        '// 내 문서\fileName.xlsx 에 시트마다 한 장씩. colHeader: 컬럼 Label 을 첫 줄에, rowHeader: 행 번호를 첫 칸에,
        '// allSheets: False 면 ActiveSheet 만, overwrite: 같은 이름의 파일을 바꾼다, showMsg: 저장 위치를 알린다
        Public Sub SaveExcelXlsx(ByVal fileName As String, ByVal spread As FpSpread, ByVal colHeader As Boolean, ByVal rowHeader As Boolean,
                                 ByVal allSheets As Boolean, ByVal overwrite As Boolean, ByVal showMsg As Boolean)
            ' book maps each sheet name to a list of rows. Each row is a dictionary whose keys
            ' ("#", "C0", "C1" …) are written as the columns, in the order they were added.
            Dim book As New Dictionary(Of String, Object)
            For Each s As SheetView In If(allSheets, spread.Sheets.ToList(), {spread.ActiveSheet}.ToList())
                Dim rows As New List(Of Dictionary(Of String, Object))
                ' With colHeader, r starts at -1, which adds a first line of column Labels ahead
                ' of the data rows.
                For r As Integer = If(colHeader, -1, 0) To s.RowCount - 1
                    Dim d As New Dictionary(Of String, Object)
                    ' With rowHeader, "#" is added before the C keys, so it is the first column.
                    ' It is blank on the label line and 1-based on data rows (row 0 shows 1).
                    If rowHeader Then d("#") = If(r < 0, Nothing, CObj(r + 1))
                    For c As Integer = 0 To s.ColumnCount - 1
                        d("C" & c) = If(r < 0, s.Columns(c).Label, s.Cells(r, c).Value)
                    Next
                    rows.Add(d)
                Next
                ' A sheet name is used unless it is empty or already taken; otherwise "Sheet" &
                ' (count+1) is used. Two sheets both named "A" become "A" and "Sheet2".
                book(If(s.SheetName <> "" AndAlso Not book.ContainsKey(s.SheetName), s.SheetName, "Sheet" & (book.Count + 1))) = rows
            Next
            ' The file always goes to the user's Documents folder, and ".xlsx" is added, so
            ' fileName is passed without an extension.
            Dim sPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), fileName & ".xlsx")
            ' printHeader is False because the C0/C1 keys are internal; the optional label line
            ' already serves as the header.
            MiniExcel.SaveAs(sPath, book, printHeader:=False, overwriteFile:=overwrite,
                             configuration:=New OpenXml.OpenXmlConfiguration With {.AutoFilter = False, .FreezeRowCount = 0})
            If showMsg Then MsgBox(sPath & vbCr & "저장되었습니다.", MsgBoxStyle.Information)
        End Sub
    End Module
End Namespace
