Imports pelnodexModCommon
Imports FarPoint.Win.Spread

' Save, reload, delete, print, receipt and page count of the statement form.
Public Class SavePrintTests
    Implements IDisposable
    ''' <summary>
    ''' f is set by Calculate and closed by Dispose. PageImages never opens a form, so Dispose
    ''' checks for Nothing.
    ''' </summary>
    Private f As belteMex.frmAccountDetail
    Private Const Chart As String = "00000009"

    Public Sub New()
        TestHost.Reset()
        ' These positional inserts depend on the schema's column order.
        Run(MainDb, "INSERT INTO doctor VALUES ('01','01','김내과','01','LIC-1','',''); " &
            "INSERT INTO wj VALUES ('" & Chart & "','이외래','0107074234567','20010707','2','1',''); " &
            "INSERT INTO disease (ds_chart, ds_code, ds_myung, ds_part, ds_kwamok, ds_symd, ds_dc) VALUES ('" & Chart & "','J06','급성 상기도감염','1','01','20240101','0');")
    End Sub

    ' Outpatient visits of January 2024: lines(i) treatment lines on day 5 + 10 * i.
    Private Sub Visits(ParamArray lines() As Integer)
        ' Both January tables are created here, so each test may call Visits only once.
        Dim s As String = "CREATE TABLE jr202401 LIKE jr_template; CREATE TABLE jy202401 LIKE jy_template;"
        For v As Integer = 1 To lines.Length
            ' Visit v falls on day 5 + 10 × (v − 1): Visits(3, 2) gives 3 lines on the 5th and 2
            ' lines on the 15th.
            Dim ymd As String = "202401" & Format(5 + 10 * (v - 1), "00")
            s &= "INSERT INTO jr202401 (jr_auto, jr_weibgu, jr_chart, jr_yuhyung, jr_jinchal, jr_ymd, jr_kwamok, jr_dc) VALUES (" & v & ",'2','" & Chart & "','01','01','" & ymd & "','01','0');"
            For n As Integer = 1 To lines(v - 1)
                s &= "INSERT INTO jy202401 (jy_jrauto, jy_saup, jy_weibgu, jy_chart, jy_yuhyung, jy_jinchal, jy_ymd, jy_dc, jy_yscode, jy_ycode, jy_myung, jy_hcode, jy_mcode, jy_gu, jy_danga, jy_ilto, jy_haesu, jy_chongto) VALUES (" &
                     v & ",'01','2','" & Chart & "','01','01','" & ymd & "','0','C" & v & Format(n, "00") & "','K" & v & Format(n, "00") & "','처치 " & n & "','08','01','" & If(n = 1, "2", "") & "'," & 1000 * n & ",1,0,1);"
            Next
        Next
        Run(Prefix & "_jinryo01", s)
    End Sub

    ' Opens the form as the host does and runs 계산 for the outpatient over January 2024.
    Private Sub Calculate(Optional daily As Boolean = False)
        f = OpenForm()
        f.optWe.Checked = True
        f.chkDaysPrint.Checked = daily
        f.txtSChart.Text = Chart
        f.txtSYuhyung.Text = "01"
        f.StartDatePicker.Value = #1/1/2024#
        f.EndDatePicker.Value = #1/31/2024#
        f.cmdStart.PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If f IsNot Nothing Then f.Close()
    End Sub

    <Fact>
    Public Sub SaveReloadDelete()
        Visits(3, 2)
        Calculate()
        Assert.Equal("이외래", f.txtSuname.Text)
        ' This snapshot of the computed statement is compared after the refused save and again
        ' after the reload.
        Dim before As String = Shown()
        ' No applicant: nothing is saved and the statement stays on screen.
        f.txtGuardianName.Text = ""
        Answer(DialogResult.OK)
        f.cmdSave.PerformClick()
        Pump()
        Assert.Contains("신청인을 입력하세요.!!", Messages)
        Assert.Equal(0, Rows(MainDb, "SELECT * FROM detaillist").Rows.Count)
        Assert.Equal(before, Shown())
        f.txtGuardianName.Text = "이외래"
        f.cmdSave.PerformClick()
        Pump()
        Dim dl = Rows(MainDb, "SELECT * FROM detaillist")
        Assert.Equal(1, dl.Rows.Count)
        Dim auto = dl.Rows(0)("dl_auto")
        ' Five lines over two visits give five code rows, and the single disease gives one disease
        ' row.
        Assert.Equal(5, Rows(MainDb, "SELECT * FROM detailcodelist WHERE dcl_dlauto = " & auto).Rows.Count)
        Assert.Equal(1, Rows(MainDb, "SELECT * FROM detaildiseaselist WHERE ddl_dlauto = " & auto).Rows.Count)
        ' Two visit days, on the header and on the item totals alike.
        Assert.Equal({2, 2}, {CInt(dl.Rows(0)("dl_ilsu")), CInt(Rows(MainDb, "SELECT dil_ilsu FROM detailitemlist WHERE dil_dlauto = " & auto).Rows.Cast(Of DataRow).Single()(0))})
        ' A successful save clears the form.
        Assert.Equal("", f.txtChart.Text)

        f.stabList.SelectedTabIndex = 3
        Dim sp = f.sprSeek.ActiveSheet
        Assert.Equal(1, sp.RowCount)
        ' The double-click handler is called directly for row 0, and it must reload the saved
        ' statement exactly as it was first shown.
        CallPrivate(f, "sprSeek_CellDoubleClick", f.sprSeek, New CellClickEventArgs(0, 0, MouseButtons.Left, False))
        Assert.Equal(before, Shown())
        ' Saving the reloaded statement updates the same row: dl_auto stays the same and the code
        ' rows are not doubled.
        f.cmdSave.PerformClick()
        Pump()
        Assert.Equal(auto, Rows(MainDb, "SELECT dl_auto FROM detaillist").Rows.Cast(Of DataRow).Single()(0))
        Assert.Equal(5, Rows(MainDb, "SELECT * FROM detailcodelist").Rows.Count)

        ' With one 20 px header row, y 30 falls inside row 0, the only saved statement.
        CallPrivate(f.sprSeek, "OnMouseClick", New MouseEventArgs(MouseButtons.Right, 1, 5, 30, 0))
        Answer(DialogResult.Yes)
        f.mnuDetailDelete.PerformClick()
        Assert.Contains("선택한 자료를 삭제하시겠습니까?", Messages)
        ' Deleting only marks the header with dl_dc "1", but it removes the code rows and empties
        ' the list.
        Assert.Equal("1", Rows(MainDb, "SELECT dl_dc FROM detaillist").Rows(0)(0))
        Assert.Equal(0, Rows(MainDb, "SELECT * FROM detailcodelist").Rows.Count)
        Assert.Equal(0, sp.RowCount)
    End Sub

    <Fact>
    Public Sub PrintWithSealAndBarcode()
        Visits(3, 2)
        ' BitConverter writes the bytes separated by hyphens; removing the hyphens turns them into
        ' a MySQL hex literal.
        Run(MainDb, "INSERT INTO sealimage VALUES ('01', 0x" & BitConverter.ToString(Png()).Replace("-", "") & ")")
        ' Every test that reads a barcode sets these two settings first.
        modCommon.WSREC.Setup169 = "Y" : modCommon.WSREC.Setup170 = "1"
        modCommon.WKSREC(1).SangHo = "예시의원"
        Calculate()
        Dim before = PdfFiles()
        ' No declines the save question, so printing writes no detaillist row.
        Answer(DialogResult.No)
        f.cmdPrint.PerformClick()
        Assert.Contains("진료비세부내역서를 저장하시겠습니까?", Messages)
        Dim pdf = NewPdfs(before, 1).Single()
        Assert.Equal(1, Pages(pdf))
        Assert.Contains("진료비 세부산정내역", Text(pdf))
        ' pdfimages -list prints two heading lines and then one line per image, so this counts two
        ' images.
        Assert.Equal(2, Tool("pdfimages", "-list """ & pdf & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length - 2)
        Assert.Contains("C|" & Chart & "|이외래|20240105|20240115", Barcode(1))
        ' Printing also writes a civilasslist row and a single PRINT programlog entry for the
        ' chart.
        Dim cal = Rows(MainDb, "SELECT * FROM civilasslist")
        Assert.Equal({Chart, "01"}, {cal.Rows(0)("cal_chart"), cal.Rows(0)("cal_jinchal")})
        Assert.Equal(1, Rows(MainDb, "SELECT * FROM programlog WHERE prg_kind = 'PRINT' AND prg_chart = '" & Chart & "'").Rows.Count)
        Assert.Equal(0, Rows(MainDb, "SELECT * FROM detaillist").Rows.Count)
        Assert.Equal("", f.txtChart.Text)
    End Sub

    <Fact>
    Public Sub ReceiptPrints()
        Visits(3, 2)
        modCommon.WSREC.Setup169 = "Y" : modCommon.WSREC.Setup170 = "1"
        Calculate()
        Dim before = PdfFiles()
        f.cmdYongsu.PerformClick()
        Dim pdf = NewPdfs(before, 1).Single()
        Assert.Contains("환자부담 총액 : 4,100", Text(pdf))
        Assert.Contains(vbCrLf & "S1|", Barcode(0))
    End Sub

    <Fact>
    Public Sub PageCount()
        ' 22 lines at 20 a page make one statement of 2 pages, and 2 copies give 4. Split by day,
        ' the 21 lines take 2 pages and the 1 line takes 1 page, so 3 × 2 = 6.
        Visits(21, 1)
        Calculate()
        f.cmbPages.Text = "2"
        ' Answer() with no arguments queues nothing but starts the timer, so both messages are
        ' answered OK and recorded.
        Answer()
        f.btn매수확인.PerformClick()
        f.chkDaysPrint.Checked = True
        f.cmdStart.PerformClick()
        f.btn매수확인.PerformClick()
        Assert.Equal({"출력매수 : 4", "출력매수 : 6"}, Messages)
    End Sub

    ' 20 lines a page, each page with the first page's barcode number; cmbPages copies, each a print of its own.
    <Fact>
    Public Sub PagesOf20LinesAndCopies()
        ' 25 lines on one day: K101–K120 fill page 1 and K121–K125 go on page 2. Two copies give
        ' two PDFs of two pages each.
        Visits(25)
        modCommon.WSREC.Setup169 = "Y" : modCommon.WSREC.Setup170 = "1"
        Calculate()
        f.cmbPages.Text = "2"
        Dim before = PdfFiles()
        Answer(DialogResult.No)
        f.mnuExamPrint.PerformClick()
        Dim pdfs = NewPdfs(before, 2)
        Assert.Equal({2, 2}, pdfs.Select(AddressOf Pages))
        Dim p1 = Text(pdfs(0), "pdftotext -l 1"), p2 = Text(pdfs(0), "pdftotext -f 2")
        Assert.Contains("건강검진 세부내역서", p1)
        Assert.Contains("K120", p1) : Assert.DoesNotContain("K121", p1) : Assert.Contains("K125", p2)
        Assert.Contains("226,800", p2)
        Dim nums = Rows(MainDb, "SELECT cal_number FROM civilasslist").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToList()
        Assert.Equal(2, nums.Count)
        ' Field 3 of the first line of barcode 1 must be a number stored in civilasslist. Barcode
        ' 2's first line may differ only where "|1|2" becomes "|2|2".
        Dim h1 = Split(Barcode(1), vbCrLf)(0), h2 = Split(Barcode(2), vbCrLf)(0)
        Assert.Contains(Split(h1, "|")(3), nums)
        Assert.Equal(Replace(h1, "|1|2", "|2|2"), h2)
    End Sub

    ' Outpatients with 일자별: one statement a day is saved and printed, the log written once.
    <Fact>
    Public Sub DailyStatements()
        Visits(3, 2)
        Calculate(daily:=True)
        Dim before = PdfFiles()
        ' Yes saves one detaillist row per visit day and prints each as its own PDF in date order,
        ' while programlog gets a single row.
        Answer(DialogResult.Yes)
        f.cmdPrint.PerformClick()
        Assert.Equal({"20240105", "20240115"}, Rows(MainDb, "SELECT dl_fymd FROM detaillist ORDER BY dl_fymd").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
        Dim pdfs = NewPdfs(before, 2)
        Assert.Contains("2024-01-05 ~ 2024-01-05", Text(pdfs(0)))
        Assert.Contains("2024-01-15 ~ 2024-01-15", Text(pdfs(1)))
        Assert.Equal(1, Rows(MainDb, "SELECT * FROM programlog").Rows.Count)
    End Sub

    ' The image path of Print (실손보험청구 on): one page image a page, their count returned.
    <Fact>
    Public Sub PageImages()
        Dim npR As New pelnodexCalculateStructure.clsCalculateStructure.detailPrintRecord
        npR.Initialize()
        npR.Chart = Chart : npR.hanCheck = "0"
        ' ReDim to 21 gives 22 line slots. With Pages 2 the image path returns "2" in ret and
        ' writes pageimg_0 and pageimg_1.
        ReDim npR.dclR(21)
        npR.Pages = 2
        modCommon.BaseListR.실손보험청구.CIcorpName = "보험사"
        Dim ret As String = ""
        Assert.True(New belteMex.clsAccountDetailPrint(npR).Print(True, ret, "pageimg"))
        Assert.Equal("2", ret)
        Dim dir = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86), "Fenvilia", "Files")
        For i As Integer = 0 To 1
            Using img = Image.FromFile(IO.Path.GetFullPath(IO.Path.Combine(dir, "pageimg_" & i)))
                Assert.Equal(827, img.Width)
            End Using
        Next
    End Sub

    Private Shared Function Png() As Byte()
        Using b As New Bitmap(8, 8), ms As New IO.MemoryStream, g = Graphics.FromImage(b)
            g.Clear(Color.Red)
            b.Save(ms, Imaging.ImageFormat.Png)
            Return ms.ToArray()
        End Using
    End Function

    ' Data of barcode image n in APPPATH\temp, as the encoder stand-in lays it out: 2 px modules inside 4 light
    ' ones, a 32-bit length and the bytes, row by row.
    Private Shared Function Barcode(n As Integer) As String
        Using b As New Bitmap(IO.Path.Combine(modCommon.APPPATH, "temp", "ubCare2DBarcode" & Format(n, "000") & ".bmp"))
            ' Modules are 2 px and the first 4 on each side are light, so each row holds Width \ 2
            ' − 8 modules. An 80 px image gives 32, so bit 33 is read at pixel (10, 10).
            Dim side As Integer = b.Width \ 2 - 8
            ' A pixel whose red value is below 128 is a dark module and reads as 1.
            Dim bit = Function(i As Integer) If(b.GetPixel((4 + i Mod side) * 2, (4 + i \ side) * 2).R < 128, 1, 0)
            Dim len As Integer = 0
            ' The first 32 bits are the byte count, most significant bit first; the bytes follow
            ' from bit 32 in the same order and are decoded as UTF-8.
            For i As Integer = 0 To 31 : len = len * 2 + bit(i) : Next
            Dim data(len - 1) As Byte
            For i As Integer = 0 To len * 8 - 1 : data(i \ 8) = data(i \ 8) Or CByte(bit(32 + i) << (7 - i Mod 8)) : Next
            Return System.Text.Encoding.UTF8.GetString(data)
        End Using
    End Function

    Private Shared Function PdfFiles() As String()
        Return IO.Directory.GetFiles(IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF"), "*.pdf")
    End Function

    ' The n PDFs printed since before (CUPS-PDF writes them a little later), oldest first.
    Private Function NewPdfs(before As String(), n As Integer) As String()
        ' Polls for up to 60 s. A file counts only once pdfinfo sees pages and its text contains
        ' the chart, so half-written PDFs are skipped. After the limit it returns what it found,
        ' possibly fewer than n.
        Dim limit = Now.AddSeconds(60)
        Do
            Pump()
            Dim news = PdfFiles().Except(before).Where(Function(x) Pages(x) > 0 AndAlso Text(x).Contains(Chart)).OrderBy(Function(x) IO.File.GetLastWriteTime(x)).ToArray()
            If news.Length >= n OrElse Now > limit Then Return news
        Loop
    End Function

    Private Shared Function Tool(name As String, args As String) As String
        Dim psi As New Diagnostics.ProcessStartInfo(name, args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using p = Diagnostics.Process.Start(psi)
            ' Standard output is read to the end before WaitForExit, so a full output pipe cannot
            ' block the process.
            Dim s = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return s
        End Using
    End Function

    Private Shared Function Pages(pdf As String) As Integer
        ' Takes the number after "Pages:". With no such line, ?. yields Nothing and Val returns 0,
        ' which NewPdfs treats as not ready.
        Return Val(Text(pdf, "pdfinfo").Split({vbLf}, StringSplitOptions.None).FirstOrDefault(Function(l) l.StartsWith("Pages:"))?.Substring(6))
    End Function

    Private Shared Function Text(pdf As String, Optional prog As String = "pdftotext") As String
        ' The first word of prog is the program and the rest are options placed before the file.
        ' pdftotext also gets "-" so the text goes to standard output; "pdftotext -l 1" becomes
        ' pdftotext -l 1 "file" -.
        Return Tool(Split(prog)(0), Mid(prog, Len(Split(prog)(0)) + 1) & " """ & pdf & """" & If(prog.StartsWith("pdftotext"), " -", ""))
    End Function

    ' Patient, amounts, diseases and lines as the form shows them.
    Private Function Shown() As String
        ' Text boxes come first, then every cell of both grids row by row, all joined with |.
        Dim s As String = String.Join("|", f.txtChart.Text, f.txtSuname.Text, f.txtGigan.Text, f.txtSChong.Text, f.txtChong.Text, f.txtChung.Text, f.txtBon.Text, f.txtBigup.Text)
        For Each sh In {f.SkSpread.ActiveSheet, f.NaeyorkSpread.ActiveSheet}
            For r As Integer = 0 To sh.RowCount - 1
                For c As Integer = 0 To sh.ColumnCount - 1
                    s &= "|" & CStr(sh.Cells(r, c).Value)
                Next
            Next
        Next
        Return s
    End Function
End Class
