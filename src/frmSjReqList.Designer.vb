<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSjReqList
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하세요.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSjReqList))
        Dim FlatScrollBarRenderer1 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Dim FlatScrollBarRenderer16 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType19 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType20 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType22 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim FlatScrollBarRenderer23 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Dim FlatScrollBarRenderer24 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Dim TextCellType46 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType47 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType48 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType49 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType50 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType51 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim FlatScrollBarRenderer44 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Dim FlatScrollBarRenderer45 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Dim TextCellType52 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType53 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType25 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType26 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType27 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType28 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType29 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType36 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.pnlTop = New DevExpress.XtraEditors.PanelControl()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.optIb = New System.Windows.Forms.RadioButton()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.dtpEymd = New System.Windows.Forms.DateTimePicker()
        Me.dtpSymd = New System.Windows.Forms.DateTimePicker()
        Me.lblYmd = New DevExpress.XtraEditors.LabelControl()
        Me.cmbSaup = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lblSaup = New DevExpress.XtraEditors.LabelControl()
        Me.btnSeek = New DevExpress.XtraEditors.SimpleButton()
        Me.btnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlCenter = New DevExpress.XtraEditors.PanelControl()
        Me.sprSjExport = New FarPoint.Win.Spread.FpSpread()
        Me.sprSjExport_일반항목 = New FarPoint.Win.Spread.SheetView()
        Me.sprSjExport_상세항목 = New FarPoint.Win.Spread.SheetView()
        Me.sprList = New FarPoint.Win.Spread.FpSpread()
        Me.sprList_일반항목 = New FarPoint.Win.Spread.SheetView()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.sprCodeList = New FarPoint.Win.Spread.FpSpread()
        Me.sprCodeList_일반항목 = New FarPoint.Win.Spread.SheetView()
        Me.ctmsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        CType(Me.pnlTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        CType(Me.pnlCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCenter.SuspendLayout()
        CType(Me.sprSjExport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprSjExport_일반항목, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprSjExport_상세항목, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprList_일반항목, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.sprCodeList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprCodeList_일반항목, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctmsMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.RadioButton1)
        Me.pnlTop.Controls.Add(Me.optIb)
        Me.pnlTop.Controls.Add(Me.LabelControl1)
        Me.pnlTop.Controls.Add(Me.dtpEymd)
        Me.pnlTop.Controls.Add(Me.dtpSymd)
        Me.pnlTop.Controls.Add(Me.lblYmd)
        Me.pnlTop.Controls.Add(Me.cmbSaup)
        Me.pnlTop.Controls.Add(Me.lblSaup)
        Me.pnlTop.Controls.Add(Me.btnSeek)
        Me.pnlTop.Controls.Add(Me.btnExit)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1240, 38)
        Me.pnlTop.TabIndex = 0
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(710, 11)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(49, 18)
        Me.RadioButton1.TabIndex = 130
        Me.RadioButton1.Text = "외래"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'optIb
        '
        Me.optIb.AutoSize = True
        Me.optIb.Checked = True
        Me.optIb.Location = New System.Drawing.Point(657, 11)
        Me.optIb.Name = "optIb"
        Me.optIb.Size = New System.Drawing.Size(49, 18)
        Me.optIb.TabIndex = 129
        Me.optIb.TabStop = True
        Me.optIb.Text = "입원"
        Me.optIb.UseVisualStyleBackColor = True
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(586, 13)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(58, 13)
        Me.LabelControl1.TabIndex = 128
        Me.LabelControl1.Text = "외래/입원"
        '
        'dtpEymd
        '
        Me.dtpEymd.CustomFormat = ""
        Me.dtpEymd.Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.dtpEymd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEymd.Location = New System.Drawing.Point(986, 8)
        Me.dtpEymd.Name = "dtpEymd"
        Me.dtpEymd.Size = New System.Drawing.Size(84, 22)
        Me.dtpEymd.TabIndex = 127
        '
        'dtpSymd
        '
        Me.dtpSymd.CustomFormat = ""
        Me.dtpSymd.Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.dtpSymd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpSymd.Location = New System.Drawing.Point(896, 8)
        Me.dtpSymd.Name = "dtpSymd"
        Me.dtpSymd.Size = New System.Drawing.Size(84, 22)
        Me.dtpSymd.TabIndex = 126
        '
        'lblYmd
        '
        Me.lblYmd.Appearance.Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.lblYmd.Appearance.Options.UseFont = True
        Me.lblYmd.Location = New System.Drawing.Point(840, 12)
        Me.lblYmd.Name = "lblYmd"
        Me.lblYmd.Size = New System.Drawing.Size(52, 13)
        Me.lblYmd.TabIndex = 125
        Me.lblYmd.Text = "조회기간"
        '
        'cmbSaup
        '
        Me.cmbSaup.DisplayMember = "Text"
        Me.cmbSaup.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbSaup.Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.cmbSaup.FormattingEnabled = True
        Me.cmbSaup.ItemHeight = 17
        Me.cmbSaup.Location = New System.Drawing.Point(387, 8)
        Me.cmbSaup.Name = "cmbSaup"
        Me.cmbSaup.Size = New System.Drawing.Size(102, 23)
        Me.cmbSaup.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.cmbSaup.TabIndex = 124
        '
        'lblSaup
        '
        Me.lblSaup.Appearance.Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.lblSaup.Appearance.Options.UseFont = True
        Me.lblSaup.Location = New System.Drawing.Point(342, 12)
        Me.lblSaup.Name = "lblSaup"
        Me.lblSaup.Size = New System.Drawing.Size(39, 13)
        Me.lblSaup.TabIndex = 123
        Me.lblSaup.Text = "사업자"
        '
        'btnSeek
        '
        Me.btnSeek.Appearance.Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.btnSeek.Appearance.Options.UseFont = True
        Me.btnSeek.ImageOptions.Image = CType(resources.GetObject("btnSeek.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSeek.Location = New System.Drawing.Point(1119, 5)
        Me.btnSeek.Name = "btnSeek"
        Me.btnSeek.Size = New System.Drawing.Size(56, 26)
        Me.btnSeek.TabIndex = 6
        Me.btnSeek.Tag = "조회"
        Me.btnSeek.Text = "조회"
        '
        'btnExit
        '
        Me.btnExit.Appearance.Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.btnExit.Appearance.Options.UseFont = True
        Me.btnExit.ImageOptions.Image = CType(resources.GetObject("btnExit.ImageOptions.Image"), System.Drawing.Image)
        Me.btnExit.Location = New System.Drawing.Point(1176, 5)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(56, 26)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "종료"
        '
        'pnlCenter
        '
        Me.pnlCenter.Controls.Add(Me.sprSjExport)
        Me.pnlCenter.Controls.Add(Me.sprList)
        Me.pnlCenter.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlCenter.Location = New System.Drawing.Point(0, 38)
        Me.pnlCenter.Name = "pnlCenter"
        Me.pnlCenter.Size = New System.Drawing.Size(492, 666)
        Me.pnlCenter.TabIndex = 1
        '
        'sprSjExport
        '
        Me.sprSjExport.AccessibleDescription = "sprData, 일반항목, Row 0, Column 0"
        Me.sprSjExport.Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.sprSjExport.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.sprSjExport.HorizontalScrollBar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.sprSjExport.HorizontalScrollBar.Name = ""
        FlatScrollBarRenderer1.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer1.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer1.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.sprSjExport.HorizontalScrollBar.Renderer = FlatScrollBarRenderer1
        Me.sprSjExport.Location = New System.Drawing.Point(52, 214)
        Me.sprSjExport.Name = "sprSjExport"
        Me.sprSjExport.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprSjExport_일반항목, Me.sprSjExport_상세항목})
        Me.sprSjExport.Size = New System.Drawing.Size(388, 239)
        Me.sprSjExport.TabIndex = 235
        Me.sprSjExport.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.sprSjExport.VerticalScrollBar.Name = ""
        FlatScrollBarRenderer16.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer16.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer16.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.sprSjExport.VerticalScrollBar.Renderer = FlatScrollBarRenderer16
        Me.sprSjExport.Visible = False
        '
        'sprSjExport_일반항목
        '
        Me.sprSjExport_일반항목.Reset()
        Me.sprSjExport_일반항목.SheetName = "일반항목"
        Me.sprSjExport_일반항목.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprSjExport_일반항목.ColumnCount = 6
        Me.sprSjExport_일반항목.RowCount = 2
        Me.sprSjExport_일반항목.Cells.Get(0, 0).ColumnSpan = 6
        Me.sprSjExport_일반항목.Cells.Get(0, 0).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_일반항목.Cells.Get(0, 0).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_일반항목.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_일반항목.Cells.Get(0, 0).Locked = False
        Me.sprSjExport_일반항목.Cells.Get(0, 0).Value = "일반항목"
        Me.sprSjExport_일반항목.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        TextCellType10.Multiline = True
        TextCellType10.WordWrap = True
        Me.sprSjExport_일반항목.Cells.Get(1, 0).CellType = TextCellType10
        Me.sprSjExport_일반항목.Cells.Get(1, 0).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_일반항목.Cells.Get(1, 0).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_일반항목.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_일반항목.Cells.Get(1, 0).Locked = False
        Me.sprSjExport_일반항목.Cells.Get(1, 0).Value = "진료기간(시작)" & Global.Microsoft.VisualBasic.ChrW(10) & "( 입원/내원일자)"
        Me.sprSjExport_일반항목.Cells.Get(1, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_일반항목.Cells.Get(1, 1).CellType = TextCellType10
        Me.sprSjExport_일반항목.Cells.Get(1, 1).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_일반항목.Cells.Get(1, 1).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_일반항목.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_일반항목.Cells.Get(1, 1).Locked = False
        Me.sprSjExport_일반항목.Cells.Get(1, 1).Value = "진료기간(종료)" & Global.Microsoft.VisualBasic.ChrW(10) & "퇴원일자"
        Me.sprSjExport_일반항목.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_일반항목.Cells.Get(1, 2).CellType = TextCellType11
        Me.sprSjExport_일반항목.Cells.Get(1, 2).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_일반항목.Cells.Get(1, 2).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_일반항목.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_일반항목.Cells.Get(1, 2).Locked = False
        Me.sprSjExport_일반항목.Cells.Get(1, 2).Value = "진료구분"
        Me.sprSjExport_일반항목.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_일반항목.Cells.Get(1, 3).CellType = TextCellType11
        Me.sprSjExport_일반항목.Cells.Get(1, 3).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_일반항목.Cells.Get(1, 3).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_일반항목.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_일반항목.Cells.Get(1, 3).Locked = False
        Me.sprSjExport_일반항목.Cells.Get(1, 3).Value = "환자구분"
        Me.sprSjExport_일반항목.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_일반항목.Cells.Get(1, 4).CellType = TextCellType11
        Me.sprSjExport_일반항목.Cells.Get(1, 4).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_일반항목.Cells.Get(1, 4).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_일반항목.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_일반항목.Cells.Get(1, 4).Locked = False
        Me.sprSjExport_일반항목.Cells.Get(1, 4).Value = "진료과목"
        Me.sprSjExport_일반항목.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        TextCellType12.Multiline = True
        TextCellType12.WordWrap = True
        Me.sprSjExport_일반항목.Cells.Get(1, 5).CellType = TextCellType12
        Me.sprSjExport_일반항목.Cells.Get(1, 5).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_일반항목.Cells.Get(1, 5).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_일반항목.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_일반항목.Cells.Get(1, 5).Locked = False
        Me.sprSjExport_일반항목.Cells.Get(1, 5).Value = "영수증번호" & Global.Microsoft.VisualBasic.ChrW(10) & "(영수증 구분값)"
        Me.sprSjExport_일반항목.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_일반항목.ColumnFooter.Columns.Default.Width = 72.0!
        Me.sprSjExport_일반항목.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprSjExport_일반항목.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprSjExport_일반항목.ColumnFooter.DefaultStyle.Locked = False
        Me.sprSjExport_일반항목.ColumnFooter.Rows.Get(0).Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.sprSjExport_일반항목.ColumnFooter.Rows.Get(0).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_일반항목.ColumnFooter.Rows.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprSjExport_일반항목.ColumnFooter.Rows.Get(0).Locked = False
        Me.sprSjExport_일반항목.ColumnFooter.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_일반항목.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.sprSjExport_일반항목.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprSjExport_일반항목.ColumnFooterSheetCornerStyle.Locked = False
        Me.sprSjExport_일반항목.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprSjExport_일반항목.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprSjExport_일반항목.ColumnHeader.DefaultStyle.Locked = False
        Me.sprSjExport_일반항목.ColumnHeader.Rows.Get(0).Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.sprSjExport_일반항목.ColumnHeader.Rows.Get(0).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_일반항목.ColumnHeader.Rows.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprSjExport_일반항목.ColumnHeader.Rows.Get(0).Locked = False
        Me.sprSjExport_일반항목.ColumnHeader.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_일반항목.Columns.Default.Width = 72.0!
        Me.sprSjExport_일반항목.Columns.Get(0).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_일반항목.Columns.Get(0).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_일반항목.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_일반항목.Columns.Get(0).Locked = False
        Me.sprSjExport_일반항목.Columns.Get(0).Tag = "시작일자"
        Me.sprSjExport_일반항목.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_일반항목.Columns.Get(0).Width = 141.0!
        Me.sprSjExport_일반항목.Columns.Get(1).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_일반항목.Columns.Get(1).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_일반항목.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_일반항목.Columns.Get(1).Locked = False
        Me.sprSjExport_일반항목.Columns.Get(1).Tag = "종료일자"
        Me.sprSjExport_일반항목.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_일반항목.Columns.Get(1).Width = 129.0!
        Me.sprSjExport_일반항목.Columns.Get(2).CellType = TextCellType11
        Me.sprSjExport_일반항목.Columns.Get(2).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_일반항목.Columns.Get(2).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_일반항목.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_일반항목.Columns.Get(2).Locked = False
        Me.sprSjExport_일반항목.Columns.Get(2).Tag = "진료구분"
        Me.sprSjExport_일반항목.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_일반항목.Columns.Get(2).Width = 141.0!
        Me.sprSjExport_일반항목.Columns.Get(3).CellType = TextCellType11
        Me.sprSjExport_일반항목.Columns.Get(3).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_일반항목.Columns.Get(3).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_일반항목.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_일반항목.Columns.Get(3).Locked = False
        Me.sprSjExport_일반항목.Columns.Get(3).Tag = "환자구분"
        Me.sprSjExport_일반항목.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_일반항목.Columns.Get(3).Width = 141.0!
        Me.sprSjExport_일반항목.Columns.Get(4).CellType = TextCellType11
        Me.sprSjExport_일반항목.Columns.Get(4).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_일반항목.Columns.Get(4).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_일반항목.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_일반항목.Columns.Get(4).Locked = False
        Me.sprSjExport_일반항목.Columns.Get(4).Tag = "진료과목"
        Me.sprSjExport_일반항목.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_일반항목.Columns.Get(4).Width = 123.0!
        Me.sprSjExport_일반항목.Columns.Get(5).CellType = TextCellType11
        Me.sprSjExport_일반항목.Columns.Get(5).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_일반항목.Columns.Get(5).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_일반항목.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_일반항목.Columns.Get(5).Locked = False
        Me.sprSjExport_일반항목.Columns.Get(5).Tag = "영수증번호"
        Me.sprSjExport_일반항목.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_일반항목.Columns.Get(5).Width = 151.0!
        Me.sprSjExport_일반항목.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprSjExport_일반항목.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprSjExport_일반항목.DefaultStyle.Locked = False
        Me.sprSjExport_일반항목.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprSjExport_일반항목.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprSjExport_일반항목.FilterBar.DefaultStyle.Locked = False
        Me.sprSjExport_일반항목.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.sprSjExport_일반항목.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprSjExport_일반항목.FilterBarHeaderStyle.Locked = False
        Me.sprSjExport_일반항목.Protect = True
        Me.sprSjExport_일반항목.RowHeader.Columns.Default.Resizable = False
        Me.sprSjExport_일반항목.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprSjExport_일반항목.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprSjExport_일반항목.RowHeader.DefaultStyle.Locked = False
        Me.sprSjExport_일반항목.Rows.Default.Height = 23.0!
        Me.sprSjExport_일반항목.Rows.Get(1).Height = 45.0!
        Me.sprSjExport_일반항목.SheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.sprSjExport_일반항목.SheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprSjExport_일반항목.SheetCornerStyle.Locked = False
        Me.sprSjExport_일반항목.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_일반항목.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'sprSjExport_상세항목
        '
        Me.sprSjExport_상세항목.Reset()
        Me.sprSjExport_상세항목.SheetName = "상세항목"
        Me.sprSjExport_상세항목.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprSjExport_상세항목.ColumnCount = 14
        Me.sprSjExport_상세항목.RowCount = 4
        Me.sprSjExport_상세항목.ActiveColumnIndex = 7
        Me.sprSjExport_상세항목.Cells.Get(0, 0).CellType = TextCellType19
        Me.sprSjExport_상세항목.Cells.Get(0, 0).ColumnSpan = 14
        Me.sprSjExport_상세항목.Cells.Get(0, 0).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Cells.Get(0, 0).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(0, 0).Locked = False
        Me.sprSjExport_상세항목.Cells.Get(0, 0).Value = "상세항목"
        Me.sprSjExport_상세항목.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 0).CellType = TextCellType19
        Me.sprSjExport_상세항목.Cells.Get(1, 0).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Cells.Get(1, 0).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 0).Locked = False
        Me.sprSjExport_상세항목.Cells.Get(1, 0).RowSpan = 3
        Me.sprSjExport_상세항목.Cells.Get(1, 0).Value = "항목"
        Me.sprSjExport_상세항목.Cells.Get(1, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 1).CellType = TextCellType19
        Me.sprSjExport_상세항목.Cells.Get(1, 1).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Cells.Get(1, 1).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 1).Locked = False
        Me.sprSjExport_상세항목.Cells.Get(1, 1).RowSpan = 3
        Me.sprSjExport_상세항목.Cells.Get(1, 1).Value = "코드"
        Me.sprSjExport_상세항목.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 2).CellType = TextCellType19
        Me.sprSjExport_상세항목.Cells.Get(1, 2).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Cells.Get(1, 2).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 2).Locked = False
        Me.sprSjExport_상세항목.Cells.Get(1, 2).RowSpan = 3
        Me.sprSjExport_상세항목.Cells.Get(1, 2).Value = "코드명"
        Me.sprSjExport_상세항목.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 3).CellType = TextCellType19
        Me.sprSjExport_상세항목.Cells.Get(1, 3).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Cells.Get(1, 3).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 3).Locked = False
        Me.sprSjExport_상세항목.Cells.Get(1, 3).RowSpan = 3
        Me.sprSjExport_상세항목.Cells.Get(1, 3).Value = "진료기간(시작)"
        Me.sprSjExport_상세항목.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 4).CellType = TextCellType19
        Me.sprSjExport_상세항목.Cells.Get(1, 4).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Cells.Get(1, 4).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 4).Locked = False
        Me.sprSjExport_상세항목.Cells.Get(1, 4).RowSpan = 3
        Me.sprSjExport_상세항목.Cells.Get(1, 4).Value = "진료기간(종료)"
        Me.sprSjExport_상세항목.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 5).CellType = TextCellType19
        Me.sprSjExport_상세항목.Cells.Get(1, 5).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Cells.Get(1, 5).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 5).Locked = False
        Me.sprSjExport_상세항목.Cells.Get(1, 5).RowSpan = 3
        Me.sprSjExport_상세항목.Cells.Get(1, 5).Value = "금액"
        Me.sprSjExport_상세항목.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 6).CellType = TextCellType19
        Me.sprSjExport_상세항목.Cells.Get(1, 6).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Cells.Get(1, 6).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 6).Locked = False
        Me.sprSjExport_상세항목.Cells.Get(1, 6).RowSpan = 3
        Me.sprSjExport_상세항목.Cells.Get(1, 6).Value = "횟수"
        Me.sprSjExport_상세항목.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 7).CellType = TextCellType19
        Me.sprSjExport_상세항목.Cells.Get(1, 7).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Cells.Get(1, 7).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 7).Locked = False
        Me.sprSjExport_상세항목.Cells.Get(1, 7).RowSpan = 3
        Me.sprSjExport_상세항목.Cells.Get(1, 7).Value = "일수"
        Me.sprSjExport_상세항목.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 8).CellType = TextCellType19
        Me.sprSjExport_상세항목.Cells.Get(1, 8).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Cells.Get(1, 8).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 8).Locked = False
        Me.sprSjExport_상세항목.Cells.Get(1, 8).RowSpan = 3
        Me.sprSjExport_상세항목.Cells.Get(1, 8).Value = "총액"
        Me.sprSjExport_상세항목.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 9).CellType = TextCellType19
        Me.sprSjExport_상세항목.Cells.Get(1, 9).ColumnSpan = 3
        Me.sprSjExport_상세항목.Cells.Get(1, 9).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Cells.Get(1, 9).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 9).Locked = False
        Me.sprSjExport_상세항목.Cells.Get(1, 9).Value = "급여"
        Me.sprSjExport_상세항목.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 12).CellType = TextCellType19
        Me.sprSjExport_상세항목.Cells.Get(1, 12).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Cells.Get(1, 12).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 12).Locked = False
        Me.sprSjExport_상세항목.Cells.Get(1, 12).RowSpan = 3
        Me.sprSjExport_상세항목.Cells.Get(1, 12).Value = "비급여"
        Me.sprSjExport_상세항목.Cells.Get(1, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 13).CellType = TextCellType19
        Me.sprSjExport_상세항목.Cells.Get(1, 13).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Cells.Get(1, 13).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Cells.Get(1, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(1, 13).Locked = False
        Me.sprSjExport_상세항목.Cells.Get(1, 13).RowSpan = 3
        Me.sprSjExport_상세항목.Cells.Get(1, 13).Value = "본인부담총액"
        Me.sprSjExport_상세항목.Cells.Get(1, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(2, 9).CellType = TextCellType19
        Me.sprSjExport_상세항목.Cells.Get(2, 9).ColumnSpan = 2
        Me.sprSjExport_상세항목.Cells.Get(2, 9).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Cells.Get(2, 9).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Cells.Get(2, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(2, 9).Locked = False
        Me.sprSjExport_상세항목.Cells.Get(2, 9).Value = "일부본인부담"
        Me.sprSjExport_상세항목.Cells.Get(2, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        TextCellType20.Multiline = True
        TextCellType20.WordWrap = True
        Me.sprSjExport_상세항목.Cells.Get(2, 11).CellType = TextCellType20
        Me.sprSjExport_상세항목.Cells.Get(2, 11).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Cells.Get(2, 11).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Cells.Get(2, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(2, 11).Locked = False
        Me.sprSjExport_상세항목.Cells.Get(2, 11).RowSpan = 2
        Me.sprSjExport_상세항목.Cells.Get(2, 11).Value = "전액본인부담금" & Global.Microsoft.VisualBasic.ChrW(10) & "(100/100)"
        Me.sprSjExport_상세항목.Cells.Get(2, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(3, 9).CellType = TextCellType19
        Me.sprSjExport_상세항목.Cells.Get(3, 9).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Cells.Get(3, 9).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Cells.Get(3, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(3, 9).Locked = False
        Me.sprSjExport_상세항목.Cells.Get(3, 9).Value = "본인부담금"
        Me.sprSjExport_상세항목.Cells.Get(3, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(3, 10).CellType = TextCellType19
        Me.sprSjExport_상세항목.Cells.Get(3, 10).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Cells.Get(3, 10).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Cells.Get(3, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(3, 10).Locked = False
        Me.sprSjExport_상세항목.Cells.Get(3, 10).Value = "공단부담금"
        Me.sprSjExport_상세항목.Cells.Get(3, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(3, 11).CellType = TextCellType20
        Me.sprSjExport_상세항목.Cells.Get(3, 11).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Cells.Get(3, 11).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Cells.Get(3, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Cells.Get(3, 11).Locked = False
        Me.sprSjExport_상세항목.Cells.Get(3, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.ColumnFooter.Columns.Default.Width = 72.0!
        Me.sprSjExport_상세항목.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprSjExport_상세항목.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprSjExport_상세항목.ColumnFooter.DefaultStyle.Locked = False
        Me.sprSjExport_상세항목.ColumnFooter.Rows.Get(0).Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.sprSjExport_상세항목.ColumnFooter.Rows.Get(0).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.ColumnFooter.Rows.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprSjExport_상세항목.ColumnFooter.Rows.Get(0).Locked = False
        Me.sprSjExport_상세항목.ColumnFooter.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.sprSjExport_상세항목.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprSjExport_상세항목.ColumnFooterSheetCornerStyle.Locked = False
        Me.sprSjExport_상세항목.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprSjExport_상세항목.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprSjExport_상세항목.ColumnHeader.DefaultStyle.Locked = False
        Me.sprSjExport_상세항목.ColumnHeader.Rows.Get(0).Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.sprSjExport_상세항목.ColumnHeader.Rows.Get(0).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.ColumnHeader.Rows.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprSjExport_상세항목.ColumnHeader.Rows.Get(0).Locked = False
        Me.sprSjExport_상세항목.ColumnHeader.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Default.Width = 72.0!
        Me.sprSjExport_상세항목.Columns.Get(0).CellType = TextCellType19
        Me.sprSjExport_상세항목.Columns.Get(0).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Columns.Get(0).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Get(0).Locked = False
        Me.sprSjExport_상세항목.Columns.Get(0).Tag = "항목"
        Me.sprSjExport_상세항목.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Get(1).CellType = TextCellType19
        Me.sprSjExport_상세항목.Columns.Get(1).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Columns.Get(1).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Get(1).Locked = False
        Me.sprSjExport_상세항목.Columns.Get(1).Tag = "코드"
        Me.sprSjExport_상세항목.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Get(2).CellType = TextCellType19
        Me.sprSjExport_상세항목.Columns.Get(2).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Columns.Get(2).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Get(2).Locked = False
        Me.sprSjExport_상세항목.Columns.Get(2).Tag = "코드명"
        Me.sprSjExport_상세항목.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Get(3).CellType = TextCellType19
        Me.sprSjExport_상세항목.Columns.Get(3).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Columns.Get(3).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Get(3).Locked = False
        Me.sprSjExport_상세항목.Columns.Get(3).Tag = "시작일자"
        Me.sprSjExport_상세항목.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Get(3).Width = 97.0!
        Me.sprSjExport_상세항목.Columns.Get(4).CellType = TextCellType19
        Me.sprSjExport_상세항목.Columns.Get(4).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Columns.Get(4).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Get(4).Locked = False
        Me.sprSjExport_상세항목.Columns.Get(4).Tag = "종료일자"
        Me.sprSjExport_상세항목.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Get(4).Width = 99.0!
        Me.sprSjExport_상세항목.Columns.Get(5).CellType = TextCellType22
        Me.sprSjExport_상세항목.Columns.Get(5).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Columns.Get(5).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprSjExport_상세항목.Columns.Get(5).Locked = False
        Me.sprSjExport_상세항목.Columns.Get(5).Tag = "금액"
        Me.sprSjExport_상세항목.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Get(5).Width = 117.0!
        Me.sprSjExport_상세항목.Columns.Get(6).CellType = TextCellType22
        Me.sprSjExport_상세항목.Columns.Get(6).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Columns.Get(6).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprSjExport_상세항목.Columns.Get(6).Locked = False
        Me.sprSjExport_상세항목.Columns.Get(6).Tag = "횟수"
        Me.sprSjExport_상세항목.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Get(6).Width = 83.0!
        Me.sprSjExport_상세항목.Columns.Get(7).CellType = TextCellType22
        Me.sprSjExport_상세항목.Columns.Get(7).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Columns.Get(7).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprSjExport_상세항목.Columns.Get(7).Locked = False
        Me.sprSjExport_상세항목.Columns.Get(7).Tag = "일수"
        Me.sprSjExport_상세항목.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Get(7).Width = 52.0!
        Me.sprSjExport_상세항목.Columns.Get(8).CellType = TextCellType22
        Me.sprSjExport_상세항목.Columns.Get(8).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Columns.Get(8).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprSjExport_상세항목.Columns.Get(8).Locked = False
        Me.sprSjExport_상세항목.Columns.Get(8).Tag = "총액"
        Me.sprSjExport_상세항목.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Get(8).Width = 117.0!
        Me.sprSjExport_상세항목.Columns.Get(9).CellType = TextCellType22
        Me.sprSjExport_상세항목.Columns.Get(9).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Columns.Get(9).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprSjExport_상세항목.Columns.Get(9).Locked = False
        Me.sprSjExport_상세항목.Columns.Get(9).Tag = "본인부담금"
        Me.sprSjExport_상세항목.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Get(9).Width = 117.0!
        Me.sprSjExport_상세항목.Columns.Get(10).CellType = TextCellType22
        Me.sprSjExport_상세항목.Columns.Get(10).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Columns.Get(10).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Columns.Get(10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprSjExport_상세항목.Columns.Get(10).Locked = False
        Me.sprSjExport_상세항목.Columns.Get(10).Tag = "공단부담금"
        Me.sprSjExport_상세항목.Columns.Get(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Get(10).Width = 117.0!
        Me.sprSjExport_상세항목.Columns.Get(11).CellType = TextCellType22
        Me.sprSjExport_상세항목.Columns.Get(11).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Columns.Get(11).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Columns.Get(11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprSjExport_상세항목.Columns.Get(11).Locked = False
        Me.sprSjExport_상세항목.Columns.Get(11).Tag = "전액본인부담금"
        Me.sprSjExport_상세항목.Columns.Get(11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Get(11).Width = 117.0!
        Me.sprSjExport_상세항목.Columns.Get(12).CellType = TextCellType22
        Me.sprSjExport_상세항목.Columns.Get(12).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Columns.Get(12).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Columns.Get(12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprSjExport_상세항목.Columns.Get(12).Locked = False
        Me.sprSjExport_상세항목.Columns.Get(12).Tag = "비급여"
        Me.sprSjExport_상세항목.Columns.Get(12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Get(12).Width = 117.0!
        Me.sprSjExport_상세항목.Columns.Get(13).CellType = TextCellType22
        Me.sprSjExport_상세항목.Columns.Get(13).Font = New System.Drawing.Font("맑은 고딕", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprSjExport_상세항목.Columns.Get(13).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprSjExport_상세항목.Columns.Get(13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprSjExport_상세항목.Columns.Get(13).Locked = False
        Me.sprSjExport_상세항목.Columns.Get(13).Tag = "본인부담총액"
        Me.sprSjExport_상세항목.Columns.Get(13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.Columns.Get(13).Width = 117.0!
        Me.sprSjExport_상세항목.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprSjExport_상세항목.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprSjExport_상세항목.DefaultStyle.Locked = False
        Me.sprSjExport_상세항목.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprSjExport_상세항목.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprSjExport_상세항목.FilterBar.DefaultStyle.Locked = False
        Me.sprSjExport_상세항목.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.sprSjExport_상세항목.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprSjExport_상세항목.FilterBarHeaderStyle.Locked = False
        Me.sprSjExport_상세항목.Protect = True
        Me.sprSjExport_상세항목.RowHeader.Columns.Default.Resizable = False
        Me.sprSjExport_상세항목.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprSjExport_상세항목.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprSjExport_상세항목.RowHeader.DefaultStyle.Locked = False
        Me.sprSjExport_상세항목.Rows.Default.Height = 23.0!
        Me.sprSjExport_상세항목.Rows.Get(1).Height = 20.0!
        Me.sprSjExport_상세항목.Rows.Get(2).Height = 20.0!
        Me.sprSjExport_상세항목.Rows.Get(3).Height = 20.0!
        Me.sprSjExport_상세항목.SheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.sprSjExport_상세항목.SheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprSjExport_상세항목.SheetCornerStyle.Locked = False
        Me.sprSjExport_상세항목.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprSjExport_상세항목.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'sprList
        '
        Me.sprList.AccessibleDescription = "sprSjExport, 일반항목, Row 0, Column 0"
        Me.sprList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprList.Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprList.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.sprList.HorizontalScrollBar.Name = ""
        FlatScrollBarRenderer23.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer23.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer23.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.sprList.HorizontalScrollBar.Renderer = FlatScrollBarRenderer23
        Me.sprList.Location = New System.Drawing.Point(2, 2)
        Me.sprList.Name = "sprList"
        Me.sprList.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprList_일반항목})
        Me.sprList.Size = New System.Drawing.Size(488, 662)
        Me.sprList.TabIndex = 234
        Me.sprList.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.sprList.VerticalScrollBar.Name = ""
        FlatScrollBarRenderer24.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer24.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer24.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.sprList.VerticalScrollBar.Renderer = FlatScrollBarRenderer24
        '
        'sprList_일반항목
        '
        Me.sprList_일반항목.Reset()
        Me.sprList_일반항목.SheetName = "일반항목"
        Me.sprList_일반항목.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprList_일반항목.ColumnCount = 8
        Me.sprList_일반항목.RowCount = 0
        Me.sprList_일반항목.ActiveColumnIndex = -1
        Me.sprList_일반항목.ActiveRowIndex = -1
        Me.sprList_일반항목.ColumnFooter.Columns.Default.Width = 72.0!
        Me.sprList_일반항목.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprList_일반항목.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprList_일반항목.ColumnFooter.DefaultStyle.Locked = False
        Me.sprList_일반항목.ColumnFooter.Rows.Get(0).Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.sprList_일반항목.ColumnFooter.Rows.Get(0).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprList_일반항목.ColumnFooter.Rows.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprList_일반항목.ColumnFooter.Rows.Get(0).Locked = False
        Me.sprList_일반항목.ColumnFooter.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_일반항목.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.sprList_일반항목.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprList_일반항목.ColumnFooterSheetCornerStyle.Locked = False
        Me.sprList_일반항목.ColumnHeader.Cells.Get(0, 0).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprList_일반항목.ColumnHeader.Cells.Get(0, 0).Value = "일련번호"
        Me.sprList_일반항목.ColumnHeader.Cells.Get(0, 1).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprList_일반항목.ColumnHeader.Cells.Get(0, 1).Value = "시작일자"
        Me.sprList_일반항목.ColumnHeader.Cells.Get(0, 2).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprList_일반항목.ColumnHeader.Cells.Get(0, 2).Value = "종료일자"
        Me.sprList_일반항목.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprList_일반항목.ColumnHeader.Cells.Get(0, 3).Value = "차트번호"
        Me.sprList_일반항목.ColumnHeader.Cells.Get(0, 4).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprList_일반항목.ColumnHeader.Cells.Get(0, 4).Value = "유형"
        Me.sprList_일반항목.ColumnHeader.Cells.Get(0, 5).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprList_일반항목.ColumnHeader.Cells.Get(0, 5).Value = "수진자명"
        Me.sprList_일반항목.ColumnHeader.Cells.Get(0, 6).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprList_일반항목.ColumnHeader.Cells.Get(0, 6).Value = "성"
        Me.sprList_일반항목.ColumnHeader.Cells.Get(0, 7).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprList_일반항목.ColumnHeader.Cells.Get(0, 7).Value = "생년월일"
        Me.sprList_일반항목.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprList_일반항목.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprList_일반항목.ColumnHeader.DefaultStyle.Locked = False
        Me.sprList_일반항목.ColumnHeader.Rows.Get(0).Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.sprList_일반항목.ColumnHeader.Rows.Get(0).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprList_일반항목.ColumnHeader.Rows.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprList_일반항목.ColumnHeader.Rows.Get(0).Locked = False
        Me.sprList_일반항목.ColumnHeader.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_일반항목.Columns.Default.Width = 72.0!
        Me.sprList_일반항목.Columns.Get(0).CellType = TextCellType46
        Me.sprList_일반항목.Columns.Get(0).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprList_일반항목.Columns.Get(0).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprList_일반항목.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprList_일반항목.Columns.Get(0).Label = "일련번호"
        Me.sprList_일반항목.Columns.Get(0).Tag = "일련번호"
        Me.sprList_일반항목.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_일반항목.Columns.Get(0).Width = 87.0!
        Me.sprList_일반항목.Columns.Get(1).CellType = TextCellType47
        Me.sprList_일반항목.Columns.Get(1).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprList_일반항목.Columns.Get(1).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprList_일반항목.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprList_일반항목.Columns.Get(1).Label = "시작일자"
        Me.sprList_일반항목.Columns.Get(1).Tag = "시작일자"
        Me.sprList_일반항목.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_일반항목.Columns.Get(1).Width = 73.0!
        Me.sprList_일반항목.Columns.Get(2).CellType = TextCellType47
        Me.sprList_일반항목.Columns.Get(2).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprList_일반항목.Columns.Get(2).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprList_일반항목.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprList_일반항목.Columns.Get(2).Label = "종료일자"
        Me.sprList_일반항목.Columns.Get(2).Tag = "종료일자"
        Me.sprList_일반항목.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_일반항목.Columns.Get(2).Width = 73.0!
        Me.sprList_일반항목.Columns.Get(3).CellType = TextCellType48
        Me.sprList_일반항목.Columns.Get(3).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprList_일반항목.Columns.Get(3).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprList_일반항목.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprList_일반항목.Columns.Get(3).Label = "차트번호"
        Me.sprList_일반항목.Columns.Get(3).Locked = True
        Me.sprList_일반항목.Columns.Get(3).Tag = "차트번호"
        Me.sprList_일반항목.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_일반항목.Columns.Get(3).Width = 71.0!
        Me.sprList_일반항목.Columns.Get(4).CellType = TextCellType49
        Me.sprList_일반항목.Columns.Get(4).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprList_일반항목.Columns.Get(4).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprList_일반항목.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprList_일반항목.Columns.Get(4).Label = "유형"
        Me.sprList_일반항목.Columns.Get(4).Tag = "유형"
        Me.sprList_일반항목.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_일반항목.Columns.Get(4).Width = 36.0!
        Me.sprList_일반항목.Columns.Get(5).CellType = TextCellType50
        Me.sprList_일반항목.Columns.Get(5).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprList_일반항목.Columns.Get(5).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprList_일반항목.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprList_일반항목.Columns.Get(5).Label = "수진자명"
        Me.sprList_일반항목.Columns.Get(5).Locked = True
        Me.sprList_일반항목.Columns.Get(5).Tag = "수진자명"
        Me.sprList_일반항목.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_일반항목.Columns.Get(5).Width = 69.0!
        Me.sprList_일반항목.Columns.Get(6).CellType = TextCellType51
        Me.sprList_일반항목.Columns.Get(6).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprList_일반항목.Columns.Get(6).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprList_일반항목.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprList_일반항목.Columns.Get(6).Label = "성"
        Me.sprList_일반항목.Columns.Get(6).Locked = True
        Me.sprList_일반항목.Columns.Get(6).Tag = "성"
        Me.sprList_일반항목.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_일반항목.Columns.Get(6).Width = 19.0!
        Me.sprList_일반항목.Columns.Get(7).CellType = TextCellType51
        Me.sprList_일반항목.Columns.Get(7).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprList_일반항목.Columns.Get(7).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprList_일반항목.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprList_일반항목.Columns.Get(7).Label = "생년월일"
        Me.sprList_일반항목.Columns.Get(7).Locked = True
        Me.sprList_일반항목.Columns.Get(7).Tag = "생년월일"
        Me.sprList_일반항목.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_일반항목.Columns.Get(7).Width = 73.0!
        Me.sprList_일반항목.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprList_일반항목.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprList_일반항목.DefaultStyle.Locked = False
        Me.sprList_일반항목.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprList_일반항목.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprList_일반항목.FilterBar.DefaultStyle.Locked = False
        Me.sprList_일반항목.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.sprList_일반항목.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprList_일반항목.FilterBarHeaderStyle.Locked = False
        Me.sprList_일반항목.GrayAreaBackColor = System.Drawing.Color.White
        Me.sprList_일반항목.Protect = True
        Me.sprList_일반항목.RowHeader.Columns.Default.Resizable = False
        Me.sprList_일반항목.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprList_일반항목.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprList_일반항목.RowHeader.DefaultStyle.Locked = False
        Me.sprList_일반항목.Rows.Default.Height = 23.0!
        Me.sprList_일반항목.SheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.sprList_일반항목.SheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprList_일반항목.SheetCornerStyle.Locked = False
        Me.sprList_일반항목.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprList_일반항목.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.sprCodeList)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(492, 38)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(748, 666)
        Me.PanelControl1.TabIndex = 2
        '
        'sprCodeList
        '
        Me.sprCodeList.AccessibleDescription = "sprCodeList, 일반항목, Row 0, Column 0"
        Me.sprCodeList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprCodeList.Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprCodeList.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.sprCodeList.HorizontalScrollBar.Name = ""
        FlatScrollBarRenderer44.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer44.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer44.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer44.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.sprCodeList.HorizontalScrollBar.Renderer = FlatScrollBarRenderer44
        Me.sprCodeList.Location = New System.Drawing.Point(2, 2)
        Me.sprCodeList.Name = "sprCodeList"
        Me.sprCodeList.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprCodeList_일반항목})
        Me.sprCodeList.Size = New System.Drawing.Size(744, 662)
        Me.sprCodeList.TabIndex = 234
        Me.sprCodeList.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.sprCodeList.VerticalScrollBar.Name = ""
        FlatScrollBarRenderer45.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer45.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer45.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer45.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.sprCodeList.VerticalScrollBar.Renderer = FlatScrollBarRenderer45
        '
        'sprCodeList_일반항목
        '
        Me.sprCodeList_일반항목.Reset()
        Me.sprCodeList_일반항목.SheetName = "일반항목"
        Me.sprCodeList_일반항목.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprCodeList_일반항목.ColumnCount = 15
        Me.sprCodeList_일반항목.ColumnHeader.RowCount = 3
        Me.sprCodeList_일반항목.RowCount = 0
        Me.sprCodeList_일반항목.ActiveColumnIndex = -1
        Me.sprCodeList_일반항목.ActiveRowIndex = -1
        Me.sprCodeList_일반항목.ColumnFooter.Columns.Default.Width = 72.0!
        Me.sprCodeList_일반항목.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprCodeList_일반항목.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprCodeList_일반항목.ColumnFooter.DefaultStyle.Locked = False
        Me.sprCodeList_일반항목.ColumnFooter.Rows.Get(0).Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.sprCodeList_일반항목.ColumnFooter.Rows.Get(0).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprCodeList_일반항목.ColumnFooter.Rows.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprCodeList_일반항목.ColumnFooter.Rows.Get(0).Locked = False
        Me.sprCodeList_일반항목.ColumnFooter.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCodeList_일반항목.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.sprCodeList_일반항목.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprCodeList_일반항목.ColumnFooterSheetCornerStyle.Locked = False
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 0).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 0).RowSpan = 3
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 0).Value = "약수가코드"
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 1).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 1).RowSpan = 3
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 1).Value = "전산코드"
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 2).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 2).RowSpan = 3
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 2).Value = "코드명칭"
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 3).RowSpan = 3
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 3).Value = "급여"
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 4).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 4).RowSpan = 3
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 4).Value = "단가"
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 5).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 5).RowSpan = 3
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 5).Value = "일투"
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 6).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 6).RowSpan = 3
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 6).Value = "총투"
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 7).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 7).RowSpan = 3
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 7).Value = "금액"
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 8).ColumnSpan = 3
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 8).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 8).Value = "급여"
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 11).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 11).RowSpan = 3
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 11).Value = "비급여"
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 12).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 12).RowSpan = 3
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 12).Value = "본인부담 총액"
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 13).RowSpan = 3
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 13).Value = "시작일자"
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 14).RowSpan = 3
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(0, 14).Value = "종료일자"
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(1, 8).ColumnSpan = 2
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(1, 8).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(1, 8).Value = "일부본인부담"
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(1, 10).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(1, 10).RowSpan = 2
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(1, 10).Value = "전액본인부담(100/100)"
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(2, 8).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(2, 8).Value = "본인부담금"
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(2, 9).Font = New System.Drawing.Font("돋움", 9.75!)
        Me.sprCodeList_일반항목.ColumnHeader.Cells.Get(2, 9).Value = "공단부담금"
        Me.sprCodeList_일반항목.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprCodeList_일반항목.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprCodeList_일반항목.ColumnHeader.DefaultStyle.Locked = False
        Me.sprCodeList_일반항목.ColumnHeader.Rows.Get(0).Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.sprCodeList_일반항목.ColumnHeader.Rows.Get(0).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprCodeList_일반항목.ColumnHeader.Rows.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprCodeList_일반항목.ColumnHeader.Rows.Get(0).Locked = False
        Me.sprCodeList_일반항목.ColumnHeader.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCodeList_일반항목.Columns.Default.Width = 72.0!
        Me.sprCodeList_일반항목.Columns.Get(0).CellType = TextCellType52
        Me.sprCodeList_일반항목.Columns.Get(0).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprCodeList_일반항목.Columns.Get(0).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprCodeList_일반항목.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprCodeList_일반항목.Columns.Get(0).Tag = "약수가코드"
        Me.sprCodeList_일반항목.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCodeList_일반항목.Columns.Get(0).Width = 87.0!
        Me.sprCodeList_일반항목.Columns.Get(1).CellType = TextCellType53
        Me.sprCodeList_일반항목.Columns.Get(1).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprCodeList_일반항목.Columns.Get(1).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprCodeList_일반항목.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprCodeList_일반항목.Columns.Get(1).Locked = True
        Me.sprCodeList_일반항목.Columns.Get(1).Tag = "전산코드"
        Me.sprCodeList_일반항목.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCodeList_일반항목.Columns.Get(1).Width = 67.0!
        Me.sprCodeList_일반항목.Columns.Get(2).CellType = TextCellType25
        Me.sprCodeList_일반항목.Columns.Get(2).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprCodeList_일반항목.Columns.Get(2).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprCodeList_일반항목.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprCodeList_일반항목.Columns.Get(2).Tag = "코드명칭"
        Me.sprCodeList_일반항목.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCodeList_일반항목.Columns.Get(2).Width = 215.0!
        Me.sprCodeList_일반항목.Columns.Get(3).CellType = TextCellType26
        Me.sprCodeList_일반항목.Columns.Get(3).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprCodeList_일반항목.Columns.Get(3).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprCodeList_일반항목.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprCodeList_일반항목.Columns.Get(3).Locked = True
        Me.sprCodeList_일반항목.Columns.Get(3).Tag = "급여"
        Me.sprCodeList_일반항목.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCodeList_일반항목.Columns.Get(3).Width = 34.0!
        Me.sprCodeList_일반항목.Columns.Get(4).CellType = TextCellType27
        Me.sprCodeList_일반항목.Columns.Get(4).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprCodeList_일반항목.Columns.Get(4).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprCodeList_일반항목.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprCodeList_일반항목.Columns.Get(4).Locked = True
        Me.sprCodeList_일반항목.Columns.Get(4).Tag = "단가"
        Me.sprCodeList_일반항목.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCodeList_일반항목.Columns.Get(5).CellType = TextCellType28
        Me.sprCodeList_일반항목.Columns.Get(5).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprCodeList_일반항목.Columns.Get(5).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprCodeList_일반항목.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprCodeList_일반항목.Columns.Get(5).Locked = True
        Me.sprCodeList_일반항목.Columns.Get(5).Tag = "일투"
        Me.sprCodeList_일반항목.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCodeList_일반항목.Columns.Get(5).Width = 61.0!
        Me.sprCodeList_일반항목.Columns.Get(6).CellType = TextCellType28
        Me.sprCodeList_일반항목.Columns.Get(6).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprCodeList_일반항목.Columns.Get(6).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprCodeList_일반항목.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprCodeList_일반항목.Columns.Get(6).Locked = True
        Me.sprCodeList_일반항목.Columns.Get(6).Tag = "총투"
        Me.sprCodeList_일반항목.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCodeList_일반항목.Columns.Get(6).Width = 36.0!
        Me.sprCodeList_일반항목.Columns.Get(7).CellType = TextCellType28
        Me.sprCodeList_일반항목.Columns.Get(7).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprCodeList_일반항목.Columns.Get(7).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprCodeList_일반항목.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprCodeList_일반항목.Columns.Get(7).Locked = True
        Me.sprCodeList_일반항목.Columns.Get(7).Tag = "금액"
        Me.sprCodeList_일반항목.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCodeList_일반항목.Columns.Get(7).Width = 80.0!
        Me.sprCodeList_일반항목.Columns.Get(8).CellType = TextCellType29
        Me.sprCodeList_일반항목.Columns.Get(8).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprCodeList_일반항목.Columns.Get(8).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprCodeList_일반항목.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprCodeList_일반항목.Columns.Get(8).Label = "본인부담금"
        Me.sprCodeList_일반항목.Columns.Get(8).Locked = True
        Me.sprCodeList_일반항목.Columns.Get(8).Tag = "본인부담금"
        Me.sprCodeList_일반항목.Columns.Get(8).Width = 80.0!
        Me.sprCodeList_일반항목.Columns.Get(9).CellType = TextCellType29
        Me.sprCodeList_일반항목.Columns.Get(9).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprCodeList_일반항목.Columns.Get(9).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprCodeList_일반항목.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprCodeList_일반항목.Columns.Get(9).Label = "공단부담금"
        Me.sprCodeList_일반항목.Columns.Get(9).Locked = True
        Me.sprCodeList_일반항목.Columns.Get(9).Tag = "공단부담금"
        Me.sprCodeList_일반항목.Columns.Get(9).Width = 80.0!
        Me.sprCodeList_일반항목.Columns.Get(10).CellType = TextCellType29
        Me.sprCodeList_일반항목.Columns.Get(10).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprCodeList_일반항목.Columns.Get(10).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprCodeList_일반항목.Columns.Get(10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprCodeList_일반항목.Columns.Get(10).Locked = True
        Me.sprCodeList_일반항목.Columns.Get(10).Tag = "전액본인부담"
        Me.sprCodeList_일반항목.Columns.Get(10).Width = 80.0!
        Me.sprCodeList_일반항목.Columns.Get(11).CellType = TextCellType29
        Me.sprCodeList_일반항목.Columns.Get(11).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprCodeList_일반항목.Columns.Get(11).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprCodeList_일반항목.Columns.Get(11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprCodeList_일반항목.Columns.Get(11).Locked = True
        Me.sprCodeList_일반항목.Columns.Get(11).Tag = "비급여"
        Me.sprCodeList_일반항목.Columns.Get(11).Width = 80.0!
        Me.sprCodeList_일반항목.Columns.Get(12).CellType = TextCellType29
        Me.sprCodeList_일반항목.Columns.Get(12).Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.sprCodeList_일반항목.Columns.Get(12).ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sprCodeList_일반항목.Columns.Get(12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprCodeList_일반항목.Columns.Get(12).Locked = True
        Me.sprCodeList_일반항목.Columns.Get(12).Tag = "본인부담총액"
        Me.sprCodeList_일반항목.Columns.Get(12).Width = 80.0!
        Me.sprCodeList_일반항목.Columns.Get(13).CellType = TextCellType36
        Me.sprCodeList_일반항목.Columns.Get(13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprCodeList_일반항목.Columns.Get(13).Locked = True
        Me.sprCodeList_일반항목.Columns.Get(13).Tag = "시작일자"
        Me.sprCodeList_일반항목.Columns.Get(13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCodeList_일반항목.Columns.Get(13).Width = 83.0!
        Me.sprCodeList_일반항목.Columns.Get(14).CellType = TextCellType36
        Me.sprCodeList_일반항목.Columns.Get(14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprCodeList_일반항목.Columns.Get(14).Locked = True
        Me.sprCodeList_일반항목.Columns.Get(14).Tag = "종료일자"
        Me.sprCodeList_일반항목.Columns.Get(14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCodeList_일반항목.Columns.Get(14).Width = 83.0!
        Me.sprCodeList_일반항목.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprCodeList_일반항목.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprCodeList_일반항목.DefaultStyle.Locked = False
        Me.sprCodeList_일반항목.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprCodeList_일반항목.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprCodeList_일반항목.FilterBar.DefaultStyle.Locked = False
        Me.sprCodeList_일반항목.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.sprCodeList_일반항목.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprCodeList_일반항목.FilterBarHeaderStyle.Locked = False
        Me.sprCodeList_일반항목.GrayAreaBackColor = System.Drawing.Color.White
        Me.sprCodeList_일반항목.Protect = True
        Me.sprCodeList_일반항목.RowHeader.Columns.Default.Resizable = False
        Me.sprCodeList_일반항목.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprCodeList_일반항목.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprCodeList_일반항목.RowHeader.DefaultStyle.Locked = False
        Me.sprCodeList_일반항목.Rows.Default.Height = 23.0!
        Me.sprCodeList_일반항목.SheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.sprCodeList_일반항목.SheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprCodeList_일반항목.SheetCornerStyle.Locked = False
        Me.sprCodeList_일반항목.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCodeList_일반항목.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'ctmsMenu
        '
        Me.ctmsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDelete, Me.mnuExcel, Me.ToolStripSeparator1})
        Me.ctmsMenu.Name = "ctms의뢰기관메뉴"
        Me.ctmsMenu.Size = New System.Drawing.Size(147, 54)
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(146, 22)
        Me.mnuDelete.Tag = "DELETE"
        Me.mnuDelete.Text = "삭제"
        '
        'mnuExcel
        '
        Me.mnuExcel.Name = "mnuExcel"
        Me.mnuExcel.Size = New System.Drawing.Size(146, 22)
        Me.mnuExcel.Tag = "EXCEL"
        Me.mnuExcel.Text = "엑셀파일저장"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(143, 6)
        '
        'frmSjReqList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1240, 704)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.pnlCenter)
        Me.Controls.Add(Me.pnlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSjReqList"
        Me.Text = "근로복지공단 치료비청구 리스트"
        CType(Me.pnlTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        CType(Me.pnlCenter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCenter.ResumeLayout(False)
        CType(Me.sprSjExport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprSjExport_일반항목, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprSjExport_상세항목, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprList_일반항목, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.sprCodeList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprCodeList_일반항목, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctmsMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlTop As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlCenter As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnSeek As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnExit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmbSaup As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lblSaup As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dtpEymd As DateTimePicker
    Friend WithEvents dtpSymd As DateTimePicker
    Friend WithEvents lblYmd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents optIb As RadioButton
    Friend WithEvents sprList As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprList_일반항목 As FarPoint.Win.Spread.SheetView
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents sprCodeList As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprCodeList_일반항목 As FarPoint.Win.Spread.SheetView
    Friend WithEvents ctmsMenu As ContextMenuStrip
    Friend WithEvents mnuDelete As ToolStripMenuItem
    Friend WithEvents mnuExcel As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents sprSjExport As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprSjExport_일반항목 As FarPoint.Win.Spread.SheetView
    Friend WithEvents sprSjExport_상세항목 As FarPoint.Win.Spread.SheetView
End Class
