Imports MiniExcelLibs
Imports pelnodexModCommon
Public Class SanjaeTests
    Implements IDisposable
    ''' <summary>
    ''' Exports land in the user's Documents folder. The constructor deletes earlier 근로복지공단*.xlsx
    ''' files there so that Sheet reads only what the current test wrote.
    ''' </summary>
    Private ReadOnly Docs As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
    Public Sub New()
        TestHost.Reset()
        For Each fn In IO.Directory.GetFiles(Docs, "근로복지공단*.xlsx")
            IO.File.Delete(fn)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing every open form lets the next test's OpenForm find exactly one form with Single.
        ' ToList copies the collection first, because closing a form changes Application.OpenForms
        ' while it is being enumerated.
        For Each fm In Application.OpenForms.Cast(Of Form).ToList()
            fm.Close()
        Next
    End Sub

    ' Outpatient 산재 visits of chart 00000001 in business 01: on 2024-01-05 a covered item (01/10), drugs of 03/22 and
    ' 03/23 (always left out), a 100/100 item (Gu 3) and a non-covered one (Gu 1); on 2024-01-06 only a 03/22 drug.
    Private Function Open() As belteMex.frmAccountDetail
        Run(MainDb, "INSERT INTO doctor (doctor_saup, doctor_jinchal, doctor_name, doctor_kwamok, doctor_symd, doctor_eymd) VALUES ('01','01','김','01','20000101',''),('02','02','이','01','20000101','');
            INSERT INTO wj (wj_chart, wj_suname, wj_birthday, wj_sex, wj_jongbl) VALUES ('00000001','홍길동','19800101','1','1');")
        ' Each jy row points at its visit through jy_jrauto, so visit 1 (2024-01-05) owns five
        ' items and visit 2 (2024-01-06) owns only MED22. All rows go into business 01's treatment
        ' database.
        Run(Prefix & "_jinryo01", "CREATE TABLE jr202401 LIKE jr_template; CREATE TABLE jy202401 LIKE jy_template;
            INSERT INTO jr202401 (jr_auto, jr_weibgu, jr_chart, jr_yuhyung, jr_jinchal, jr_ymd, jr_kwamok, jr_dc) VALUES (1,'2','00000001','05','01','20240105','01','0'),(2,'2','00000001','05','01','20240106','01','0');
            INSERT INTO jy202401 (jy_jrauto, jy_saup, jy_weibgu, jy_chart, jy_yuhyung, jy_jinchal, jy_ymd, jy_dc, jy_yscode, jy_ycode, jy_myung, jy_hcode, jy_mcode, jy_gu, jy_danga, jy_ilto, jy_haesu, jy_chongto) VALUES
            (1,'01','2','00000001','05','01','20240105','0','AA157','KAA157','초진진찰료','01','10','',10000,1,0,1),
            (1,'01','2','00000001','05','01','20240105','0','MED22','KMED22','내복약','03','22','',500,1,0,3),
            (1,'01','2','00000001','05','01','20240105','0','MED23','KMED23','비급여 약','03','23','2',700,1,0,3),
            (1,'01','2','00000001','05','01','20240105','0','ALL3','KALL3','전액본인','17','01','3',2000,1,0,1),
            (1,'01','2','00000001','05','01','20240105','0','BI1','KBI1','비급여 1','18','01','1',30000,1,0,1),
            (2,'01','2','00000001','05','01','20240106','0','MED22','KMED22','내복약','03','22','',500,1,0,3);")
        Return OpenForm()
    End Function

    ' 계산 of the outpatient statement of one day.
    Private Sub Calc(f As belteMex.frmAccountDetail, day As Date)
        f.optWe.Checked = True : f.optYangbang.Checked = True
        f.txtSChart.Text = "00000001" : f.txtSYuhyung.Text = "05"
        f.StartDatePicker.Value = day : f.EndDatePicker.Value = day
        f.cmdStart.PerformClick()
        Pump()
    End Sub

    Private Function Claims() As String()
        ' Returns one string per live claim of business 01 and chart 00000001, in srl_auto order:
        ' srl_gubun, srl_number, a colon, then the item codes by srcl_seq. The LEFT JOIN with
        ' IFNULL keeps a claim without items, e.g. "0202401060006:".
        Return Rows(MainDb, "SELECT CAST(CONCAT(srl_gubun, srl_number, ':', IFNULL(GROUP_CONCAT(srcl_yscode ORDER BY srcl_seq), '')) AS CHAR) c FROM sjreqlist LEFT JOIN sjreqcodelist ON srcl_srlauto = srl_auto " &
                    "WHERE srl_saup = '01' AND srl_chart = '00000001' AND srl_dc = '0' GROUP BY srl_auto ORDER BY srl_auto").Rows.Cast(Of DataRow).Select(Function(r) CStr(r!c)).ToArray()
    End Function

    Private Function Sheet(number As String, name As String, Optional bigup As Boolean = False) As List(Of IDictionary(Of String, Object))
        Dim path = IO.Path.Combine(Docs, If(bigup, "근로복지공단비급여치료비청구_", "근로복지공단본인부담치료비청구_") & number & ".xlsx")
        ' Without a header row, MiniExcel keys each row's cells by column letter ("A", "B", …),
        ' and the tests index the cells that way.
        Return MiniExcel.Query(path, sheetName:=name).Cast(Of IDictionary(Of String, Object)).ToList()
    End Function

    ' 본인부담 on a shown statement: the claim, its items and the file, numbered by business and end date.
    <Fact>
    Public Sub ClaimExport()
        Dim f = Open()
        Calc(f, #2024-01-05#)
        Answer(DialogResult.OK)
        f.mnuSanjaeExport.PerformClick()
        Pump()
        Dim h = Rows(MainDb, "SELECT * FROM sjreqlist").Rows
        Assert.Equal(1, h.Count)
        ' The number is the end date 20240105 followed by a four-digit sequence. It is 0001 here
        ' because business 01 had no claim for that date yet.
        Assert.Equal("202401050001|01|2|00000001|0|홍길동|19800101|1|2|01|0|admin",
                     String.Join("|", {"number", "saup", "weibgu", "chart", "gubun", "suname", "birthday", "sex", "sjyuhyung", "kwamok", "dc", "inuser"}.Select(Function(c) h(0)("srl_" & c))))
        ' The leading 0 is srl_gubun. MED22 and MED23 are absent because items of 03/22 and 03/23
        ' are never claimed.
        Assert.Equal({"0202401050001:AA157,ALL3,BI1"}, Claims())
        Dim d = Rows(MainDb, "SELECT CONCAT_WS('/', srcl_hmcode, srcl_kumak, srcl_bonkumak, srcl_chungkumak, srcl_bontotal) c FROM sjreqcodelist ORDER BY srcl_seq").Rows
        ' The covered AA157 splits 10000 into 3000 and 7000, with 3000 again as the total. ALL3
        ' and BI1 get code 9901, and their full amount shows only in the first and last amount
        ' columns.
        Assert.Equal({"0101/10000/3000/7000/3000", "9901/2000/0/0/2000", "9901/30000/0/0/30000"}, d.Cast(Of DataRow).Select(Function(r) CStr(r!c)).ToArray())
        Assert.Equal("20240105|20240105|2|2|01|202401050001", String.Join("|", Sheet("202401050001", "일반항목")(2).Values))
        Dim x = Sheet("202401050001", "상세항목")
        ' Four rows come before the items, so AA157, ALL3 and BI1 sit at indexes 4 to 6.
        Assert.Equal(7, x.Count)
        Assert.Equal("0101|KAA157|초진진찰료|20240105|20240105|10000|1|1|10000|3000|7000|0|0|3000", String.Join("|", x(4).Values))
        Assert.Equal("9901|KBI1|비급여 1|20240105|20240105|30000|1|1|30000|0|0|0|30000|30000", String.Join("|", x(6).Values))
    End Sub

    ' 비급여 keeps only Gu 1/2/8/9 (BI1) and never 03/22-23 (MED23, Gu 2); a claim of the same kind over the period warns (other businesses and
    ' cancelled claims do not count); numbers run per business and end date, cancelled ones included; no items asks.
    <Fact>
    Public Sub ExportRules()
        ' The existing claims are business 02's kind-1 claim for the same chart and day, business
        ' 01's kind-0 claim 0005 for another chart on 2024-01-06, and business 01's cancelled
        ' kind-1 claim 0003 spanning January.
        Run(MainDb, "INSERT INTO sjreqlist (srl_number, srl_saup, srl_weibgu, srl_chart, srl_symd, srl_eymd, srl_gubun, srl_dc) VALUES
            ('202401050007','02','2','00000001','20240105','20240105','1','0'), ('202401060005','01','2','00000009','20240106','20240106','0','0'),
            ('202401050003','01','2','00000001','20240101','20240131','1','1');")
        Dim f = Open()
        Answer(DialogResult.OK)
        f.mnuSanjaeExport2.PerformClick()
        Assert.Equal({"환자내역을 조회 후 출력하세요.!!"}, Messages)
        Calc(f, #2024-01-05#)
        ' Click one finds no live kind-1 claim of business 01 and exports 0004, since the
        ' cancelled 0003 still counts; it is answered OK. Click two warns of the duplicate and No
        ' stops it. Click three warns again, Yes goes on, 0005 is written and the end is answered
        ' OK.
        Answer(DialogResult.OK, DialogResult.No, DialogResult.Yes, DialogResult.OK)
        f.mnuSanjaeExport2.PerformClick()
        f.mnuSanjaeExport2.PerformClick()
        f.mnuSanjaeExport2.PerformClick()
        Assert.Equal(2, Messages.Where(Function(m) m.StartsWith("해당기간과 중복으로")).Count)
        Calc(f, #2024-01-06#)
        ' 2024-01-06 has only a 03/22 drug, so the export asks before writing an empty claim. Yes
        ' goes on and OK closes the last message, which leaves the question second to last. The
        ' number is 0006 because chart 00000009's 0005 for that business and date counts too.
        Answer(DialogResult.Yes, DialogResult.OK)
        f.mnuSanjaeExport.PerformClick()
        Pump()
        Assert.StartsWith("상세항목이 없습니다.!!", Messages(Messages.Count - 2))
        Assert.Equal({"1202401050004:BI1", "1202401050005:BI1", "0202401060006:"}, Claims())
        Assert.Equal("KBI1", Sheet("202401050004", "상세항목", True).Single(Function(r) r("A") & "" = "9901")("B"))
        ' A file without items keeps only the four rows that come before the items.
        Assert.Equal(4, Sheet("202401060006", "상세항목").Count)
    End Sub

    ' A click on a row of the grid at its place on screen (headers and rows 20 px, columns 60 px).
    Private Sub ClickRow(spr As FarPoint.Win.Spread.FpSpread, row As Integer, Optional button As MouseButtons = MouseButtons.Left)
        ' y lands 5 px into the wanted row below the header rows; for example, row 1 under one
        ' header row is at 20 + 20 + 5 = 45. OnMouseClick is protected, so it is reached through
        ' CallPrivate.
        CallPrivate(spr, "OnMouseClick", New MouseEventArgs(button, 1, 5, 20 * spr.ActiveSheet.ColumnHeader.RowCount + 20 * row + 5, 0))
    End Sub

    ' 청구 리스트: the business's outpatient claims ending in the dates, a claim's items, its file from the stored rows, the delete.
    <Fact>
    Public Sub ClaimList()
        ' Only claims 1 and 2 qualify: 3 has srl_weibgu 1, 4 belongs to business 02, 5 is
        ' cancelled and 6 ends in February. Claim 2 is the one with two items.
        Run(MainDb, "INSERT INTO sjreqlist (srl_auto, srl_number, srl_saup, srl_weibgu, srl_chart, srl_yuhyung, srl_symd, srl_eymd, srl_gubun, srl_suname, srl_birthday, srl_sex, srl_sjyuhyung, srl_kwamok, srl_dc) VALUES
            (1,'202401100001','01','2','00000001','05','20240110','20240110','0','홍길동','19800101','1','2','01','0'),
            (2,'202401050001','01','2','00000002','05','20240105','20240105','1','김산재','19900202','2','2','01','0'),
            (3,'202401050002','01','1','00000003','05','20240101','20240105','0','박입원','19700303','1','2','01','0'),
            (4,'202401050001','02','2','00000004','05','20240105','20240105','0','이사업','19600404','1','2','01','0'),
            (5,'202401050003','01','2','00000005','05','20240105','20240105','0','최취소','19500505','1','2','01','1'),
            (6,'202402010001','01','2','00000006','05','20240201','20240201','0','정이월','19400606','1','2','01','0');
            INSERT INTO sjreqcodelist (srcl_srlauto, srcl_seq, srcl_hmcode, srcl_yscode, srcl_ycode, srcl_ysname, srcl_symd, srcl_eymd, srcl_gu, srcl_danga, srcl_ilto, srcl_haesu, srcl_chongto, srcl_kumak, srcl_bonkumak, srcl_chungkumak, srcl_allkumak, srcl_bigupkumak, srcl_bontotal, srcl_hanbang, srcl_dc) VALUES
            (2,1,'9901','BI1','KBI1','비급여 1','20240105','20240105','1',12500,1.5,0,2,37500,0,0,0,37500,37500,'','0'),
            (2,2,'9901','BI2','','비급여 2','20240105','20240105','2',1000,1,0,1,1000,0,0,0,1000,1000,'','0');")
        Dim f = Open()
        f.mnuSanjaeList.PerformClick()
        Dim l = Application.OpenForms.OfType(Of belteMex.frmSjReqList).Single()
        Assert.Equal("01 사업자", l.cmbSaup.Text)
        l.RadioButton1.Checked = True
        ' A start date after the end date stops the search with a message.
        l.dtpSymd.Value = #2024-01-06# : l.dtpEymd.Value = #2024-01-05#
        Answer(DialogResult.OK)
        l.btnSeek.PerformClick()
        Pump()
        Assert.Contains("시작일자가 종료일자보다 큽니다.!!", Messages)
        l.dtpSymd.Value = #2024-01-01# : l.dtpEymd.Value = #2024-01-31#
        l.btnSeek.PerformClick()
        Dim s = l.sprList.ActiveSheet
        Assert.Equal({"202401050001", "202401100001"}, Enumerable.Range(0, s.RowCount).Select(Function(r) CStr(s.Cells(r, 0).Value)).ToArray())
        ' Clicking row 0 loads claim 2's items, formatted for display, e.g. 12500 as "12,500" and
        ' 1.5 as "1.50".
        ClickRow(l.sprList, 0)
        Dim c = l.sprCodeList.ActiveSheet
        Assert.Equal(2, c.RowCount)
        Assert.Equal({"BI1", "12,500", "1.50", "37,500"}, {c.Cells(0, 0).Value, c.Cells(0, 4).Value, c.Cells(0, 5).Value, c.Cells(0, 7).Value})
        Answer(DialogResult.OK)
        l.mnuExcel.PerformClick()
        Pump()
        ' The file is rebuilt from the stored rows. Claim 2 has srl_gubun 1, so the 비급여 file is
        ' read, with its items starting at index 4.
        Dim x = Sheet("202401050001", "상세항목", True)
        Assert.Equal({"9901", "KBI1", "37500"}, {x(4)("A"), x(4)("B"), x(4)("I") & ""})
        Assert.Equal("BI2", x(5)("B"))
        ' The menu acts on the row right-clicked, not the one clicked before.
        ClickRow(l.sprList, 1, MouseButtons.Right)
        Answer(DialogResult.Yes)
        l.mnuDelete.PerformClick()
        Pump()
        Dim d = Rows(MainDb, "SELECT srl_dc, srl_dcuser, srl_dcdate FROM sjreqlist WHERE srl_auto = 1").Rows(0)
        ' Deleting claim 1 marks it cancelled rather than removing the row, and stores admin from
        ' User() and a 14-character srl_dcdate.
        Assert.Equal({"1", "admin", 14}, {d!srl_dc, d!srl_dcuser, CStr(d!srl_dcdate).Length})
        Assert.Equal({"202401050001"}, Enumerable.Range(0, s.RowCount).Select(Function(r) CStr(s.Cells(r, 0).Value)).ToArray())
        ' The list is searched again without claim 1, and the items grid is emptied.
        Assert.Equal(0, c.RowCount)
        l.btnExit.PerformClick()
        Assert.Empty(Application.OpenForms.OfType(Of belteMex.frmSjReqList))
    End Sub
End Class
