<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCodeHistory
	Inherits DevComponents.DotNetBar.OfficeForm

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
	'Windows Form 디자이너를 사용하여 수정할 수 있습니다.  
	'코드 편집기를 사용하여 수정하지 마십시오.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim CheckBoxCellType3 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType4 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType13 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType14 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType15 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType16 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType17 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType18 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType19 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType20 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType21 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType22 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType23 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType24 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType25 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCodeHistory))
        Me.pnlTop = New DevComponents.DotNetBar.PanelEx()
        Me.cmdSave = New DevComponents.DotNetBar.ButtonX()
        Me.cmdExit = New DevComponents.DotNetBar.ButtonX()
        Me.txtYsMyung = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.txtYscode = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.pnlCenter = New DevComponents.DotNetBar.PanelEx()
        Me.sprCode = New FarPoint.Win.Spread.FpSpread()
        Me.sprCode_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlBottom = New DevComponents.DotNetBar.PanelEx()
        Me.Bar = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.pnlTop.SuspendLayout()
        Me.pnlCenter.SuspendLayout()
        CType(Me.sprCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprCode_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.CanvasColor = System.Drawing.SystemColors.Control
        Me.pnlTop.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.pnlTop.Controls.Add(Me.cmdSave)
        Me.pnlTop.Controls.Add(Me.cmdExit)
        Me.pnlTop.Controls.Add(Me.txtYsMyung)
        Me.pnlTop.Controls.Add(Me.LabelX1)
        Me.pnlTop.Controls.Add(Me.txtYscode)
        Me.pnlTop.Controls.Add(Me.LabelX16)
        Me.pnlTop.DisabledBackColor = System.Drawing.Color.Empty
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(573, 41)
        Me.pnlTop.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.pnlTop.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pnlTop.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.pnlTop.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.pnlTop.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.pnlTop.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pnlTop.Style.GradientAngle = 90
        Me.pnlTop.TabIndex = 0
        '
        'cmdSave
        '
        Me.cmdSave.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdSave.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.cmdSave.Font = New System.Drawing.Font("돋움", 9.75!)
        Me.cmdSave.Location = New System.Drawing.Point(438, 6)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(8)
        Me.cmdSave.Size = New System.Drawing.Size(65, 28)
        Me.cmdSave.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cmdSave.Symbol = ChrW(&HF0C7)
        Me.cmdSave.SymbolColor = System.Drawing.Color.RoyalBlue
        Me.cmdSave.SymbolSize = 14.0!
        Me.cmdSave.TabIndex = 193
        Me.cmdSave.Text = "저장"
        '
        'cmdExit
        '
        Me.cmdExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdExit.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.cmdExit.Font = New System.Drawing.Font("돋움", 9.75!)
        Me.cmdExit.Location = New System.Drawing.Point(505, 6)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(8)
        Me.cmdExit.Size = New System.Drawing.Size(65, 28)
        Me.cmdExit.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cmdExit.SubItemsExpandWidth = 15
        Me.cmdExit.Symbol = ChrW(&HF011)
        Me.cmdExit.SymbolColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdExit.SymbolSize = 14.0!
        Me.cmdExit.TabIndex = 192
        Me.cmdExit.Text = "종료"
        '
        'txtYsMyung
        '
        Me.txtYsMyung.Border.Class = "TextBoxBorder"
        Me.txtYsMyung.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txtYsMyung.Font = New System.Drawing.Font("돋움", 9.75!)
        Me.txtYsMyung.Location = New System.Drawing.Point(172, 9)
        Me.txtYsMyung.MaxLength = 0
        Me.txtYsMyung.Name = "txtYsMyung"
        Me.txtYsMyung.PreventEnterBeep = True
        Me.txtYsMyung.ReadOnly = True
        Me.txtYsMyung.Size = New System.Drawing.Size(257, 22)
        Me.txtYsMyung.TabIndex = 144
        Me.txtYsMyung.Tag = ""
        '
        'LabelX1
        '
        Me.LabelX1.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelX1.Location = New System.Drawing.Point(132, 9)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.SingleLineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LabelX1.Size = New System.Drawing.Size(42, 23)
        Me.LabelX1.SymbolColor = System.Drawing.Color.White
        Me.LabelX1.TabIndex = 143
        Me.LabelX1.Tag = ""
        Me.LabelX1.Text = "명칭"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'txtYscode
        '
        Me.txtYscode.Border.Class = "TextBoxBorder"
        Me.txtYscode.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txtYscode.Font = New System.Drawing.Font("돋움", 9.75!)
        Me.txtYscode.Location = New System.Drawing.Point(49, 9)
        Me.txtYscode.MaxLength = 0
        Me.txtYscode.Name = "txtYscode"
        Me.txtYscode.PreventEnterBeep = True
        Me.txtYscode.ReadOnly = True
        Me.txtYscode.Size = New System.Drawing.Size(79, 22)
        Me.txtYscode.TabIndex = 142
        Me.txtYscode.Tag = ""
        '
        'LabelX16
        '
        Me.LabelX16.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelX16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX16.Font = New System.Drawing.Font("돋움", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelX16.Location = New System.Drawing.Point(8, 9)
        Me.LabelX16.Name = "LabelX16"
        Me.LabelX16.SingleLineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LabelX16.Size = New System.Drawing.Size(42, 23)
        Me.LabelX16.SymbolColor = System.Drawing.Color.White
        Me.LabelX16.TabIndex = 141
        Me.LabelX16.Tag = ""
        Me.LabelX16.Text = "코드"
        Me.LabelX16.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'pnlCenter
        '
        Me.pnlCenter.CanvasColor = System.Drawing.SystemColors.Control
        Me.pnlCenter.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.pnlCenter.Controls.Add(Me.sprCode)
        Me.pnlCenter.DisabledBackColor = System.Drawing.Color.Empty
        Me.pnlCenter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCenter.Location = New System.Drawing.Point(0, 41)
        Me.pnlCenter.Name = "pnlCenter"
        Me.pnlCenter.Size = New System.Drawing.Size(573, 578)
        Me.pnlCenter.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.pnlCenter.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pnlCenter.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.pnlCenter.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.pnlCenter.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.pnlCenter.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pnlCenter.Style.GradientAngle = 90
        Me.pnlCenter.TabIndex = 4
        '
        'sprCode
        '
        Me.sprCode.AccessibleDescription = "sprCode, Sheet1, Row 0, Column 0, "
        Me.sprCode.ButtonDrawMode = FarPoint.Win.Spread.ButtonDrawModes.CurrentCell
        Me.sprCode.Dock = System.Windows.Forms.DockStyle.Top
        Me.sprCode.EditModeReplace = True
        Me.sprCode.Location = New System.Drawing.Point(0, 0)
        Me.sprCode.Name = "sprCode"
        Me.sprCode.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprCode_Sheet1})
        Me.sprCode.Size = New System.Drawing.Size(573, 553)
        Me.sprCode.TabIndex = 148
        Me.sprCode.SetActiveViewport(0, 1, 0)
        '
        'sprCode_Sheet1
        '
        Me.sprCode_Sheet1.Reset()
        Me.sprCode_Sheet1.SheetName = "Sheet1"
        Me.sprCode_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprCode_Sheet1.ColumnCount = 23
        Me.sprCode_Sheet1.RowCount = 0
        Me.sprCode_Sheet1.ActiveColumnIndex = -1
        Me.sprCode_Sheet1.ActiveRowIndex = -1
        Me.sprCode_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("CustomSkin1", System.Drawing.SystemColors.Control, System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "ColumnHeaderDefaultEnhanced", "ColumnHeaderDefaultEnhanced", "RowHeaderDefaultEnhanced", "DataAreaDefault", "CornerDefaultEnhanced")
        CType(Me.sprCode_Sheet1.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprCode_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprCode_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprCode_Sheet1.ColumnFooter.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprCode_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.sprCode_Sheet1.ColumnFooter.DefaultStyle.Parent = "ColumnHeaderDefaultEnhanced"
        Me.sprCode_Sheet1.ColumnFooter.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprCode_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        CType(Me.sprCode_Sheet1.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprCode_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.sprCode_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprCode_Sheet1.ColumnFooterSheetCornerStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprCode_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.sprCode_Sheet1.ColumnFooterSheetCornerStyle.Parent = "CornerDefaultEnhanced"
        Me.sprCode_Sheet1.ColumnFooterSheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprCode_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "C"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "진료일자"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "진료실"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "G"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "예"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "일투"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "D"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "총투"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "용법"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "검"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "Dup"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "항"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "목"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "전송"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "부서"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "세부"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "jrAtuo"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "jyAuto"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "G"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "예"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "일투"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 21).Value = "D"
        Me.sprCode_Sheet1.ColumnHeader.Cells.Get(0, 22).Value = "용법"
        CType(Me.sprCode_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprCode_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprCode_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprCode_Sheet1.ColumnHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprCode_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.sprCode_Sheet1.ColumnHeader.DefaultStyle.Parent = "ColumnHeaderDefaultEnhanced"
        Me.sprCode_Sheet1.ColumnHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprCode_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        CType(Me.sprCode_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprCode_Sheet1.Columns.Get(0).CellType = CheckBoxCellType3
        Me.sprCode_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(0).Label = "C"
        Me.sprCode_Sheet1.Columns.Get(0).Tag = "C"
        Me.sprCode_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(0).Width = 24.0!
        Me.sprCode_Sheet1.Columns.Get(1).CellType = TextCellType7
        Me.sprCode_Sheet1.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(1).Label = "진료일자"
        Me.sprCode_Sheet1.Columns.Get(1).Locked = True
        Me.sprCode_Sheet1.Columns.Get(1).Tag = "진료일자"
        Me.sprCode_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(1).Width = 79.0!
        Me.sprCode_Sheet1.Columns.Get(2).CellType = TextCellType8
        Me.sprCode_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprCode_Sheet1.Columns.Get(2).Label = "진료실"
        Me.sprCode_Sheet1.Columns.Get(2).Locked = True
        Me.sprCode_Sheet1.Columns.Get(2).Tag = "진료실"
        Me.sprCode_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(2).Width = 93.0!
        Me.sprCode_Sheet1.Columns.Get(3).BackColor = System.Drawing.Color.Honeydew
        Me.sprCode_Sheet1.Columns.Get(3).CellType = TextCellType9
        Me.sprCode_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprCode_Sheet1.Columns.Get(3).Label = "G"
        Me.sprCode_Sheet1.Columns.Get(3).Tag = "G"
        Me.sprCode_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(3).Width = 28.0!
        Me.sprCode_Sheet1.Columns.Get(4).BackColor = System.Drawing.Color.Honeydew
        TextCellType10.MaxLength = 2
        Me.sprCode_Sheet1.Columns.Get(4).CellType = TextCellType10
        Me.sprCode_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(4).Label = "예"
        Me.sprCode_Sheet1.Columns.Get(4).Locked = False
        Me.sprCode_Sheet1.Columns.Get(4).Tag = "예"
        Me.sprCode_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(4).Width = 27.0!
        Me.sprCode_Sheet1.Columns.Get(5).BackColor = System.Drawing.Color.Honeydew
        NumberCellType1.DecimalPlaces = 4
        Me.sprCode_Sheet1.Columns.Get(5).CellType = NumberCellType1
        Me.sprCode_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprCode_Sheet1.Columns.Get(5).Label = "일투"
        Me.sprCode_Sheet1.Columns.Get(5).Tag = "일투"
        Me.sprCode_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(5).Width = 73.0!
        Me.sprCode_Sheet1.Columns.Get(6).BackColor = System.Drawing.Color.Honeydew
        TextCellType11.CharacterSet = FarPoint.Win.Spread.CellType.CharacterSet.AllIME
        TextCellType11.MaxLength = 3
        Me.sprCode_Sheet1.Columns.Get(6).CellType = TextCellType11
        Me.sprCode_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprCode_Sheet1.Columns.Get(6).Label = "D"
        Me.sprCode_Sheet1.Columns.Get(6).Tag = "D"
        Me.sprCode_Sheet1.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(6).Width = 34.0!
        Me.sprCode_Sheet1.Columns.Get(7).CellType = TextCellType12
        Me.sprCode_Sheet1.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprCode_Sheet1.Columns.Get(7).Label = "총투"
        Me.sprCode_Sheet1.Columns.Get(7).Locked = True
        Me.sprCode_Sheet1.Columns.Get(7).Tag = "총투"
        Me.sprCode_Sheet1.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(7).Width = 45.0!
        Me.sprCode_Sheet1.Columns.Get(8).BackColor = System.Drawing.Color.Honeydew
        Me.sprCode_Sheet1.Columns.Get(8).Label = "용법"
        Me.sprCode_Sheet1.Columns.Get(8).Tag = "용법"
        Me.sprCode_Sheet1.Columns.Get(8).Width = 83.0!
        Me.sprCode_Sheet1.Columns.Get(9).CellType = CheckBoxCellType4
        Me.sprCode_Sheet1.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(9).Label = "검"
        Me.sprCode_Sheet1.Columns.Get(9).Tag = "검"
        Me.sprCode_Sheet1.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(9).Width = 28.0!
        Me.sprCode_Sheet1.Columns.Get(10).CellType = TextCellType13
        Me.sprCode_Sheet1.Columns.Get(10).Label = "Dup"
        Me.sprCode_Sheet1.Columns.Get(10).Locked = True
        Me.sprCode_Sheet1.Columns.Get(10).Tag = "Dup"
        Me.sprCode_Sheet1.Columns.Get(10).Width = 40.0!
        Me.sprCode_Sheet1.Columns.Get(11).CellType = TextCellType14
        Me.sprCode_Sheet1.Columns.Get(11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(11).Label = "항"
        Me.sprCode_Sheet1.Columns.Get(11).Locked = True
        Me.sprCode_Sheet1.Columns.Get(11).Tag = "항"
        Me.sprCode_Sheet1.Columns.Get(11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(11).Width = 37.0!
        Me.sprCode_Sheet1.Columns.Get(12).CellType = TextCellType15
        Me.sprCode_Sheet1.Columns.Get(12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(12).Label = "목"
        Me.sprCode_Sheet1.Columns.Get(12).Locked = True
        Me.sprCode_Sheet1.Columns.Get(12).Tag = "목"
        Me.sprCode_Sheet1.Columns.Get(12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(12).Width = 37.0!
        Me.sprCode_Sheet1.Columns.Get(13).CellType = TextCellType16
        Me.sprCode_Sheet1.Columns.Get(13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(13).Label = "전송"
        Me.sprCode_Sheet1.Columns.Get(13).Locked = True
        Me.sprCode_Sheet1.Columns.Get(13).Tag = "전송"
        Me.sprCode_Sheet1.Columns.Get(13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(13).Width = 40.0!
        Me.sprCode_Sheet1.Columns.Get(14).CellType = TextCellType17
        Me.sprCode_Sheet1.Columns.Get(14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(14).Label = "부서"
        Me.sprCode_Sheet1.Columns.Get(14).Locked = True
        Me.sprCode_Sheet1.Columns.Get(14).Tag = "부서"
        Me.sprCode_Sheet1.Columns.Get(14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(14).Width = 40.0!
        Me.sprCode_Sheet1.Columns.Get(15).CellType = TextCellType18
        Me.sprCode_Sheet1.Columns.Get(15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(15).Label = "세부"
        Me.sprCode_Sheet1.Columns.Get(15).Locked = True
        Me.sprCode_Sheet1.Columns.Get(15).Tag = "세부"
        Me.sprCode_Sheet1.Columns.Get(15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(15).Width = 40.0!
        Me.sprCode_Sheet1.Columns.Get(16).CellType = TextCellType19
        Me.sprCode_Sheet1.Columns.Get(16).Label = "jrAtuo"
        Me.sprCode_Sheet1.Columns.Get(16).Locked = True
        Me.sprCode_Sheet1.Columns.Get(16).Tag = "jrAuto"
        Me.sprCode_Sheet1.Columns.Get(17).CellType = TextCellType20
        Me.sprCode_Sheet1.Columns.Get(17).Label = "jyAuto"
        Me.sprCode_Sheet1.Columns.Get(17).Locked = True
        Me.sprCode_Sheet1.Columns.Get(17).Tag = "jyAuto"
        Me.sprCode_Sheet1.Columns.Get(18).BackColor = System.Drawing.Color.White
        Me.sprCode_Sheet1.Columns.Get(18).CellType = TextCellType21
        Me.sprCode_Sheet1.Columns.Get(18).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(18).Label = "G"
        Me.sprCode_Sheet1.Columns.Get(18).Locked = True
        Me.sprCode_Sheet1.Columns.Get(18).Tag = "oGu"
        Me.sprCode_Sheet1.Columns.Get(18).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(18).Width = 39.0!
        Me.sprCode_Sheet1.Columns.Get(19).BackColor = System.Drawing.Color.White
        Me.sprCode_Sheet1.Columns.Get(19).CellType = TextCellType22
        Me.sprCode_Sheet1.Columns.Get(19).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(19).Label = "예"
        Me.sprCode_Sheet1.Columns.Get(19).Locked = True
        Me.sprCode_Sheet1.Columns.Get(19).Tag = "oWecode"
        Me.sprCode_Sheet1.Columns.Get(19).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(19).Width = 27.0!
        Me.sprCode_Sheet1.Columns.Get(20).BackColor = System.Drawing.Color.White
        Me.sprCode_Sheet1.Columns.Get(20).CellType = TextCellType23
        Me.sprCode_Sheet1.Columns.Get(20).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprCode_Sheet1.Columns.Get(20).Label = "일투"
        Me.sprCode_Sheet1.Columns.Get(20).Locked = True
        Me.sprCode_Sheet1.Columns.Get(20).Tag = "oIlto"
        Me.sprCode_Sheet1.Columns.Get(20).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(20).Width = 73.0!
        Me.sprCode_Sheet1.Columns.Get(21).BackColor = System.Drawing.Color.White
        Me.sprCode_Sheet1.Columns.Get(21).CellType = TextCellType24
        Me.sprCode_Sheet1.Columns.Get(21).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprCode_Sheet1.Columns.Get(21).Label = "D"
        Me.sprCode_Sheet1.Columns.Get(21).Locked = True
        Me.sprCode_Sheet1.Columns.Get(21).Tag = "oHaesu"
        Me.sprCode_Sheet1.Columns.Get(21).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(21).Width = 34.0!
        Me.sprCode_Sheet1.Columns.Get(22).BackColor = System.Drawing.Color.White
        Me.sprCode_Sheet1.Columns.Get(22).CellType = TextCellType25
        Me.sprCode_Sheet1.Columns.Get(22).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprCode_Sheet1.Columns.Get(22).Label = "용법"
        Me.sprCode_Sheet1.Columns.Get(22).Locked = True
        Me.sprCode_Sheet1.Columns.Get(22).Tag = "oYongbup"
        Me.sprCode_Sheet1.Columns.Get(22).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprCode_Sheet1.Columns.Get(22).Width = 72.0!
        Me.sprCode_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.sprCode_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprCode_Sheet1.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprCode_Sheet1.DefaultStyle.Locked = False
        Me.sprCode_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.sprCode_Sheet1.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprCode_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprCode_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprCode_Sheet1.FilterBar.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprCode_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.sprCode_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefaultEnhanced"
        Me.sprCode_Sheet1.FilterBar.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprCode_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprCode_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.sprCode_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprCode_Sheet1.FilterBarHeaderStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprCode_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.sprCode_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefaultEnhanced"
        Me.sprCode_Sheet1.FilterBarHeaderStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprCode_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        CType(Me.sprCode_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        CType(Me.sprCode_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprCode_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprCode_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprCode_Sheet1.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprCode_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.sprCode_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefaultEnhanced"
        Me.sprCode_Sheet1.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprCode_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        CType(Me.sprCode_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprCode_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.sprCode_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprCode_Sheet1.SheetCornerStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprCode_Sheet1.SheetCornerStyle.Locked = False
        Me.sprCode_Sheet1.SheetCornerStyle.Parent = "CornerDefaultEnhanced"
        Me.sprCode_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprCode_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprCode_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'pnlBottom
        '
        Me.pnlBottom.CanvasColor = System.Drawing.SystemColors.Control
        Me.pnlBottom.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.pnlBottom.Controls.Add(Me.Bar)
        Me.pnlBottom.DisabledBackColor = System.Drawing.Color.Empty
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 598)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(573, 21)
        Me.pnlBottom.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.pnlBottom.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pnlBottom.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.pnlBottom.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.pnlBottom.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.pnlBottom.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pnlBottom.Style.GradientAngle = 90
        Me.pnlBottom.TabIndex = 11
        '
        'Bar
        '
        '
        '
        '
        Me.Bar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Bar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Bar.Location = New System.Drawing.Point(0, 0)
        Me.Bar.Name = "Bar"
        Me.Bar.Size = New System.Drawing.Size(573, 21)
        Me.Bar.TabIndex = 1
        '
        'frmCodeHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(573, 619)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlCenter)
        Me.Controls.Add(Me.pnlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCodeHistory"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "약수가과거력"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlCenter.ResumeLayout(False)
        CType(Me.sprCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprCode_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As DevComponents.DotNetBar.PanelEx
    Friend WithEvents pnlCenter As DevComponents.DotNetBar.PanelEx
    Friend WithEvents pnlBottom As DevComponents.DotNetBar.PanelEx
    Friend WithEvents txtYsMyung As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtYscode As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents sprCode As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprCode_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Bar As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents cmdSave As DevComponents.DotNetBar.ButtonX
    Friend WithEvents cmdExit As DevComponents.DotNetBar.ButtonX
End Class
