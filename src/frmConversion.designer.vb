<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConversion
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
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim checkBoxCellType3 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim textCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim textCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim buttonCellType1 As FarPoint.Win.Spread.CellType.ButtonCellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConversion))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.btnSeek = New DevComponents.DotNetBar.ButtonX()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.btnConversion = New DevComponents.DotNetBar.ButtonX()
        Me.btnExit = New DevComponents.DotNetBar.ButtonX()
        Me.sprConversion = New FarPoint.Win.Spread.FpSpread()
        Me.sprConversion_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.ctms = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.선택ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.선택취소ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PanelEx1.SuspendLayout()
        CType(Me.sprConversion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprConversion_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctms.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.btnSeek)
        Me.PanelEx1.Controls.Add(Me.chkAll)
        Me.PanelEx1.Controls.Add(Me.btnConversion)
        Me.PanelEx1.Controls.Add(Me.btnExit)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelEx1.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(874, 34)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 11
        '
        'btnSeek
        '
        Me.btnSeek.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSeek.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSeek.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSeek.Location = New System.Drawing.Point(719, 3)
        Me.btnSeek.Name = "btnSeek"
        Me.btnSeek.Size = New System.Drawing.Size(75, 28)
        Me.btnSeek.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnSeek.Symbol = ChrW(&HF002)
        Me.btnSeek.SymbolColor = System.Drawing.Color.Blue
        Me.btnSeek.SymbolSize = 15.0!
        Me.btnSeek.TabIndex = 18
        Me.btnSeek.Text = "조회"
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.Location = New System.Drawing.Point(12, 10)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(254, 16)
        Me.chkAll.TabIndex = 17
        Me.chkAll.Text = "전체버전 보기 (기본: V00020001버전 이후)"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'btnConversion
        '
        Me.btnConversion.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnConversion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConversion.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnConversion.Location = New System.Drawing.Point(642, 3)
        Me.btnConversion.Name = "btnConversion"
        Me.btnConversion.Size = New System.Drawing.Size(75, 28)
        Me.btnConversion.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnConversion.Symbol = ChrW(&HF00C)
        Me.btnConversion.SymbolColor = System.Drawing.Color.Blue
        Me.btnConversion.SymbolSize = 15.0!
        Me.btnConversion.TabIndex = 16
        Me.btnConversion.Text = "변환"
        '
        'btnExit
        '
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnExit.Location = New System.Drawing.Point(796, 3)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(75, 28)
        Me.btnExit.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnExit.Symbol = ChrW(&HF011)
        Me.btnExit.SymbolColor = System.Drawing.Color.Red
        Me.btnExit.SymbolSize = 15.0!
        Me.btnExit.TabIndex = 15
        Me.btnExit.Text = "종료"
        '
        'sprConversion
        '
        Me.sprConversion.AccessibleDescription = "sprConversion, Sheet1, Row 0, Column 0"
        Me.sprConversion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprConversion.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.sprConversion.Location = New System.Drawing.Point(0, 34)
        Me.sprConversion.Name = "sprConversion"
        Me.sprConversion.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprConversion_Sheet1})
        Me.sprConversion.Size = New System.Drawing.Size(874, 445)
        Me.sprConversion.Skin = FarPoint.Win.Spread.DefaultSpreadSkins.Office2016White
        Me.sprConversion.TabIndex = 15
        '
        'sprConversion_Sheet1
        '
        Me.sprConversion_Sheet1.Reset()
        Me.sprConversion_Sheet1.SheetName = "Sheet1"
        Me.sprConversion_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprConversion_Sheet1.ColumnCount = 6
        Me.sprConversion_Sheet1.RowCount = 1
        Me.sprConversion_Sheet1.ActiveSkin = FarPoint.Win.Spread.DefaultSkins.Default
        Me.sprConversion_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprConversion_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprConversion_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprConversion_Sheet1.ColumnFooter.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprConversion_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.sprConversion_Sheet1.ColumnFooter.DefaultStyle.Parent = "ColumnFooterFlatOffice2016White"
        Me.sprConversion_Sheet1.ColumnFooter.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprConversion_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprConversion_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprConversion_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.sprConversion_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprConversion_Sheet1.ColumnFooterSheetCornerStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprConversion_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.sprConversion_Sheet1.ColumnFooterSheetCornerStyle.Parent = "CornerFooterFlatOffice2016White"
        Me.sprConversion_Sheet1.ColumnFooterSheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprConversion_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprConversion_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "C"
        Me.sprConversion_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Conversion"
        Me.sprConversion_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Note"
        Me.sprConversion_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Date"
        Me.sprConversion_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "변환일시"
        Me.sprConversion_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = " "
        Me.sprConversion_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprConversion_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprConversion_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprConversion_Sheet1.ColumnHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprConversion_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.sprConversion_Sheet1.ColumnHeader.DefaultStyle.Parent = "ColumnHeaderFlatOffice2016White"
        Me.sprConversion_Sheet1.ColumnHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprConversion_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprConversion_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprConversion_Sheet1.Columns.Get(0).CellType = checkBoxCellType3
        Me.sprConversion_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprConversion_Sheet1.Columns.Get(0).Label = "C"
        Me.sprConversion_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.sprConversion_Sheet1.Columns.Get(0).Width = 27.0!
        Me.sprConversion_Sheet1.Columns.Get(1).CellType = textCellType3
        Me.sprConversion_Sheet1.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprConversion_Sheet1.Columns.Get(1).Label = "Conversion"
        Me.sprConversion_Sheet1.Columns.Get(1).Locked = True
        Me.sprConversion_Sheet1.Columns.Get(1).Tag = "Conversion"
        Me.sprConversion_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.sprConversion_Sheet1.Columns.Get(1).Width = 80.0!
        textCellType4.Multiline = True
        textCellType4.WordWrap = True
        Me.sprConversion_Sheet1.Columns.Get(2).CellType = textCellType4
        Me.sprConversion_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprConversion_Sheet1.Columns.Get(2).Label = "Note"
        Me.sprConversion_Sheet1.Columns.Get(2).Locked = True
        Me.sprConversion_Sheet1.Columns.Get(2).Tag = "Note"
        Me.sprConversion_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.sprConversion_Sheet1.Columns.Get(2).Width = 400.0!
        Me.sprConversion_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprConversion_Sheet1.Columns.Get(3).Label = "Date"
        Me.sprConversion_Sheet1.Columns.Get(3).Tag = "Date"
        Me.sprConversion_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.sprConversion_Sheet1.Columns.Get(3).Width = 125.0!
        Me.sprConversion_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprConversion_Sheet1.Columns.Get(4).Label = "변환일시"
        Me.sprConversion_Sheet1.Columns.Get(4).Tag = "변환일시"
        Me.sprConversion_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
        Me.sprConversion_Sheet1.Columns.Get(4).Width = 125.0!
        buttonCellType1.ButtonColor2 = System.Drawing.SystemColors.ButtonFace
        buttonCellType1.DarkColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(191, Byte), Integer))
        buttonCellType1.Text = "Conv."
        Me.sprConversion_Sheet1.Columns.Get(5).CellType = buttonCellType1
        Me.sprConversion_Sheet1.Columns.Get(5).Label = " "
        Me.sprConversion_Sheet1.Columns.Get(5).Tag = "Conv"
        Me.sprConversion_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprConversion_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprConversion_Sheet1.DefaultStyle.Locked = False
        Me.sprConversion_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.sprConversion_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprConversion_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprConversion_Sheet1.FilterBar.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprConversion_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.sprConversion_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarFlatOffice2016White"
        Me.sprConversion_Sheet1.FilterBar.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprConversion_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprConversion_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.sprConversion_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprConversion_Sheet1.FilterBarHeaderStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprConversion_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.sprConversion_Sheet1.FilterBarHeaderStyle.Parent = "FilterBarHeaderFlatOffice2016White"
        Me.sprConversion_Sheet1.FilterBarHeaderStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprConversion_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprConversion_Sheet1.Protect = True
        Me.sprConversion_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.sprConversion_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprConversion_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.sprConversion_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprConversion_Sheet1.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprConversion_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.sprConversion_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderFlatOffice2016White"
        Me.sprConversion_Sheet1.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprConversion_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprConversion_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprConversion_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.sprConversion_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.sprConversion_Sheet1.SheetCornerStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.sprConversion_Sheet1.SheetCornerStyle.Locked = False
        Me.sprConversion_Sheet1.SheetCornerStyle.Parent = "CornerHeaderFlatOffice2016White"
        Me.sprConversion_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprConversion_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprConversion_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'ctms
        '
        Me.ctms.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.선택ToolStripMenuItem, Me.선택취소ToolStripMenuItem})
        Me.ctms.Name = "ctms"
        Me.ctms.Size = New System.Drawing.Size(123, 48)
        '
        '선택ToolStripMenuItem
        '
        Me.선택ToolStripMenuItem.Name = "선택ToolStripMenuItem"
        Me.선택ToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.선택ToolStripMenuItem.Text = "선택"
        '
        '선택취소ToolStripMenuItem
        '
        Me.선택취소ToolStripMenuItem.Name = "선택취소ToolStripMenuItem"
        Me.선택취소ToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.선택취소ToolStripMenuItem.Text = "선택취소"
        '
        'frmConversion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(874, 479)
        Me.Controls.Add(Me.sprConversion)
        Me.Controls.Add(Me.PanelEx1)
        Me.EnableGlass = False
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConversion"
        Me.Text = "데이터변환프로그램"
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        CType(Me.sprConversion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprConversion_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctms.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btnConversion As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnExit As DevComponents.DotNetBar.ButtonX
    Friend WithEvents sprConversion As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprConversion_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents ctms As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 선택ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 선택취소ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnSeek As DevComponents.DotNetBar.ButtonX
End Class
