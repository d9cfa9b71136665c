Namespace cspDrawPrint
    Public Enum KindOfPrintPage
        A4_Vertical
    End Enum

    ''' <summary>
    ''' Draws on a grid of cols x rows cells laid over the page; positions are grid units, offsets are
    ''' page units (1/100 inch).
    ''' </summary>
    Public Class clsDrawPrint
        Private g As Graphics
        Private x0, y0, cw, rh, k As Single
        Private linePen As Pen
        Private fName As String = FamilyName("돋움"), fSize As Single = 9, fStyle As FontStyle
        Private curFont As System.Drawing.Font
        Private Shared mg As Graphics = Graphics.FromImage(New Bitmap(1, 1))
        Private _bmp As Bitmap

        Public ReadOnly Property Bmp As Bitmap
            Get
                If g IsNot Nothing Then g.Flush()
                Return _bmp
            End Get
        End Property

        Public Sub Set_Position(e As Printing.PrintPageEventArgs, cols As Integer, rows As Integer, offX As Single, offY As Single)
            ' Points, not 1/100 inch: Mono's printer Graphics places text in points whatever the PageUnit.
            g = e.Graphics
            g.PageUnit = GraphicsUnit.Point
            SetGrid(e.MarginBounds, cols, rows, offX, offY, 0.72F)
        End Sub

        ''' <summary>A4 page at 100 dpi with a 0.4 inch margin; whiteBack fills the page white.</summary>
        Public Sub Set_Position_Bmp(kind As KindOfPrintPage, cols As Integer, rows As Integer, whiteBack As Boolean)
            _bmp = New Bitmap(827, 1169)
            _bmp.SetResolution(100, 100)
            g = Graphics.FromImage(_bmp)
            If whiteBack Then g.Clear(Color.White)
            SetGrid(New Rectangle(40, 40, 747, 1089), cols, rows, 0, 0, 1)
        End Sub

        ''' <summary>area and offsets in 1/100 inch; unit = drawing units per 1/100 inch.</summary>
        Private Sub SetGrid(area As Rectangle, cols As Integer, rows As Integer, offX As Single, offY As Single, unit As Single)
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            k = unit : linePen = New Pen(Color.Black, k)
            SetFont()
            x0 = (area.Left + offX) * k : y0 = (area.Top + offY) * k
            cw = area.Width * k / cols : rh = area.Height * k / rows
        End Sub

        Public Sub Font(name As String, Optional size As Single = 9, Optional style As FontStyle = FontStyle.Regular)
            fName = FamilyName(name) : fSize = size : fStyle = style
            If g IsNot Nothing Then SetFont()
        End Sub

        ''' <summary>Size in drawing units (k * 100 / 72 per point): Mono scales Point fonts on printers by 96/72.</summary>
        Private Sub SetFont()
            curFont = New System.Drawing.Font(fName, fSize * k * 100 / 72, fStyle, GraphicsUnit.World)
        End Sub

        ''' <summary>The named family when installed, else a Nanum font (fixed pitch for names ending in 체).</summary>
        Private Shared Function FamilyName(name As String) As String
            Dim fams = New Drawing.Text.InstalledFontCollection().Families
            For Each n In {name, If(name.EndsWith("체"), "NanumGothicCoding", "NanumGothic"), "NanumGothic"}
                If fams.Any(Function(f) f.Name = n) Then Return n
            Next
            Return FontFamily.GenericSansSerif.Name
        End Function

        Private Function Cell(rowTop As Single, rowBottom As Single, colLeft As Single, colRight As Single) As RectangleF
            Return RectangleF.FromLTRB(x0 + colLeft * cw, y0 + rowTop * rh, x0 + colRight * cw, y0 + rowBottom * rh)
        End Function

        ''' <summary>Text in a cell, align "L"/"R"/"C", moved by offX/offY; fit = 1 shrinks a text wider than the cell.</summary>
        Public Sub myCelText_ForVB(text As String, rowTop As Single, rowBottom As Single, colLeft As Single, colRight As Single,
                                   Optional align As String = "C", Optional offX As Single = 0, Optional offY As Single = 0,
                                   Optional font As System.Drawing.Font = Nothing, Optional fit As Integer = 0)
            Dim f = If(font, curFont)
            Dim r = Cell(rowTop, rowBottom, colLeft, colRight)
            r.Offset(offX * k, offY * k)
            Dim sf As New StringFormat(StringFormatFlags.NoWrap Or StringFormatFlags.NoClip)
            sf.LineAlignment = StringAlignment.Center
            Select Case UCase(align)
                Case "L" : sf.Alignment = StringAlignment.Near
                Case "R" : sf.Alignment = StringAlignment.Far
                Case Else : sf.Alignment = StringAlignment.Center
            End Select
            If fit = 1 Then
                ' measured on a bitmap at size 100 (Mono measures wrongly on printers and coarsely at small sizes)
                Dim w = mg.MeasureString(text, New System.Drawing.Font(f.FontFamily, 100, f.Style, GraphicsUnit.World)).Width * f.Size / 100
                If w > r.Width Then f = New System.Drawing.Font(f.FontFamily, f.Size * r.Width / w, f.Style, f.Unit)
            End If
            g.DrawString(text, f, Brushes.Black, r, sf)
        End Sub

        Public Sub myText_ForVB(text As String, rowTop As Single, rowBottom As Single, colLeft As Single, colRight As Single, align As String)
            myCelText_ForVB(text, rowTop, rowBottom, colLeft, colRight, align)
        End Sub

        ''' <summary>Rectangle from (x1, y1) to (x2, y2); a line when x1 = x2 or y1 = y2.</summary>
        Public Sub myDrawBox(x1 As Single, y1 As Single, x2 As Single, y2 As Single)
            Dim r = Cell(y1, y2, x1, x2)
            If x1 = x2 Or y1 = y2 Then
                g.DrawLine(linePen, r.Left, r.Top, r.Right, r.Bottom)
            Else
                g.DrawRectangle(linePen, r.X, r.Y, r.Width, r.Height)
            End If
        End Sub

        ''' <summary>Image fitted (aspect kept, centred) into the grid rectangle whose left, top, right and bottom edges move by d1..d4.</summary>
        Public Sub myDrawPic(img As Image, x1 As Single, y1 As Single, x2 As Single, y2 As Single,
                             Optional d1 As Single = 0, Optional d2 As Single = 0, Optional d3 As Single = 0, Optional d4 As Single = 0)
            Dim r = Cell(y1, y2, x1, x2)
            r = RectangleF.FromLTRB(r.Left + d1 * k, r.Top + d2 * k, r.Right + d3 * k, r.Bottom + d4 * k)
            Dim s = Math.Min(r.Width / img.Width, r.Height / img.Height)
            g.DrawImage(img, r.X + (r.Width - img.Width * s) / 2, r.Y + (r.Height - img.Height * s) / 2, img.Width * s, img.Height * s)
        End Sub
    End Class
End Namespace
