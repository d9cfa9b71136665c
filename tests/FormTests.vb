Imports FarPoint.Win.Spread
Imports pelnodexModCommon
Imports belteMex

' The statement form's jobs, run through the form as clsAccountDetail opens it.
Public Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' Captured once per test so the dates seeded in the constructor match the current-date lists
    ''' the form builds.
    ''' </summary>
    Private ReadOnly today As String = Format(Now, "yyyyMMdd")
    ''' <summary>
    ''' Timers started by PickLater are kept here so Dispose can stop any that are still waiting for
    ''' a dialog.
    ''' </summary>
    Private ReadOnly timers As New List(Of Timer)

    ' 홍길동 (inpatient, discharge planned today), 박퇴원 (business 02, discharged today), 이외래 (outpatient, visits 2024-03-04/05, two insurance types).
    Public Sub New()
        TestHost.Reset()
        ' The two it rows carry today in their date columns so they land in the lists the form
        ' builds for the current date.
        Run(MainDb, "INSERT INTO doctor VALUES ('01','01','김내과','01','L-1','20000101',''), ('02','03','박정형','05','L-2','20000101',''), ('01','04','최한의','80','H-1','20000101','');
            INSERT INTO wj VALUES ('00000001','홍길동','8001011234567','19800101','1','1',''), ('00000004','이외래','0107074234567','20010707','2','1','');
            INSERT INTO bh VALUES ('00000001','01','20230101'), ('00000004','07','20230101'), ('00000004','01','20240301');
            INSERT INTO codemyung VALUES ('유형','01','건강보험'), ('유형','07','자동차보험');
            INSERT INTO it (it_chart, it_ibymd, it_fymd, it_teymd, it_etc17, it_tedaegi, it_gubun, it_suname, it_sex, it_birthday, it_jinchal, it_bscode, it_incert, it_upcert) VALUES
              ('00000001','20240301','20240301','','" & today & "','2','2','홍길동','1','19800101','01','001030101','admin',''),
              ('00000003','20240302','20240302','" & today & "','" & today & "','3','2','박퇴원','1','19620303','03','002050202','admin','admin');
            INSERT INTO ich (ch_itauto, ch_chart, ch_ibymd, ch_saup, ch_yuhyung, ch_startymd, ch_endymd, ch_jabo, ch_kwamok) VALUES
              (1,'00000001','20240301','01','01','20240301','','0','01'), (2,'00000003','20240302','02','01','20240302','','0','05');
            INSERT INTO disease (ds_chart, ds_code, ds_myung, ds_part, ds_symd, ds_eymd, ds_dc) VALUES ('00000004','J06','급성 상기도감염','1','20240304','','0');")
        ' The outpatient's visits are in March month tables copied from the templates: two jr
        ' visit rows and three jy items of 10,000 + 20,000 + 3,000 = 33,000, where the 20,000 item
        ' is the one later reported as non-covered.
        Run(Prefix & "_jinryo01", "CREATE TABLE jr202403 LIKE jr_template; CREATE TABLE jy202403 LIKE jy_template;
            INSERT INTO jr202403 (jr_auto, jr_weibgu, jr_chart, jr_yuhyung, jr_jinchal, jr_ymd, jr_kwamok, jr_dc) VALUES (1,'2','00000004','01','01','20240304','01','0'), (2,'2','00000004','01','01','20240305','01','0');
            INSERT INTO jy202403 (jy_jrauto, jy_saup, jy_weibgu, jy_chart, jy_yuhyung, jy_jinchal, jy_ymd, jy_dc, jy_yscode, jy_myung, jy_hcode, jy_mcode, jy_gu, jy_danga, jy_ilto, jy_haesu, jy_chongto) VALUES
              (1,'01','2','00000004','01','01','20240304','0','AA157','초진진찰료','01','01','',10000,1,0,1), (1,'01','2','00000004','01','01','20240304','0','BI2','비급여 2','18','01','2',20000,1,0,1),
              (2,'01','2','00000004','01','01','20240305','0','LAB1','일반혈액검사','09','01','',3000,1,0,1);")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Timers are stopped first so no pending tick answers a dialog while the forms are
        ' closing.
        timers.ForEach(Sub(t) t.Stop())
        ' ToList copies the open forms because closing a form changes Application.OpenForms during
        ' the loop; closing every top-level form means the next test starts with none open.
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.TopLevel).ToList()
            f.Close()
        Next
        Pump()
    End Sub

    Private Shared Function Cell(sheet As SheetView, row As Integer, tag As String) As String
        ' The column is found by its key instead of by position, so a change in column order does
        ' not break the lookups.
        Return sheet.Cells(row, sheet.Columns(tag).Index).Text
    End Function

    ' A mouse click / double click on the list at (row, col); row -1 is the header.
    Private Shared Sub Mouse(g As FpSpread, kind As String, row As Integer, col As Integer, Optional b As MouseButtons = MouseButtons.Left)
        ' x is the summed width of the columns left of col plus 5, which lands just inside col; y
        ' is 25 + row * 20, so row -1 gives 5 (the header), row 0 gives 25 and row 1 gives 45.
        Dim x As Integer = Enumerable.Range(0, col).Sum(Function(c) CInt(g.ActiveSheet.Columns(c).Width)) + 5
        ' kind names a non-public FpSpread handler such as OnMouseClick, and reflection calls it
        ' so the event reaches the control without real mouse input.
        GetType(FpSpread).GetMethod(kind, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New MouseEventArgs(b, 1, x, 25 + row * 20, 0)})
        Pump()
    End Sub

    Private Shared Sub Enter(f As frmAccountDetail, chart As String)
        f.txtSChart.Text = chart
        ' The private KeyDown handler is called by reflection with Enter, so the lookup runs as it
        ' would from the keyboard.
        CallPrivate(f, "txtSChart_KeyDown", f.txtSChart, New KeyEventArgs(Keys.Enter))
        Pump()
    End Sub

    ' Answers the next dialogs of type formType (the search dialog or the type picker) from a timer, one row each:
    ' picks that row as a double click would, or -1 closes the dialog as Esc does.
    Private Sub PickLater(formType As String, ParamArray rows() As Integer)
        ' done holds each dialog already answered, so no instance is handled twice and done.Count
        ' indexes the rows entry for the next dialog.
        Dim t As New Timer With {.Interval = 100}, done As New List(Of Form)
        timers.Add(t)
        AddHandler t.Tick, Sub()
                               Dim d = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.GetType().Name = formType AndAlso x.Visible AndAlso Not done.Contains(x))
                               Dim g = d?.Controls.OfType(Of DataGridView).First()
                               ' The tick waits until a matching dialog has a grid with more than
                               ' rows(done.Count) rows; a -1 entry always passes this check,
                               ' because RowCount is never at or below -1.
                               If g Is Nothing OrElse g.RowCount <= rows(done.Count) Then Exit Sub
                               done.Add(d)
                               ' The timer stops after its last entry, so later dialogs of the
                               ' same type are left for other timers or the test.
                               If done.Count = rows.Length Then t.Stop()
                               ' A negative entry cancels the dialog instead of picking from it.
                               ' For example, rows (-1, 0) cancel the first frmSeek and pick row 0
                               ' in the second.
                               If rows(done.Count - 1) < 0 Then d.DialogResult = DialogResult.Cancel : Exit Sub
                               ' The row is made current before the private Pick method runs,
                               ' because Pick takes whatever row is current, as a double click
                               ' would.
                               g.CurrentCell = g.Rows(rows(done.Count - 1)).Cells(0)
                               d.GetType().GetMethod("Pick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d, Nothing)
                           End Sub
        t.Start()
    End Sub

    <Fact>
    Public Sub OpeningChecksThePermissionThenShowsBusinessesListAndLogsAccess()
        ' With the permission check on and no userauth row yet, the load is refused with a message
        ' and no form opens; the row inserted below grants access.
        modCommon.BaseListR.공통항목.프로그램권한체크 = True
        Answer(DialogResult.OK)
        Call New clsAccountDetail().accountDetailLoad(modCommon.myCon, modCommon.WSREC, modCommon.WKSREC, User())
        Assert.Contains("[진료내역출력] 사용 권한이 없습니다.", Messages)
        Assert.Empty(Application.OpenForms.OfType(Of frmAccountDetail))
        Run(MainDb, "INSERT INTO userauth VALUES ('admin','진료내역출력',1)")
        Dim f = OpenForm()
        Assert.Equal({"01 사업자", "02 사업자"}, f.cmbSaup.Items.Cast(Of Object).Select(Function(o) o.ToString()))
        ' The form opens on the inpatient list, where the admission seeded with today's date is
        ' the first row.
        Assert.Equal("홍길동", Cell(f.sprSeek.ActiveSheet, 0, "수진자명"))
        Dim log = Rows(MainDb, "SELECT ll_id, ll_program, ll_outdate FROM loginlog").Rows
        ' Opening logs an access row with an empty ll_outdate; the exit test checks that closing
        ' the form fills it in.
        Assert.Equal({"admin", "진료비세부내역서", ""}, log(0).ItemArray)
    End Sub

    <Fact>
    Public Sub PtResultShowSaysWhenThereAreNoRecordsElseShowsThem()
        Answer(DialogResult.OK)
        ' The chart has no ptlist row in March yet, so this call only reports that and opens
        ' nothing.
        Call New clsAccountDetail().ptResultShow(modCommon.myCon, modCommon.WSREC, modCommon.WKSREC, User(), "00000001", "20240301", "20240331")
        Assert.Contains("해당 환자의 물리치료 기록이 없습니다.", Messages)
        Run(MainDb, "INSERT INTO ptlist (pl_chauto, pl_ymd, pl_dc, pl_chart, pl_name, pl_user) VALUES (1,'20240305','0','00000001','온열치료','정치료')")
        ' With one record inside 2024-03-01..2024-03-31, the same call now opens frmPtResultList
        ' with a one-row grid.
        Call New clsAccountDetail().ptResultShow(modCommon.myCon, modCommon.WSREC, modCommon.WKSREC, User(), "00000001", "20240301", "20240331")
        Dim pt = Application.OpenForms.OfType(Of frmPtResultList).Single()
        Assert.Equal(1, pt.Controls.OfType(Of DataGridView).Single().RowCount)
    End Sub

    <Fact>
    Public Sub ListTabsShowTheirRowsAndListReloadsForTheDate()
        ' The detaillist row is dated 20240305, so it appears only in lists built for that date.
        Run(MainDb, "INSERT INTO detaillist (dl_auto, dl_saup, dl_weibgu, dl_chart, dl_yuhyung, dl_ymd, dl_fymd, dl_lymd, dl_suname, dl_dc, dl_indate) VALUES (1,'01','1','00000001','01','20240305','20240301','20240305','홍길동','0','20240305090000')")
        Dim f = OpenForm()
        f.stabList.SelectedTabIndex = 1
        ' Tab 1 shows the admission whose discharge is dated today.
        Assert.Equal("박퇴원", Cell(f.sprSeek.ActiveSheet, 0, "수진자명"))
        f.DateInput.Value = #2024-03-05#
        f.stabList.SelectedTabIndex = 2
        ' After the date changes to 2024-03-05, tab 2 shows the row's dl_fymd 20240301 formatted
        ' as 2024-03-01.
        Assert.Equal("2024-03-01", Cell(f.sprSeek.ActiveSheet, 0, "청구시작일"))
        f.stabList.SelectedTabIndex = 3
        Assert.Equal("1", Cell(f.sprSeek.ActiveSheet, 0, "Auto"))
        ' Moving the date to 2024-04-01 and reloading empties the tab-3 list, and switching back
        ' to tab 2 shows no row for that date either.
        f.DateInput.Value = #2024-04-01#
        f.cmdList.PerformClick()
        Assert.Equal(0, f.sprSeek.ActiveSheet.RowCount)
        f.stabList.SelectedTabIndex = 2
        Assert.Equal(0, f.sprSeek.ActiveSheet.RowCount)
    End Sub

    <Fact>
    Public Sub EnterOnAChartLooksUpTheRegistrationOrTheAdmission()
        Dim f = OpenForm()
        f.optWe.Checked = True
        f.StartDatePicker.Value = #2024-03-04#
        ' The outpatient has two insurance types valid on 2024-03-04, so the type picker opens;
        ' picking row 1 gives type 07.
        PickLater("frmYuhyungList", 1)
        ' Only "4" is typed, and the lookup pads it to the eight-digit chart 00000004.
        Enter(f, "4")
        Assert.Equal({"00000004", "07"}, {f.txtSChart.Text, f.txtSYuhyung.Text})
        Answer(DialogResult.OK)
        Enter(f, "99")
        Assert.Contains("등록된 차트번호가 없습니다", Messages)
        ' In inpatient mode the lookup takes the type and the start date 2024-03-01 from the
        ' admission, while the end date set here stays 2024-03-05.
        f.optIb.Checked = True
        f.EndDatePicker.Value = #2024-03-05#
        Enter(f, "1")
        Assert.Equal({"00000001", "01", "2024-03-01", "2024-03-05"}, {f.txtSChart.Text, f.txtSYuhyung.Text, f.StartDatePicker.Text, f.EndDatePicker.Text})
    End Sub

    <Fact>
    Public Sub SearchDialogAndPickerFillTheSearchPanel()
        Dim f = OpenForm()
        f.optWe.Checked = True
        f.StartDatePicker.Value = #2024-03-04#
        ' Both answers are queued before the click so the timers can answer each dialog as it
        ' appears: row 0 in the search dialog, then row 1 in the type picker.
        PickLater("frmSeek", 0)
        PickLater("frmYuhyungList", 1)
        f.cmdInjuk.PerformClick()
        Pump()
        Assert.Equal({"00000004", "07"}, {f.txtSChart.Text, f.txtSYuhyung.Text})
        f.optIb.Checked = True
        PickLater("frmSeek", 0)
        ' Double-clicking the chart box also opens the search dialog; in inpatient mode no type
        ' picker follows, and the admission date fills txtSIbymd.
        CallPrivate(f, "txtSChart_DoubleClick", f.txtSChart, EventArgs.Empty)
        Pump()
        Assert.Equal({"00000001", "01", "2024-03-01"}, {f.txtSChart.Text, f.txtSYuhyung.Text, f.txtSIbymd.Text})
    End Sub

    <Fact>
    Public Sub DoubleClickOnAListRowLoadsItIntoTheSearchPanel()
        ' The detaillist row is dated today so it shows in the tab-3 list, with a start of
        ' 20240302 and an end of 20240310.
        Run(MainDb, "INSERT INTO detaillist (dl_auto, dl_saup, dl_weibgu, dl_chart, dl_yuhyung, dl_ymd, dl_fymd, dl_lymd, dl_suname, dl_dc) VALUES (1,'01','1','00000003','01','" & today & "','20240302','20240310','박퇴원','0');
            INSERT INTO detailitemlist (dil_dlauto, dil_ilsu) VALUES (1, 1);")
        Dim f = OpenForm()
        ' Double-clicking row 0 of the opening inpatient list loads that admission into the search
        ' panel.
        Mouse(f.sprSeek, "OnMouseDoubleClick", 0, 0)
        Assert.Equal({"00000001", "01", "2024-03-01"}, {f.txtSChart.Text, f.txtSYuhyung.Text, f.StartDatePicker.Text})
        f.stabList.SelectedTabIndex = 3
        ' On tab 3 the same double click loads the saved statement's chart and its own start and
        ' end dates instead.
        Mouse(f.sprSeek, "OnMouseDoubleClick", 0, 0)
        Assert.Equal({"00000003", "2024-03-02", "2024-03-10"}, {f.txtSChart.Text, f.StartDatePicker.Text, f.EndDatePicker.Text})
    End Sub

    <Fact>
    Public Sub LookupsSayWhenNothingIsRegistered()
        Dim f = OpenForm()
        f.optWe.Checked = True
        ' No bh row starts before 2022-01-01, so the type lookup finds nothing, shows a message
        ' and leaves type 01 in the box.
        f.StartDatePicker.Value = #2022-01-01#
        ' Two answers are queued, one for each message this test expects.
        Answer(DialogResult.OK, DialogResult.OK)
        Enter(f, "4")
        Assert.Equal({"보험유형이 없습니다.!!", "01"}, {Messages.Single(), f.txtSYuhyung.Text})
        f.optIb.Checked = True
        ' Chart 00000004 has no admission, so the inpatient lookup refuses it with the second
        ' message.
        Enter(f, "4")
        Assert.Equal("입퇴원등록된 자료가 아닙니다.확인하세요.", Messages(1))
    End Sub

    <Fact>
    Public Sub InpatientSearchFallsBackToAllAdmissionsAndStartsAtTheCoveragePeriod()
        ' With 영수증기간.사용 on, the start date comes from the coverage row's ch_startymd 20240310
        ' instead of the admission date 20240302.
        modCommon.BaseListR.영수증기간.사용 = True
        Run(MainDb, "INSERT INTO ich (ch_chart, ch_ibymd, ch_saup, ch_yuhyung, ch_startymd, ch_jabo) VALUES ('00000003','20240302','02','01','20240310','0')")
        Dim f = OpenForm()
        ' Cancelling the first search dialog leads to a second dialog over all admissions, where
        ' row 0 is picked.
        PickLater("frmSeek", -1, 0)
        f.cmdInjuk.PerformClick()
        Pump()
        Assert.Equal({"00000003", "2024-03-02", "2024-03-10"}, {f.txtSChart.Text, f.txtSIbymd.Text, f.StartDatePicker.Text})
    End Sub

    ''' <summary>
    ''' This fills a valid outpatient request for chart 00000004, type 01, over
    ''' 2024-03-04..2024-03-05, then returns the statement sheet that cmdStart builds.
    ''' </summary>
    Private Function Calculate(f As frmAccountDetail, Optional days As Boolean = False) As SheetView
        f.optWe.Checked = True
        f.optYangbang.Checked = True
        f.chkDaysPrint.Checked = days
        f.txtSChart.Text = "00000004" : f.txtSYuhyung.Text = "01"
        f.StartDatePicker.Value = #2024-03-04# : f.EndDatePicker.Value = #2024-03-05#
        f.cmdStart.PerformClick()
        Return f.NaeyorkSpread.ActiveSheet
    End Function

    <Fact>
    Public Sub CalculateShowsTheStatement()
        Dim f = OpenForm()
        Dim s = Calculate(f)
        ' Two visit days give a visit count of 2, and the resident number is masked after its
        ' seventh character.
        Assert.Equal({"00000004", "이외래", "010707-4******", "2", "2024-03-04 ~ 2024-03-05"}, {f.txtChart.Text, f.txtSuname.Text, f.txtJumin.Text, f.txtJinilsu.Text, f.txtGigan.Text})
        ' The total of 33,000 is the sum of the three items; 20,000 is the non-covered item, and
        ' the remaining figures split the total as 23,900 + 9,100.
        Assert.Equal({"33,000", "23,900", "9,100", "20,000"}, {f.txtChong.Text, f.txtBon.Text, f.txtChung.Text, f.txtBigup.Text})
        Assert.Equal("J06", Cell(f.SkSpread.ActiveSheet, 0, "코드"))
        ' Twelve rows follow from one group per item type plus subtotal rows and three closing
        ' rows, as the cell checks below show.
        Assert.Equal(12, s.RowCount)
        Assert.Contains("01 진  찰  료", Cell(s, 0, "코드"))
        Assert.Equal({"AA157", "10,000"}, {Cell(s, 1, "코드"), Cell(s, 1, "금액")})
        Assert.Contains("소    계", s.Cells(2, 0).Text)
        ' The three closing rows are told apart by their marks in column 23, and column 7 holds
        ' the 33,000 total on the first and third of them.
        Assert.Equal({"X", "Y", "Y"}, {s.Cells(9, 23).Text, s.Cells(10, 23).Text, s.Cells(11, 23).Text})
        Assert.Equal({"33,000", "", "33,000"}, {s.Cells(9, 7).Text, s.Cells(10, 7).Text, s.Cells(11, 7).Text})
    End Sub

    <Fact>
    Public Sub CalculateRefusesWrongInput()
        Dim f = OpenForm()
        ' Each case breaks one check on otherwise valid input, and the expected messages follow
        ' the same order: no business, no chart, no type, start after end, start before
        ' 1990-01-01, end more than two years ahead, both kinds for an outpatient, and a chart
        ' with no outpatient visits.
        Dim cases As New List(Of Action) From {
            Sub() f.cmbSaup.SelectedIndex = -1,
            Sub() f.txtSChart.Text = "",
            Sub() f.txtSYuhyung.Text = "",
            Sub() f.StartDatePicker.Value = #2024-03-06#,
            Sub() f.StartDatePicker.Value = #1989-12-31#,
            Sub() f.EndDatePicker.Value = Now.AddYears(2).AddDays(1),
            Sub() f.optAll.Checked = True,
            Sub() f.txtSChart.Text = "00000001"}
        For Each c In cases
            ' The inputs are restored before each case so that only its one change applies.
            f.cmbSaup.SelectedIndex = 0
            f.txtSChart.Text = "00000004" : f.txtSYuhyung.Text = "01"
            f.StartDatePicker.Value = #2024-03-04# : f.EndDatePicker.Value = #2024-03-05#
            f.optWe.Checked = True : f.optYangbang.Checked = True
            c()
            Answer(DialogResult.OK)
            f.cmdStart.PerformClick()
            Pump()
        Next
        Assert.Equal({"사업자를 선택하세요.!!", "차트번호를 입력하세요.!!", "보험유형을 입력하세요.!!", "시작일자가 종료일자보다 큽니다.!!",
                      "시작일자가 1990년 1월 1일 이전입니다.!!", "종료일자가 현재일자이후 2년경과되었습니다.!!", "외래인 경우 양방이나 한방을 선택하여야 합니다.", "해당 기간에 진료내역이 없습니다.!!"}, Messages)
        ' No case gets past the checks, so the statement header stays empty.
        Assert.Equal("", f.txtChart.Text)
    End Sub

    <Fact>
    Public Sub DaysPrintKeepsOneStatementPerVisitDay()
        Dim f = OpenForm()
        ' With days print on, saving writes one detaillist row per visit day, so dl_fymd holds
        ' 20240304 and 20240305.
        Calculate(f, True)
        f.cmdSave.PerformClick()
        Pump()
        Assert.Equal({"20240304", "20240305"}, Rows(MainDb, "SELECT dl_fymd FROM detaillist ORDER BY dl_fymd").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
    End Sub

    <Fact>
    Public Sub ResultTabsListTheChartsRecordsBetweenTheDates()
        ' Each of the ten result sources gets one row for chart 00000001 in March; the second
        ' wardvital row, dated 20240401, falls outside the range checked below.
        Run(MainDb, "CREATE TABLE la202403 LIKE la_template; INSERT INTO la202403 (la_key, la_dc, la_name) VALUES ('L0101000000010000001202403050000', '0', 'WBC');
            INSERT INTO xraylist VALUES ('00000001','20240305','흉부','');
            INSERT INTO breport (bre_ymd, bre_dc, bre_chart, bre_name) VALUES ('20240305','0','00000001','흉부');
            INSERT INTO ptlist (pl_chauto, pl_ymd, pl_dc, pl_chart, pl_name) VALUES (1,'20240305','0','00000001','온열');
            INSERT INTO wardns VALUES ('00000001','20240305','0900','','');
            INSERT INTO wardvital (vt_chart, vt_ymd) VALUES ('00000001','20240305'), ('00000001','20240401');
            INSERT INTO wardntp VALUES ('00000001','20240305','0900','','');
            INSERT INTO wardntpr VALUES ('00000001','20240305','0900','','');
            INSERT INTO wardacting VALUES ('00000001','20240305','01','0900','',''), ('00000001','20240305','02','0900','','');
            INSERT INTO fd (fd_chart, fd_ymd, fd_saup) VALUES ('00000001','20240305','01');")
        Dim f = OpenForm()
        f.stabNaeyork.SelectedTabIndex = 4
        ' With no chart entered, selecting a result tab is refused and the selection stays on tab
        ' 0.
        Assert.Equal(0, f.stabNaeyork.SelectedTabIndex)
        f.txtSChart.Text = "1"
        f.StartDatePicker.Value = #2024-03-01# : f.EndDatePicker.Value = #2024-03-31#
        Dim panels = {f.NaeyorkPanel1, f.NaeyorkPanel2, f.NaeyorkPanel3, f.NaeyorkPanel4, f.NaeyorkPanel5, f.NaeyorkPanel6, f.NaeyorkPanel7, f.NaeyorkPanel8, f.NaeyorkPanel9, f.NaeyorkPanel10}
        For i As Integer = 1 To 10
            f.stabNaeyork.SelectedTabIndex = i
            ' Each tab i embeds a form in panel i, and its grid should hold exactly one row for
            ' the chart and dates set above.
            Assert.Equal(1, panels(i - 1).Controls.OfType(Of Form).Single().Controls.OfType(Of DataGridView).Single().RowCount)
        Next
    End Sub

    Private Shared Sub MenuClick(f As frmAccountDetail, text As String)
        ' The menu's strip sits in the private _menu field of ContextMenuBar, so reflection reads
        ' it in order to click its items.
        Dim m As ContextMenuStrip = GetType(DevComponents.DotNetBar.ContextMenuBar).GetField("_menu", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f.NaeyorkContextMenuBar)
        m.Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = text).PerformClick()
        Pump()
    End Sub

    <Fact>
    Public Sub DischargeMovesTheRowToTheDischargedListAndCancelMovesItBack()
        ' A third inpatient with a discharge planned for today is added, so the list has two rows
        ' to choose from.
        Run(MainDb, "INSERT INTO it (it_chart, it_ibymd, it_fymd, it_teymd, it_etc17, it_tedaegi, it_gubun, it_suname, it_bscode) VALUES ('00000005','20240303','20240303','','" & today & "','2','2','최예정','003010101');
            INSERT INTO ich (ch_itauto, ch_chart, ch_ibymd, ch_saup, ch_yuhyung, ch_startymd, ch_endymd, ch_jabo) VALUES (3,'00000005','20240303','01','01','20240303','','0');")
        Dim f = OpenForm()
        ' The menu acts on the row right-clicked, not on the active first row.
        Mouse(f.sprSeek, "OnMouseClick", 1, 0, MouseButtons.Right)
        MenuClick(f, "퇴원처리")
        ' Discharging row 1 removes the added patient and leaves the first inpatient at row 0.
        Assert.Equal("홍길동", Cell(f.sprSeek.ActiveSheet, 0, "수진자명"))
        Mouse(f.sprSeek, "OnMouseClick", 0, 0, MouseButtons.Right)
        MenuClick(f, "퇴원처리")
        Assert.Equal(0, f.sprSeek.ActiveSheet.RowCount)
        f.stabList.SelectedTabIndex = 1
        ' The discharged list now shows that patient with admin as the user who discharged them.
        Assert.Equal({"홍길동", "admin"}, {Cell(f.sprSeek.ActiveSheet, 0, "수진자명"), Cell(f.sprSeek.ActiveSheet, 0, "사용자")})
        Mouse(f.sprSeek, "OnMouseClick", 0, 0, MouseButtons.Right)
        MenuClick(f, "퇴원취소")
        ' Cancelling the discharge removes the row from this list, so the patient discharged in
        ' the seed data is first again.
        Assert.Equal("박퇴원", Cell(f.sprSeek.ActiveSheet, 0, "수진자명"))
        f.stabList.SelectedTabIndex = 0
        Assert.Equal("홍길동", Cell(f.sprSeek.ActiveSheet, 0, "수진자명"))
    End Sub

    <Fact>
    Public Sub ViewerButtonNeedsSetup153AndThePermissionAndOpensTheViewer()
        modCommon.WSREC.Setup153 = "Y"
        Dim f = OpenForm()
        ' Setup153 set to "Y" is not enough on its own, so the button stays hidden until the
        ' permission row exists; the form is reopened to check again.
        Assert.False(f.btnViewer.Visible)
        f.Close()
        Pump()
        Run(MainDb, "INSERT INTO userauth VALUES ('admin','의무기록출력',1)")
        f = OpenForm()
        Assert.True(f.btnViewer.Visible)
        Calculate(f)
        f.btnViewer.PerformClick()
        ' The viewer opens with the calculated chart in its title.
        Assert.Contains("00000004", Application.OpenForms.Cast(Of Form).Single(Function(x) x.Name = "frmEMRViewer").Text)
    End Sub

    <Fact>
    Public Sub OptionTogglesAndTheSaved양한방Default()
        modCommon.WSREC.HanbangYn = True
        Dim f = OpenForm()
        f.optWe.Checked = True
        ' Choosing outpatient shows the days-print box and selects 양방 by default.
        Assert.Equal({True, True}, {f.chkDaysPrint.Visible, f.optYangbang.Checked})
        f.optIb.Checked = True
        ' Choosing inpatient hides the box and selects both kinds.
        Assert.Equal({False, True}, {f.chkDaysPrint.Visible, f.optAll.Checked})
        f.optHanbang.Checked = True
        ' Choosing 한방 narrows the business list to business 01.
        Assert.Equal({"01 사업자"}, f.cmbSaup.Items.Cast(Of Object).Select(Function(o) o.ToString()))
        ' Choosing setup entry 2 before closing saves 한방 as the default, so the reopened form
        ' starts with it.
        f.cmbSetup.SelectedIndex = 2
        f.Close()
        Pump()
        f = OpenForm()
        Dim saved = f.optHanbang.Checked
        ' The saved state is read before cmbSetup is moved back to index 0.
        f.cmbSetup.SelectedIndex = 0
        Assert.True(saved)
    End Sub

    <Fact>
    Public Sub HeaderClickSortsAndItsSearchBoxesSeek()
        Run(MainDb, "INSERT INTO it (it_chart, it_ibymd, it_etc17, it_tedaegi, it_suname, it_bscode) VALUES ('00000005','20240303','" & today & "','2','김환자','003010101');
            INSERT INTO ich (ch_chart, ch_ibymd, ch_saup, ch_yuhyung, ch_startymd, ch_jabo) VALUES ('00000005','20240303','01','01','20240303','0');")
        Dim f = OpenForm()
        ' A left click on the header of column 2 sorts the list by that column, which puts the
        ' added patient ahead of the first inpatient.
        Mouse(f.sprSeek, "OnMouseClick", -1, 2)
        Assert.Equal({"김환자", "홍길동"}, {Cell(f.sprSeek.ActiveSheet, 0, "수진자명"), Cell(f.sprSeek.ActiveSheet, 1, "수진자명")})
        ' A right click on a header shows that column's search box, and right-clicking another
        ' header swaps it for that column's box.
        Mouse(f.sprSeek, "OnMouseClick", -1, 0, MouseButtons.Right)
        Assert.True(f.txtsearchChart.Visible)
        Mouse(f.sprSeek, "OnMouseClick", -1, 2, MouseButtons.Right)
        Assert.Equal({False, True}, {f.txtsearchChart.Visible, f.txtsearchSuname.Visible})
        f.txtsearchSuname.Text = "홍"
        CallPrivate(f, "txtsearchSuname_KeyDown", f.txtsearchSuname, New KeyEventArgs(Keys.Enter))
        ' Enter in the name box moves the active row to the first match, which is row 1 after the
        ' sort.
        Assert.Equal(1, f.sprSeek.ActiveSheet.ActiveRowIndex)
    End Sub

    <Fact>
    Public Sub CancelClearsTheStatementAndTheSearchPanel()
        Dim f = OpenForm()
        Calculate(f)
        f.cmdCancel.PerformClick()
        ' Cancel clears the statement and the search fields and resets the start date to today.
        Assert.Equal({"", "", "", Format(Now, "yyyy-MM-dd")}, {f.txtChart.Text, f.txtSChart.Text, f.txtSYuhyung.Text, f.StartDatePicker.Text})
        Assert.Equal(0, f.NaeyorkSpread.ActiveSheet.RowCount)
    End Sub

    <Fact>
    Public Sub ExitClosesTheFormAndStampsTheLogout()
        OpenForm().cmdExit.PerformClick()
        Pump()
        Assert.Empty(Application.OpenForms.OfType(Of frmAccountDetail))
        ' Exiting fills the access row's ll_outdate with a 14-digit stamp.
        Assert.Matches("^\d{14}$", CStr(Rows(MainDb, "SELECT ll_outdate FROM loginlog").Rows(0)(0)))
    End Sub
End Class
