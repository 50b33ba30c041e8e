Partial Friend NotInheritable Class MainForm
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Components = New System.ComponentModel.Container()
        Dim GridFormatRule1 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleIconSet1 As DevExpress.XtraEditors.FormatConditionRuleIconSet = New DevExpress.XtraEditors.FormatConditionRuleIconSet()
        Dim FormatConditionIconSet1 As DevExpress.XtraEditors.FormatConditionIconSet = New DevExpress.XtraEditors.FormatConditionIconSet()
        Dim FormatConditionIconSetIcon1 As DevExpress.XtraEditors.FormatConditionIconSetIcon = New DevExpress.XtraEditors.FormatConditionIconSetIcon()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim FormatConditionIconSetIcon2 As DevExpress.XtraEditors.FormatConditionIconSetIcon = New DevExpress.XtraEditors.FormatConditionIconSetIcon()
        Dim FormatConditionIconSetIcon3 As DevExpress.XtraEditors.FormatConditionIconSetIcon = New DevExpress.XtraEditors.FormatConditionIconSetIcon()
        Dim GridFormatRule2 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleIconSet2 As DevExpress.XtraEditors.FormatConditionRuleIconSet = New DevExpress.XtraEditors.FormatConditionRuleIconSet()
        Dim FormatConditionIconSet2 As DevExpress.XtraEditors.FormatConditionIconSet = New DevExpress.XtraEditors.FormatConditionIconSet()
        Dim FormatConditionIconSetIcon4 As DevExpress.XtraEditors.FormatConditionIconSetIcon = New DevExpress.XtraEditors.FormatConditionIconSetIcon()
        Dim FormatConditionIconSetIcon5 As DevExpress.XtraEditors.FormatConditionIconSetIcon = New DevExpress.XtraEditors.FormatConditionIconSetIcon()
        Dim FormatConditionIconSetIcon6 As DevExpress.XtraEditors.FormatConditionIconSetIcon = New DevExpress.XtraEditors.FormatConditionIconSetIcon()
        Dim FormatConditionIconSetIcon7 As DevExpress.XtraEditors.FormatConditionIconSetIcon = New DevExpress.XtraEditors.FormatConditionIconSetIcon()
        Me.DateColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.KeyColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.AmountColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FirstColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SecondColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControl = New DevExpress.XtraGrid.GridControl()
        Me.GridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.TitleColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ThirdColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ToolBar2 = New DevExpress.XtraBars.Bar()
        Me.FileBar = New DevExpress.XtraBars.Bar()
        Me.EditBar = New DevExpress.XtraBars.Bar()
        Me.DecodeButton = New DevExpress.XtraEditors.SimpleButton()
        Me.MainLayout = New DevExpress.XtraLayout.LayoutControl()
        Me.DecoderResetTimeZoneButton = New DevExpress.XtraEditors.SimpleButton()
        Me.DecoderTimeZoneButton = New DevExpress.XtraEditors.SimpleButton()
        Me.PatternPreviewTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.CategoryComboBox = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.PatternComboBox = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.NameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ValueTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ResetPatternButton = New DevExpress.XtraEditors.SimpleButton()
        Me.RootGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.SearchItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SpacerItem = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.RightSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.FilterGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.NameItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.MiddleSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.FilterSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EditItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SecondEditItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SpacerFour = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.OptionsGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.OptionsItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ApplyItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TrailingSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.FooterSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.DetailItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SpacerFive = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SpacerTwo = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.ContentGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.SpacerOne = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LabelItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SummaryItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FooterItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SpacerThree = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.BarManager = New DevExpress.XtraBars.BarManager(Me.Components)
        Me.NavBar = New DevExpress.XtraBars.Bar()
        Me.ActionMenu = New DevExpress.XtraBars.BarSubItem()
        Me.ExportSubItem = New DevExpress.XtraBars.BarSubItem()
        Me.TextExportItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExcelExportItem = New DevExpress.XtraBars.BarButtonItem()
        Me.PdfExportItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExitItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExportMenu = New DevExpress.XtraBars.BarSubItem()
        Me.CurrentDateItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ApplyFilterItem = New DevExpress.XtraBars.BarButtonItem()
        Me.PresetFilterItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ClearFilterItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CopyAllItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CopyValueItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CopyRowsItem = New DevExpress.XtraBars.BarButtonItem()
        Me.DateRangeItem = New DevExpress.XtraBars.BarButtonItem()
        Me.TimeZoneDetailsItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ActionsMenu = New DevExpress.XtraBars.BarSubItem()
        Me.SkinPaletteItem = New DevExpress.XtraBars.SkinPaletteDropDownButtonItem()
        Me.ToolsMenu = New DevExpress.XtraBars.BarSubItem()
        Me.ProjectLinkItem = New DevExpress.XtraBars.BarButtonItem()
        Me.OpenDialogItem = New DevExpress.XtraBars.BarButtonItem()
        Me.MainBar = New DevExpress.XtraBars.Bar()
        Me.StatusItem = New DevExpress.XtraBars.BarStaticItem()
        Me.LeftDock = New DevExpress.XtraBars.BarDockControl()
        Me.RightDock = New DevExpress.XtraBars.BarDockControl()
        Me.TopDock = New DevExpress.XtraBars.BarDockControl()
        Me.BottomDock = New DevExpress.XtraBars.BarDockControl()
        Me.TabPane = New DevExpress.XtraBars.Navigation.TabPane()
        Me.ListPage = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.DetailPage = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.FilterLayout = New DevExpress.XtraLayout.LayoutControl()
        Me.EncoderResetTimeZoneButton = New DevExpress.XtraEditors.SimpleButton()
        Me.EncodeButton = New DevExpress.XtraEditors.SimpleButton()
        Me.DateFormatCombo = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.EncoderDateEdit = New DevExpress.XtraEditors.TextEdit()
        Me.EncoderTimeZoneButton = New DevExpress.XtraEditors.SimpleButton()
        Me.EncoderFormatCombo = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.NameEdit = New DevExpress.XtraEditors.TextEdit()
        Me.DetailGrid = New DevExpress.XtraGrid.GridControl()
        Me.DetailGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ButtonGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.SortItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LeftSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.RootGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ColumnItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SpacerSix = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.TabGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.TextItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CheckItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.GridItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SpacerSeven = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SpacerEight = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SpacerNine = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.BottomGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.DateItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TypeItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CodeItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SpacerTen = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SpacerEleven = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SpacerTwelve = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SpacerThirteen = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SummaryPage = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.ToolBar = New DevExpress.XtraBars.Bar()
        Me.ContextMenu = New DevExpress.XtraBars.PopupMenu(Me.Components)
        CType(Me.GridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainLayout.SuspendLayout()
        CType(Me.PatternPreviewTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CategoryComboBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatternComboBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NameTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ValueTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RootGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpacerItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FilterGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NameItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MiddleSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FilterSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EditItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SecondEditItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpacerFour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OptionsGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OptionsItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ApplyItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrailingSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FooterSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DetailItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpacerFive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpacerTwo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContentGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpacerOne, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SummaryItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FooterItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpacerThree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabPane, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPane.SuspendLayout()
        Me.ListPage.SuspendLayout()
        Me.DetailPage.SuspendLayout()
        CType(Me.FilterLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FilterLayout.SuspendLayout()
        CType(Me.DateFormatCombo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EncoderDateEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EncoderFormatCombo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NameEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DetailGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DetailGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ButtonGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SortItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RootGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColumnItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpacerSix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpacerSeven, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpacerEight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpacerNine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TypeItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CodeItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpacerTen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpacerEleven, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpacerTwelve, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpacerThirteen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'DateColumn
        Me.DateColumn.Caption = StringTable.GetString(1150581601)
        Me.DateColumn.FieldName = StringTable.GetString(1150581581)
        Me.DateColumn.Name = StringTable.GetString(1150581568)
        'KeyColumn
        Me.KeyColumn.Caption = StringTable.GetString(1150581552)
        Me.KeyColumn.FieldName = StringTable.GetString(1150581541)
        Me.KeyColumn.Name = StringTable.GetString(1150581523)
        Me.KeyColumn.Visible = True
        Me.KeyColumn.VisibleIndex = 0
        Me.KeyColumn.Width = 229
        'AmountColumn
        Me.AmountColumn.Caption = StringTable.GetString(1150581758)
        Me.AmountColumn.FieldName = StringTable.GetString(1150581738)
        Me.AmountColumn.Name = StringTable.GetString(1150581725)
        'FirstColumn
        Me.FirstColumn.Caption = StringTable.GetString(1150581552)
        Me.FirstColumn.FieldName = StringTable.GetString(1150581541)
        Me.FirstColumn.Name = StringTable.GetString(1150581709)
        Me.FirstColumn.Visible = True
        Me.FirstColumn.VisibleIndex = 0
        Me.FirstColumn.Width = 260
        'SecondColumn
        Me.SecondColumn.Caption = StringTable.GetString(1150579233)
        Me.SecondColumn.FieldName = StringTable.GetString(1150579233)
        Me.SecondColumn.Name = StringTable.GetString(1150581687)
        Me.SecondColumn.Visible = True
        Me.SecondColumn.VisibleIndex = 1
        Me.SecondColumn.Width = 226
        'GridControl
        Me.GridControl.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.GridControl.Font = New System.Drawing.Font(StringTable.GetString(1150579311), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridControl.Location = New System.Drawing.Point(12, 12)
        Me.GridControl.MainView = Me.GridView
        Me.GridControl.Name = StringTable.GetString(1150581664)
        Me.GridControl.Size = New System.Drawing.Size(499, 453)
        Me.GridControl.TabIndex = 0
        Me.GridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView})
        'GridView
        Me.GridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.KeyColumn, Me.TitleColumn, Me.DateColumn, Me.ThirdColumn})
        Me.GridView.DetailHeight = 404
        GridFormatRule1.Column = Me.DateColumn
        GridFormatRule1.ColumnApplyTo = Me.KeyColumn
        GridFormatRule1.Description = Nothing
        GridFormatRule1.Name = StringTable.GetString(1150581645)
        FormatConditionIconSet1.CategoryName = StringTable.GetString(1150581372)
        FormatConditionIconSetIcon1.Icon = CType(resources.GetObject(StringTable.GetString(1150581358)), System.Drawing.Image)
        FormatConditionIconSetIcon1.ValueComparison = DevExpress.XtraEditors.FormatConditionComparisonType.GreaterOrEqual
        FormatConditionIconSetIcon2.Icon = CType(resources.GetObject(StringTable.GetString(1150581319)), System.Drawing.Image)
        FormatConditionIconSetIcon2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        FormatConditionIconSetIcon2.ValueComparison = DevExpress.XtraEditors.FormatConditionComparisonType.GreaterOrEqual
        FormatConditionIconSetIcon3.PredefinedName = StringTable.GetString(1150581280)
        FormatConditionIconSetIcon3.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        FormatConditionIconSetIcon3.ValueComparison = DevExpress.XtraEditors.FormatConditionComparisonType.GreaterOrEqual
        FormatConditionIconSet1.Icons.Add(FormatConditionIconSetIcon1)
        FormatConditionIconSet1.Icons.Add(FormatConditionIconSetIcon2)
        FormatConditionIconSet1.Icons.Add(FormatConditionIconSetIcon3)
        FormatConditionIconSet1.Name = StringTable.GetString(1150581261)
        FormatConditionRuleIconSet1.IconSet = FormatConditionIconSet1
        GridFormatRule1.Rule = FormatConditionRuleIconSet1
        Me.GridView.FormatRules.Add(GridFormatRule1)
        Me.GridView.GridControl = Me.GridControl
        Me.GridView.Name = StringTable.GetString(1150581248)
        Me.GridView.OptionsView.ShowGroupPanel = False
        'TitleColumn
        Me.TitleColumn.Caption = StringTable.GetString(1150581481)
        Me.TitleColumn.FieldName = StringTable.GetString(1150581465)
        Me.TitleColumn.Name = StringTable.GetString(1150581444)
        Me.TitleColumn.Visible = True
        Me.TitleColumn.VisibleIndex = 1
        Me.TitleColumn.Width = 257
        'ThirdColumn
        Me.ThirdColumn.Caption = StringTable.GetString(1150581481)
        Me.ThirdColumn.FieldName = StringTable.GetString(1150579233)
        Me.ThirdColumn.Name = StringTable.GetString(1150581420)
        'MainBar
        Me.MainBar.BarName = StringTable.GetString(1150581405)
        Me.MainBar.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.MainBar.DockCol = 0
        Me.MainBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.MainBar.OptionsBar.AllowQuickCustomization = False
        Me.MainBar.OptionsBar.DrawDragBorder = False
        Me.MainBar.OptionsBar.UseWholeRow = True
        Me.MainBar.Text = StringTable.GetString(1150581405)
        'FileBar
        Me.FileBar.BarName = StringTable.GetString(1150581405)
        Me.FileBar.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.FileBar.DockCol = 0
        Me.FileBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.FileBar.OptionsBar.AllowQuickCustomization = False
        Me.FileBar.OptionsBar.DrawDragBorder = False
        Me.FileBar.OptionsBar.UseWholeRow = True
        Me.FileBar.Text = StringTable.GetString(1150581405)
        'EditBar
        Me.EditBar.BarName = StringTable.GetString(1150581405)
        Me.EditBar.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.EditBar.DockCol = 0
        Me.EditBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.EditBar.OptionsBar.AllowQuickCustomization = False
        Me.EditBar.OptionsBar.DrawDragBorder = False
        Me.EditBar.OptionsBar.UseWholeRow = True
        Me.EditBar.Text = StringTable.GetString(1150581405)
        'DecodeButton
        Me.DecodeButton.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.DecodeButton.Appearance.Font = New System.Drawing.Font(StringTable.GetString(1150579311), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DecodeButton.Appearance.Options.UseFont = True
        Me.DecodeButton.Location = New System.Drawing.Point(840, 118)
        Me.DecodeButton.Name = StringTable.GetString(1150581388)
        Me.DecodeButton.Size = New System.Drawing.Size(96, 26)
        Me.DecodeButton.StyleController = Me.MainLayout
        Me.DecodeButton.TabIndex = 4
        Me.DecodeButton.Text = StringTable.GetString(1150582137)
        'MainLayout
        Me.MainLayout.Controls.Add(Me.DecoderResetTimeZoneButton)
        Me.MainLayout.Controls.Add(Me.DecoderTimeZoneButton)
        Me.MainLayout.Controls.Add(Me.PatternPreviewTextEdit)
        Me.MainLayout.Controls.Add(Me.CategoryComboBox)
        Me.MainLayout.Controls.Add(Me.PatternComboBox)
        Me.MainLayout.Controls.Add(Me.DecodeButton)
        Me.MainLayout.Controls.Add(Me.NameTextEdit)
        Me.MainLayout.Controls.Add(Me.ValueTextEdit)
        Me.MainLayout.Controls.Add(Me.GridControl)
        Me.MainLayout.Controls.Add(Me.ResetPatternButton)
        Me.MainLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayout.Location = New System.Drawing.Point(0, 0)
        Me.MainLayout.Name = StringTable.GetString(1150582124)
        Me.MainLayout.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(1087, 318, 650, 400)
        Me.MainLayout.Root = Me.RootGroup2
        Me.MainLayout.Size = New System.Drawing.Size(960, 477)
        Me.MainLayout.TabIndex = 4
        Me.MainLayout.Text = StringTable.GetString(1150579588)
        'DecoderResetTimeZoneButton
        Me.DecoderResetTimeZoneButton.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.DecoderResetTimeZoneButton.Appearance.Font = New System.Drawing.Font(StringTable.GetString(1150579311), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DecoderResetTimeZoneButton.Appearance.Options.UseFont = True
        Me.DecoderResetTimeZoneButton.Location = New System.Drawing.Point(716, 242)
        Me.DecoderResetTimeZoneButton.Name = StringTable.GetString(1150582092)
        Me.DecoderResetTimeZoneButton.Size = New System.Drawing.Size(116, 26)
        Me.DecoderResetTimeZoneButton.StyleController = Me.MainLayout
        Me.DecoderResetTimeZoneButton.TabIndex = 6
        Me.DecoderResetTimeZoneButton.Text = StringTable.GetString(1150582059)
        'DecoderTimeZoneButton
        Me.DecoderTimeZoneButton.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.DecoderTimeZoneButton.Appearance.Font = New System.Drawing.Font(StringTable.GetString(1150579311), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DecoderTimeZoneButton.Appearance.Options.UseFont = True
        Me.DecoderTimeZoneButton.Location = New System.Drawing.Point(840, 242)
        Me.DecoderTimeZoneButton.Name = StringTable.GetString(1150582039)
        Me.DecoderTimeZoneButton.Size = New System.Drawing.Size(96, 26)
        Me.DecoderTimeZoneButton.StyleController = Me.MainLayout
        Me.DecoderTimeZoneButton.TabIndex = 7
        Me.DecoderTimeZoneButton.Text = StringTable.GetString(1150582260)
        'PatternPreviewTextEdit
        Me.PatternPreviewTextEdit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PatternPreviewTextEdit.EditValue = StringTable.GetString(1150582247)
        Me.PatternPreviewTextEdit.Location = New System.Drawing.Point(605, 363)
        Me.PatternPreviewTextEdit.Name = StringTable.GetString(1150582213)
        Me.PatternPreviewTextEdit.Properties.Appearance.Font = New System.Drawing.Font(StringTable.GetString(1150579311), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PatternPreviewTextEdit.Properties.Appearance.Options.UseFont = True
        Me.PatternPreviewTextEdit.Properties.AutoHeight = False
        Me.PatternPreviewTextEdit.Properties.ReadOnly = True
        Me.PatternPreviewTextEdit.Size = New System.Drawing.Size(331, 24)
        Me.PatternPreviewTextEdit.StyleController = Me.MainLayout
        Me.PatternPreviewTextEdit.TabIndex = 9
        'CategoryComboBox
        Me.CategoryComboBox.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.CategoryComboBox.EditValue = ""
        Me.CategoryComboBox.Location = New System.Drawing.Point(605, 51)
        Me.CategoryComboBox.Name = StringTable.GetString(1150582175)
        Me.CategoryComboBox.Properties.Appearance.Font = New System.Drawing.Font(StringTable.GetString(1150579311), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CategoryComboBox.Properties.Appearance.Options.UseFont = True
        Me.CategoryComboBox.Properties.AutoHeight = False
        Me.CategoryComboBox.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CategoryComboBox.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CategoryComboBox.Size = New System.Drawing.Size(331, 24)
        Me.CategoryComboBox.StyleController = Me.MainLayout
        Me.CategoryComboBox.TabIndex = 2
        'PatternComboBox
        Me.PatternComboBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PatternComboBox.EditValue = ""
        Me.PatternComboBox.Location = New System.Drawing.Point(605, 331)
        Me.PatternComboBox.Name = StringTable.GetString(1150581881)
        Me.PatternComboBox.Properties.Appearance.Font = New System.Drawing.Font(StringTable.GetString(1150579311), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PatternComboBox.Properties.Appearance.Options.UseFont = True
        Me.PatternComboBox.Properties.AutoHeight = False
        Me.PatternComboBox.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PatternComboBox.Size = New System.Drawing.Size(331, 24)
        Me.PatternComboBox.StyleController = Me.MainLayout
        Me.PatternComboBox.TabIndex = 8
        'NameTextEdit
        Me.NameTextEdit.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.NameTextEdit.EditValue = ""
        Me.NameTextEdit.Location = New System.Drawing.Point(605, 207)
        Me.NameTextEdit.Name = StringTable.GetString(1150581832)
        Me.NameTextEdit.Properties.Appearance.Font = New System.Drawing.Font(StringTable.GetString(1150579311), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameTextEdit.Properties.Appearance.Options.UseFont = True
        Me.NameTextEdit.Properties.AutoHeight = False
        Me.NameTextEdit.Properties.ReadOnly = True
        Me.NameTextEdit.Size = New System.Drawing.Size(331, 24)
        Me.NameTextEdit.StyleController = Me.MainLayout
        Me.NameTextEdit.TabIndex = 5
        'ValueTextEdit
        Me.ValueTextEdit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ValueTextEdit.EditValue = ""
        Me.ValueTextEdit.Location = New System.Drawing.Point(605, 83)
        Me.ValueTextEdit.Name = StringTable.GetString(1150581797)
        Me.ValueTextEdit.Properties.Appearance.Font = New System.Drawing.Font(StringTable.GetString(1150580253), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValueTextEdit.Properties.Appearance.Options.UseFont = True
        Me.ValueTextEdit.Properties.AutoHeight = False
        Me.ValueTextEdit.Size = New System.Drawing.Size(331, 24)
        Me.ValueTextEdit.StyleController = Me.MainLayout
        Me.ValueTextEdit.TabIndex = 3
        'ResetPatternButton
        Me.ResetPatternButton.Location = New System.Drawing.Point(840, 398)
        Me.ResetPatternButton.Name = StringTable.GetString(1150581764)
        Me.ResetPatternButton.Size = New System.Drawing.Size(96, 26)
        Me.ResetPatternButton.StyleController = Me.MainLayout
        Me.ResetPatternButton.TabIndex = 10
        Me.ResetPatternButton.Text = StringTable.GetString(1150581984)
        'RootGroup2
        Me.RootGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.RootGroup2.GroupBordersVisible = False
        Me.RootGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.SearchItem, Me.SpacerItem, Me.RightSpacer, Me.FilterGroup, Me.OptionsGroup, Me.SpacerTwo, Me.ContentGroup})
        Me.RootGroup2.Name = StringTable.GetString(1150579395)
        Me.RootGroup2.Size = New System.Drawing.Size(960, 477)
        Me.RootGroup2.TextVisible = False
        'SearchItem
        Me.SearchItem.Control = Me.GridControl
        Me.SearchItem.Location = New System.Drawing.Point(0, 0)
        Me.SearchItem.Name = StringTable.GetString(1150579362)
        Me.SearchItem.Size = New System.Drawing.Size(503, 457)
        Me.SearchItem.TextSize = New System.Drawing.Size(0, 0)
        Me.SearchItem.TextVisible = False
        'SpacerItem
        Me.SpacerItem.AllowHotTrack = False
        Me.SpacerItem.Location = New System.Drawing.Point(503, 0)
        Me.SpacerItem.MaxSize = New System.Drawing.Size(8, 0)
        Me.SpacerItem.MinSize = New System.Drawing.Size(8, 24)
        Me.SpacerItem.Name = StringTable.GetString(1150579337)
        Me.SpacerItem.Size = New System.Drawing.Size(8, 457)
        Me.SpacerItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SpacerItem.TextSize = New System.Drawing.Size(0, 0)
        'RightSpacer
        Me.RightSpacer.AllowHotTrack = False
        Me.RightSpacer.Location = New System.Drawing.Point(511, 272)
        Me.RightSpacer.MaxSize = New System.Drawing.Size(0, 8)
        Me.RightSpacer.MinSize = New System.Drawing.Size(10, 8)
        Me.RightSpacer.Name = StringTable.GetString(1150579384)
        Me.RightSpacer.Size = New System.Drawing.Size(429, 8)
        Me.RightSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.RightSpacer.TextSize = New System.Drawing.Size(0, 0)
        'FilterGroup
        Me.FilterGroup.CustomizationFormText = StringTable.GetString(1150581970)
        Me.FilterGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.NameItem, Me.MiddleSpacer, Me.FilterSpacer, Me.EditItem, Me.SecondEditItem, Me.SpacerFour})
        Me.FilterGroup.Location = New System.Drawing.Point(511, 156)
        Me.FilterGroup.Name = StringTable.GetString(1150581944)
        Me.FilterGroup.Size = New System.Drawing.Size(429, 116)
        Me.FilterGroup.Text = StringTable.GetString(1150581911)
        'NameItem
        Me.NameItem.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
        Me.NameItem.Control = Me.NameTextEdit
        Me.NameItem.Location = New System.Drawing.Point(0, 0)
        Me.NameItem.MaxSize = New System.Drawing.Size(0, 32)
        Me.NameItem.MinSize = New System.Drawing.Size(124, 32)
        Me.NameItem.Name = StringTable.GetString(1150581895)
        Me.NameItem.Padding = New DevExpress.XtraLayout.Utils.Padding(24, 2, 4, 4)
        Me.NameItem.Size = New System.Drawing.Size(405, 32)
        Me.NameItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.NameItem.Text = StringTable.GetString(1150581552)
        Me.NameItem.TextSize = New System.Drawing.Size(36, 13)
        'MiddleSpacer
        Me.MiddleSpacer.AllowHotTrack = False
        Me.MiddleSpacer.Location = New System.Drawing.Point(301, 37)
        Me.MiddleSpacer.MaxSize = New System.Drawing.Size(4, 30)
        Me.MiddleSpacer.MinSize = New System.Drawing.Size(4, 30)
        Me.MiddleSpacer.Name = StringTable.GetString(1150582618)
        Me.MiddleSpacer.Size = New System.Drawing.Size(4, 30)
        Me.MiddleSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.MiddleSpacer.TextSize = New System.Drawing.Size(0, 0)
        'FilterSpacer
        Me.FilterSpacer.AllowHotTrack = False
        Me.FilterSpacer.Location = New System.Drawing.Point(0, 37)
        Me.FilterSpacer.MaxSize = New System.Drawing.Size(0, 30)
        Me.FilterSpacer.MinSize = New System.Drawing.Size(10, 30)
        Me.FilterSpacer.Name = StringTable.GetString(1150582595)
        Me.FilterSpacer.Size = New System.Drawing.Size(181, 30)
        Me.FilterSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.FilterSpacer.TextSize = New System.Drawing.Size(0, 0)
        'EditItem
        Me.EditItem.Control = Me.DecoderTimeZoneButton
        Me.EditItem.Location = New System.Drawing.Point(305, 37)
        Me.EditItem.MaxSize = New System.Drawing.Size(100, 30)
        Me.EditItem.MinSize = New System.Drawing.Size(100, 30)
        Me.EditItem.Name = StringTable.GetString(1150582572)
        Me.EditItem.Size = New System.Drawing.Size(100, 30)
        Me.EditItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EditItem.TextSize = New System.Drawing.Size(0, 0)
        Me.EditItem.TextVisible = False
        'SecondEditItem
        Me.SecondEditItem.Control = Me.DecoderResetTimeZoneButton
        Me.SecondEditItem.Location = New System.Drawing.Point(181, 37)
        Me.SecondEditItem.MaxSize = New System.Drawing.Size(120, 30)
        Me.SecondEditItem.MinSize = New System.Drawing.Size(120, 30)
        Me.SecondEditItem.Name = StringTable.GetString(1150582783)
        Me.SecondEditItem.Size = New System.Drawing.Size(120, 30)
        Me.SecondEditItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SecondEditItem.TextSize = New System.Drawing.Size(0, 0)
        Me.SecondEditItem.TextVisible = False
        'SpacerFour
        Me.SpacerFour.AllowHotTrack = False
        Me.SpacerFour.Location = New System.Drawing.Point(0, 32)
        Me.SpacerFour.MaxSize = New System.Drawing.Size(0, 5)
        Me.SpacerFour.MinSize = New System.Drawing.Size(104, 5)
        Me.SpacerFour.Name = StringTable.GetString(1150582740)
        Me.SpacerFour.Size = New System.Drawing.Size(405, 5)
        Me.SpacerFour.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SpacerFour.TextSize = New System.Drawing.Size(0, 0)
        'OptionsGroup
        Me.OptionsGroup.CustomizationFormText = StringTable.GetString(1150582717)
        Me.OptionsGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.OptionsItem, Me.ApplyItem, Me.TrailingSpacer, Me.FooterSpacer, Me.DetailItem, Me.SpacerFive})
        Me.OptionsGroup.Location = New System.Drawing.Point(511, 280)
        Me.OptionsGroup.Name = StringTable.GetString(1150582692)
        Me.OptionsGroup.Size = New System.Drawing.Size(429, 177)
        Me.OptionsGroup.Text = StringTable.GetString(1150582717)
        'OptionsItem
        Me.OptionsItem.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
        Me.OptionsItem.Control = Me.PatternComboBox
        Me.OptionsItem.Location = New System.Drawing.Point(0, 0)
        Me.OptionsItem.MaxSize = New System.Drawing.Size(0, 32)
        Me.OptionsItem.MinSize = New System.Drawing.Size(124, 32)
        Me.OptionsItem.Name = StringTable.GetString(1150582657)
        Me.OptionsItem.Padding = New DevExpress.XtraLayout.Utils.Padding(24, 2, 4, 4)
        Me.OptionsItem.Size = New System.Drawing.Size(405, 32)
        Me.OptionsItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.OptionsItem.Text = StringTable.GetString(1150582342)
        Me.OptionsItem.TextSize = New System.Drawing.Size(36, 13)
        'ApplyItem
        Me.ApplyItem.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
        Me.ApplyItem.Control = Me.PatternPreviewTextEdit
        Me.ApplyItem.Location = New System.Drawing.Point(0, 32)
        Me.ApplyItem.MaxSize = New System.Drawing.Size(0, 32)
        Me.ApplyItem.MinSize = New System.Drawing.Size(124, 32)
        Me.ApplyItem.Name = StringTable.GetString(1150582328)
        Me.ApplyItem.Padding = New DevExpress.XtraLayout.Utils.Padding(24, 2, 4, 4)
        Me.ApplyItem.Size = New System.Drawing.Size(405, 32)
        Me.ApplyItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ApplyItem.Text = StringTable.GetString(1150582280)
        Me.ApplyItem.TextSize = New System.Drawing.Size(36, 13)
        'TrailingSpacer
        Me.TrailingSpacer.AllowHotTrack = False
        Me.TrailingSpacer.Location = New System.Drawing.Point(0, 99)
        Me.TrailingSpacer.MinSize = New System.Drawing.Size(104, 1)
        Me.TrailingSpacer.Name = StringTable.GetString(1150582523)
        Me.TrailingSpacer.Size = New System.Drawing.Size(405, 29)
        Me.TrailingSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.TrailingSpacer.TextSize = New System.Drawing.Size(0, 0)
        'FooterSpacer
        Me.FooterSpacer.AllowHotTrack = False
        Me.FooterSpacer.Location = New System.Drawing.Point(0, 69)
        Me.FooterSpacer.Name = StringTable.GetString(1150582501)
        Me.FooterSpacer.Size = New System.Drawing.Size(305, 30)
        Me.FooterSpacer.TextSize = New System.Drawing.Size(0, 0)
        'DetailItem
        Me.DetailItem.Control = Me.ResetPatternButton
        Me.DetailItem.Location = New System.Drawing.Point(305, 69)
        Me.DetailItem.MaxSize = New System.Drawing.Size(100, 30)
        Me.DetailItem.MinSize = New System.Drawing.Size(100, 30)
        Me.DetailItem.Name = StringTable.GetString(1150580083)
        Me.DetailItem.Size = New System.Drawing.Size(100, 30)
        Me.DetailItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.DetailItem.TextSize = New System.Drawing.Size(0, 0)
        Me.DetailItem.TextVisible = False
        'SpacerFive
        Me.SpacerFive.AllowHotTrack = False
        Me.SpacerFive.Location = New System.Drawing.Point(0, 64)
        Me.SpacerFive.MaxSize = New System.Drawing.Size(0, 5)
        Me.SpacerFive.MinSize = New System.Drawing.Size(104, 5)
        Me.SpacerFive.Name = StringTable.GetString(1150582479)
        Me.SpacerFive.Size = New System.Drawing.Size(405, 5)
        Me.SpacerFive.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SpacerFive.TextSize = New System.Drawing.Size(0, 0)
        'SpacerTwo
        Me.SpacerTwo.AllowHotTrack = False
        Me.SpacerTwo.Location = New System.Drawing.Point(511, 148)
        Me.SpacerTwo.MaxSize = New System.Drawing.Size(0, 8)
        Me.SpacerTwo.MinSize = New System.Drawing.Size(104, 8)
        Me.SpacerTwo.Name = StringTable.GetString(1150582456)
        Me.SpacerTwo.Size = New System.Drawing.Size(429, 8)
        Me.SpacerTwo.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SpacerTwo.TextSize = New System.Drawing.Size(0, 0)
        'ContentGroup
        Me.ContentGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.SpacerOne, Me.LabelItem, Me.SummaryItem, Me.FooterItem, Me.SpacerThree})
        Me.ContentGroup.Location = New System.Drawing.Point(511, 0)
        Me.ContentGroup.Name = StringTable.GetString(1150582434)
        Me.ContentGroup.Size = New System.Drawing.Size(429, 148)
        Me.ContentGroup.Text = StringTable.GetString(1150574975)
        'SpacerOne
        Me.SpacerOne.AllowHotTrack = False
        Me.SpacerOne.Location = New System.Drawing.Point(0, 69)
        Me.SpacerOne.MaxSize = New System.Drawing.Size(0, 30)
        Me.SpacerOne.MinSize = New System.Drawing.Size(104, 30)
        Me.SpacerOne.Name = StringTable.GetString(1150574957)
        Me.SpacerOne.Size = New System.Drawing.Size(305, 30)
        Me.SpacerOne.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SpacerOne.TextSize = New System.Drawing.Size(0, 0)
        'LabelItem
        Me.LabelItem.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LabelItem.Control = Me.CategoryComboBox
        Me.LabelItem.Location = New System.Drawing.Point(0, 0)
        Me.LabelItem.MaxSize = New System.Drawing.Size(0, 32)
        Me.LabelItem.MinSize = New System.Drawing.Size(124, 32)
        Me.LabelItem.Name = StringTable.GetString(1150574934)
        Me.LabelItem.Padding = New DevExpress.XtraLayout.Utils.Padding(24, 2, 4, 4)
        Me.LabelItem.Size = New System.Drawing.Size(405, 32)
        Me.LabelItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LabelItem.Text = StringTable.GetString(1150581738)
        Me.LabelItem.TextSize = New System.Drawing.Size(36, 13)
        'SummaryItem
        Me.SummaryItem.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
        Me.SummaryItem.Control = Me.ValueTextEdit
        Me.SummaryItem.Location = New System.Drawing.Point(0, 32)
        Me.SummaryItem.MaxSize = New System.Drawing.Size(0, 32)
        Me.SummaryItem.MinSize = New System.Drawing.Size(124, 32)
        Me.SummaryItem.Name = StringTable.GetString(1150574886)
        Me.SummaryItem.Padding = New DevExpress.XtraLayout.Utils.Padding(24, 2, 4, 4)
        Me.SummaryItem.Size = New System.Drawing.Size(405, 32)
        Me.SummaryItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SummaryItem.Text = StringTable.GetString(1150579233)
        Me.SummaryItem.TextSize = New System.Drawing.Size(36, 13)
        'FooterItem
        Me.FooterItem.Control = Me.DecodeButton
        Me.FooterItem.Location = New System.Drawing.Point(305, 69)
        Me.FooterItem.MaxSize = New System.Drawing.Size(100, 30)
        Me.FooterItem.MinSize = New System.Drawing.Size(100, 30)
        Me.FooterItem.Name = StringTable.GetString(1150575099)
        Me.FooterItem.Size = New System.Drawing.Size(100, 30)
        Me.FooterItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.FooterItem.TextSize = New System.Drawing.Size(0, 0)
        Me.FooterItem.TextVisible = False
        'SpacerThree
        Me.SpacerThree.AllowHotTrack = False
        Me.SpacerThree.Location = New System.Drawing.Point(0, 64)
        Me.SpacerThree.MaxSize = New System.Drawing.Size(0, 5)
        Me.SpacerThree.MinSize = New System.Drawing.Size(104, 5)
        Me.SpacerThree.Name = StringTable.GetString(1150579986)
        Me.SpacerThree.Size = New System.Drawing.Size(405, 5)
        Me.SpacerThree.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SpacerThree.TextSize = New System.Drawing.Size(0, 0)
        'BarManager
        Me.BarManager.AllowCustomization = False
        Me.BarManager.AllowQuickCustomization = False
        Me.BarManager.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.NavBar, Me.ToolBar})
        Me.BarManager.DockControls.Add(Me.LeftDock)
        Me.BarManager.DockControls.Add(Me.RightDock)
        Me.BarManager.DockControls.Add(Me.TopDock)
        Me.BarManager.DockControls.Add(Me.BottomDock)
        Me.BarManager.Form = Me
        Me.BarManager.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.ActionMenu, Me.ExitItem, Me.ExportMenu, Me.ToolsMenu, Me.CurrentDateItem, Me.OpenDialogItem, Me.ApplyFilterItem, Me.CopyAllItem, Me.ProjectLinkItem, Me.DateRangeItem, Me.ActionsMenu, Me.SkinPaletteItem, Me.StatusItem, Me.CopyValueItem, Me.CopyRowsItem, Me.ExportSubItem, Me.TextExportItem, Me.ExcelExportItem, Me.PdfExportItem, Me.PresetFilterItem, Me.TimeZoneDetailsItem, Me.ClearFilterItem})
        Me.BarManager.MainMenu = Me.NavBar
        Me.BarManager.MaxItemId = 42
        Me.BarManager.StatusBar = Me.ToolBar
        'NavBar
        Me.NavBar.BarName = StringTable.GetString(1150575070)
        Me.NavBar.DockCol = 0
        Me.NavBar.DockRow = 0
        Me.NavBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.NavBar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ActionMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.ExportMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.ActionsMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.ToolsMenu)})
        Me.NavBar.OptionsBar.MultiLine = True
        Me.NavBar.OptionsBar.UseWholeRow = True
        Me.NavBar.Text = StringTable.GetString(1150575054)
        'ActionMenu
        Me.ActionMenu.Caption = StringTable.GetString(1150575038)
        Me.ActionMenu.Id = 5
        Me.ActionMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ExportSubItem), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.ExitItem, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.ActionMenu.Name = StringTable.GetString(1150575026)
        'ExportSubItem
        Me.ExportSubItem.Caption = StringTable.GetString(1150575011)
        Me.ExportSubItem.Id = 35
        Me.ExportSubItem.ImageOptions.SvgImage = CType(resources.GetObject(StringTable.GetString(1150574997)), DevExpress.Utils.Svg.SvgImage)
        Me.ExportSubItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.TextExportItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ExcelExportItem), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfExportItem, True)})
        Me.ExportSubItem.Name = StringTable.GetString(1150574697)
        'TextExportItem
        Me.TextExportItem.Caption = StringTable.GetString(1150574675)
        Me.TextExportItem.Id = 36
        Me.TextExportItem.ImageOptions.SvgImage = CType(resources.GetObject(StringTable.GetString(1150574656)), DevExpress.Utils.Svg.SvgImage)
        Me.TextExportItem.Name = StringTable.GetString(1150574608)
        'ExcelExportItem
        Me.ExcelExportItem.Caption = StringTable.GetString(1150574838)
        Me.ExcelExportItem.Id = 37
        Me.ExcelExportItem.ImageOptions.SvgImage = CType(resources.GetObject(StringTable.GetString(1150574818)), DevExpress.Utils.Svg.SvgImage)
        Me.ExcelExportItem.Name = StringTable.GetString(1150574769)
        'PdfExportItem
        Me.PdfExportItem.Caption = StringTable.GetString(1150574742)
        Me.PdfExportItem.Id = 38
        Me.PdfExportItem.ImageOptions.SvgImage = CType(resources.GetObject(StringTable.GetString(1150574724)), DevExpress.Utils.Svg.SvgImage)
        Me.PdfExportItem.Name = StringTable.GetString(1150575445)
        'ExitItem
        Me.ExitItem.Caption = StringTable.GetString(1150575420)
        Me.ExitItem.Id = 6
        Me.ExitItem.ImageOptions.SvgImage = CType(resources.GetObject(StringTable.GetString(1150575408)), DevExpress.Utils.Svg.SvgImage)
        Me.ExitItem.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4 Or System.Windows.Forms.Keys.Control)
        Me.ExitItem.Name = StringTable.GetString(1150575367)
        Me.ExitItem.ShowItemShortcut = DevExpress.Utils.DefaultBoolean.[True]
        'ExportMenu
        Me.ExportMenu.Caption = StringTable.GetString(1150575604)
        Me.ExportMenu.Id = 10
        Me.ExportMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CurrentDateItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ApplyFilterItem, True), New DevExpress.XtraBars.LinkPersistInfo(Me.PresetFilterItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ClearFilterItem), New DevExpress.XtraBars.LinkPersistInfo(Me.CopyAllItem, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CopyValueItem, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CopyRowsItem), New DevExpress.XtraBars.LinkPersistInfo(Me.DateRangeItem, True), New DevExpress.XtraBars.LinkPersistInfo(Me.TimeZoneDetailsItem, True)})
        Me.ExportMenu.Name = StringTable.GetString(1150575591)
        'CurrentDateItem
        Me.CurrentDateItem.Caption = StringTable.GetString(1150575575)
        Me.CurrentDateItem.Id = 13
        Me.CurrentDateItem.ImageOptions.SvgImage = CType(resources.GetObject(StringTable.GetString(1150575551)), DevExpress.Utils.Svg.SvgImage)
        Me.CurrentDateItem.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.CurrentDateItem.Name = StringTable.GetString(1150575493)
        'ApplyFilterItem
        Me.ApplyFilterItem.Caption = StringTable.GetString(1150575201)
        Me.ApplyFilterItem.Id = 16
        Me.ApplyFilterItem.ImageOptions.SvgImage = CType(resources.GetObject(StringTable.GetString(1150575178)), DevExpress.Utils.Svg.SvgImage)
        Me.ApplyFilterItem.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.ApplyFilterItem.Name = StringTable.GetString(1150575126)
        'PresetFilterItem
        Me.PresetFilterItem.Caption = StringTable.GetString(1150575352)
        Me.PresetFilterItem.Id = 39
        Me.PresetFilterItem.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.R Or System.Windows.Forms.Keys.Control)
        Me.PresetFilterItem.Name = StringTable.GetString(1150575328)
        'ClearFilterItem
        Me.ClearFilterItem.Caption = StringTable.GetString(1150575297)
        Me.ClearFilterItem.Id = 41
        Me.ClearFilterItem.ImageOptions.SvgImage = CType(resources.GetObject(StringTable.GetString(1150575277)), DevExpress.Utils.Svg.SvgImage)
        Me.ClearFilterItem.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.ClearFilterItem.Name = StringTable.GetString(1150575995)
        'CopyAllItem
        Me.CopyAllItem.Caption = StringTable.GetString(1150575967)
        Me.CopyAllItem.Id = 17
        Me.CopyAllItem.ImageOptions.SvgImage = CType(resources.GetObject(StringTable.GetString(1150575944)), DevExpress.Utils.Svg.SvgImage)
        Me.CopyAllItem.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.A Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control)
        Me.CopyAllItem.Name = StringTable.GetString(1150575892)
        'CopyValueItem
        Me.CopyValueItem.Caption = StringTable.GetString(1150576118)
        Me.CopyValueItem.Id = 26
        Me.CopyValueItem.ImageOptions.SvgImage = CType(resources.GetObject(StringTable.GetString(1150576102)), DevExpress.Utils.Svg.SvgImage)
        Me.CopyValueItem.Name = StringTable.GetString(1150576056)
        Me.CopyValueItem.ShortcutKeyDisplayString = StringTable.GetString(1150576032)
        'CopyRowsItem
        Me.CopyRowsItem.Caption = StringTable.GetString(1150576019)
        Me.CopyRowsItem.Id = 27
        Me.CopyRowsItem.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.C Or System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control)
        Me.CopyRowsItem.Name = StringTable.GetString(1150576004)
        'DateRangeItem
        Me.DateRangeItem.Caption = StringTable.GetString(1150575725)
        Me.DateRangeItem.Id = 20
        Me.DateRangeItem.ImageOptions.SvgImage = CType(resources.GetObject(StringTable.GetString(1150575697)), DevExpress.Utils.Svg.SvgImage)
        Me.DateRangeItem.Name = StringTable.GetString(1150575640)
        'TimeZoneDetailsItem
        Me.TimeZoneDetailsItem.Caption = StringTable.GetString(1150575861)
        Me.TimeZoneDetailsItem.Id = 40
        Me.TimeZoneDetailsItem.ImageOptions.SvgImage = CType(resources.GetObject(StringTable.GetString(1150575844)), DevExpress.Utils.Svg.SvgImage)
        Me.TimeZoneDetailsItem.Name = StringTable.GetString(1150575799)
        'ActionsMenu
        Me.ActionsMenu.Caption = StringTable.GetString(1150575776)
        Me.ActionsMenu.Id = 21
        Me.ActionsMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.SkinPaletteItem)})
        Me.ActionsMenu.Name = StringTable.GetString(1150575763)
        'SkinPaletteItem
        Me.SkinPaletteItem.Id = 22
        Me.SkinPaletteItem.Name = StringTable.GetString(1150575747)
        'ToolsMenu
        Me.ToolsMenu.Caption = StringTable.GetString(1150576478)
        Me.ToolsMenu.Id = 11
        Me.ToolsMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ProjectLinkItem), New DevExpress.XtraBars.LinkPersistInfo(Me.OpenDialogItem, True)})
        Me.ToolsMenu.Name = StringTable.GetString(1150576466)
        'ProjectLinkItem
        Me.ProjectLinkItem.Caption = StringTable.GetString(1150580360)
        Me.ProjectLinkItem.Id = 18
        Me.ProjectLinkItem.ImageOptions.SvgImage = CType(resources.GetObject(StringTable.GetString(1150576451)), DevExpress.Utils.Svg.SvgImage)
        Me.ProjectLinkItem.Name = StringTable.GetString(1150576392)
        'OpenDialogItem
        Me.OpenDialogItem.Caption = StringTable.GetString(1150576611)
        Me.OpenDialogItem.Id = 15
        Me.OpenDialogItem.Name = StringTable.GetString(1150576580)
        'ToolBar
        Me.ToolBar.BarName = StringTable.GetString(1150576560)
        Me.ToolBar.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.ToolBar.DockCol = 0
        Me.ToolBar.DockRow = 0
        Me.ToolBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.ToolBar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.StatusItem)})
        Me.ToolBar.OptionsBar.AllowQuickCustomization = False
        Me.ToolBar.OptionsBar.DrawDragBorder = False
        Me.ToolBar.OptionsBar.UseWholeRow = True
        Me.ToolBar.Text = StringTable.GetString(1150576544)
        'StatusItem
        Me.StatusItem.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.StatusItem.Caption = StringTable.GetString(1150576527)
        Me.StatusItem.Id = 25
        Me.StatusItem.Name = StringTable.GetString(1150576239)
        Me.StatusItem.Size = New System.Drawing.Size(0, 24)
        'LeftDock
        Me.LeftDock.CausesValidation = False
        Me.LeftDock.Dock = System.Windows.Forms.DockStyle.Top
        Me.LeftDock.Location = New System.Drawing.Point(0, 0)
        Me.LeftDock.Manager = Me.BarManager
        Me.LeftDock.Size = New System.Drawing.Size(960, 24)
        'RightDock
        Me.RightDock.CausesValidation = False
        Me.RightDock.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RightDock.Location = New System.Drawing.Point(0, 528)
        Me.RightDock.Manager = Me.BarManager
        Me.RightDock.Size = New System.Drawing.Size(960, 24)
        'TopDock
        Me.TopDock.CausesValidation = False
        Me.TopDock.Dock = System.Windows.Forms.DockStyle.Left
        Me.TopDock.Location = New System.Drawing.Point(0, 24)
        Me.TopDock.Manager = Me.BarManager
        Me.TopDock.Size = New System.Drawing.Size(0, 504)
        'BottomDock
        Me.BottomDock.CausesValidation = False
        Me.BottomDock.Dock = System.Windows.Forms.DockStyle.Right
        Me.BottomDock.Location = New System.Drawing.Point(960, 24)
        Me.BottomDock.Manager = Me.BarManager
        Me.BottomDock.Size = New System.Drawing.Size(0, 504)
        'TabPane
        Me.TabPane.Controls.Add(Me.ListPage)
        Me.TabPane.Controls.Add(Me.DetailPage)
        Me.TabPane.Controls.Add(Me.SummaryPage)
        Me.TabPane.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabPane.Location = New System.Drawing.Point(0, 24)
        Me.TabPane.Name = StringTable.GetString(1150576218)
        Me.TabPane.Pages.AddRange(New DevExpress.XtraBars.Navigation.NavigationPageBase() {Me.ListPage, Me.DetailPage, Me.SummaryPage})
        Me.TabPane.RegularSize = New System.Drawing.Size(960, 504)
        Me.TabPane.SelectedPage = Me.ListPage
        Me.TabPane.Size = New System.Drawing.Size(960, 504)
        Me.TabPane.TabIndex = 0
        Me.TabPane.Text = StringTable.GetString(1150576200)
        'ListPage
        Me.ListPage.Caption = StringTable.GetString(1150576185)
        Me.ListPage.Controls.Add(Me.MainLayout)
        Me.ListPage.Name = StringTable.GetString(1150576165)
        Me.ListPage.PageText = ""
        Me.ListPage.Size = New System.Drawing.Size(960, 477)
        'DetailPage
        Me.DetailPage.Caption = StringTable.GetString(1150576133)
        Me.DetailPage.Controls.Add(Me.FilterLayout)
        Me.DetailPage.Name = StringTable.GetString(1150576369)
        Me.DetailPage.Size = New System.Drawing.Size(960, 477)
        'FilterLayout
        Me.FilterLayout.Controls.Add(Me.EncoderResetTimeZoneButton)
        Me.FilterLayout.Controls.Add(Me.EncodeButton)
        Me.FilterLayout.Controls.Add(Me.DateFormatCombo)
        Me.FilterLayout.Controls.Add(Me.EncoderDateEdit)
        Me.FilterLayout.Controls.Add(Me.EncoderTimeZoneButton)
        Me.FilterLayout.Controls.Add(Me.EncoderFormatCombo)
        Me.FilterLayout.Controls.Add(Me.NameEdit)
        Me.FilterLayout.Controls.Add(Me.DetailGrid)
        Me.FilterLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterLayout.Location = New System.Drawing.Point(0, 0)
        Me.FilterLayout.Name = StringTable.GetString(1150576337)
        Me.FilterLayout.Root = Me.ButtonGroup
        Me.FilterLayout.Size = New System.Drawing.Size(960, 477)
        Me.FilterLayout.TabIndex = 8
        Me.FilterLayout.Text = StringTable.GetString(1150579588)
        'EncoderResetTimeZoneButton
        Me.EncoderResetTimeZoneButton.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.EncoderResetTimeZoneButton.Appearance.Font = New System.Drawing.Font(StringTable.GetString(1150579311), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EncoderResetTimeZoneButton.Appearance.Options.UseFont = True
        Me.EncoderResetTimeZoneButton.Location = New System.Drawing.Point(716, 242)
        Me.EncoderResetTimeZoneButton.Name = StringTable.GetString(1150576305)
        Me.EncoderResetTimeZoneButton.Size = New System.Drawing.Size(116, 26)
        Me.EncoderResetTimeZoneButton.StyleController = Me.FilterLayout
        Me.EncoderResetTimeZoneButton.TabIndex = 6
        Me.EncoderResetTimeZoneButton.Text = StringTable.GetString(1150582059)
        'EncodeButton
        Me.EncodeButton.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.EncodeButton.Appearance.Font = New System.Drawing.Font(StringTable.GetString(1150579311), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EncodeButton.Appearance.Options.UseFont = True
        Me.EncodeButton.Location = New System.Drawing.Point(840, 118)
        Me.EncodeButton.Name = StringTable.GetString(1150576272)
        Me.EncodeButton.Size = New System.Drawing.Size(96, 26)
        Me.EncodeButton.StyleController = Me.FilterLayout
        Me.EncodeButton.TabIndex = 4
        Me.EncodeButton.Text = StringTable.GetString(1150577021)
        'DateFormatCombo
        Me.DateFormatCombo.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.DateFormatCombo.EditValue = ""
        Me.DateFormatCombo.Location = New System.Drawing.Point(605, 51)
        Me.DateFormatCombo.Name = StringTable.GetString(1150577008)
        Me.DateFormatCombo.Properties.Appearance.Font = New System.Drawing.Font(StringTable.GetString(1150579311), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateFormatCombo.Properties.Appearance.Options.UseFont = True
        Me.DateFormatCombo.Properties.AutoHeight = False
        Me.DateFormatCombo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateFormatCombo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.DateFormatCombo.Size = New System.Drawing.Size(331, 24)
        Me.DateFormatCombo.StyleController = Me.FilterLayout
        Me.DateFormatCombo.TabIndex = 6
        'EncoderDateEdit
        Me.EncoderDateEdit.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.EncoderDateEdit.EditValue = ""
        Me.EncoderDateEdit.Location = New System.Drawing.Point(605, 83)
        Me.EncoderDateEdit.Name = StringTable.GetString(1150576959)
        Me.EncoderDateEdit.Properties.Appearance.Font = New System.Drawing.Font(StringTable.GetString(1150580253), 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EncoderDateEdit.Properties.Appearance.Options.UseFont = True
        Me.EncoderDateEdit.Properties.AutoHeight = False
        Me.EncoderDateEdit.Size = New System.Drawing.Size(331, 24)
        Me.EncoderDateEdit.StyleController = Me.FilterLayout
        Me.EncoderDateEdit.TabIndex = 3
        'EncoderTimeZoneButton
        Me.EncoderTimeZoneButton.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.EncoderTimeZoneButton.Appearance.Font = New System.Drawing.Font(StringTable.GetString(1150579311), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EncoderTimeZoneButton.Appearance.Options.UseFont = True
        Me.EncoderTimeZoneButton.Location = New System.Drawing.Point(840, 242)
        Me.EncoderTimeZoneButton.Name = StringTable.GetString(1150576926)
        Me.EncoderTimeZoneButton.Size = New System.Drawing.Size(96, 26)
        Me.EncoderTimeZoneButton.StyleController = Me.FilterLayout
        Me.EncoderTimeZoneButton.TabIndex = 2
        Me.EncoderTimeZoneButton.Text = StringTable.GetString(1150582260)
        'EncoderFormatCombo
        Me.EncoderFormatCombo.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.EncoderFormatCombo.EditValue = ""
        Me.EncoderFormatCombo.Location = New System.Drawing.Point(605, 331)
        Me.EncoderFormatCombo.Name = StringTable.GetString(1150577147)
        Me.EncoderFormatCombo.Properties.Appearance.Font = New System.Drawing.Font(StringTable.GetString(1150579311), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EncoderFormatCombo.Properties.Appearance.Options.UseFont = True
        Me.EncoderFormatCombo.Properties.AutoHeight = False
        Me.EncoderFormatCombo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.EncoderFormatCombo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.EncoderFormatCombo.Size = New System.Drawing.Size(331, 24)
        Me.EncoderFormatCombo.StyleController = Me.FilterLayout
        Me.EncoderFormatCombo.TabIndex = 3
        'NameEdit
        Me.NameEdit.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.NameEdit.EditValue = ""
        Me.NameEdit.Location = New System.Drawing.Point(605, 207)
        Me.NameEdit.Name = StringTable.GetString(1150577108)
        Me.NameEdit.Properties.Appearance.Font = New System.Drawing.Font(StringTable.GetString(1150579311), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameEdit.Properties.Appearance.Options.UseFont = True
        Me.NameEdit.Properties.AutoHeight = False
        Me.NameEdit.Properties.ReadOnly = True
        Me.NameEdit.Size = New System.Drawing.Size(331, 24)
        Me.NameEdit.StyleController = Me.FilterLayout
        Me.NameEdit.TabIndex = 1
        'DetailGrid
        Me.DetailGrid.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.DetailGrid.Font = New System.Drawing.Font(StringTable.GetString(1150579311), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailGrid.Location = New System.Drawing.Point(12, 12)
        Me.DetailGrid.MainView = Me.DetailGridView
        Me.DetailGrid.Name = StringTable.GetString(1150577073)
        Me.DetailGrid.Size = New System.Drawing.Size(499, 453)
        Me.DetailGrid.TabIndex = 4
        Me.DetailGrid.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.DetailGridView})
        'DetailGridView
        Me.DetailGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.FirstColumn, Me.SecondColumn, Me.AmountColumn})
        Me.DetailGridView.DetailHeight = 404
        GridFormatRule2.Column = Me.AmountColumn
        GridFormatRule2.ColumnApplyTo = Me.FirstColumn
        GridFormatRule2.Description = Nothing
        GridFormatRule2.Name = StringTable.GetString(1150581645)
        FormatConditionIconSet2.CategoryName = StringTable.GetString(1150581372)
        FormatConditionIconSetIcon4.Icon = CType(resources.GetObject(StringTable.GetString(1150577054)), System.Drawing.Image)
        FormatConditionIconSetIcon4.Value = New Decimal(New Integer() {1, 0, 0, 0})
        FormatConditionIconSetIcon4.ValueComparison = DevExpress.XtraEditors.FormatConditionComparisonType.GreaterOrEqual
        FormatConditionIconSetIcon5.Icon = CType(resources.GetObject(StringTable.GetString(1150576759)), System.Drawing.Image)
        FormatConditionIconSetIcon5.Value = New Decimal(New Integer() {2, 0, 0, 0})
        FormatConditionIconSetIcon5.ValueComparison = DevExpress.XtraEditors.FormatConditionComparisonType.GreaterOrEqual
        FormatConditionIconSetIcon6.Icon = CType(resources.GetObject(StringTable.GetString(1150576720)), System.Drawing.Image)
        FormatConditionIconSetIcon6.Value = New Decimal(New Integer() {3, 0, 0, 0})
        FormatConditionIconSetIcon6.ValueComparison = DevExpress.XtraEditors.FormatConditionComparisonType.GreaterOrEqual
        FormatConditionIconSetIcon7.Icon = CType(resources.GetObject(StringTable.GetString(1150576681)), System.Drawing.Image)
        FormatConditionIconSetIcon7.Value = New Decimal(New Integer() {4, 0, 0, 0})
        FormatConditionIconSetIcon7.ValueComparison = DevExpress.XtraEditors.FormatConditionComparisonType.GreaterOrEqual
        FormatConditionIconSet2.Icons.Add(FormatConditionIconSetIcon4)
        FormatConditionIconSet2.Icons.Add(FormatConditionIconSetIcon5)
        FormatConditionIconSet2.Icons.Add(FormatConditionIconSetIcon6)
        FormatConditionIconSet2.Icons.Add(FormatConditionIconSetIcon7)
        FormatConditionIconSet2.Name = StringTable.GetString(1150581261)
        FormatConditionIconSet2.ValueType = DevExpress.XtraEditors.FormatConditionValueType.Automatic
        FormatConditionRuleIconSet2.IconSet = FormatConditionIconSet2
        GridFormatRule2.Rule = FormatConditionRuleIconSet2
        Me.DetailGridView.FormatRules.Add(GridFormatRule2)
        Me.DetailGridView.GridControl = Me.DetailGrid
        Me.DetailGridView.Name = StringTable.GetString(1150576642)
        Me.DetailGridView.OptionsView.ShowGroupPanel = False
        'ButtonGroup
        Me.ButtonGroup.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.ButtonGroup.GroupBordersVisible = False
        Me.ButtonGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.SortItem, Me.LeftSpacer, Me.RootGroup, Me.TabGroup, Me.BottomGroup, Me.SpacerTwelve, Me.SpacerThirteen})
        Me.ButtonGroup.Name = StringTable.GetString(1150576875)
        Me.ButtonGroup.Size = New System.Drawing.Size(960, 477)
        Me.ButtonGroup.TextVisible = False
        'SortItem
        Me.SortItem.Control = Me.DetailGrid
        Me.SortItem.Location = New System.Drawing.Point(0, 0)
        Me.SortItem.Name = StringTable.GetString(1150576849)
        Me.SortItem.Size = New System.Drawing.Size(503, 457)
        Me.SortItem.TextSize = New System.Drawing.Size(0, 0)
        Me.SortItem.TextVisible = False
        'LeftSpacer
        Me.LeftSpacer.AllowHotTrack = False
        Me.LeftSpacer.Location = New System.Drawing.Point(503, 0)
        Me.LeftSpacer.MaxSize = New System.Drawing.Size(8, 0)
        Me.LeftSpacer.MinSize = New System.Drawing.Size(8, 1)
        Me.LeftSpacer.Name = StringTable.GetString(1150576824)
        Me.LeftSpacer.Size = New System.Drawing.Size(8, 457)
        Me.LeftSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LeftSpacer.TextSize = New System.Drawing.Size(0, 0)
        'RootGroup
        Me.RootGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ColumnItem, Me.SpacerSix})
        Me.RootGroup.Location = New System.Drawing.Point(511, 280)
        Me.RootGroup.Name = StringTable.GetString(1150576802)
        Me.RootGroup.Size = New System.Drawing.Size(429, 177)
        Me.RootGroup.Text = StringTable.GetString(1150577534)
        'ColumnItem
        Me.ColumnItem.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
        Me.ColumnItem.Control = Me.EncoderFormatCombo
        Me.ColumnItem.Location = New System.Drawing.Point(0, 0)
        Me.ColumnItem.MaxSize = New System.Drawing.Size(0, 32)
        Me.ColumnItem.MinSize = New System.Drawing.Size(168, 32)
        Me.ColumnItem.Name = StringTable.GetString(1150577515)
        Me.ColumnItem.Padding = New DevExpress.XtraLayout.Utils.Padding(24, 2, 4, 4)
        Me.ColumnItem.Size = New System.Drawing.Size(405, 32)
        Me.ColumnItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ColumnItem.Text = StringTable.GetString(1150581738)
        Me.ColumnItem.TextSize = New System.Drawing.Size(36, 13)
        'SpacerSix
        Me.SpacerSix.AllowHotTrack = False
        Me.SpacerSix.Location = New System.Drawing.Point(0, 32)
        Me.SpacerSix.Name = StringTable.GetString(1150577466)
        Me.SpacerSix.Size = New System.Drawing.Size(405, 96)
        Me.SpacerSix.TextSize = New System.Drawing.Size(0, 0)
        'TabGroup
        Me.TabGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.TextItem, Me.CheckItem, Me.GridItem, Me.SpacerSeven, Me.SpacerEight, Me.SpacerNine})
        Me.TabGroup.Location = New System.Drawing.Point(511, 156)
        Me.TabGroup.Name = StringTable.GetString(1150577443)
        Me.TabGroup.Size = New System.Drawing.Size(429, 116)
        Me.TabGroup.Text = StringTable.GetString(1150581911)
        'TextItem
        Me.TextItem.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
        Me.TextItem.Control = Me.NameEdit
        Me.TextItem.Location = New System.Drawing.Point(0, 0)
        Me.TextItem.MaxSize = New System.Drawing.Size(0, 32)
        Me.TextItem.MinSize = New System.Drawing.Size(168, 32)
        Me.TextItem.Name = StringTable.GetString(1150577658)
        Me.TextItem.Padding = New DevExpress.XtraLayout.Utils.Padding(24, 2, 4, 4)
        Me.TextItem.Size = New System.Drawing.Size(405, 32)
        Me.TextItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.TextItem.Text = StringTable.GetString(1150581552)
        Me.TextItem.TextSize = New System.Drawing.Size(36, 13)
        'CheckItem
        Me.CheckItem.Control = Me.EncoderTimeZoneButton
        Me.CheckItem.Location = New System.Drawing.Point(305, 37)
        Me.CheckItem.MaxSize = New System.Drawing.Size(100, 30)
        Me.CheckItem.MinSize = New System.Drawing.Size(100, 30)
        Me.CheckItem.Name = StringTable.GetString(1150577613)
        Me.CheckItem.Size = New System.Drawing.Size(100, 30)
        Me.CheckItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.CheckItem.TextSize = New System.Drawing.Size(0, 0)
        Me.CheckItem.TextVisible = False
        'GridItem
        Me.GridItem.Control = Me.EncoderResetTimeZoneButton
        Me.GridItem.Location = New System.Drawing.Point(181, 37)
        Me.GridItem.MaxSize = New System.Drawing.Size(120, 30)
        Me.GridItem.MinSize = New System.Drawing.Size(120, 30)
        Me.GridItem.Name = StringTable.GetString(1150577588)
        Me.GridItem.Size = New System.Drawing.Size(120, 30)
        Me.GridItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.GridItem.TextSize = New System.Drawing.Size(0, 0)
        Me.GridItem.TextVisible = False
        'SpacerSeven
        Me.SpacerSeven.AllowHotTrack = False
        Me.SpacerSeven.Location = New System.Drawing.Point(0, 37)
        Me.SpacerSeven.MinSize = New System.Drawing.Size(104, 24)
        Me.SpacerSeven.Name = StringTable.GetString(1150580033)
        Me.SpacerSeven.Size = New System.Drawing.Size(181, 30)
        Me.SpacerSeven.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SpacerSeven.TextSize = New System.Drawing.Size(0, 0)
        'SpacerEight
        Me.SpacerEight.AllowHotTrack = False
        Me.SpacerEight.Location = New System.Drawing.Point(301, 37)
        Me.SpacerEight.MaxSize = New System.Drawing.Size(4, 0)
        Me.SpacerEight.MinSize = New System.Drawing.Size(4, 24)
        Me.SpacerEight.Name = StringTable.GetString(1150577563)
        Me.SpacerEight.Size = New System.Drawing.Size(4, 30)
        Me.SpacerEight.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SpacerEight.TextSize = New System.Drawing.Size(0, 0)
        'SpacerNine
        Me.SpacerNine.AllowHotTrack = False
        Me.SpacerNine.Location = New System.Drawing.Point(0, 32)
        Me.SpacerNine.MaxSize = New System.Drawing.Size(0, 5)
        Me.SpacerNine.MinSize = New System.Drawing.Size(104, 5)
        Me.SpacerNine.Name = StringTable.GetString(1150577541)
        Me.SpacerNine.Size = New System.Drawing.Size(405, 5)
        Me.SpacerNine.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SpacerNine.TextSize = New System.Drawing.Size(0, 0)
        'BottomGroup
        Me.BottomGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.DateItem, Me.TypeItem, Me.CodeItem, Me.SpacerTen, Me.SpacerEleven})
        Me.BottomGroup.Location = New System.Drawing.Point(511, 0)
        Me.BottomGroup.Name = StringTable.GetString(1150577262)
        Me.BottomGroup.Size = New System.Drawing.Size(429, 148)
        Me.BottomGroup.Text = StringTable.GetString(1150577228)
        'DateItem
        Me.DateItem.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
        Me.DateItem.Control = Me.DateFormatCombo
        Me.DateItem.Location = New System.Drawing.Point(0, 0)
        Me.DateItem.MaxSize = New System.Drawing.Size(0, 32)
        Me.DateItem.MinSize = New System.Drawing.Size(168, 32)
        Me.DateItem.Name = StringTable.GetString(1150577211)
        Me.DateItem.Padding = New DevExpress.XtraLayout.Utils.Padding(24, 2, 4, 4)
        Me.DateItem.Size = New System.Drawing.Size(405, 32)
        Me.DateItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.DateItem.Text = StringTable.GetString(1150582342)
        Me.DateItem.TextSize = New System.Drawing.Size(36, 13)
        'TypeItem
        Me.TypeItem.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
        Me.TypeItem.Control = Me.EncoderDateEdit
        Me.TypeItem.Location = New System.Drawing.Point(0, 32)
        Me.TypeItem.MaxSize = New System.Drawing.Size(0, 32)
        Me.TypeItem.MinSize = New System.Drawing.Size(168, 32)
        Me.TypeItem.Name = StringTable.GetString(1150577152)
        Me.TypeItem.Padding = New DevExpress.XtraLayout.Utils.Padding(24, 2, 4, 4)
        Me.TypeItem.Size = New System.Drawing.Size(405, 32)
        Me.TypeItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.TypeItem.Text = StringTable.GetString(1150579233)
        Me.TypeItem.TextSize = New System.Drawing.Size(36, 13)
        'CodeItem
        Me.CodeItem.Control = Me.EncodeButton
        Me.CodeItem.Location = New System.Drawing.Point(305, 69)
        Me.CodeItem.MaxSize = New System.Drawing.Size(100, 30)
        Me.CodeItem.MinSize = New System.Drawing.Size(100, 30)
        Me.CodeItem.Name = StringTable.GetString(1150577365)
        Me.CodeItem.Size = New System.Drawing.Size(100, 30)
        Me.CodeItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.CodeItem.TextSize = New System.Drawing.Size(0, 0)
        Me.CodeItem.TextVisible = False
        'SpacerTen
        Me.SpacerTen.AllowHotTrack = False
        Me.SpacerTen.Location = New System.Drawing.Point(0, 69)
        Me.SpacerTen.MinSize = New System.Drawing.Size(104, 24)
        Me.SpacerTen.Name = StringTable.GetString(1150577339)
        Me.SpacerTen.Size = New System.Drawing.Size(305, 30)
        Me.SpacerTen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SpacerTen.TextSize = New System.Drawing.Size(0, 0)
        'SpacerEleven
        Me.SpacerEleven.AllowHotTrack = False
        Me.SpacerEleven.Location = New System.Drawing.Point(0, 64)
        Me.SpacerEleven.MaxSize = New System.Drawing.Size(0, 5)
        Me.SpacerEleven.MinSize = New System.Drawing.Size(104, 5)
        Me.SpacerEleven.Name = StringTable.GetString(1150577316)
        Me.SpacerEleven.Size = New System.Drawing.Size(405, 5)
        Me.SpacerEleven.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SpacerEleven.TextSize = New System.Drawing.Size(0, 0)
        'SpacerTwelve
        Me.SpacerTwelve.AllowHotTrack = False
        Me.SpacerTwelve.Location = New System.Drawing.Point(511, 148)
        Me.SpacerTwelve.MaxSize = New System.Drawing.Size(0, 8)
        Me.SpacerTwelve.MinSize = New System.Drawing.Size(104, 8)
        Me.SpacerTwelve.Name = StringTable.GetString(1150577293)
        Me.SpacerTwelve.Size = New System.Drawing.Size(429, 8)
        Me.SpacerTwelve.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SpacerTwelve.TextSize = New System.Drawing.Size(0, 0)
        'SpacerThirteen
        Me.SpacerThirteen.AllowHotTrack = False
        Me.SpacerThirteen.Location = New System.Drawing.Point(511, 272)
        Me.SpacerThirteen.MaxSize = New System.Drawing.Size(0, 8)
        Me.SpacerThirteen.MinSize = New System.Drawing.Size(104, 8)
        Me.SpacerThirteen.Name = StringTable.GetString(1150578038)
        Me.SpacerThirteen.Size = New System.Drawing.Size(429, 8)
        Me.SpacerThirteen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SpacerThirteen.TextSize = New System.Drawing.Size(0, 0)
        'SummaryPage
        Me.SummaryPage.Caption = StringTable.GetString(1150578015)
        Me.SummaryPage.Name = StringTable.GetString(1150577993)
        Me.SummaryPage.PageVisible = False
        Me.SummaryPage.Size = New System.Drawing.Size(1004, 472)
        'ToolBar2
        Me.ToolBar2.BarName = StringTable.GetString(1150577955)
        Me.ToolBar2.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.ToolBar2.DockCol = 0
        Me.ToolBar2.DockRow = 0
        Me.ToolBar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.ToolBar2.OptionsBar.AllowQuickCustomization = False
        Me.ToolBar2.OptionsBar.DrawDragBorder = False
        Me.ToolBar2.OptionsBar.UseWholeRow = True
        Me.ToolBar2.Text = StringTable.GetString(1150577955)
        'ContextMenu
        Me.ContextMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CopyAllItem), New DevExpress.XtraBars.LinkPersistInfo(Me.CopyValueItem, True), New DevExpress.XtraBars.LinkPersistInfo(Me.CopyRowsItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ExportSubItem, True)})
        Me.ContextMenu.Manager = Me.BarManager
        Me.ContextMenu.Name = StringTable.GetString(1150577940)
        'MainForm
        Me.AcceptButton = Me.DecodeButton
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(960, 552)
        Me.Controls.Add(Me.TabPane)
        Me.Controls.Add(Me.TopDock)
        Me.Controls.Add(Me.BottomDock)
        Me.Controls.Add(Me.RightDock)
        Me.Controls.Add(Me.LeftDock)
        Me.Font = New System.Drawing.Font(StringTable.GetString(1150579311), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconOptions.Image = CType(resources.GetObject(StringTable.GetString(1150578164)), System.Drawing.Image)
        Me.Name = StringTable.GetString(1150578131)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringTable.GetString(1150578116)
        CType(Me.GridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainLayout.ResumeLayout(False)
        CType(Me.PatternPreviewTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CategoryComboBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatternComboBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NameTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ValueTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RootGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpacerItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FilterGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NameItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MiddleSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FilterSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EditItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SecondEditItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpacerFour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OptionsGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OptionsItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ApplyItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrailingSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FooterSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DetailItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpacerFive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpacerTwo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContentGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpacerOne, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SummaryItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FooterItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpacerThree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabPane, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPane.ResumeLayout(False)
        Me.ListPage.ResumeLayout(False)
        Me.DetailPage.ResumeLayout(False)
        CType(Me.FilterLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FilterLayout.ResumeLayout(False)
        CType(Me.DateFormatCombo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EncoderDateEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EncoderFormatCombo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NameEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DetailGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DetailGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ButtonGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SortItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RootGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColumnItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpacerSix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpacerSeven, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpacerEight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpacerNine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TypeItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CodeItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpacerTen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpacerEleven, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpacerTwelve, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpacerThirteen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DateColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents KeyColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents AmountColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FirstColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SecondColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents TitleColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ThirdColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ToolBar2 As DevExpress.XtraBars.Bar
    Friend WithEvents FileBar As DevExpress.XtraBars.Bar
    Friend WithEvents EditBar As DevExpress.XtraBars.Bar
    Friend WithEvents MainLayout As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents DecoderResetTimeZoneButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PatternPreviewTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PatternComboBox As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents NameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ValueTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ResetPatternButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents RootGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents SearchItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SpacerItem As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents RightSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FilterGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents NameItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MiddleSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FilterSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EditItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SecondEditItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SpacerFour As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents OptionsGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents OptionsItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ApplyItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TrailingSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FooterSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents DetailItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SpacerFive As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SpacerTwo As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents ContentGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents SpacerOne As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LabelItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SummaryItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FooterItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SpacerThree As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents NavBar As DevExpress.XtraBars.Bar
    Friend WithEvents ActionMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents ExportSubItem As DevExpress.XtraBars.BarSubItem
    Friend WithEvents TextExportItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExcelExportItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PdfExportItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExitItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExportMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents CurrentDateItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ApplyFilterItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PresetFilterItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ClearFilterItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CopyAllItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CopyValueItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CopyRowsItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DateRangeItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents TimeZoneDetailsItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ActionsMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents ProjectLinkItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents OpenDialogItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents MainBar As DevExpress.XtraBars.Bar
    Friend WithEvents StatusItem As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents LeftDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RightDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents TopDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BottomDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents ListPage As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents DetailPage As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents FilterLayout As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents EncoderResetTimeZoneButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents EncodeButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DateFormatCombo As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents EncoderDateEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents EncoderTimeZoneButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents EncoderFormatCombo As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents NameEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ButtonGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents SortItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RootGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ColumnItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SpacerSix As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents TabGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents TextItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CheckItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GridItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SpacerSeven As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SpacerEight As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SpacerNine As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BottomGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents DateItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TypeItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CodeItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SpacerTen As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SpacerEleven As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SpacerTwelve As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SpacerThirteen As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SummaryPage As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents ToolBar As DevExpress.XtraBars.Bar
    Friend Shadows WithEvents ContextMenu As DevExpress.XtraBars.PopupMenu

End Class
