<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DateRangeDialog
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DateRangeDialog))
        Me.MainLayout = New DevExpress.XtraLayout.LayoutControl()
        Me.TabPane = New DevExpress.XtraBars.Navigation.TabPane()
        Me.DatesPage = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.DatesLayout = New DevExpress.XtraLayout.LayoutControl()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.StartDateEdit = New DevExpress.XtraEditors.DateEdit()
        Me.BarManager = New DevExpress.XtraBars.BarManager(Me.components)
        Me.TopDock = New DevExpress.XtraBars.BarDockControl()
        Me.BottomDock = New DevExpress.XtraBars.BarDockControl()
        Me.LeftDock = New DevExpress.XtraBars.BarDockControl()
        Me.RightDock = New DevExpress.XtraBars.BarDockControl()
        Me.EndDateEdit = New DevExpress.XtraEditors.DateEdit()
        Me.DatesRootGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.Separator = New DevExpress.XtraLayout.SimpleSeparator()
        Me.LabelSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.TitleItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.DatesSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.StartDateItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EndDateItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CancelSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.OkButton = New DevExpress.XtraEditors.SimpleButton()
        Me.ResetButton = New DevExpress.XtraEditors.SimpleButton()
        Me.RootGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.TabPaneItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.BottomSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.CancelItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CancelSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.OkItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LeftButtonSpacer = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.ResetItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PageGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        CType(Me.MainLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainLayout.SuspendLayout()
        CType(Me.TabPane, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPane.SuspendLayout()
        Me.DatesPage.SuspendLayout()
        CType(Me.DatesLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DatesLayout.SuspendLayout()
        CType(Me.StartDateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StartDateEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EndDateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EndDateEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DatesRootGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Separator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TitleItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DatesSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StartDateItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EndDateItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RootGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabPaneItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CancelItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CancelSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OkItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftButtonSpacer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResetItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PageGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainLayout
        '
        Me.MainLayout.Controls.Add(Me.TabPane)
        Me.MainLayout.Controls.Add(Me.CancelSimpleButton)
        Me.MainLayout.Controls.Add(Me.OkButton)
        Me.MainLayout.Controls.Add(Me.ResetButton)
        Me.MainLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayout.Location = New System.Drawing.Point(0, 0)
        Me.MainLayout.Name = "filterFormLayoutControl"
        Me.MainLayout.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(1037, 89, 650, 400)
        Me.MainLayout.Root = Me.RootGroup
        Me.MainLayout.Size = New System.Drawing.Size(440, 270)
        Me.MainLayout.TabIndex = 0
        Me.MainLayout.Text = "LayoutControl1"
        '
        'TabPane
        '
        Me.TabPane.Controls.Add(Me.DatesPage)
        Me.TabPane.Location = New System.Drawing.Point(12, 12)
        Me.TabPane.Name = "tabPane1"
        Me.TabPane.Pages.AddRange(New DevExpress.XtraBars.Navigation.NavigationPageBase() {Me.DatesPage})
        Me.TabPane.RegularSize = New System.Drawing.Size(416, 206)
        Me.TabPane.SelectedPage = Me.DatesPage
        Me.TabPane.Size = New System.Drawing.Size(416, 206)
        Me.TabPane.TabIndex = 4
        Me.TabPane.Text = "TabPane1"
        '
        'DatesPage
        '
        Me.DatesPage.Caption = "TabNavigationPage1"
        Me.DatesPage.Controls.Add(Me.DatesLayout)
        Me.DatesPage.Name = "tabNavigationPage1"
        Me.DatesPage.Size = New System.Drawing.Size(416, 179)
        '
        'DatesLayout
        '
        Me.DatesLayout.Controls.Add(Me.TitleLabel)
        Me.DatesLayout.Controls.Add(Me.StartDateEdit)
        Me.DatesLayout.Controls.Add(Me.EndDateEdit)
        Me.DatesLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DatesLayout.Location = New System.Drawing.Point(0, 0)
        Me.DatesLayout.Name = "filterSubFormLayoutControl"
        Me.DatesLayout.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(646, 132, 650, 400)
        Me.DatesLayout.Root = Me.DatesRootGroup
        Me.DatesLayout.Size = New System.Drawing.Size(416, 179)
        Me.DatesLayout.TabIndex = 0
        Me.DatesLayout.Text = "LayoutControl1"
        '
        'TitleLabel
        '
        Me.TitleLabel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(12, 17)
        Me.TitleLabel.Name = "filterPanelLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(392, 24)
        Me.TitleLabel.TabIndex = 9
        Me.TitleLabel.Text = "Filtreleme"
        '
        'StartDateEdit
        '
        Me.StartDateEdit.EditValue = Nothing
        Me.StartDateEdit.Location = New System.Drawing.Point(109, 61)
        Me.StartDateEdit.MaximumSize = New System.Drawing.Size(0, 24)
        Me.StartDateEdit.MenuManager = Me.BarManager
        Me.StartDateEdit.MinimumSize = New System.Drawing.Size(0, 24)
        Me.StartDateEdit.Name = "endDateEdit"
        Me.StartDateEdit.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartDateEdit.Properties.Appearance.Options.UseFont = True
        Me.StartDateEdit.Properties.AutoHeight = False
        Me.StartDateEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.StartDateEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.StartDateEdit.Size = New System.Drawing.Size(295, 24)
        Me.StartDateEdit.StyleController = Me.DatesLayout
        Me.StartDateEdit.TabIndex = 10
        '
        'BarManager
        '
        Me.BarManager.DockControls.Add(Me.TopDock)
        Me.BarManager.DockControls.Add(Me.BottomDock)
        Me.BarManager.DockControls.Add(Me.LeftDock)
        Me.BarManager.DockControls.Add(Me.RightDock)
        Me.BarManager.Form = Me
        '
        'TopDock
        '
        Me.TopDock.CausesValidation = False
        Me.TopDock.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopDock.Location = New System.Drawing.Point(0, 0)
        Me.TopDock.Manager = Me.BarManager
        Me.TopDock.Size = New System.Drawing.Size(440, 0)
        '
        'BottomDock
        '
        Me.BottomDock.CausesValidation = False
        Me.BottomDock.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomDock.Location = New System.Drawing.Point(0, 270)
        Me.BottomDock.Manager = Me.BarManager
        Me.BottomDock.Size = New System.Drawing.Size(440, 0)
        '
        'LeftDock
        '
        Me.LeftDock.CausesValidation = False
        Me.LeftDock.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftDock.Location = New System.Drawing.Point(0, 0)
        Me.LeftDock.Manager = Me.BarManager
        Me.LeftDock.Size = New System.Drawing.Size(0, 270)
        '
        'RightDock
        '
        Me.RightDock.CausesValidation = False
        Me.RightDock.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightDock.Location = New System.Drawing.Point(440, 0)
        Me.RightDock.Manager = Me.BarManager
        Me.RightDock.Size = New System.Drawing.Size(0, 270)
        '
        'EndDateEdit
        '
        Me.EndDateEdit.EditValue = Nothing
        Me.EndDateEdit.Location = New System.Drawing.Point(109, 93)
        Me.EndDateEdit.MaximumSize = New System.Drawing.Size(0, 24)
        Me.EndDateEdit.MinimumSize = New System.Drawing.Size(0, 24)
        Me.EndDateEdit.Name = "beginDateEdit"
        Me.EndDateEdit.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EndDateEdit.Properties.Appearance.Options.UseFont = True
        Me.EndDateEdit.Properties.AutoHeight = False
        Me.EndDateEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.EndDateEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.EndDateEdit.Size = New System.Drawing.Size(295, 24)
        Me.EndDateEdit.StyleController = Me.DatesLayout
        Me.EndDateEdit.TabIndex = 10
        '
        'DatesRootGroup
        '
        Me.DatesRootGroup.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.DatesRootGroup.GroupBordersVisible = False
        Me.DatesRootGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.Separator, Me.LabelSpacer, Me.TitleItem, Me.DatesSpacer, Me.StartDateItem, Me.EndDateItem})
        Me.DatesRootGroup.Name = "Root"
        Me.DatesRootGroup.OptionsItemText.TextToControlDistance = 25
        Me.DatesRootGroup.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 15, 10)
        Me.DatesRootGroup.Size = New System.Drawing.Size(416, 179)
        Me.DatesRootGroup.TextVisible = False
        '
        'Separator
        '
        Me.Separator.AllowHotTrack = False
        Me.Separator.Location = New System.Drawing.Point(0, 28)
        Me.Separator.Name = "titleSeparator"
        Me.Separator.Size = New System.Drawing.Size(396, 1)
        Me.Separator.Spacing = New DevExpress.XtraLayout.Utils.Padding(2, 2, 0, 0)
        '
        'LabelSpacer
        '
        Me.LabelSpacer.AllowHotTrack = False
        Me.LabelSpacer.Location = New System.Drawing.Point(0, 29)
        Me.LabelSpacer.MaxSize = New System.Drawing.Size(0, 13)
        Me.LabelSpacer.MinSize = New System.Drawing.Size(104, 13)
        Me.LabelSpacer.Name = "titleSeparatorSuitableSpace"
        Me.LabelSpacer.Size = New System.Drawing.Size(396, 13)
        Me.LabelSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LabelSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'TitleItem
        '
        Me.TitleItem.Control = Me.TitleLabel
        Me.TitleItem.Location = New System.Drawing.Point(0, 0)
        Me.TitleItem.MaxSize = New System.Drawing.Size(0, 28)
        Me.TitleItem.MinSize = New System.Drawing.Size(24, 28)
        Me.TitleItem.Name = "filterPanelLabel"
        Me.TitleItem.Size = New System.Drawing.Size(396, 28)
        Me.TitleItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.TitleItem.TextSize = New System.Drawing.Size(0, 0)
        Me.TitleItem.TextVisible = False
        '
        'DatesSpacer
        '
        Me.DatesSpacer.AllowHotTrack = False
        Me.DatesSpacer.Location = New System.Drawing.Point(0, 106)
        Me.DatesSpacer.MinSize = New System.Drawing.Size(104, 24)
        Me.DatesSpacer.Name = "emptySpaceItem3"
        Me.DatesSpacer.Size = New System.Drawing.Size(396, 48)
        Me.DatesSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.DatesSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'StartDateItem
        '
        Me.StartDateItem.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
        Me.StartDateItem.Control = Me.StartDateEdit
        Me.StartDateItem.Location = New System.Drawing.Point(0, 42)
        Me.StartDateItem.MaxSize = New System.Drawing.Size(0, 32)
        Me.StartDateItem.MinSize = New System.Drawing.Size(125, 32)
        Me.StartDateItem.Name = "beginDateLayoutControlItem"
        Me.StartDateItem.Padding = New DevExpress.XtraLayout.Utils.Padding(24, 2, 4, 4)
        Me.StartDateItem.Size = New System.Drawing.Size(396, 32)
        Me.StartDateItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.StartDateItem.Text = "Başlangıç"
        Me.StartDateItem.TextSize = New System.Drawing.Size(50, 13)
        '
        'EndDateItem
        '
        Me.EndDateItem.ContentVertAlignment = DevExpress.Utils.VertAlignment.Center
        Me.EndDateItem.Control = Me.EndDateEdit
        Me.EndDateItem.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.EndDateItem.CustomizationFormText = "Bitiş"
        Me.EndDateItem.Location = New System.Drawing.Point(0, 74)
        Me.EndDateItem.MaxSize = New System.Drawing.Size(0, 32)
        Me.EndDateItem.MinSize = New System.Drawing.Size(125, 32)
        Me.EndDateItem.Name = "endDateLayoutControlItem"
        Me.EndDateItem.Padding = New DevExpress.XtraLayout.Utils.Padding(24, 2, 4, 4)
        Me.EndDateItem.Size = New System.Drawing.Size(396, 32)
        Me.EndDateItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EndDateItem.Text = "Bitiş"
        Me.EndDateItem.TextSize = New System.Drawing.Size(50, 13)
        '
        'CancelSimpleButton
        '
        Me.CancelSimpleButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelSimpleButton.Location = New System.Drawing.Point(332, 232)
        Me.CancelSimpleButton.Name = "cancelButton"
        Me.CancelSimpleButton.Size = New System.Drawing.Size(96, 26)
        Me.CancelSimpleButton.StyleController = Me.MainLayout
        Me.CancelSimpleButton.TabIndex = 1
        Me.CancelSimpleButton.Text = "İptal"
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(228, 232)
        Me.OkButton.Name = "okButton"
        Me.OkButton.Size = New System.Drawing.Size(96, 26)
        Me.OkButton.StyleController = Me.MainLayout
        Me.OkButton.TabIndex = 0
        Me.OkButton.Text = "Tamam"
        '
        'ResetButton
        '
        Me.ResetButton.Location = New System.Drawing.Point(12, 232)
        Me.ResetButton.Name = "resetButton"
        Me.ResetButton.Size = New System.Drawing.Size(96, 26)
        Me.ResetButton.StyleController = Me.MainLayout
        Me.ResetButton.TabIndex = 14
        Me.ResetButton.Text = "Sıfırla"
        '
        'RootGroup
        '
        Me.RootGroup.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.RootGroup.GroupBordersVisible = False
        Me.RootGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.TabPaneItem, Me.BottomSpacer, Me.CancelItem, Me.CancelSpacer, Me.OkItem, Me.LeftButtonSpacer, Me.ResetItem})
        Me.RootGroup.Name = "Root"
        Me.RootGroup.Size = New System.Drawing.Size(440, 270)
        Me.RootGroup.TextVisible = False
        '
        'TabPaneItem
        '
        Me.TabPaneItem.Control = Me.TabPane
        Me.TabPaneItem.Location = New System.Drawing.Point(0, 0)
        Me.TabPaneItem.Name = "tabPaneLayoutControlItem"
        Me.TabPaneItem.Size = New System.Drawing.Size(420, 210)
        Me.TabPaneItem.TextSize = New System.Drawing.Size(0, 0)
        Me.TabPaneItem.TextVisible = False
        '
        'BottomSpacer
        '
        Me.BottomSpacer.AllowHotTrack = False
        Me.BottomSpacer.Location = New System.Drawing.Point(0, 210)
        Me.BottomSpacer.MaxSize = New System.Drawing.Size(0, 10)
        Me.BottomSpacer.MinSize = New System.Drawing.Size(104, 10)
        Me.BottomSpacer.Name = "emptySpaceItem1"
        Me.BottomSpacer.Size = New System.Drawing.Size(420, 10)
        Me.BottomSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.BottomSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'CancelItem
        '
        Me.CancelItem.Control = Me.CancelSimpleButton
        Me.CancelItem.CustomizationFormText = "clearFilterButtonLayoutControlItem"
        Me.CancelItem.Location = New System.Drawing.Point(320, 220)
        Me.CancelItem.MaxSize = New System.Drawing.Size(100, 30)
        Me.CancelItem.MinSize = New System.Drawing.Size(100, 30)
        Me.CancelItem.Name = "clearFilterButtonLayoutControlItem"
        Me.CancelItem.Size = New System.Drawing.Size(100, 30)
        Me.CancelItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.CancelItem.TextSize = New System.Drawing.Size(0, 0)
        Me.CancelItem.TextVisible = False
        '
        'CancelSpacer
        '
        Me.CancelSpacer.AllowHotTrack = False
        Me.CancelSpacer.Location = New System.Drawing.Point(316, 220)
        Me.CancelSpacer.MaxSize = New System.Drawing.Size(4, 30)
        Me.CancelSpacer.MinSize = New System.Drawing.Size(4, 30)
        Me.CancelSpacer.Name = "cancelFilterButtonLayoutControlItem"
        Me.CancelSpacer.Size = New System.Drawing.Size(4, 30)
        Me.CancelSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.CancelSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'OkItem
        '
        Me.OkItem.Control = Me.OkButton
        Me.OkItem.Location = New System.Drawing.Point(216, 220)
        Me.OkItem.MaxSize = New System.Drawing.Size(100, 30)
        Me.OkItem.MinSize = New System.Drawing.Size(100, 30)
        Me.OkItem.Name = "filterButtonLayoutControlItem"
        Me.OkItem.Size = New System.Drawing.Size(100, 30)
        Me.OkItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.OkItem.TextSize = New System.Drawing.Size(0, 0)
        Me.OkItem.TextVisible = False
        '
        'LeftButtonSpacer
        '
        Me.LeftButtonSpacer.AllowHotTrack = False
        Me.LeftButtonSpacer.Location = New System.Drawing.Point(100, 220)
        Me.LeftButtonSpacer.MaxSize = New System.Drawing.Size(0, 30)
        Me.LeftButtonSpacer.MinSize = New System.Drawing.Size(10, 30)
        Me.LeftButtonSpacer.Name = "filterButtonSuitableSpaceLayoutControlItem"
        Me.LeftButtonSpacer.Size = New System.Drawing.Size(116, 30)
        Me.LeftButtonSpacer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LeftButtonSpacer.TextSize = New System.Drawing.Size(0, 0)
        '
        'ResetItem
        '
        Me.ResetItem.Control = Me.ResetButton
        Me.ResetItem.Location = New System.Drawing.Point(0, 220)
        Me.ResetItem.MaxSize = New System.Drawing.Size(100, 30)
        Me.ResetItem.MinSize = New System.Drawing.Size(100, 30)
        Me.ResetItem.Name = "closeFilterButtonLayoutControlItem"
        Me.ResetItem.Size = New System.Drawing.Size(100, 30)
        Me.ResetItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ResetItem.TextSize = New System.Drawing.Size(0, 0)
        Me.ResetItem.TextVisible = False
        '
        'PageGroup
        '
        Me.PageGroup.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.PageGroup.GroupBordersVisible = False
        Me.PageGroup.Location = New System.Drawing.Point(0, 0)
        Me.PageGroup.Name = "filterFormGroup"
        Me.PageGroup.Size = New System.Drawing.Size(563, 247)
        Me.PageGroup.TextVisible = False
        '
        'filterForm
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelSimpleButton
        Me.ClientSize = New System.Drawing.Size(440, 270)
        Me.Controls.Add(Me.MainLayout)
        Me.Controls.Add(Me.LeftDock)
        Me.Controls.Add(Me.RightDock)
        Me.Controls.Add(Me.BottomDock)
        Me.Controls.Add(Me.TopDock)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.SvgImage = CType(resources.GetObject("filterForm.IconOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "filterForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Filtreleme"
        CType(Me.MainLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainLayout.ResumeLayout(False)
        CType(Me.TabPane, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPane.ResumeLayout(False)
        Me.DatesPage.ResumeLayout(False)
        CType(Me.DatesLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DatesLayout.ResumeLayout(False)
        CType(Me.StartDateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StartDateEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EndDateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EndDateEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DatesRootGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Separator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TitleItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DatesSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StartDateItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EndDateItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RootGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabPaneItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CancelItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CancelSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OkItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftButtonSpacer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResetItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PageGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MainLayout As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents RootGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents TabPane As DevExpress.XtraBars.Navigation.TabPane
    Friend WithEvents DatesPage As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents TabPaneItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LeftButtonSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CancelSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents OkButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BottomSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CancelItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CancelSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents OkItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DatesLayout As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents DatesRootGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents PageGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents Separator As DevExpress.XtraLayout.SimpleSeparator
    Friend WithEvents LabelSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents TitleLabel As Label
    Friend WithEvents TitleItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ResetButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DatesSpacer As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents ResetItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BarManager As DevExpress.XtraBars.BarManager
    Friend WithEvents TopDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BottomDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents LeftDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RightDock As DevExpress.XtraBars.BarDockControl
    Friend WithEvents StartDateEdit As DevExpress.XtraEditors.DateEdit
    Friend WithEvents StartDateItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EndDateEdit As DevExpress.XtraEditors.DateEdit
    Friend WithEvents EndDateItem As DevExpress.XtraLayout.LayoutControlItem
End Class
