Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.Editors.DateTimeAdv
Imports FarPoint.Win.Spread

Partial Public Class frmAccountDetail
    Inherits DevComponents.DotNetBar.OfficeForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim mnuBar As New MenuStrip()
        Dim mnuPrintGroup As New ToolStripMenuItem("출력")
        Dim mnuSanjaeGroup As New ToolStripMenuItem("산재청구")

        Me.DockSite1 = New DockSite() : Me.DockSite2 = New DockSite() : Me.DockSite3 = New DockSite() : Me.DockSite4 = New DockSite()
        Me.DockSite5 = New DockSite() : Me.DockSite6 = New DockSite() : Me.DockSite7 = New DockSite() : Me.DockSite8 = New DockSite()
        Me.DotNetBarManager1 = New DotNetBarManager()
        Me.UserResizeControl1 = New UserResizeControl.UserResizeControl()
        Me.NaeyorkContextMenuBar = New ContextMenuBar()

        Me.btnLOGIN = New ButtonItem() : Me.btnLOGOUT = New ButtonItem()
        Me.mnuDisChargeMenu = New ButtonItem() : Me.mnuDisCharge = New ButtonItem() : Me.mnuUnCharge = New ButtonItem()
        Me.mnuDetailMenu = New ButtonItem() : Me.mnuDetailDelete = New ButtonItem()
        Me.mnuExamPrint = New ButtonItem() : Me.btn매수확인 = New ButtonItem()
        Me.mnuSanjaeExport = New ButtonItem() : Me.mnuSanjaeExport2 = New ButtonItem() : Me.mnuSanjaeList = New ButtonItem()
        Me.cmbSetup = New ComboBoxItem()

        Me.pnlHeader = New PanelEx() : Me.pnlList = New PanelEx() : Me.SeekPanel = New PanelEx() : Me.NaeyorkPanel = New PanelEx()
        Me.pnlInjuk = New PanelEx() : Me.OptionWePanel = New PanelEx() : Me.pnlHanbang = New PanelEx()
        Me.pnlCalculate = New PanelEx() : Me.pnlProgress = New PanelEx()
        Me.grpInjuk = New GroupPanel() : Me.grpCalculate = New GroupPanel()
        Me.barNaeyork = New ProgressBarX()

        Me.cmdStart = New ButtonX() : Me.cmdSave = New ButtonX() : Me.cmdPrint = New ButtonX() : Me.cmdPrinter = New ButtonX()
        Me.cmdYongsu = New ButtonX() : Me.btnViewer = New ButtonX() : Me.cmdCancel = New ButtonX() : Me.cmdExit = New ButtonX()
        Me.cmdList = New ButtonX() : Me.cmdInjuk = New ButtonX()

        Me.cmbSaup = New ComboBoxEx() : Me.cmbIndex = New ComboBoxEx() : Me.cmbPages = New ComboBoxEx()
        Me.DateInput = New DateTimeInput() : Me.StartDatePicker = New DateTimeInput() : Me.EndDatePicker = New DateTimeInput()

        Me.optWe = New CheckBoxX() : Me.optIb = New CheckBoxX()
        Me.optAll = New CheckBoxX() : Me.optYangbang = New CheckBoxX() : Me.optHanbang = New CheckBoxX()
        Me.chkDaysPrint = New CheckBoxX() : Me.chkLicPrint = New CheckBoxX() : Me.chkCorona = New CheckBoxX()
        Me.SkCheckBox = New CheckBoxX() : Me.exceptionCheck = New CheckBoxX()

        Me.txtsearchChart = New TextBoxX() : Me.txtsearchSuname = New TextBoxX()
        Me.txtSChart = New TextBoxX() : Me.txtSYuhyung = New TextBoxX() : Me.txtSIbymd = New TextBoxX()
        Me.txtChart = New TextBoxX() : Me.txtSuname = New TextBoxX() : Me.txtJumin = New TextBoxX() : Me.txtJongbl = New TextBoxX()
        Me.txtSaupkiho = New TextBoxX() : Me.txtSaupmyung = New TextBoxX() : Me.txtJinilsu = New TextBoxX() : Me.txtGongsang = New TextBoxX()
        Me.txtGigan = New TextBoxX() : Me.txtGuardianName = New TextBoxX() : Me.txtRelation = New TextBoxX() : Me.txtBigo = New TextBoxX()
        Me.txtSChong = New TextBoxX() : Me.txtChong = New TextBoxX() : Me.txtChung = New TextBoxX() : Me.txtBon = New TextBoxX()
        Me.txtBigup = New TextBoxX() : Me.txtJang = New TextBoxX() : Me.JiwonTextBox = New TextBoxX() : Me.txtBChung = New TextBoxX()
        Me.txtDaebul = New TextBoxX() : Me.txtDrugMargin = New TextBoxX() : Me.txtPChongKumak = New TextBoxX()
        Me.txtPChungKumak = New TextBoxX() : Me.txtPBonKumak = New TextBoxX() : Me.txtPBChungKumak = New TextBoxX()

        Me.LabelX = New LabelX() : Me.LabelX1 = New LabelX() : Me.LabelX2 = New LabelX() : Me.LabelX3 = New LabelX()
        Me.LabelX4 = New LabelX() : Me.LabelX5 = New LabelX() : Me.LabelX6 = New LabelX() : Me.LabelX7 = New LabelX()
        Me.LabelX8 = New LabelX() : Me.LabelX9 = New LabelX() : Me.LabelX10 = New LabelX() : Me.LabelX11 = New LabelX()
        Me.LabelX12 = New LabelX() : Me.LabelX13 = New LabelX() : Me.LabelX14 = New LabelX() : Me.LabelX15 = New LabelX()
        Me.LabelX16 = New LabelX() : Me.LabelX17 = New LabelX() : Me.LabelX18 = New LabelX() : Me.LabelX19 = New LabelX()
        Me.LabelX20 = New LabelX() : Me.LabelX21 = New LabelX() : Me.LabelX22 = New LabelX() : Me.LabelX23 = New LabelX()
        Me.LabelX24 = New LabelX() : Me.LabelX25 = New LabelX() : Me.LabelX26 = New LabelX() : Me.LabelX27 = New LabelX()
        Me.LabelX28 = New LabelX() : Me.LabelX29 = New LabelX() : Me.LabelX30 = New LabelX() : Me.LabelX31 = New LabelX()
        Me.LabelX32 = New LabelX() : Me.LabelX33 = New LabelX()

        Me.stabList = New SuperTabControl()
        Me.stiList0 = New SuperTabItem() : Me.stiList1 = New SuperTabItem() : Me.stiList2 = New SuperTabItem() : Me.stiList3 = New SuperTabItem()
        Me.SuperTabControlPanel1 = New SuperTabControlPanel() : Me.SuperTabControlPanel2 = New SuperTabControlPanel()
        Me.SuperTabControlPanel3 = New SuperTabControlPanel() : Me.SuperTabControlPanel4 = New SuperTabControlPanel()
        Me.stabNaeyork = New SuperTabControl()
        Me.NaeyorkTab0 = New SuperTabItem() : Me.NaeyorkTab1 = New SuperTabItem() : Me.NaeyorkTab2 = New SuperTabItem()
        Me.NaeyorkTab3 = New SuperTabItem() : Me.NaeyorkTab4 = New SuperTabItem() : Me.NaeyorkTab5 = New SuperTabItem()
        Me.NaeyorkTab6 = New SuperTabItem() : Me.NaeyorkTab7 = New SuperTabItem() : Me.NaeyorkTab8 = New SuperTabItem()
        Me.NaeyorkTab9 = New SuperTabItem() : Me.NaeyorkTab10 = New SuperTabItem()
        Me.NaeyorkPanel0 = New SuperTabControlPanel() : Me.NaeyorkPanel1 = New SuperTabControlPanel() : Me.NaeyorkPanel2 = New SuperTabControlPanel()
        Me.NaeyorkPanel3 = New SuperTabControlPanel() : Me.NaeyorkPanel4 = New SuperTabControlPanel() : Me.NaeyorkPanel5 = New SuperTabControlPanel()
        Me.NaeyorkPanel6 = New SuperTabControlPanel() : Me.NaeyorkPanel7 = New SuperTabControlPanel() : Me.NaeyorkPanel8 = New SuperTabControlPanel()
        Me.NaeyorkPanel9 = New SuperTabControlPanel() : Me.NaeyorkPanel10 = New SuperTabControlPanel()

        Me.sprSeek = New FpSpread() : Me.NaeyorkSpread = New FpSpread() : Me.SkSpread = New FpSpread() : Me.sprSjExport = New FpSpread()
        Me.sprSeek_Sheet1 = New SheetView() : Me.sprSeek_Sheet2 = New SheetView() : Me.sprSeek_Sheet3 = New SheetView()
        Me.sprNaeyork_Sheet1 = New SheetView() : Me.sprSk_Sheet1 = New SheetView()
        Me.sprSjExport_일반항목 = New SheetView() : Me.sprSjExport_상세항목 = New SheetView()

        Me.SuspendLayout()

        'menu: 출력/산재청구 items and the 양/한방 default combo
        Me.mnuExamPrint.Text = "검사용 출력"
        Me.btn매수확인.Text = "출력매수 확인"
        mnuPrintGroup.DropDownItems.AddRange(New ToolStripItem() {Me.mnuExamPrint, Me.btn매수확인})
        Me.mnuSanjaeExport.Text = "본인부담 청구파일" : Me.mnuSanjaeExport.Tag = "본인부담"
        Me.mnuSanjaeExport2.Text = "비급여 청구파일" : Me.mnuSanjaeExport2.Tag = "비급여"
        Me.mnuSanjaeList.Text = "청구 리스트" : Me.mnuSanjaeList.Tag = "리스트"
        mnuSanjaeGroup.DropDownItems.AddRange(New ToolStripItem() {Me.mnuSanjaeExport, Me.mnuSanjaeExport2, Me.mnuSanjaeList})
        Me.cmbSetup.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cmbSetup.ToolTipText = "양/한방 기본설정"
        Me.cmbSetup.Visible = False
        mnuBar.Items.AddRange(New ToolStripItem() {mnuPrintGroup, mnuSanjaeGroup, Me.cmbSetup})
        Me.btnLOGIN.Text = "로그인" : Me.btnLOGOUT.Text = "로그아웃"

        'list context menus (popped up through NaeyorkContextMenuBar)
        Me.mnuDisChargeMenu.Text = "퇴원"
        Me.mnuDisCharge.Text = "퇴원처리"
        Me.mnuUnCharge.Text = "퇴원취소"
        Me.mnuDisChargeMenu.SubItems.AddRange(New ToolStripItem() {Me.mnuDisCharge, Me.mnuUnCharge})
        Me.mnuDetailMenu.Text = "저장내역"
        Me.mnuDetailDelete.Text = "삭제"
        Me.mnuDetailMenu.SubItems.AddRange(New ToolStripItem() {Me.mnuDetailDelete})

        'pnlHeader
        Dim hx As Integer = 6
        For Each b As ButtonX In New ButtonX() {cmdStart, cmdSave, cmdPrint, cmdPrinter, cmdYongsu, btnViewer, cmdCancel, cmdExit}
            b.SetBounds(hx, 5, 76, 30)
            hx += 80
            Me.pnlHeader.Controls.Add(b)
        Next
        Me.cmdStart.Text = "계산" : Me.cmdSave.Text = "저장" : Me.cmdPrint.Text = "출력" : Me.cmdPrinter.Text = "프린터"
        Me.cmdYongsu.Text = "영수증" : Me.btnViewer.Text = "의무기록" : Me.cmdCancel.Text = "취소" : Me.cmdExit.Text = "종료"
        Me.pnlHeader.Dock = DockStyle.Top
        Me.pnlHeader.Height = 40

        'pnlList: 기준일자/조회, list tabs, sprSeek with its header search boxes
        fieldAdd(Me.SeekPanel, 6, 5, Me.LabelX29, "기준일자", 60, Me.DateInput, 110)
        Me.cmdList.SetBounds(182, 3, 64, 27)
        Me.cmdList.Text = "조회"
        Me.SeekPanel.Controls.Add(Me.cmdList)
        Me.SeekPanel.Dock = DockStyle.Top
        Me.SeekPanel.Height = 33
        tabsAdd(Me.stabList, New SuperTabItem() {stiList0, stiList1, stiList2, stiList3},
                New SuperTabControlPanel() {SuperTabControlPanel1, SuperTabControlPanel2, SuperTabControlPanel3, SuperTabControlPanel4},
                "퇴원예정,퇴원완료,중간청구,저장내역")
        Me.stabList.Dock = DockStyle.Top
        Me.stabList.Height = 24
        sheetSet(Me.sprSeek_Sheet1, "입원", "차트번호:70,유형:34,수진자명:64,병실:60,입원일자:76,퇴원일자:76,담당의사:64,성:26,나이:34,생년월일:76,초재진:50,진료실:50,종별:40,C:26,사업:36,과목:40,최초입원일:76,병실코드:76,사용자:60")
        sheetSet(Me.sprSeek_Sheet2, "중간청구", "차트번호:70,유형:34,수진자명:64,병실:60,입원일자:76,청구시작일:76,청구종료일:76,담당의사:64,성:26,나이:34,생년월일:76,초재진:50,진료실:50,종별:40,사업:36,과목:40,최초입원일:76,병실코드:76")
        sheetSet(Me.sprSeek_Sheet3, "저장내역", "일자:76,차트번호:70,유형:34,수진자명:64,성:26,나이:34,병실:84,시작일자:76,종료일자:76,담당의사:64,종별:40,사업:36,과목:40,입원일자:76,저장일시:130,Auto:50")
        Me.sprSeek.Sheets.AddRange(New SheetView() {Me.sprSeek_Sheet1, Me.sprSeek_Sheet2, Me.sprSeek_Sheet3})
        Me.sprSeek.Dock = DockStyle.Fill
        Me.txtsearchChart.Visible = False
        Me.txtsearchSuname.Visible = False
        Me.pnlList.Controls.AddRange(New Control() {Me.txtsearchChart, Me.txtsearchSuname, Me.sprSeek, Me.stabList, Me.SeekPanel})
        Me.pnlList.Dock = DockStyle.Left
        Me.pnlList.Width = 392

        'pnlInjuk: search conditions
        fieldAdd(Me.pnlInjuk, 6, 6, Me.LabelX2, "사업자", 46, Me.cmbSaup, 100)
        Me.optWe.SetBounds(2, 2, 48, 20) : Me.optWe.Text = "외래"
        Me.optIb.SetBounds(50, 2, 48, 20) : Me.optIb.Text = "입원"
        Me.OptionWePanel.Controls.AddRange(New Control() {Me.optWe, Me.optIb})
        Me.OptionWePanel.SetBounds(158, 5, 100, 24)
        Me.optAll.SetBounds(2, 2, 48, 20) : Me.optAll.Text = "전체"
        Me.optYangbang.SetBounds(50, 2, 48, 20) : Me.optYangbang.Text = "양방"
        Me.optHanbang.SetBounds(98, 2, 48, 20) : Me.optHanbang.Text = "한방"
        Me.pnlHanbang.Controls.AddRange(New Control() {Me.optAll, Me.optYangbang, Me.optHanbang})
        Me.pnlHanbang.SetBounds(262, 5, 150, 24)
        Me.pnlHanbang.Visible = False
        For Each o As CheckBoxX In New CheckBoxX() {optWe, optIb, optAll, optYangbang, optHanbang}
            o.CheckBoxStyle = eCheckBoxStyle.RadioButton
        Next
        Me.pnlInjuk.Controls.AddRange(New Control() {Me.OptionWePanel, Me.pnlHanbang})
        fieldAdd(Me.pnlInjuk, 420, 6, Me.LabelX, "차트번호", 58, Me.txtSChart, 80)
        Me.cmdInjuk.SetBounds(560, 5, 42, 24) : Me.cmdInjuk.Text = "검색"
        Me.pnlInjuk.Controls.Add(Me.cmdInjuk)
        fieldAdd(Me.pnlInjuk, 608, 6, Me.LabelX4, "유형", 32, Me.txtSYuhyung, 36)
        fieldAdd(Me.pnlInjuk, 682, 6, Me.LabelX1, "입원일", 46, Me.txtSIbymd, 84)
        Me.exceptionCheck.SetBounds(816, 6, 60, 22) : Me.exceptionCheck.Text = "제외"
        fieldAdd(Me.pnlInjuk, 6, 34, Me.LabelX3, "진료기간", 58, Me.StartDatePicker, 100)
        Me.EndDatePicker.SetBounds(168, 34, 100, 22)
        fieldAdd(Me.pnlInjuk, 276, 34, Me.LabelX33, "자료구분", 58, Me.cmbIndex, 110)
        fieldAdd(Me.pnlInjuk, 450, 34, Me.LabelX32, "매수", 34, Me.cmbPages, 44)
        Me.chkDaysPrint.SetBounds(536, 34, 66, 22) : Me.chkDaysPrint.Text = "일자별"
        Me.chkLicPrint.SetBounds(604, 34, 80, 22) : Me.chkLicPrint.Text = "면허번호"
        Me.chkCorona.SetBounds(686, 34, 66, 22) : Me.chkCorona.Text = "코로나"
        Me.SkCheckBox.SetBounds(754, 34, 56, 22) : Me.SkCheckBox.Text = "상병"
        Me.pnlInjuk.Controls.AddRange(New Control() {Me.exceptionCheck, Me.EndDatePicker, Me.chkDaysPrint, Me.chkLicPrint, Me.chkCorona, Me.SkCheckBox})
        For Each d As DateTimeInput In New DateTimeInput() {DateInput, StartDatePicker, EndDatePicker}
            d.Format = DateTimePickerFormat.Custom
            d.CustomFormat = "yyyy-MM-dd"
        Next
        Me.pnlInjuk.Dock = DockStyle.Top
        Me.pnlInjuk.Height = 62

        'pnlCalculate: patient box (grpInjuk) and amount boxes (grpCalculate)
        Dim lbls() As LabelX = {LabelX16, LabelX15, LabelX14, LabelX13, LabelX12, LabelX11, LabelX5, LabelX19, LabelX20, LabelX30, LabelX31, LabelX21}
        Dim boxes() As TextBoxX = {txtChart, txtSuname, txtJumin, txtJongbl, txtSaupkiho, txtSaupmyung, txtJinilsu, txtGongsang, txtGigan, txtGuardianName, txtRelation, txtBigo}
        Dim caps() As String = Split("차트번호,수진자명,주민번호,종별,사업장기호,사업장명,진료일수,공상,진료기간,신청인,환자와의관계,비고", ",")
        For i As Integer = 0 To 11
            fieldAdd(Me.grpInjuk, 6 + (i Mod 4) * 216, 16 + (i \ 4) * 26, lbls(i), caps(i), 70, boxes(i), 140)
            boxes(i).ReadOnly = i < 9
        Next
        Me.grpInjuk.Text = "인적사항"
        Me.grpInjuk.Dock = DockStyle.Top
        Me.grpInjuk.Height = 98
        lbls = New LabelX() {LabelX18, LabelX6, LabelX7, LabelX8, LabelX9, LabelX10, LabelX26, LabelX25, LabelX24, LabelX27, LabelX23, LabelX28, LabelX22, LabelX17}
        boxes = New TextBoxX() {txtSChong, txtChong, txtChung, txtBon, txtBigup, txtJang, JiwonTextBox, txtBChung, txtDaebul, txtDrugMargin, txtPChongKumak, txtPChungKumak, txtPBonKumak, txtPBChungKumak}
        caps = Split("진료비총액,급여총액,청구액,본인부담금,비급여,장애인기금,지원금,보훈청구,대불금,약가차액,P총액,P청구액,P본인부담,P보훈청구", ",")
        For i As Integer = 0 To 13
            fieldAdd(Me.grpCalculate, 6 + (i Mod 5) * 172, 16 + (i \ 5) * 26, lbls(i), caps(i), 72, boxes(i), 94)
            boxes(i).ReadOnly = True
            boxes(i).TextAlign = HorizontalAlignment.Right
        Next
        Me.grpCalculate.Text = "진료비"
        Me.grpCalculate.Dock = DockStyle.Fill
        Me.pnlCalculate.Controls.AddRange(New Control() {Me.grpCalculate, Me.grpInjuk})
        Me.pnlCalculate.Dock = DockStyle.Top
        Me.pnlCalculate.Height = 196

        'stabNaeyork: tab 0 the statement (NaeyorkSpread above SkSpread), tabs 1-10 the result panels
        sheetSet(Me.sprNaeyork_Sheet1, "세부내역", "코드:80,전산코드:80,명칭:220,단가:64,G:24,일투여:44,일수:40,금액:76,본인부담금:76,공단부담금:76,전액본인부담:84,비급여:70,시작일자:76,종료일자:76,항:30,목:30,코드구분:56,가산구분:56,의뢰구분:56,의뢰코드:64,의뢰요양기호:84,항코드:50,목코드:50,구분:36,항목:110,사업:36,한방:36,위탁진료관리:84")
        For i As Integer = 3 To 11
            If i = 3 OrElse i >= 7 Then Me.sprNaeyork_Sheet1.Columns.Get(i).HorizontalAlignment = CellHorizontalAlignment.Right
        Next
        Me.NaeyorkSpread.Sheets.AddRange(New SheetView() {Me.sprNaeyork_Sheet1})
        Me.NaeyorkSpread.Dock = DockStyle.Fill
        sheetSet(Me.sprSk_Sheet1, "상병", "코드:80,상병명칭:300,과목:60,개시일자:80,결과:50,상해외인:70,특정기호:70")
        Me.SkSpread.Sheets.AddRange(New SheetView() {Me.sprSk_Sheet1})
        Me.SkSpread.Dock = DockStyle.Bottom
        Me.SkSpread.Height = 120
        Me.NaeyorkPanel0.Controls.AddRange(New Control() {Me.NaeyorkSpread, Me.SkSpread})
        tabsAdd(Me.stabNaeyork, New SuperTabItem() {NaeyorkTab0, NaeyorkTab1, NaeyorkTab2, NaeyorkTab3, NaeyorkTab4, NaeyorkTab5, NaeyorkTab6, NaeyorkTab7, NaeyorkTab8, NaeyorkTab9, NaeyorkTab10},
                New SuperTabControlPanel() {NaeyorkPanel0, NaeyorkPanel1, NaeyorkPanel2, NaeyorkPanel3, NaeyorkPanel4, NaeyorkPanel5, NaeyorkPanel6, NaeyorkPanel7, NaeyorkPanel8, NaeyorkPanel9, NaeyorkPanel10},
                "세부내역서,검사결과,방사선,판독,물리치료,간호기록,활력징후,NTP,NTPR,Acting,식사")
        Me.stabNaeyork.Dock = DockStyle.Fill

        'sprSjExport: hidden claim-file sheets (header rows kept as cell values)
        sheetSet(Me.sprSjExport_일반항목, "일반항목", "시작일자:141,종료일자:129,진료구분:141,환자구분:141,진료과목:123,영수증번호:151")
        With Me.sprSjExport_일반항목
            .RowCount = 2
            .Cells.Get(0, 0).ColumnSpan = 6
            .Cells.Get(0, 0).Value = "일반항목"
            .Cells.Get(1, 0).Value = "진료기간(시작)" & ChrW(10) & "( 입원/내원일자)"
            .Cells.Get(1, 1).Value = "진료기간(종료)" & ChrW(10) & "퇴원일자"
            .Cells.Get(1, 2).Value = "진료구분"
            .Cells.Get(1, 3).Value = "환자구분"
            .Cells.Get(1, 4).Value = "진료과목"
            .Cells.Get(1, 5).Value = "영수증번호" & ChrW(10) & "(영수증 구분값)"
        End With
        sheetSet(Me.sprSjExport_상세항목, "상세항목", "항목:72,코드:72,코드명:72,시작일자:97,종료일자:99,금액:117,횟수:83,일수:52,총액:117,본인부담금:117,공단부담금:117,전액본인부담금:117,비급여:117,본인부담총액:117")
        With Me.sprSjExport_상세항목
            .RowCount = 4
            .Cells.Get(0, 0).ColumnSpan = 14
            .Cells.Get(0, 0).Value = "상세항목"
            caps = Split("항목,코드,코드명,진료기간(시작),진료기간(종료),금액,횟수,일수,총액", ",")
            For i As Integer = 0 To 8
                .Cells.Get(1, i).RowSpan = 3
                .Cells.Get(1, i).Value = caps(i)
            Next
            .Cells.Get(1, 9).Value = "급여"
            .Cells.Get(1, 12).RowSpan = 3
            .Cells.Get(1, 12).Value = "비급여"
            .Cells.Get(1, 13).RowSpan = 3
            .Cells.Get(1, 13).Value = "본인부담총액"
            .Cells.Get(2, 9).ColumnSpan = 2
            .Cells.Get(2, 9).Value = "일부본인부담"
            .Cells.Get(2, 11).RowSpan = 2
            .Cells.Get(2, 11).Value = "전액본인부담금" & ChrW(10) & "(100/100)"
            .Cells.Get(3, 9).Value = "본인부담금"
            .Cells.Get(3, 10).Value = "공단부담금"
        End With
        Me.sprSjExport.Sheets.AddRange(New SheetView() {Me.sprSjExport_일반항목, Me.sprSjExport_상세항목})
        Me.sprSjExport.Visible = False

        'pnlProgress
        Me.barNaeyork.Dock = DockStyle.Fill
        Me.pnlProgress.Controls.Add(Me.barNaeyork)
        Me.pnlProgress.Dock = DockStyle.Bottom
        Me.pnlProgress.Height = 18

        Me.NaeyorkPanel.Controls.AddRange(New Control() {Me.sprSjExport, Me.stabNaeyork, Me.pnlProgress, Me.pnlCalculate, Me.pnlInjuk})
        Me.NaeyorkPanel.Dock = DockStyle.Fill

        'frmAccountDetail
        Me.Controls.AddRange(New Control() {Me.NaeyorkPanel, Me.pnlList, Me.pnlHeader, mnuBar})
        Me.MainMenuStrip = mnuBar
        Me.ClientSize = New Size(1280, 860)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "진료비 세부내역서"

        ' Names as a designer gives them (field name), after every control has its parent.
        For Each f As Reflection.FieldInfo In GetType(frmAccountDetail).GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly)
            Dim o As Object = f.GetValue(Me)
            If f.Name.StartsWith("_") AndAlso (TypeOf o Is Control OrElse TypeOf o Is ToolStripItem) Then o.Name = Mid(f.Name, 2)
        Next
        Me.optIb.Checked = True
        Me.optAll.Checked = True

        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Shared Sub fieldAdd(ByVal parent As Control, ByVal x As Integer, ByVal y As Integer, ByVal lbl As Control, ByVal caption As String, ByVal lw As Integer, ByVal box As Control, ByVal bw As Integer)
        lbl.Text = caption
        lbl.SetBounds(x, y + 3, lw, 18)
        box.SetBounds(x + lw, y, bw, 22)
        parent.Controls.AddRange(New Control() {lbl, box})
    End Sub

    Private Shared Sub tabsAdd(ByVal tabs As SuperTabControl, ByVal items() As SuperTabItem, ByVal panels() As SuperTabControlPanel, ByVal captions As String)
        Dim t() As String = Split(captions, ",")
        For i As Integer = 0 To items.Length - 1
            items(i).Text = t(i)
            panels(i).Dock = DockStyle.Fill
            items(i).Controls.Add(panels(i))
            tabs.Controls.Add(items(i))
        Next
    End Sub

    ''' <summary>Columns from "Tag:Width,…": the tag is also the header label; data cells are read-only.</summary>
    Private Shared Sub sheetSet(ByVal sheet As SheetView, ByVal sheetName As String, ByVal cols As String)
        Dim c() As String = Split(cols, ",")
        sheet.SheetName = sheetName
        sheet.RowCount = 0
        sheet.ColumnCount = c.Length
        sheet.DefaultStyle.Locked = True
        For i As Integer = 0 To c.Length - 1
            With sheet.Columns.Get(i)
                .Tag = Split(c(i), ":")(0)
                .Label = .Tag
                .Width = Val(Split(c(i), ":")(1))
            End With
        Next
    End Sub
End Class
